<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SaddlebackR1StandardDesignFiles
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btn8Plus2Config = New System.Windows.Forms.Button
        Me.btn10Plus0Config = New System.Windows.Forms.Button
        Me.btn3Plus0Config = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btn8Plus2Config
        '
        Me.btn8Plus2Config.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn8Plus2Config.Location = New System.Drawing.Point(56, 140)
        Me.btn8Plus2Config.Name = "btn8Plus2Config"
        Me.btn8Plus2Config.Size = New System.Drawing.Size(217, 93)
        Me.btn8Plus2Config.TabIndex = 2
        Me.btn8Plus2Config.Text = "IR35219 8+2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "1V 350A+20A" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "No Loadline" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Single Controller Re" & _
            "dundancy" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.btn8Plus2Config.UseVisualStyleBackColor = True
        '
        'btn10Plus0Config
        '
        Me.btn10Plus0Config.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn10Plus0Config.Location = New System.Drawing.Point(56, 263)
        Me.btn10Plus0Config.Name = "btn10Plus0Config"
        Me.btn10Plus0Config.Size = New System.Drawing.Size(217, 92)
        Me.btn10Plus0Config.TabIndex = 3
        Me.btn10Plus0Config.Text = "IR35219 10+0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "1V 380A" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "No Loadline" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Single Controller Redun" & _
            "dancy"
        Me.btn10Plus0Config.UseVisualStyleBackColor = True
        '
        'btn3Plus0Config
        '
        Me.btn3Plus0Config.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn3Plus0Config.Location = New System.Drawing.Point(56, 21)
        Me.btn3Plus0Config.Name = "btn3Plus0Config"
        Me.btn3Plus0Config.Size = New System.Drawing.Size(217, 94)
        Me.btn3Plus0Config.TabIndex = 4
        Me.btn3Plus0Config.Text = "IR35219 3+0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "1V 380A" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "No Loadline" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Single Controller Redundan" & _
            "cy"
        Me.btn3Plus0Config.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 386)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(260, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Note: Please see MyICP for existing reference design."
        '
        'SaddlebackR1StandardDesignFiles
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(326, 407)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btn3Plus0Config)
        Me.Controls.Add(Me.btn10Plus0Config)
        Me.Controls.Add(Me.btn8Plus2Config)
        Me.Name = "SaddlebackR1StandardDesignFiles"
        Me.Text = "Select One Standard Design File..."
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn8Plus2Config As System.Windows.Forms.Button
    Friend WithEvents btn10Plus0Config As System.Windows.Forms.Button
    Friend WithEvents btn3Plus0Config As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class

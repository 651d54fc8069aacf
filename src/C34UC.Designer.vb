<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class C34UC
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.btnWrite = New System.Windows.Forms.Button
        Me.txtHelp = New System.Windows.Forms.RichTextBox
        Me.btnRead = New System.Windows.Forms.Button
        Me.radMaxEfficiency = New System.Windows.Forms.RadioButton
        Me.picWrite = New System.Windows.Forms.PictureBox
        Me.picRead = New System.Windows.Forms.PictureBox
        Me.radMaxPower = New System.Windows.Forms.RadioButton
        Me.radPS1 = New System.Windows.Forms.RadioButton
        Me.radPS2 = New System.Windows.Forms.RadioButton
        CType(Me.picWrite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picRead, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnWrite
        '
        Me.btnWrite.BackColor = System.Drawing.SystemColors.Control
        Me.btnWrite.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWrite.Location = New System.Drawing.Point(156, 416)
        Me.btnWrite.Name = "btnWrite"
        Me.btnWrite.Size = New System.Drawing.Size(59, 27)
        Me.btnWrite.TabIndex = 878
        Me.btnWrite.Text = "Write"
        Me.btnWrite.UseVisualStyleBackColor = False
        '
        'txtHelp
        '
        Me.txtHelp.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHelp.Location = New System.Drawing.Point(10, 127)
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtHelp.Size = New System.Drawing.Size(241, 274)
        Me.txtHelp.TabIndex = 864
        Me.txtHelp.Text = ""
        '
        'btnRead
        '
        Me.btnRead.BackColor = System.Drawing.SystemColors.Control
        Me.btnRead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRead.Location = New System.Drawing.Point(46, 416)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.Size = New System.Drawing.Size(59, 27)
        Me.btnRead.TabIndex = 863
        Me.btnRead.Text = "Read"
        Me.btnRead.UseVisualStyleBackColor = False
        '
        'radMaxEfficiency
        '
        Me.radMaxEfficiency.AutoSize = True
        Me.radMaxEfficiency.Checked = True
        Me.radMaxEfficiency.Location = New System.Drawing.Point(77, 19)
        Me.radMaxEfficiency.Name = "radMaxEfficiency"
        Me.radMaxEfficiency.Size = New System.Drawing.Size(94, 17)
        Me.radMaxEfficiency.TabIndex = 879
        Me.radMaxEfficiency.TabStop = True
        Me.radMaxEfficiency.Text = "Max Efficiency"
        Me.radMaxEfficiency.UseVisualStyleBackColor = True
        '
        'picWrite
        '
        Me.picWrite.Location = New System.Drawing.Point(220, 419)
        Me.picWrite.Name = "picWrite"
        Me.picWrite.Size = New System.Drawing.Size(22, 22)
        Me.picWrite.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picWrite.TabIndex = 882
        Me.picWrite.TabStop = False
        '
        'picRead
        '
        Me.picRead.Location = New System.Drawing.Point(110, 419)
        Me.picRead.Name = "picRead"
        Me.picRead.Size = New System.Drawing.Size(22, 22)
        Me.picRead.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picRead.TabIndex = 881
        Me.picRead.TabStop = False
        '
        'radMaxPower
        '
        Me.radMaxPower.AutoSize = True
        Me.radMaxPower.Location = New System.Drawing.Point(77, 41)
        Me.radMaxPower.Name = "radMaxPower"
        Me.radMaxPower.Size = New System.Drawing.Size(107, 17)
        Me.radMaxPower.TabIndex = 885
        Me.radMaxPower.Text = "Max Power (PS0)"
        Me.radMaxPower.UseVisualStyleBackColor = True
        '
        'radPS1
        '
        Me.radPS1.AutoSize = True
        Me.radPS1.Location = New System.Drawing.Point(77, 64)
        Me.radPS1.Name = "radPS1"
        Me.radPS1.Size = New System.Drawing.Size(75, 17)
        Me.radPS1.TabIndex = 886
        Me.radPS1.Text = "PS1 Mode"
        Me.radPS1.UseVisualStyleBackColor = True
        '
        'radPS2
        '
        Me.radPS2.AutoSize = True
        Me.radPS2.Location = New System.Drawing.Point(77, 87)
        Me.radPS2.Name = "radPS2"
        Me.radPS2.Size = New System.Drawing.Size(75, 17)
        Me.radPS2.TabIndex = 887
        Me.radPS2.Text = "PS2 Mode"
        Me.radPS2.UseVisualStyleBackColor = True
        '
        'C34UC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.Controls.Add(Me.radPS2)
        Me.Controls.Add(Me.radPS1)
        Me.Controls.Add(Me.radMaxPower)
        Me.Controls.Add(Me.picWrite)
        Me.Controls.Add(Me.picRead)
        Me.Controls.Add(Me.radMaxEfficiency)
        Me.Controls.Add(Me.btnWrite)
        Me.Controls.Add(Me.txtHelp)
        Me.Controls.Add(Me.btnRead)
        Me.Name = "C34UC"
        Me.Size = New System.Drawing.Size(260, 455)
        CType(Me.picWrite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picRead, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnWrite As System.Windows.Forms.Button
    Friend WithEvents txtHelp As System.Windows.Forms.RichTextBox
    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents radMaxEfficiency As System.Windows.Forms.RadioButton
    Friend WithEvents picWrite As System.Windows.Forms.PictureBox
    Friend WithEvents picRead As System.Windows.Forms.PictureBox
    Friend WithEvents radMaxPower As System.Windows.Forms.RadioButton
    Friend WithEvents radPS1 As System.Windows.Forms.RadioButton
    Friend WithEvents radPS2 As System.Windows.Forms.RadioButton

End Class

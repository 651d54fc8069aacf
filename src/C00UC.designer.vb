<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class C00UC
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
        Me.picRead = New System.Windows.Forms.PictureBox()
        Me.txtHelp = New System.Windows.Forms.RichTextBox()
        Me.btnRead = New System.Windows.Forms.Button()
        Me.nudVout = New System.Windows.Forms.NumericUpDown()
        Me.Label13 = New System.Windows.Forms.Label()
        CType(Me.picRead, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudVout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picRead
        '
        Me.picRead.Location = New System.Drawing.Point(151, 410)
        Me.picRead.Name = "picRead"
        Me.picRead.Size = New System.Drawing.Size(22, 22)
        Me.picRead.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picRead.TabIndex = 889
        Me.picRead.TabStop = False
        '
        'txtHelp
        '
        Me.txtHelp.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHelp.Location = New System.Drawing.Point(10, 74)
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtHelp.Size = New System.Drawing.Size(241, 319)
        Me.txtHelp.TabIndex = 887
        Me.txtHelp.Text = ""
        '
        'btnRead
        '
        Me.btnRead.BackColor = System.Drawing.SystemColors.Control
        Me.btnRead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRead.Location = New System.Drawing.Point(87, 408)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.Size = New System.Drawing.Size(59, 27)
        Me.btnRead.TabIndex = 886
        Me.btnRead.Text = "Read"
        Me.btnRead.UseVisualStyleBackColor = False
        '
        'nudVout
        '
        Me.nudVout.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudVout.Location = New System.Drawing.Point(134, 19)
        Me.nudVout.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudVout.Name = "nudVout"
        Me.nudVout.Size = New System.Drawing.Size(62, 29)
        Me.nudVout.TabIndex = 885
        Me.nudVout.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(65, 20)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(66, 25)
        Me.Label13.TabIndex = 884
        Me.Label13.Text = "Page"
        '
        'C00UC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.Controls.Add(Me.picRead)
        Me.Controls.Add(Me.txtHelp)
        Me.Controls.Add(Me.btnRead)
        Me.Controls.Add(Me.nudVout)
        Me.Controls.Add(Me.Label13)
        Me.Name = "C00UC"
        Me.Size = New System.Drawing.Size(260, 455)
        CType(Me.picRead, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudVout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picRead As System.Windows.Forms.PictureBox
    Friend WithEvents txtHelp As System.Windows.Forms.RichTextBox
    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents nudVout As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label13 As System.Windows.Forms.Label

End Class

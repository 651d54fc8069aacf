<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class C12UC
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
        Me.btnWrite = New System.Windows.Forms.Button()
        Me.txtHelp = New System.Windows.Forms.RichTextBox()
        Me.lblWarning = New System.Windows.Forms.Label()
        Me.picWrite = New System.Windows.Forms.PictureBox()
        CType(Me.picWrite, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnWrite
        '
        Me.btnWrite.BackColor = System.Drawing.SystemColors.Control
        Me.btnWrite.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWrite.Location = New System.Drawing.Point(101, 416)
        Me.btnWrite.Name = "btnWrite"
        Me.btnWrite.Size = New System.Drawing.Size(59, 27)
        Me.btnWrite.TabIndex = 540
        Me.btnWrite.Text = "Write"
        Me.btnWrite.UseVisualStyleBackColor = False
        '
        'txtHelp
        '
        Me.txtHelp.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHelp.Location = New System.Drawing.Point(10, 233)
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtHelp.Size = New System.Drawing.Size(241, 153)
        Me.txtHelp.TabIndex = 571
        Me.txtHelp.Text = ""
        '
        'lblWarning
        '
        Me.lblWarning.AutoSize = True
        Me.lblWarning.ForeColor = System.Drawing.Color.Red
        Me.lblWarning.Location = New System.Drawing.Point(7, 389)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(249, 13)
        Me.lblWarning.TabIndex = 572
        Me.lblWarning.Text = "Do not use this command while the VR is regulating"
        '
        'picWrite
        '
        Me.picWrite.Location = New System.Drawing.Point(166, 419)
        Me.picWrite.Name = "picWrite"
        Me.picWrite.Size = New System.Drawing.Size(22, 22)
        Me.picWrite.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picWrite.TabIndex = 574
        Me.picWrite.TabStop = False
        '
        'C12UC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.Controls.Add(Me.picWrite)
        Me.Controls.Add(Me.lblWarning)
        Me.Controls.Add(Me.txtHelp)
        Me.Controls.Add(Me.btnWrite)
        Me.Name = "C12UC"
        Me.Size = New System.Drawing.Size(260, 455)
        CType(Me.picWrite, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnWrite As System.Windows.Forms.Button
    Friend WithEvents txtHelp As System.Windows.Forms.RichTextBox
    Friend WithEvents lblWarning As System.Windows.Forms.Label
    Friend WithEvents picWrite As System.Windows.Forms.PictureBox

End Class

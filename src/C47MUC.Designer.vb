<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class C47MUC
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
        Me.btnRead = New System.Windows.Forms.Button()
        Me.btnWrite = New System.Windows.Forms.Button()
        Me.txtHelp = New System.Windows.Forms.RichTextBox()
        Me.rad8latchOff = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rad8Hiccup = New System.Windows.Forms.RadioButton()
        Me.picWrite = New System.Windows.Forms.PictureBox()
        Me.picRead = New System.Windows.Forms.PictureBox()
        CType(Me.picWrite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picRead, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnRead
        '
        Me.btnRead.BackColor = System.Drawing.SystemColors.Control
        Me.btnRead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRead.Location = New System.Drawing.Point(46, 415)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.Size = New System.Drawing.Size(59, 27)
        Me.btnRead.TabIndex = 602
        Me.btnRead.Text = "Read"
        Me.btnRead.UseVisualStyleBackColor = False
        '
        'btnWrite
        '
        Me.btnWrite.BackColor = System.Drawing.SystemColors.Control
        Me.btnWrite.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWrite.Location = New System.Drawing.Point(156, 415)
        Me.btnWrite.Name = "btnWrite"
        Me.btnWrite.Size = New System.Drawing.Size(59, 27)
        Me.btnWrite.TabIndex = 601
        Me.btnWrite.Text = "Write"
        Me.btnWrite.UseVisualStyleBackColor = False
        '
        'txtHelp
        '
        Me.txtHelp.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHelp.Location = New System.Drawing.Point(3, 149)
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtHelp.Size = New System.Drawing.Size(241, 248)
        Me.txtHelp.TabIndex = 599
        Me.txtHelp.Text = ""
        '
        'rad8latchOff
        '
        Me.rad8latchOff.AutoSize = True
        Me.rad8latchOff.Location = New System.Drawing.Point(42, 39)
        Me.rad8latchOff.Name = "rad8latchOff"
        Me.rad8latchOff.Size = New System.Drawing.Size(153, 17)
        Me.rad8latchOff.TabIndex = 597
        Me.rad8latchOff.Text = "Pulse by pulse for 8 cycles." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.rad8latchOff.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(58, 61)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(119, 13)
        Me.Label2.TabIndex = 606
        Me.Label2.Text = "Followed by latched off."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(58, 102)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(184, 13)
        Me.Label3.TabIndex = 610
        Me.Label3.Text = "Followed by retry after 20ms blanking."
        '
        'rad8Hiccup
        '
        Me.rad8Hiccup.AutoSize = True
        Me.rad8Hiccup.Location = New System.Drawing.Point(42, 80)
        Me.rad8Hiccup.Name = "rad8Hiccup"
        Me.rad8Hiccup.Size = New System.Drawing.Size(153, 17)
        Me.rad8Hiccup.TabIndex = 607
        Me.rad8Hiccup.Text = "Pulse by pulse for 8 cycles." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.rad8Hiccup.UseVisualStyleBackColor = True
        '
        'picWrite
        '
        Me.picWrite.Location = New System.Drawing.Point(220, 417)
        Me.picWrite.Name = "picWrite"
        Me.picWrite.Size = New System.Drawing.Size(22, 22)
        Me.picWrite.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picWrite.TabIndex = 919
        Me.picWrite.TabStop = False
        '
        'picRead
        '
        Me.picRead.Location = New System.Drawing.Point(110, 417)
        Me.picRead.Name = "picRead"
        Me.picRead.Size = New System.Drawing.Size(22, 22)
        Me.picRead.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picRead.TabIndex = 918
        Me.picRead.TabStop = False
        '
        'C47MUC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.picWrite)
        Me.Controls.Add(Me.picRead)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.rad8Hiccup)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnRead)
        Me.Controls.Add(Me.btnWrite)
        Me.Controls.Add(Me.txtHelp)
        Me.Controls.Add(Me.rad8latchOff)
        Me.Name = "C47MUC"
        Me.Size = New System.Drawing.Size(260, 455)
        CType(Me.picWrite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picRead, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents btnWrite As System.Windows.Forms.Button
    Friend WithEvents txtHelp As System.Windows.Forms.RichTextBox
    Friend WithEvents rad8latchOff As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents rad8Hiccup As System.Windows.Forms.RadioButton
    Friend WithEvents picWrite As System.Windows.Forms.PictureBox
    Friend WithEvents picRead As System.Windows.Forms.PictureBox
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DD8UC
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
        Me.rad100p = New System.Windows.Forms.RadioButton()
        Me.picWrite = New System.Windows.Forms.PictureBox()
        Me.picRead = New System.Windows.Forms.PictureBox()
        Me.txtHelp = New System.Windows.Forms.RichTextBox()
        Me.btnRead = New System.Windows.Forms.Button()
        Me.btnWrite = New System.Windows.Forms.Button()
        Me.rad50p = New System.Windows.Forms.RadioButton()
        Me.rad75p = New System.Windows.Forms.RadioButton()
        Me.rad25p = New System.Windows.Forms.RadioButton()
        Me.rad0p = New System.Windows.Forms.RadioButton()
        CType(Me.picWrite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picRead, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rad100p
        '
        Me.rad100p.AutoSize = True
        Me.rad100p.Location = New System.Drawing.Point(100, 108)
        Me.rad100p.Name = "rad100p"
        Me.rad100p.Size = New System.Drawing.Size(51, 17)
        Me.rad100p.TabIndex = 610
        Me.rad100p.Text = "100%"
        Me.rad100p.UseVisualStyleBackColor = True
        '
        'picWrite
        '
        Me.picWrite.Location = New System.Drawing.Point(209, 415)
        Me.picWrite.Name = "picWrite"
        Me.picWrite.Size = New System.Drawing.Size(22, 22)
        Me.picWrite.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picWrite.TabIndex = 609
        Me.picWrite.TabStop = False
        '
        'picRead
        '
        Me.picRead.Location = New System.Drawing.Point(99, 415)
        Me.picRead.Name = "picRead"
        Me.picRead.Size = New System.Drawing.Size(22, 22)
        Me.picRead.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picRead.TabIndex = 608
        Me.picRead.TabStop = False
        '
        'txtHelp
        '
        Me.txtHelp.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHelp.Location = New System.Drawing.Point(10, 137)
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtHelp.Size = New System.Drawing.Size(241, 258)
        Me.txtHelp.TabIndex = 607
        Me.txtHelp.Text = ""
        '
        'btnRead
        '
        Me.btnRead.BackColor = System.Drawing.SystemColors.Control
        Me.btnRead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRead.Location = New System.Drawing.Point(37, 412)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.Size = New System.Drawing.Size(59, 27)
        Me.btnRead.TabIndex = 606
        Me.btnRead.Text = "Read"
        Me.btnRead.UseVisualStyleBackColor = False
        '
        'btnWrite
        '
        Me.btnWrite.BackColor = System.Drawing.SystemColors.Control
        Me.btnWrite.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWrite.Location = New System.Drawing.Point(147, 412)
        Me.btnWrite.Name = "btnWrite"
        Me.btnWrite.Size = New System.Drawing.Size(59, 27)
        Me.btnWrite.TabIndex = 605
        Me.btnWrite.Text = "Write"
        Me.btnWrite.UseVisualStyleBackColor = False
        '
        'rad50p
        '
        Me.rad50p.AutoSize = True
        Me.rad50p.Location = New System.Drawing.Point(100, 62)
        Me.rad50p.Name = "rad50p"
        Me.rad50p.Size = New System.Drawing.Size(45, 17)
        Me.rad50p.TabIndex = 604
        Me.rad50p.Text = "50%"
        Me.rad50p.UseVisualStyleBackColor = True
        '
        'rad75p
        '
        Me.rad75p.AutoSize = True
        Me.rad75p.Location = New System.Drawing.Point(100, 85)
        Me.rad75p.Name = "rad75p"
        Me.rad75p.Size = New System.Drawing.Size(45, 17)
        Me.rad75p.TabIndex = 603
        Me.rad75p.Text = "75%"
        Me.rad75p.UseVisualStyleBackColor = True
        '
        'rad25p
        '
        Me.rad25p.AutoSize = True
        Me.rad25p.Location = New System.Drawing.Point(100, 39)
        Me.rad25p.Name = "rad25p"
        Me.rad25p.Size = New System.Drawing.Size(45, 17)
        Me.rad25p.TabIndex = 602
        Me.rad25p.Text = "25%"
        Me.rad25p.UseVisualStyleBackColor = True
        '
        'rad0p
        '
        Me.rad0p.AutoSize = True
        Me.rad0p.Checked = True
        Me.rad0p.Location = New System.Drawing.Point(100, 16)
        Me.rad0p.Name = "rad0p"
        Me.rad0p.Size = New System.Drawing.Size(39, 17)
        Me.rad0p.TabIndex = 601
        Me.rad0p.TabStop = True
        Me.rad0p.Text = "0%"
        Me.rad0p.UseVisualStyleBackColor = True
        '
        'DD8UC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.rad100p)
        Me.Controls.Add(Me.picWrite)
        Me.Controls.Add(Me.picRead)
        Me.Controls.Add(Me.txtHelp)
        Me.Controls.Add(Me.btnRead)
        Me.Controls.Add(Me.btnWrite)
        Me.Controls.Add(Me.rad50p)
        Me.Controls.Add(Me.rad75p)
        Me.Controls.Add(Me.rad25p)
        Me.Controls.Add(Me.rad0p)
        Me.Name = "DD8UC"
        Me.Size = New System.Drawing.Size(260, 455)
        CType(Me.picWrite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picRead, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rad100p As System.Windows.Forms.RadioButton
    Friend WithEvents picWrite As System.Windows.Forms.PictureBox
    Friend WithEvents picRead As System.Windows.Forms.PictureBox
    Friend WithEvents txtHelp As System.Windows.Forms.RichTextBox
    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents btnWrite As System.Windows.Forms.Button
    Friend WithEvents rad50p As System.Windows.Forms.RadioButton
    Friend WithEvents rad75p As System.Windows.Forms.RadioButton
    Friend WithEvents rad25p As System.Windows.Forms.RadioButton
    Friend WithEvents rad0p As System.Windows.Forms.RadioButton

End Class

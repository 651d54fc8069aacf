<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class C10UC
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
        Me.radEnableExcept4 = New System.Windows.Forms.RadioButton()
        Me.radEnableWritesAll = New System.Windows.Forms.RadioButton()
        Me.radEnableExcept2 = New System.Windows.Forms.RadioButton()
        Me.radEnableExcept1 = New System.Windows.Forms.RadioButton()
        Me.btnRead = New System.Windows.Forms.Button()
        Me.btnWrite = New System.Windows.Forms.Button()
        Me.txtHelp = New System.Windows.Forms.RichTextBox()
        Me.Label569 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.picWrite = New System.Windows.Forms.PictureBox()
        Me.picRead = New System.Windows.Forms.PictureBox()
        CType(Me.picWrite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picRead, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'radEnableExcept4
        '
        Me.radEnableExcept4.AutoSize = True
        Me.radEnableExcept4.Location = New System.Drawing.Point(31, 41)
        Me.radEnableExcept4.Name = "radEnableExcept4"
        Me.radEnableExcept4.Size = New System.Drawing.Size(200, 17)
        Me.radEnableExcept4.TabIndex = 532
        Me.radEnableExcept4.Text = "0x20 - Disable all writes except to the"
        Me.radEnableExcept4.UseVisualStyleBackColor = True
        '
        'radEnableWritesAll
        '
        Me.radEnableWritesAll.AutoSize = True
        Me.radEnableWritesAll.Checked = True
        Me.radEnableWritesAll.Location = New System.Drawing.Point(31, 18)
        Me.radEnableWritesAll.Name = "radEnableWritesAll"
        Me.radEnableWritesAll.Size = New System.Drawing.Size(199, 17)
        Me.radEnableWritesAll.TabIndex = 531
        Me.radEnableWritesAll.TabStop = True
        Me.radEnableWritesAll.Text = "0x00 - Enable writes to all commands"
        Me.radEnableWritesAll.UseVisualStyleBackColor = True
        '
        'radEnableExcept2
        '
        Me.radEnableExcept2.AutoSize = True
        Me.radEnableExcept2.Location = New System.Drawing.Point(31, 96)
        Me.radEnableExcept2.Name = "radEnableExcept2"
        Me.radEnableExcept2.Size = New System.Drawing.Size(200, 17)
        Me.radEnableExcept2.TabIndex = 533
        Me.radEnableExcept2.Text = "0x40 - Disable all writes except to the"
        Me.radEnableExcept2.UseVisualStyleBackColor = True
        '
        'radEnableExcept1
        '
        Me.radEnableExcept1.AutoSize = True
        Me.radEnableExcept1.Location = New System.Drawing.Point(30, 134)
        Me.radEnableExcept1.Name = "radEnableExcept1"
        Me.radEnableExcept1.Size = New System.Drawing.Size(200, 17)
        Me.radEnableExcept1.TabIndex = 539
        Me.radEnableExcept1.Text = "0x80 - Disable all writes except to the"
        Me.radEnableExcept1.UseVisualStyleBackColor = True
        '
        'btnRead
        '
        Me.btnRead.BackColor = System.Drawing.SystemColors.Control
        Me.btnRead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRead.Location = New System.Drawing.Point(46, 416)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.Size = New System.Drawing.Size(59, 27)
        Me.btnRead.TabIndex = 541
        Me.btnRead.Text = "Read"
        Me.btnRead.UseVisualStyleBackColor = False
        '
        'btnWrite
        '
        Me.btnWrite.BackColor = System.Drawing.SystemColors.Control
        Me.btnWrite.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWrite.Location = New System.Drawing.Point(156, 416)
        Me.btnWrite.Name = "btnWrite"
        Me.btnWrite.Size = New System.Drawing.Size(59, 27)
        Me.btnWrite.TabIndex = 540
        Me.btnWrite.Text = "Write"
        Me.btnWrite.UseVisualStyleBackColor = False
        '
        'txtHelp
        '
        Me.txtHelp.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHelp.Location = New System.Drawing.Point(10, 186)
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtHelp.Size = New System.Drawing.Size(241, 215)
        Me.txtHelp.TabIndex = 571
        Me.txtHelp.Text = ""
        '
        'Label569
        '
        Me.Label569.AutoSize = True
        Me.Label569.Location = New System.Drawing.Point(48, 61)
        Me.Label569.Name = "Label569"
        Me.Label569.Size = New System.Drawing.Size(169, 13)
        Me.Label569.TabIndex = 572
        Me.Label569.Text = "WRITE_PROTECT, OPERATION"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(48, 76)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(193, 13)
        Me.Label2.TabIndex = 574
        Me.Label2.Text = "ON_OFF_CONFIG, VOUT_COMMAND"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(46, 116)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(169, 13)
        Me.Label1.TabIndex = 575
        Me.Label1.Text = "WRITE_PROTECT, OPERATION"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(46, 154)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 13)
        Me.Label3.TabIndex = 576
        Me.Label3.Text = "WRITE_PROTECT"
        '
        'picWrite
        '
        Me.picWrite.Location = New System.Drawing.Point(221, 418)
        Me.picWrite.Name = "picWrite"
        Me.picWrite.Size = New System.Drawing.Size(22, 22)
        Me.picWrite.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picWrite.TabIndex = 578
        Me.picWrite.TabStop = False
        '
        'picRead
        '
        Me.picRead.Location = New System.Drawing.Point(111, 418)
        Me.picRead.Name = "picRead"
        Me.picRead.Size = New System.Drawing.Size(22, 22)
        Me.picRead.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picRead.TabIndex = 577
        Me.picRead.TabStop = False
        '
        'C10UC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.Controls.Add(Me.picWrite)
        Me.Controls.Add(Me.picRead)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label569)
        Me.Controls.Add(Me.txtHelp)
        Me.Controls.Add(Me.btnRead)
        Me.Controls.Add(Me.btnWrite)
        Me.Controls.Add(Me.radEnableExcept1)
        Me.Controls.Add(Me.radEnableExcept2)
        Me.Controls.Add(Me.radEnableExcept4)
        Me.Controls.Add(Me.radEnableWritesAll)
        Me.Name = "C10UC"
        Me.Size = New System.Drawing.Size(260, 455)
        CType(Me.picWrite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picRead, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents radEnableExcept4 As System.Windows.Forms.RadioButton
    Friend WithEvents radEnableWritesAll As System.Windows.Forms.RadioButton
    Friend WithEvents radEnableExcept2 As System.Windows.Forms.RadioButton
    Friend WithEvents radEnableExcept1 As System.Windows.Forms.RadioButton
    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents btnWrite As System.Windows.Forms.Button
    Friend WithEvents txtHelp As System.Windows.Forms.RichTextBox
    Friend WithEvents Label569 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents picWrite As System.Windows.Forms.PictureBox
    Friend WithEvents picRead As System.Windows.Forms.PictureBox

End Class

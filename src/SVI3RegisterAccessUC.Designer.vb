<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SVI3RegisterAccessUC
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
        Me.lblSvi3Page = New System.Windows.Forms.Label()
        Me.richtxtBoxRegDescription = New System.Windows.Forms.RichTextBox()
        Me.btnReadFromRegSvi3Page = New System.Windows.Forms.Button()
        Me.btnWriteToRegSvi3Page = New System.Windows.Forms.Button()
        Me.lblRegisterName = New System.Windows.Forms.Label()
        Me.nudRegValueSvi3Page = New System.Windows.Forms.NumericUpDown()
        Me.txtBoxRegister = New System.Windows.Forms.TextBox()
        Me.lblRegDecodeVal = New System.Windows.Forms.Label()
        Me.txtBoxRegDecodeVal = New System.Windows.Forms.RichTextBox()
        Me.lblSvi3PageRegisterValue = New System.Windows.Forms.Label()
        Me.picRead = New System.Windows.Forms.PictureBox()
        Me.picWrite = New System.Windows.Forms.PictureBox()
        CType(Me.nudRegValueSvi3Page, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picRead, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picWrite, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblSvi3Page
        '
        Me.lblSvi3Page.AutoSize = True
        Me.lblSvi3Page.Location = New System.Drawing.Point(3, 63)
        Me.lblSvi3Page.Name = "lblSvi3Page"
        Me.lblSvi3Page.Size = New System.Drawing.Size(87, 13)
        Me.lblSvi3Page.TabIndex = 0
        Me.lblSvi3Page.Text = "Down Slew Rate"
        '
        'richtxtBoxRegDescription
        '
        Me.richtxtBoxRegDescription.BackColor = System.Drawing.SystemColors.Info
        Me.richtxtBoxRegDescription.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.richtxtBoxRegDescription.Location = New System.Drawing.Point(3, 221)
        Me.richtxtBoxRegDescription.Name = "richtxtBoxRegDescription"
        Me.richtxtBoxRegDescription.ReadOnly = True
        Me.richtxtBoxRegDescription.Size = New System.Drawing.Size(275, 76)
        Me.richtxtBoxRegDescription.TabIndex = 2
        Me.richtxtBoxRegDescription.Text = ""
        '
        'btnReadFromRegSvi3Page
        '
        Me.btnReadFromRegSvi3Page.Location = New System.Drawing.Point(3, 314)
        Me.btnReadFromRegSvi3Page.Name = "btnReadFromRegSvi3Page"
        Me.btnReadFromRegSvi3Page.Size = New System.Drawing.Size(117, 33)
        Me.btnReadFromRegSvi3Page.TabIndex = 3
        Me.btnReadFromRegSvi3Page.Text = "Read From Register"
        Me.btnReadFromRegSvi3Page.UseVisualStyleBackColor = True
        '
        'btnWriteToRegSvi3Page
        '
        Me.btnWriteToRegSvi3Page.Location = New System.Drawing.Point(147, 314)
        Me.btnWriteToRegSvi3Page.Name = "btnWriteToRegSvi3Page"
        Me.btnWriteToRegSvi3Page.Size = New System.Drawing.Size(119, 33)
        Me.btnWriteToRegSvi3Page.TabIndex = 4
        Me.btnWriteToRegSvi3Page.Text = "Write To Register"
        Me.btnWriteToRegSvi3Page.UseVisualStyleBackColor = True
        '
        'lblRegisterName
        '
        Me.lblRegisterName.AutoSize = True
        Me.lblRegisterName.Location = New System.Drawing.Point(3, 93)
        Me.lblRegisterName.Name = "lblRegisterName"
        Me.lblRegisterName.Size = New System.Drawing.Size(77, 13)
        Me.lblRegisterName.TabIndex = 5
        Me.lblRegisterName.Text = "Register Name"
        '
        'nudRegValueSvi3Page
        '
        Me.nudRegValueSvi3Page.Location = New System.Drawing.Point(147, 61)
        Me.nudRegValueSvi3Page.Name = "nudRegValueSvi3Page"
        Me.nudRegValueSvi3Page.Size = New System.Drawing.Size(47, 20)
        Me.nudRegValueSvi3Page.TabIndex = 6
        '
        'txtBoxRegister
        '
        Me.txtBoxRegister.Location = New System.Drawing.Point(3, 109)
        Me.txtBoxRegister.Name = "txtBoxRegister"
        Me.txtBoxRegister.ReadOnly = True
        Me.txtBoxRegister.Size = New System.Drawing.Size(174, 20)
        Me.txtBoxRegister.TabIndex = 7
        '
        'lblRegDecodeVal
        '
        Me.lblRegDecodeVal.AutoSize = True
        Me.lblRegDecodeVal.Location = New System.Drawing.Point(3, 139)
        Me.lblRegDecodeVal.Name = "lblRegDecodeVal"
        Me.lblRegDecodeVal.Size = New System.Drawing.Size(117, 13)
        Me.lblRegDecodeVal.TabIndex = 8
        Me.lblRegDecodeVal.Text = "Register Decode Value"
        '
        'txtBoxRegDecodeVal
        '
        Me.txtBoxRegDecodeVal.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtBoxRegDecodeVal.Location = New System.Drawing.Point(3, 155)
        Me.txtBoxRegDecodeVal.Name = "txtBoxRegDecodeVal"
        Me.txtBoxRegDecodeVal.Size = New System.Drawing.Size(275, 50)
        Me.txtBoxRegDecodeVal.TabIndex = 12
        Me.txtBoxRegDecodeVal.Text = ""
        '
        'lblSvi3PageRegisterValue
        '
        Me.lblSvi3PageRegisterValue.AutoSize = True
        Me.lblSvi3PageRegisterValue.Location = New System.Drawing.Point(147, 42)
        Me.lblSvi3PageRegisterValue.Name = "lblSvi3PageRegisterValue"
        Me.lblSvi3PageRegisterValue.Size = New System.Drawing.Size(39, 13)
        Me.lblSvi3PageRegisterValue.TabIndex = 13
        Me.lblSvi3PageRegisterValue.Text = "Label1"
        '
        'picRead
        '
        Me.picRead.Location = New System.Drawing.Point(120, 321)
        Me.picRead.Name = "picRead"
        Me.picRead.Size = New System.Drawing.Size(22, 22)
        Me.picRead.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picRead.TabIndex = 917
        Me.picRead.TabStop = False
        '
        'picWrite
        '
        Me.picWrite.Location = New System.Drawing.Point(267, 321)
        Me.picWrite.Name = "picWrite"
        Me.picWrite.Size = New System.Drawing.Size(22, 22)
        Me.picWrite.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picWrite.TabIndex = 918
        Me.picWrite.TabStop = False
        '
        'SVI3RegisterAccessUC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.picWrite)
        Me.Controls.Add(Me.picRead)
        Me.Controls.Add(Me.lblSvi3PageRegisterValue)
        Me.Controls.Add(Me.txtBoxRegDecodeVal)
        Me.Controls.Add(Me.lblRegDecodeVal)
        Me.Controls.Add(Me.txtBoxRegister)
        Me.Controls.Add(Me.nudRegValueSvi3Page)
        Me.Controls.Add(Me.lblRegisterName)
        Me.Controls.Add(Me.btnWriteToRegSvi3Page)
        Me.Controls.Add(Me.btnReadFromRegSvi3Page)
        Me.Controls.Add(Me.richtxtBoxRegDescription)
        Me.Controls.Add(Me.lblSvi3Page)
        Me.Name = "SVI3RegisterAccessUC"
        Me.Size = New System.Drawing.Size(293, 440)
        CType(Me.nudRegValueSvi3Page, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picRead, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picWrite, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSvi3Page As System.Windows.Forms.Label
    Friend WithEvents richtxtBoxRegDescription As System.Windows.Forms.RichTextBox
    Friend WithEvents btnReadFromRegSvi3Page As System.Windows.Forms.Button
    Friend WithEvents btnWriteToRegSvi3Page As System.Windows.Forms.Button
    Friend WithEvents lblRegisterName As System.Windows.Forms.Label
    Friend WithEvents nudRegValueSvi3Page As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtBoxRegister As System.Windows.Forms.TextBox
    Friend WithEvents lblRegDecodeVal As System.Windows.Forms.Label
    Friend WithEvents txtBoxRegDecodeVal As System.Windows.Forms.RichTextBox
    Friend WithEvents lblSvi3PageRegisterValue As System.Windows.Forms.Label
    Friend WithEvents picRead As System.Windows.Forms.PictureBox
    Friend WithEvents picWrite As System.Windows.Forms.PictureBox

End Class

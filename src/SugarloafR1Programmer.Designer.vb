<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SugarloafR1Programmer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SugarloafR1Programmer))
        Me.chkCnfg = New System.Windows.Forms.CheckBox()
        Me.chkTrim = New System.Windows.Forms.CheckBox()
        Me.lblTrimLeft = New System.Windows.Forms.Label()
        Me.lblCnfgLeft = New System.Windows.Forms.Label()
        Me.lblUserLeft = New System.Windows.Forms.Label()
        Me.btnCheckMtpLeft = New System.Windows.Forms.Button()
        Me.btnProgram = New System.Windows.Forms.Button()
        Me.chkUser = New System.Windows.Forms.CheckBox()
        Me.txtLog = New System.Windows.Forms.TextBox()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'chkCnfg
        '
        Me.chkCnfg.AutoSize = True
        Me.chkCnfg.Location = New System.Drawing.Point(7, 5)
        Me.chkCnfg.Name = "chkCnfg"
        Me.chkCnfg.Size = New System.Drawing.Size(55, 17)
        Me.chkCnfg.TabIndex = 530
        Me.chkCnfg.Text = "CNFG"
        Me.chkCnfg.UseVisualStyleBackColor = True
        '
        'chkTrim
        '
        Me.chkTrim.AutoSize = True
        Me.chkTrim.Enabled = False
        Me.chkTrim.Location = New System.Drawing.Point(7, 26)
        Me.chkTrim.Name = "chkTrim"
        Me.chkTrim.Size = New System.Drawing.Size(46, 17)
        Me.chkTrim.TabIndex = 531
        Me.chkTrim.Text = "Trim"
        Me.chkTrim.UseVisualStyleBackColor = True
        '
        'lblTrimLeft
        '
        Me.lblTrimLeft.BackColor = System.Drawing.Color.White
        Me.lblTrimLeft.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTrimLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrimLeft.Location = New System.Drawing.Point(59, 25)
        Me.lblTrimLeft.Name = "lblTrimLeft"
        Me.lblTrimLeft.Size = New System.Drawing.Size(25, 18)
        Me.lblTrimLeft.TabIndex = 527
        Me.lblTrimLeft.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCnfgLeft
        '
        Me.lblCnfgLeft.BackColor = System.Drawing.Color.White
        Me.lblCnfgLeft.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCnfgLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCnfgLeft.Location = New System.Drawing.Point(59, 4)
        Me.lblCnfgLeft.Name = "lblCnfgLeft"
        Me.lblCnfgLeft.Size = New System.Drawing.Size(25, 18)
        Me.lblCnfgLeft.TabIndex = 525
        Me.lblCnfgLeft.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUserLeft
        '
        Me.lblUserLeft.BackColor = System.Drawing.Color.White
        Me.lblUserLeft.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUserLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserLeft.Location = New System.Drawing.Point(59, 46)
        Me.lblUserLeft.Name = "lblUserLeft"
        Me.lblUserLeft.Size = New System.Drawing.Size(25, 18)
        Me.lblUserLeft.TabIndex = 529
        Me.lblUserLeft.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnCheckMtpLeft
        '
        Me.btnCheckMtpLeft.BackColor = System.Drawing.Color.White
        Me.btnCheckMtpLeft.Location = New System.Drawing.Point(155, 73)
        Me.btnCheckMtpLeft.Name = "btnCheckMtpLeft"
        Me.btnCheckMtpLeft.Size = New System.Drawing.Size(110, 27)
        Me.btnCheckMtpLeft.TabIndex = 575
        Me.btnCheckMtpLeft.Text = "Check MTP Left"
        Me.btnCheckMtpLeft.UseVisualStyleBackColor = False
        '
        'btnProgram
        '
        Me.btnProgram.BackColor = System.Drawing.Color.White
        Me.btnProgram.Enabled = False
        Me.btnProgram.Location = New System.Drawing.Point(307, 73)
        Me.btnProgram.Name = "btnProgram"
        Me.btnProgram.Size = New System.Drawing.Size(95, 27)
        Me.btnProgram.TabIndex = 578
        Me.btnProgram.Text = "Program"
        Me.btnProgram.UseVisualStyleBackColor = False
        '
        'chkUser
        '
        Me.chkUser.AutoSize = True
        Me.chkUser.BackColor = System.Drawing.Color.White
        Me.chkUser.Location = New System.Drawing.Point(7, 47)
        Me.chkUser.Name = "chkUser"
        Me.chkUser.Size = New System.Drawing.Size(48, 17)
        Me.chkUser.TabIndex = 596
        Me.chkUser.Text = "User"
        Me.chkUser.UseVisualStyleBackColor = False
        '
        'txtLog
        '
        Me.txtLog.Location = New System.Drawing.Point(2, 113)
        Me.txtLog.Multiline = True
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLog.Size = New System.Drawing.Size(489, 85)
        Me.txtLog.TabIndex = 600
        '
        'btnHelp
        '
        Me.btnHelp.BackColor = System.Drawing.Color.Transparent
        Me.btnHelp.BackgroundImage = My.Resources.Resources.HelpFileIcon
        Me.btnHelp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnHelp.FlatAppearance.BorderSize = 0
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.Location = New System.Drawing.Point(452, 73)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(31, 31)
        Me.btnHelp.TabIndex = 894
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'SugarloafR1Programmer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(495, 205)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.txtLog)
        Me.Controls.Add(Me.lblTrimLeft)
        Me.Controls.Add(Me.chkUser)
        Me.Controls.Add(Me.lblCnfgLeft)
        Me.Controls.Add(Me.lblUserLeft)
        Me.Controls.Add(Me.btnProgram)
        Me.Controls.Add(Me.btnCheckMtpLeft)
        Me.Controls.Add(Me.chkTrim)
        Me.Controls.Add(Me.chkCnfg)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SugarloafR1Programmer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "XDPE132G5C Programmer"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkCnfg As System.Windows.Forms.CheckBox
    Friend WithEvents chkTrim As System.Windows.Forms.CheckBox
    Friend WithEvents lblTrimLeft As System.Windows.Forms.Label
    Friend WithEvents lblCnfgLeft As System.Windows.Forms.Label
    Friend WithEvents lblUserLeft As System.Windows.Forms.Label
    Friend WithEvents btnCheckMtpLeft As System.Windows.Forms.Button
    Friend WithEvents btnProgram As System.Windows.Forms.Button
    Friend WithEvents chkUser As System.Windows.Forms.CheckBox
    Friend WithEvents txtLog As System.Windows.Forms.TextBox
    Friend WithEvents btnHelp As System.Windows.Forms.Button
End Class

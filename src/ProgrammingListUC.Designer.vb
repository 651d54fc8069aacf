<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProgrammingListUC
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblDevice = New System.Windows.Forms.Label()
        Me.chkUser = New System.Windows.Forms.CheckBox()
        Me.chkMfr = New System.Windows.Forms.CheckBox()
        Me.lblUserMtpLeft = New System.Windows.Forms.Label()
        Me.lblConfigFile = New System.Windows.Forms.Label()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.lblMfrMtpLeft = New System.Windows.Forms.Label()
        Me.lblUserProgram = New System.Windows.Forms.Label()
        Me.lblUserVerify = New System.Windows.Forms.Label()
        Me.lblMfrVerify = New System.Windows.Forms.Label()
        Me.lblMfrProgram = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblTrimVerify = New System.Windows.Forms.Label()
        Me.lblTrimProgram = New System.Windows.Forms.Label()
        Me.lblTrimMtpLeft = New System.Windows.Forms.Label()
        Me.chkTrim = New System.Windows.Forms.CheckBox()
        Me.lblCRCFlag = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblDevice
        '
        Me.lblDevice.BackColor = System.Drawing.Color.White
        Me.lblDevice.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDevice.Location = New System.Drawing.Point(0, 0)
        Me.lblDevice.Name = "lblDevice"
        Me.lblDevice.Size = New System.Drawing.Size(120, 18)
        Me.lblDevice.TabIndex = 4
        Me.lblDevice.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkUser
        '
        Me.chkUser.AutoSize = True
        Me.chkUser.BackColor = System.Drawing.Color.White
        Me.chkUser.ForeColor = System.Drawing.Color.Black
        Me.chkUser.Location = New System.Drawing.Point(630, 2)
        Me.chkUser.Name = "chkUser"
        Me.chkUser.Size = New System.Drawing.Size(15, 14)
        Me.chkUser.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.chkUser, "Check to select User section")
        Me.chkUser.UseVisualStyleBackColor = False
        '
        'chkMfr
        '
        Me.chkMfr.AutoSize = True
        Me.chkMfr.BackColor = System.Drawing.Color.White
        Me.chkMfr.ForeColor = System.Drawing.Color.Black
        Me.chkMfr.Location = New System.Drawing.Point(700, 2)
        Me.chkMfr.Name = "chkMfr"
        Me.chkMfr.Size = New System.Drawing.Size(15, 14)
        Me.chkMfr.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.chkMfr, "Check to select MFR section")
        Me.chkMfr.UseVisualStyleBackColor = False
        Me.chkMfr.Visible = False
        '
        'lblUserMtpLeft
        '
        Me.lblUserMtpLeft.BackColor = System.Drawing.Color.White
        Me.lblUserMtpLeft.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUserMtpLeft.Location = New System.Drawing.Point(646, 0)
        Me.lblUserMtpLeft.Name = "lblUserMtpLeft"
        Me.lblUserMtpLeft.Size = New System.Drawing.Size(16, 18)
        Me.lblUserMtpLeft.TabIndex = 7
        Me.lblUserMtpLeft.Text = "0"
        Me.lblUserMtpLeft.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblUserMtpLeft, "User section MTP left")
        '
        'lblConfigFile
        '
        Me.lblConfigFile.BackColor = System.Drawing.Color.White
        Me.lblConfigFile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblConfigFile.ForeColor = System.Drawing.Color.Blue
        Me.lblConfigFile.Location = New System.Drawing.Point(159, 0)
        Me.lblConfigFile.Name = "lblConfigFile"
        Me.lblConfigFile.Size = New System.Drawing.Size(397, 18)
        Me.lblConfigFile.TabIndex = 8
        Me.lblConfigFile.Text = "Click to select a config file"
        Me.lblConfigFile.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAddress
        '
        Me.lblAddress.BackColor = System.Drawing.Color.White
        Me.lblAddress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAddress.Location = New System.Drawing.Point(121, 0)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(37, 18)
        Me.lblAddress.TabIndex = 9
        Me.lblAddress.Text = "08"
        Me.lblAddress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMfrMtpLeft
        '
        Me.lblMfrMtpLeft.BackColor = System.Drawing.Color.White
        Me.lblMfrMtpLeft.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMfrMtpLeft.Location = New System.Drawing.Point(716, 0)
        Me.lblMfrMtpLeft.Name = "lblMfrMtpLeft"
        Me.lblMfrMtpLeft.Size = New System.Drawing.Size(16, 18)
        Me.lblMfrMtpLeft.TabIndex = 10
        Me.lblMfrMtpLeft.Text = "0"
        Me.lblMfrMtpLeft.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblMfrMtpLeft, "MFR section MTP left")
        '
        'lblUserProgram
        '
        Me.lblUserProgram.BackColor = System.Drawing.Color.White
        Me.lblUserProgram.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUserProgram.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserProgram.Location = New System.Drawing.Point(663, 0)
        Me.lblUserProgram.Name = "lblUserProgram"
        Me.lblUserProgram.Size = New System.Drawing.Size(16, 18)
        Me.lblUserProgram.TabIndex = 11
        Me.lblUserProgram.Text = "P"
        Me.lblUserProgram.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblUserProgram, "User section programming pass or fail status")
        '
        'lblUserVerify
        '
        Me.lblUserVerify.BackColor = System.Drawing.Color.White
        Me.lblUserVerify.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUserVerify.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserVerify.Location = New System.Drawing.Point(680, 0)
        Me.lblUserVerify.Name = "lblUserVerify"
        Me.lblUserVerify.Size = New System.Drawing.Size(16, 18)
        Me.lblUserVerify.TabIndex = 12
        Me.lblUserVerify.Text = "V"
        Me.lblUserVerify.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblUserVerify, "User section verification pass or fail status")
        '
        'lblMfrVerify
        '
        Me.lblMfrVerify.BackColor = System.Drawing.Color.White
        Me.lblMfrVerify.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMfrVerify.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMfrVerify.Location = New System.Drawing.Point(750, 0)
        Me.lblMfrVerify.Name = "lblMfrVerify"
        Me.lblMfrVerify.Size = New System.Drawing.Size(16, 18)
        Me.lblMfrVerify.TabIndex = 14
        Me.lblMfrVerify.Text = "V"
        Me.lblMfrVerify.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblMfrVerify, "MFR section verification pass or fail status")
        '
        'lblMfrProgram
        '
        Me.lblMfrProgram.BackColor = System.Drawing.Color.White
        Me.lblMfrProgram.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMfrProgram.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMfrProgram.Location = New System.Drawing.Point(733, 0)
        Me.lblMfrProgram.Name = "lblMfrProgram"
        Me.lblMfrProgram.Size = New System.Drawing.Size(16, 18)
        Me.lblMfrProgram.TabIndex = 13
        Me.lblMfrProgram.Text = "P"
        Me.lblMfrProgram.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblMfrProgram, "MFR section programming pass or fail status")
        '
        'lblTrimVerify
        '
        Me.lblTrimVerify.BackColor = System.Drawing.Color.White
        Me.lblTrimVerify.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTrimVerify.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrimVerify.Location = New System.Drawing.Point(610, 0)
        Me.lblTrimVerify.Name = "lblTrimVerify"
        Me.lblTrimVerify.Size = New System.Drawing.Size(16, 18)
        Me.lblTrimVerify.TabIndex = 18
        Me.lblTrimVerify.Text = "V"
        Me.lblTrimVerify.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblTrimVerify, "User section verification pass or fail status")
        '
        'lblTrimProgram
        '
        Me.lblTrimProgram.BackColor = System.Drawing.Color.White
        Me.lblTrimProgram.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTrimProgram.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrimProgram.Location = New System.Drawing.Point(593, 0)
        Me.lblTrimProgram.Name = "lblTrimProgram"
        Me.lblTrimProgram.Size = New System.Drawing.Size(16, 18)
        Me.lblTrimProgram.TabIndex = 17
        Me.lblTrimProgram.Text = "P"
        Me.lblTrimProgram.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblTrimProgram, "User section programming pass or fail status")
        '
        'lblTrimMtpLeft
        '
        Me.lblTrimMtpLeft.BackColor = System.Drawing.Color.White
        Me.lblTrimMtpLeft.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTrimMtpLeft.Location = New System.Drawing.Point(576, 0)
        Me.lblTrimMtpLeft.Name = "lblTrimMtpLeft"
        Me.lblTrimMtpLeft.Size = New System.Drawing.Size(16, 18)
        Me.lblTrimMtpLeft.TabIndex = 16
        Me.lblTrimMtpLeft.Text = "0"
        Me.lblTrimMtpLeft.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblTrimMtpLeft, "Trim section MTP left")
        '
        'chkTrim
        '
        Me.chkTrim.AutoSize = True
        Me.chkTrim.BackColor = System.Drawing.Color.White
        Me.chkTrim.ForeColor = System.Drawing.Color.Black
        Me.chkTrim.Location = New System.Drawing.Point(560, 2)
        Me.chkTrim.Name = "chkTrim"
        Me.chkTrim.Size = New System.Drawing.Size(15, 14)
        Me.chkTrim.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.chkTrim, "Check to select User section")
        Me.chkTrim.UseVisualStyleBackColor = False
        Me.chkTrim.Visible = False
        '
        'lblCRCFlag
        '
        Me.lblCRCFlag.BackColor = System.Drawing.Color.White
        Me.lblCRCFlag.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCRCFlag.Location = New System.Drawing.Point(769, 0)
        Me.lblCRCFlag.Name = "lblCRCFlag"
        Me.lblCRCFlag.Size = New System.Drawing.Size(42, 18)
        Me.lblCRCFlag.TabIndex = 19
        Me.lblCRCFlag.Text = "0  0  0"
        Me.lblCRCFlag.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ProgrammingListUC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblCRCFlag)
        Me.Controls.Add(Me.lblTrimVerify)
        Me.Controls.Add(Me.lblTrimProgram)
        Me.Controls.Add(Me.lblTrimMtpLeft)
        Me.Controls.Add(Me.chkTrim)
        Me.Controls.Add(Me.lblMfrVerify)
        Me.Controls.Add(Me.lblMfrProgram)
        Me.Controls.Add(Me.lblUserVerify)
        Me.Controls.Add(Me.lblUserProgram)
        Me.Controls.Add(Me.lblMfrMtpLeft)
        Me.Controls.Add(Me.lblAddress)
        Me.Controls.Add(Me.lblConfigFile)
        Me.Controls.Add(Me.lblUserMtpLeft)
        Me.Controls.Add(Me.chkMfr)
        Me.Controls.Add(Me.lblDevice)
        Me.Controls.Add(Me.chkUser)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ProgrammingListUC"
        Me.Size = New System.Drawing.Size(814, 18)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDevice As System.Windows.Forms.Label
    Friend WithEvents chkUser As System.Windows.Forms.CheckBox
    Friend WithEvents chkMfr As System.Windows.Forms.CheckBox
    Friend WithEvents lblUserMtpLeft As System.Windows.Forms.Label
    Friend WithEvents lblConfigFile As System.Windows.Forms.Label
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents lblMfrMtpLeft As System.Windows.Forms.Label
    Friend WithEvents lblUserProgram As System.Windows.Forms.Label
    Friend WithEvents lblUserVerify As System.Windows.Forms.Label
    Friend WithEvents lblMfrVerify As System.Windows.Forms.Label
    Friend WithEvents lblMfrProgram As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblTrimVerify As System.Windows.Forms.Label
    Friend WithEvents lblTrimProgram As System.Windows.Forms.Label
    Friend WithEvents lblTrimMtpLeft As System.Windows.Forms.Label
    Friend WithEvents chkTrim As System.Windows.Forms.CheckBox
    Friend WithEvents lblCRCFlag As System.Windows.Forms.Label

End Class

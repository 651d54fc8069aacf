<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RangeleyProgrammerListUC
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
        Me.lbConfigNo = New System.Windows.Forms.Label()
        Me.lblConfigFile = New System.Windows.Forms.Label()
        Me.lblUserVerify = New System.Windows.Forms.Label()
        Me.lblUserProgram = New System.Windows.Forms.Label()
        Me.chkUser = New System.Windows.Forms.CheckBox()
        Me.lblCRCFlag = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lbConfigNo
        '
        Me.lbConfigNo.BackColor = System.Drawing.Color.White
        Me.lbConfigNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbConfigNo.Location = New System.Drawing.Point(0, 0)
        Me.lbConfigNo.Name = "lbConfigNo"
        Me.lbConfigNo.Size = New System.Drawing.Size(25, 18)
        Me.lbConfigNo.TabIndex = 11
        Me.lbConfigNo.Text = "1"
        Me.lbConfigNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblConfigFile
        '
        Me.lblConfigFile.BackColor = System.Drawing.Color.White
        Me.lblConfigFile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblConfigFile.ForeColor = System.Drawing.Color.Blue
        Me.lblConfigFile.Location = New System.Drawing.Point(27, 0)
        Me.lblConfigFile.Name = "lblConfigFile"
        Me.lblConfigFile.Size = New System.Drawing.Size(330, 18)
        Me.lblConfigFile.TabIndex = 10
        Me.lblConfigFile.Text = "Click to select a config file"
        Me.lblConfigFile.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUserVerify
        '
        Me.lblUserVerify.BackColor = System.Drawing.Color.White
        Me.lblUserVerify.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUserVerify.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserVerify.Location = New System.Drawing.Point(393, 0)
        Me.lblUserVerify.Name = "lblUserVerify"
        Me.lblUserVerify.Size = New System.Drawing.Size(16, 18)
        Me.lblUserVerify.TabIndex = 15
        Me.lblUserVerify.Text = "V"
        Me.lblUserVerify.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUserProgram
        '
        Me.lblUserProgram.BackColor = System.Drawing.Color.White
        Me.lblUserProgram.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUserProgram.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserProgram.Location = New System.Drawing.Point(376, 0)
        Me.lblUserProgram.Name = "lblUserProgram"
        Me.lblUserProgram.Size = New System.Drawing.Size(16, 18)
        Me.lblUserProgram.TabIndex = 14
        Me.lblUserProgram.Text = "P"
        Me.lblUserProgram.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkUser
        '
        Me.chkUser.AutoSize = True
        Me.chkUser.BackColor = System.Drawing.Color.White
        Me.chkUser.ForeColor = System.Drawing.Color.Black
        Me.chkUser.Location = New System.Drawing.Point(360, 2)
        Me.chkUser.Name = "chkUser"
        Me.chkUser.Size = New System.Drawing.Size(15, 14)
        Me.chkUser.TabIndex = 13
        Me.chkUser.UseVisualStyleBackColor = False
        '
        'lblCRCFlag
        '
        Me.lblCRCFlag.BackColor = System.Drawing.Color.White
        Me.lblCRCFlag.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCRCFlag.Location = New System.Drawing.Point(412, 0)
        Me.lblCRCFlag.Name = "lblCRCFlag"
        Me.lblCRCFlag.Size = New System.Drawing.Size(35, 18)
        Me.lblCRCFlag.TabIndex = 20
        Me.lblCRCFlag.Text = "0 0 0"
        Me.lblCRCFlag.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'AcadiaProgrammerListUC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblCRCFlag)
        Me.Controls.Add(Me.lblUserVerify)
        Me.Controls.Add(Me.lblUserProgram)
        Me.Controls.Add(Me.chkUser)
        Me.Controls.Add(Me.lbConfigNo)
        Me.Controls.Add(Me.lblConfigFile)
        Me.Name = "AcadiaProgrammerListUC"
        Me.Size = New System.Drawing.Size(447, 18)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbConfigNo As System.Windows.Forms.Label
    Friend WithEvents lblConfigFile As System.Windows.Forms.Label
    Friend WithEvents lblUserVerify As System.Windows.Forms.Label
    Friend WithEvents lblUserProgram As System.Windows.Forms.Label
    Friend WithEvents chkUser As System.Windows.Forms.CheckBox
    Friend WithEvents lblCRCFlag As System.Windows.Forms.Label

End Class

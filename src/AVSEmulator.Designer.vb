<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AVSEmulator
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboAvsCmd = New System.Windows.Forms.ComboBox()
        Me.chkCmdGroup = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboDataType = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.nudSelect = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtData = New System.Windows.Forms.TextBox()
        Me.btnSend = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtTxFrame = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtRxFrame = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblAck = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblRxData = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblRxCrc = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tssMessage = New System.Windows.Forms.ToolStripStatusLabel()
        CType(Me.nudSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Command"
        '
        'cboAvsCmd
        '
        Me.cboAvsCmd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAvsCmd.Items.AddRange(New Object() {"Write and Commit", "Write and Hold", "Read"})
        Me.cboAvsCmd.Location = New System.Drawing.Point(100, 12)
        Me.cboAvsCmd.Name = "cboAvsCmd"
        Me.cboAvsCmd.Size = New System.Drawing.Size(150, 21)
        Me.cboAvsCmd.TabIndex = 0
        '
        'chkCmdGroup
        '
        Me.chkCmdGroup.AutoSize = True
        Me.chkCmdGroup.Location = New System.Drawing.Point(260, 14)
        Me.chkCmdGroup.Name = "chkCmdGroup"
        Me.chkCmdGroup.TabIndex = 1
        Me.chkCmdGroup.Text = "Vendor group"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Data Type"
        '
        'cboDataType
        '
        Me.cboDataType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDataType.Items.AddRange(New Object() {"0 Target Rail Voltage", "1 Vout Transition Rate", "2 Current Read", "3 Temperature Read", "4 Reset Voltage", "5 Power Mode", "14 Status", "15 Version"})
        Me.cboDataType.Location = New System.Drawing.Point(100, 39)
        Me.cboDataType.Name = "cboDataType"
        Me.cboDataType.Size = New System.Drawing.Size(150, 21)
        Me.cboDataType.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Select (Rail)"
        '
        'nudSelect
        '
        Me.nudSelect.Location = New System.Drawing.Point(100, 66)
        Me.nudSelect.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.nudSelect.Name = "nudSelect"
        Me.nudSelect.Size = New System.Drawing.Size(50, 20)
        Me.nudSelect.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 95)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Data (hex)"
        '
        'txtData
        '
        Me.txtData.Location = New System.Drawing.Point(100, 92)
        Me.txtData.MaxLength = 4
        Me.txtData.Name = "txtData"
        Me.txtData.Size = New System.Drawing.Size(50, 20)
        Me.txtData.TabIndex = 4
        Me.txtData.Text = "0000"
        '
        'btnSend
        '
        Me.btnSend.Location = New System.Drawing.Point(260, 90)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(75, 25)
        Me.btnSend.TabIndex = 5
        Me.btnSend.Text = "Send"
        Me.btnSend.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 130)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Tx Frame"
        '
        'txtTxFrame
        '
        Me.txtTxFrame.Location = New System.Drawing.Point(100, 127)
        Me.txtTxFrame.Name = "txtTxFrame"
        Me.txtTxFrame.ReadOnly = True
        Me.txtTxFrame.Size = New System.Drawing.Size(80, 20)
        Me.txtTxFrame.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 156)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Rx Frame"
        '
        'txtRxFrame
        '
        Me.txtRxFrame.Location = New System.Drawing.Point(100, 153)
        Me.txtRxFrame.Name = "txtRxFrame"
        Me.txtRxFrame.ReadOnly = True
        Me.txtRxFrame.Size = New System.Drawing.Size(80, 20)
        Me.txtRxFrame.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 182)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Ack"
        '
        'lblAck
        '
        Me.lblAck.AutoSize = True
        Me.lblAck.Location = New System.Drawing.Point(100, 182)
        Me.lblAck.Name = "lblAck"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 202)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Status"
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(100, 202)
        Me.lblStatus.Name = "lblStatus"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 222)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Data"
        '
        'lblRxData
        '
        Me.lblRxData.AutoSize = True
        Me.lblRxData.Location = New System.Drawing.Point(100, 222)
        Me.lblRxData.Name = "lblRxData"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 242)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "CRC"
        '
        'lblRxCrc
        '
        Me.lblRxCrc.AutoSize = True
        Me.lblRxCrc.Location = New System.Drawing.Point(100, 242)
        Me.lblRxCrc.Name = "lblRxCrc"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssMessage})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 270)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(360, 22)
        '
        'tssMessage
        '
        Me.tssMessage.Name = "tssMessage"
        Me.tssMessage.Text = "Ready"
        '
        'AVSEmulator
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(360, 292)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.lblRxCrc)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lblRxData)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lblAck)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtRxFrame)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtTxFrame)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnSend)
        Me.Controls.Add(Me.txtData)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.nudSelect)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cboDataType)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chkCmdGroup)
        Me.Controls.Add(Me.cboAvsCmd)
        Me.Controls.Add(Me.Label1)
        Me.Name = "AVSEmulator"
        Me.Text = "AVSBus Emulator"
        CType(Me.nudSelect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboAvsCmd As System.Windows.Forms.ComboBox
    Friend WithEvents chkCmdGroup As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboDataType As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents nudSelect As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtData As System.Windows.Forms.TextBox
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtTxFrame As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtRxFrame As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblAck As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblRxData As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblRxCrc As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tssMessage As System.Windows.Forms.ToolStripStatusLabel
End Class

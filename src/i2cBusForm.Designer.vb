<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class i2cBusForm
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lstAddress = New System.Windows.Forms.ListBox()
        Me.chkSkipReserved = New System.Windows.Forms.CheckBox()
        Me.btnScan = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cboSpeed = New System.Windows.Forms.ComboBox()
        Me.btnSetSpeed = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tssMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lstAddress)
        Me.GroupBox1.Controls.Add(Me.chkSkipReserved)
        Me.GroupBox1.Controls.Add(Me.btnScan)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(260, 200)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "i2c Scan Address"
        '
        'lstAddress
        '
        Me.lstAddress.FormattingEnabled = True
        Me.lstAddress.Location = New System.Drawing.Point(140, 20)
        Me.lstAddress.Name = "lstAddress"
        Me.lstAddress.Size = New System.Drawing.Size(110, 170)
        Me.lstAddress.TabIndex = 2
        '
        'chkSkipReserved
        '
        Me.chkSkipReserved.Location = New System.Drawing.Point(10, 55)
        Me.chkSkipReserved.Name = "chkSkipReserved"
        Me.chkSkipReserved.Size = New System.Drawing.Size(125, 34)
        Me.chkSkipReserved.TabIndex = 1
        Me.chkSkipReserved.Text = "Skip reserved addresses"
        Me.chkSkipReserved.UseVisualStyleBackColor = True
        '
        'btnScan
        '
        Me.btnScan.Location = New System.Drawing.Point(10, 22)
        Me.btnScan.Name = "btnScan"
        Me.btnScan.Size = New System.Drawing.Size(110, 27)
        Me.btnScan.TabIndex = 0
        Me.btnScan.Text = "Scan"
        Me.btnScan.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cboSpeed)
        Me.GroupBox2.Controls.Add(Me.btnSetSpeed)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 214)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(260, 58)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "i2c Bus Speed"
        '
        'cboSpeed
        '
        Me.cboSpeed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSpeed.FormattingEnabled = True
        Me.cboSpeed.Items.AddRange(New Object() {"100 KHz", "200 KHz", "400 KHz"})
        Me.cboSpeed.Location = New System.Drawing.Point(10, 22)
        Me.cboSpeed.Name = "cboSpeed"
        Me.cboSpeed.Size = New System.Drawing.Size(110, 21)
        Me.cboSpeed.TabIndex = 0
        '
        'btnSetSpeed
        '
        Me.btnSetSpeed.Location = New System.Drawing.Point(140, 19)
        Me.btnSetSpeed.Name = "btnSetSpeed"
        Me.btnSetSpeed.Size = New System.Drawing.Size(110, 27)
        Me.btnSetSpeed.TabIndex = 1
        Me.btnSetSpeed.Text = "Set Speed"
        Me.btnSetSpeed.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssMessage})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 280)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(276, 22)
        Me.StatusStrip1.TabIndex = 2
        '
        'tssMessage
        '
        Me.tssMessage.Name = "tssMessage"
        Me.tssMessage.Size = New System.Drawing.Size(39, 17)
        Me.tssMessage.Text = "Ready"
        '
        'i2cBusForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(276, 302)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "i2cBusForm"
        Me.Text = "i2c Bus"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lstAddress As System.Windows.Forms.ListBox
    Friend WithEvents chkSkipReserved As System.Windows.Forms.CheckBox
    Friend WithEvents btnScan As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cboSpeed As System.Windows.Forms.ComboBox
    Friend WithEvents btnSetSpeed As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tssMessage As System.Windows.Forms.ToolStripStatusLabel
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TextAddressEditor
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
        Me.txtNodeText = New System.Windows.Forms.TextBox()
        Me.label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.nudPMBusAddress = New System.Windows.Forms.NumericUpDown()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.pnlPMBusAddress = New System.Windows.Forms.Panel()
        Me.pnlI2CAddress = New System.Windows.Forms.Panel()
        Me.nudI2CAddress = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.nudPMBusAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPMBusAddress.SuspendLayout()
        Me.pnlI2CAddress.SuspendLayout()
        CType(Me.nudI2CAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtNodeText
        '
        Me.txtNodeText.Location = New System.Drawing.Point(74, 88)
        Me.txtNodeText.Name = "txtNodeText"
        Me.txtNodeText.Size = New System.Drawing.Size(124, 20)
        Me.txtNodeText.TabIndex = 5
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(16, 91)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(57, 13)
        Me.label1.TabIndex = 4
        Me.label1.Text = "Node Text"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 13)
        Me.Label5.TabIndex = 559
        Me.Label5.Text = "PMBus 0 x"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudPMBusAddress
        '
        Me.nudPMBusAddress.Hexadecimal = True
        Me.nudPMBusAddress.Location = New System.Drawing.Point(63, 6)
        Me.nudPMBusAddress.Maximum = New Decimal(New Integer() {127, 0, 0, 0})
        Me.nudPMBusAddress.Name = "nudPMBusAddress"
        Me.nudPMBusAddress.Size = New System.Drawing.Size(45, 20)
        Me.nudPMBusAddress.TabIndex = 558
        Me.nudPMBusAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudPMBusAddress.Value = New Decimal(New Integer() {112, 0, 0, 0})
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(121, 118)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(55, 24)
        Me.btnCancel.TabIndex = 561
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.Location = New System.Drawing.Point(47, 118)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(55, 24)
        Me.btnOK.TabIndex = 560
        Me.btnOK.Text = "OK"
        '
        'pnlPMBusAddress
        '
        Me.pnlPMBusAddress.Controls.Add(Me.nudPMBusAddress)
        Me.pnlPMBusAddress.Controls.Add(Me.Label5)
        Me.pnlPMBusAddress.Enabled = False
        Me.pnlPMBusAddress.Location = New System.Drawing.Point(11, 49)
        Me.pnlPMBusAddress.Name = "pnlPMBusAddress"
        Me.pnlPMBusAddress.Size = New System.Drawing.Size(187, 32)
        Me.pnlPMBusAddress.TabIndex = 562
        '
        'pnlI2CAddress
        '
        Me.pnlI2CAddress.Controls.Add(Me.nudI2CAddress)
        Me.pnlI2CAddress.Controls.Add(Me.Label2)
        Me.pnlI2CAddress.Enabled = False
        Me.pnlI2CAddress.Location = New System.Drawing.Point(12, 11)
        Me.pnlI2CAddress.Name = "pnlI2CAddress"
        Me.pnlI2CAddress.Size = New System.Drawing.Size(186, 32)
        Me.pnlI2CAddress.TabIndex = 563
        '
        'nudI2CAddress
        '
        Me.nudI2CAddress.Cursor = System.Windows.Forms.Cursors.No
        Me.nudI2CAddress.Hexadecimal = True
        Me.nudI2CAddress.Location = New System.Drawing.Point(63, 6)
        Me.nudI2CAddress.Maximum = New Decimal(New Integer() {127, 0, 0, 0})
        Me.nudI2CAddress.Name = "nudI2CAddress"
        Me.nudI2CAddress.Size = New System.Drawing.Size(45, 20)
        Me.nudI2CAddress.TabIndex = 558
        Me.nudI2CAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudI2CAddress.Value = New Decimal(New Integer() {112, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(24, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 559
        Me.Label2.Text = "I2C 0 x"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextAddressEditor
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(215, 159)
        Me.Controls.Add(Me.pnlI2CAddress)
        Me.Controls.Add(Me.pnlPMBusAddress)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtNodeText)
        Me.Controls.Add(Me.label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(231, 193)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(231, 193)
        Me.Name = "TextAddressEditor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Text Address Editor"
        CType(Me.nudPMBusAddress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPMBusAddress.ResumeLayout(False)
        Me.pnlPMBusAddress.PerformLayout()
        Me.pnlI2CAddress.ResumeLayout(False)
        Me.pnlI2CAddress.PerformLayout()
        CType(Me.nudI2CAddress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents txtNodeText As System.Windows.Forms.TextBox
    Private WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents nudPMBusAddress As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents pnlPMBusAddress As System.Windows.Forms.Panel
    Friend WithEvents pnlI2CAddress As System.Windows.Forms.Panel
    Friend WithEvents nudI2CAddress As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class

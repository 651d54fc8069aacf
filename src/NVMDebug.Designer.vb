<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NVMDebug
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
        Me.btnReadNVM = New System.Windows.Forms.Button()
        Me.nudUserImage = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        CType(Me.nudUserImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnReadNVM
        '
        Me.btnReadNVM.Location = New System.Drawing.Point(36, 105)
        Me.btnReadNVM.Name = "btnReadNVM"
        Me.btnReadNVM.Size = New System.Drawing.Size(140, 68)
        Me.btnReadNVM.TabIndex = 0
        Me.btnReadNVM.Text = "Read NVM"
        Me.btnReadNVM.UseVisualStyleBackColor = True
        '
        'nudUserImage
        '
        Me.nudUserImage.Location = New System.Drawing.Point(36, 67)
        Me.nudUserImage.Maximum = New Decimal(New Integer() {27, 0, 0, 0})
        Me.nudUserImage.Name = "nudUserImage"
        Me.nudUserImage.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.nudUserImage.Size = New System.Drawing.Size(140, 20)
        Me.nudUserImage.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(76, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "User Image"
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(76, 202)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(60, 13)
        Me.lblStatus.TabIndex = 3
        Me.lblStatus.Text = "Status: Idle"
        '
        'NVMDebug
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(223, 257)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.nudUserImage)
        Me.Controls.Add(Me.btnReadNVM)
        Me.Name = "NVMDebug"
        Me.Text = "NVMDebug"
        CType(Me.nudUserImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnReadNVM As System.Windows.Forms.Button
    Friend WithEvents nudUserImage As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SaddlebackDeviceMode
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
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tssMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.radLoop1AVSMode = New System.Windows.Forms.RadioButton()
        Me.radLoop1PMBusMode = New System.Windows.Forms.RadioButton()
        Me.grpLoop1 = New System.Windows.Forms.GroupBox()
        Me.grpLoop2 = New System.Windows.Forms.GroupBox()
        Me.radLoop2PMBusMode = New System.Windows.Forms.RadioButton()
        Me.radLoop2AVSMode = New System.Windows.Forms.RadioButton()
        Me.StatusStrip1.SuspendLayout()
        Me.grpLoop1.SuspendLayout()
        Me.grpLoop2.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.White
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssMessage})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 165)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(310, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 887
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tssMessage
        '
        Me.tssMessage.AutoSize = False
        Me.tssMessage.Name = "tssMessage"
        Me.tssMessage.Size = New System.Drawing.Size(175, 17)
        Me.tssMessage.Text = "Ready"
        Me.tssMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnApply
        '
        Me.btnApply.Location = New System.Drawing.Point(227, 130)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(65, 23)
        Me.btnApply.TabIndex = 890
        Me.btnApply.Text = "Apply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(122, 130)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(65, 24)
        Me.btnCancel.TabIndex = 889
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.Location = New System.Drawing.Point(22, 130)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(65, 24)
        Me.btnOK.TabIndex = 888
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'radLoop1AVSMode
        '
        Me.radLoop1AVSMode.AutoSize = True
        Me.radLoop1AVSMode.Location = New System.Drawing.Point(10, 25)
        Me.radLoop1AVSMode.Name = "radLoop1AVSMode"
        Me.radLoop1AVSMode.Size = New System.Drawing.Size(101, 17)
        Me.radLoop1AVSMode.TabIndex = 0
        Me.radLoop1AVSMode.TabStop = True
        Me.radLoop1AVSMode.Text = "AVS Vout Mode"
        Me.radLoop1AVSMode.UseVisualStyleBackColor = True
        '
        'radLoop1PMBusMode
        '
        Me.radLoop1PMBusMode.AutoSize = True
        Me.radLoop1PMBusMode.Location = New System.Drawing.Point(10, 61)
        Me.radLoop1PMBusMode.Name = "radLoop1PMBusMode"
        Me.radLoop1PMBusMode.Size = New System.Drawing.Size(114, 17)
        Me.radLoop1PMBusMode.TabIndex = 1
        Me.radLoop1PMBusMode.TabStop = True
        Me.radLoop1PMBusMode.Text = "PMBus Vout Mode"
        Me.radLoop1PMBusMode.UseVisualStyleBackColor = True
        '
        'grpLoop1
        '
        Me.grpLoop1.Controls.Add(Me.radLoop1PMBusMode)
        Me.grpLoop1.Controls.Add(Me.radLoop1AVSMode)
        Me.grpLoop1.Location = New System.Drawing.Point(12, 12)
        Me.grpLoop1.Name = "grpLoop1"
        Me.grpLoop1.Size = New System.Drawing.Size(134, 100)
        Me.grpLoop1.TabIndex = 891
        Me.grpLoop1.TabStop = False
        Me.grpLoop1.Text = "Loop 1"
        '
        'grpLoop2
        '
        Me.grpLoop2.Controls.Add(Me.radLoop2PMBusMode)
        Me.grpLoop2.Controls.Add(Me.radLoop2AVSMode)
        Me.grpLoop2.Location = New System.Drawing.Point(158, 12)
        Me.grpLoop2.Name = "grpLoop2"
        Me.grpLoop2.Size = New System.Drawing.Size(134, 100)
        Me.grpLoop2.TabIndex = 892
        Me.grpLoop2.TabStop = False
        Me.grpLoop2.Text = "Loop 2"
        '
        'radLoop2PMBusMode
        '
        Me.radLoop2PMBusMode.AutoSize = True
        Me.radLoop2PMBusMode.Location = New System.Drawing.Point(10, 61)
        Me.radLoop2PMBusMode.Name = "radLoop2PMBusMode"
        Me.radLoop2PMBusMode.Size = New System.Drawing.Size(114, 17)
        Me.radLoop2PMBusMode.TabIndex = 1
        Me.radLoop2PMBusMode.TabStop = True
        Me.radLoop2PMBusMode.Text = "PMBus Vout Mode"
        Me.radLoop2PMBusMode.UseVisualStyleBackColor = True
        '
        'radLoop2AVSMode
        '
        Me.radLoop2AVSMode.AutoSize = True
        Me.radLoop2AVSMode.Location = New System.Drawing.Point(10, 25)
        Me.radLoop2AVSMode.Name = "radLoop2AVSMode"
        Me.radLoop2AVSMode.Size = New System.Drawing.Size(101, 17)
        Me.radLoop2AVSMode.TabIndex = 0
        Me.radLoop2AVSMode.TabStop = True
        Me.radLoop2AVSMode.Text = "AVS Vout Mode"
        Me.radLoop2AVSMode.UseVisualStyleBackColor = True
        '
        'SaddlebackDeviceMode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(310, 187)
        Me.Controls.Add(Me.grpLoop2)
        Me.Controls.Add(Me.grpLoop1)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.StatusStrip1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SaddlebackDeviceMode"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "IR35223 Device Mode"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.grpLoop1.ResumeLayout(False)
        Me.grpLoop1.PerformLayout()
        Me.grpLoop2.ResumeLayout(False)
        Me.grpLoop2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tssMessage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents radLoop1PMBusMode As System.Windows.Forms.RadioButton
    Friend WithEvents radLoop1AVSMode As System.Windows.Forms.RadioButton
    Friend WithEvents grpLoop1 As System.Windows.Forms.GroupBox
    Friend WithEvents grpLoop2 As System.Windows.Forms.GroupBox
    Friend WithEvents radLoop2PMBusMode As System.Windows.Forms.RadioButton
    Friend WithEvents radLoop2AVSMode As System.Windows.Forms.RadioButton
End Class

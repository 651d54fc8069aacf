<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SaddlebackPhaseCurrentCalibration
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
        Me.btnCalibratePhaseCurrent = New System.Windows.Forms.Button()
        Me.tssSaddlebackPhaseCurrentCalibration = New System.Windows.Forms.ToolStrip()
        Me.tssMessage = New System.Windows.Forms.ToolStripLabel()
        Me.mnuSaddlebackPhaseCurrentCalibration = New System.Windows.Forms.MenuStrip()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeCalibrationTypeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutomaticCalibrationMode = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuManualCalibrationMode = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectLoopToTuneToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTuneTargetLoop1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTuneTargetLoop2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtCalibratePhaseCurrentsOutput = New System.Windows.Forms.TextBox()
        Me.btnOpenLogFile = New System.Windows.Forms.Button()
        Me.tssSaddlebackPhaseCurrentCalibration.SuspendLayout()
        Me.mnuSaddlebackPhaseCurrentCalibration.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCalibratePhaseCurrent
        '
        Me.btnCalibratePhaseCurrent.Location = New System.Drawing.Point(295, 27)
        Me.btnCalibratePhaseCurrent.Name = "btnCalibratePhaseCurrent"
        Me.btnCalibratePhaseCurrent.Size = New System.Drawing.Size(142, 44)
        Me.btnCalibratePhaseCurrent.TabIndex = 0
        Me.btnCalibratePhaseCurrent.Text = "Calibrate Phase Currents"
        Me.btnCalibratePhaseCurrent.UseVisualStyleBackColor = True
        Me.btnCalibratePhaseCurrent.Visible = False
        '
        'tssSaddlebackPhaseCurrentCalibration
        '
        Me.tssSaddlebackPhaseCurrentCalibration.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tssSaddlebackPhaseCurrentCalibration.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssMessage})
        Me.tssSaddlebackPhaseCurrentCalibration.Location = New System.Drawing.Point(0, 503)
        Me.tssSaddlebackPhaseCurrentCalibration.Name = "tssSaddlebackPhaseCurrentCalibration"
        Me.tssSaddlebackPhaseCurrentCalibration.Size = New System.Drawing.Size(751, 25)
        Me.tssSaddlebackPhaseCurrentCalibration.TabIndex = 1
        Me.tssSaddlebackPhaseCurrentCalibration.Text = "ToolStrip1"
        '
        'tssMessage
        '
        Me.tssMessage.Name = "tssMessage"
        Me.tssMessage.Size = New System.Drawing.Size(39, 22)
        Me.tssMessage.Text = "Ready"
        '
        'mnuSaddlebackPhaseCurrentCalibration
        '
        Me.mnuSaddlebackPhaseCurrentCalibration.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionsToolStripMenuItem})
        Me.mnuSaddlebackPhaseCurrentCalibration.Location = New System.Drawing.Point(0, 0)
        Me.mnuSaddlebackPhaseCurrentCalibration.Name = "mnuSaddlebackPhaseCurrentCalibration"
        Me.mnuSaddlebackPhaseCurrentCalibration.Size = New System.Drawing.Size(751, 24)
        Me.mnuSaddlebackPhaseCurrentCalibration.TabIndex = 2
        Me.mnuSaddlebackPhaseCurrentCalibration.Text = "MenuStrip1"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ChangeCalibrationTypeToolStripMenuItem, Me.SelectLoopToTuneToolStripMenuItem1})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.OptionsToolStripMenuItem.Text = "Options"
        '
        'ChangeCalibrationTypeToolStripMenuItem
        '
        Me.ChangeCalibrationTypeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAutomaticCalibrationMode, Me.mnuManualCalibrationMode})
        Me.ChangeCalibrationTypeToolStripMenuItem.Name = "ChangeCalibrationTypeToolStripMenuItem"
        Me.ChangeCalibrationTypeToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.ChangeCalibrationTypeToolStripMenuItem.Text = "Change Calibration Type"
        Me.ChangeCalibrationTypeToolStripMenuItem.Visible = False
        '
        'mnuAutomaticCalibrationMode
        '
        Me.mnuAutomaticCalibrationMode.Checked = True
        Me.mnuAutomaticCalibrationMode.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuAutomaticCalibrationMode.Name = "mnuAutomaticCalibrationMode"
        Me.mnuAutomaticCalibrationMode.Size = New System.Drawing.Size(225, 22)
        Me.mnuAutomaticCalibrationMode.Text = "Automatic Calibration Mode"
        '
        'mnuManualCalibrationMode
        '
        Me.mnuManualCalibrationMode.Name = "mnuManualCalibrationMode"
        Me.mnuManualCalibrationMode.Size = New System.Drawing.Size(225, 22)
        Me.mnuManualCalibrationMode.Text = "Manual Calibration Mode"
        '
        'SelectLoopToTuneToolStripMenuItem1
        '
        Me.SelectLoopToTuneToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTuneTargetLoop1, Me.mnuTuneTargetLoop2})
        Me.SelectLoopToTuneToolStripMenuItem1.Name = "SelectLoopToTuneToolStripMenuItem1"
        Me.SelectLoopToTuneToolStripMenuItem1.Size = New System.Drawing.Size(204, 22)
        Me.SelectLoopToTuneToolStripMenuItem1.Text = "Select Loop to Tune"
        '
        'mnuTuneTargetLoop1
        '
        Me.mnuTuneTargetLoop1.Checked = True
        Me.mnuTuneTargetLoop1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuTuneTargetLoop1.Name = "mnuTuneTargetLoop1"
        Me.mnuTuneTargetLoop1.Size = New System.Drawing.Size(110, 22)
        Me.mnuTuneTargetLoop1.Text = "Loop 1"
        '
        'mnuTuneTargetLoop2
        '
        Me.mnuTuneTargetLoop2.Enabled = False
        Me.mnuTuneTargetLoop2.Name = "mnuTuneTargetLoop2"
        Me.mnuTuneTargetLoop2.Size = New System.Drawing.Size(110, 22)
        Me.mnuTuneTargetLoop2.Text = "Loop 2"
        '
        'txtCalibratePhaseCurrentsOutput
        '
        Me.txtCalibratePhaseCurrentsOutput.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCalibratePhaseCurrentsOutput.Location = New System.Drawing.Point(12, 83)
        Me.txtCalibratePhaseCurrentsOutput.Multiline = True
        Me.txtCalibratePhaseCurrentsOutput.Name = "txtCalibratePhaseCurrentsOutput"
        Me.txtCalibratePhaseCurrentsOutput.ReadOnly = True
        Me.txtCalibratePhaseCurrentsOutput.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCalibratePhaseCurrentsOutput.Size = New System.Drawing.Size(727, 361)
        Me.txtCalibratePhaseCurrentsOutput.TabIndex = 3
        Me.txtCalibratePhaseCurrentsOutput.Visible = False
        '
        'btnOpenLogFile
        '
        Me.btnOpenLogFile.Location = New System.Drawing.Point(295, 450)
        Me.btnOpenLogFile.Name = "btnOpenLogFile"
        Me.btnOpenLogFile.Size = New System.Drawing.Size(142, 50)
        Me.btnOpenLogFile.TabIndex = 4
        Me.btnOpenLogFile.Text = "Open Log File"
        Me.btnOpenLogFile.UseVisualStyleBackColor = True
        '
        'SaddlebackPhaseCurrentCalibration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(751, 528)
        Me.Controls.Add(Me.btnOpenLogFile)
        Me.Controls.Add(Me.txtCalibratePhaseCurrentsOutput)
        Me.Controls.Add(Me.tssSaddlebackPhaseCurrentCalibration)
        Me.Controls.Add(Me.mnuSaddlebackPhaseCurrentCalibration)
        Me.Controls.Add(Me.btnCalibratePhaseCurrent)
        Me.MainMenuStrip = Me.mnuSaddlebackPhaseCurrentCalibration
        Me.Name = "SaddlebackPhaseCurrentCalibration"
        Me.Text = "IR35223 Phase Current Calibration"
        Me.tssSaddlebackPhaseCurrentCalibration.ResumeLayout(False)
        Me.tssSaddlebackPhaseCurrentCalibration.PerformLayout()
        Me.mnuSaddlebackPhaseCurrentCalibration.ResumeLayout(False)
        Me.mnuSaddlebackPhaseCurrentCalibration.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCalibratePhaseCurrent As System.Windows.Forms.Button
    Friend WithEvents tssSaddlebackPhaseCurrentCalibration As System.Windows.Forms.ToolStrip
    Friend WithEvents tssMessage As System.Windows.Forms.ToolStripLabel
    Friend WithEvents mnuSaddlebackPhaseCurrentCalibration As System.Windows.Forms.MenuStrip
    Friend WithEvents txtCalibratePhaseCurrentsOutput As System.Windows.Forms.TextBox
    Friend WithEvents btnOpenLogFile As System.Windows.Forms.Button
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangeCalibrationTypeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuManualCalibrationMode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutomaticCalibrationMode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectLoopToTuneToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTuneTargetLoop1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTuneTargetLoop2 As System.Windows.Forms.ToolStripMenuItem
End Class

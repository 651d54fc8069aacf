<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ATALoopUC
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
        Me.grpFastControl = New System.Windows.Forms.GroupBox()
        Me.grpDiodeBrake = New System.Windows.Forms.GroupBox()
        Me.chkTuningOn = New System.Windows.Forms.CheckBox()
        Me.chkEnableDiodeBrake = New System.Windows.Forms.CheckBox()
        Me.nudErrLth = New System.Windows.Forms.NumericUpDown()
        Me.lblErrLth = New System.Windows.Forms.Label()
        Me.nudFcP = New System.Windows.Forms.NumericUpDown()
        Me.lblFcP = New System.Windows.Forms.Label()
        Me.nudFcD = New System.Windows.Forms.NumericUpDown()
        Me.lblFcD = New System.Windows.Forms.Label()
        Me.nudFcShape = New System.Windows.Forms.NumericUpDown()
        Me.lblFcShape = New System.Windows.Forms.Label()
        Me.nudFcEntryErrTh = New System.Windows.Forms.NumericUpDown()
        Me.lblFcEntryErrTh = New System.Windows.Forms.Label()
        Me.nudFcEntrySlopeTh = New System.Windows.Forms.NumericUpDown()
        Me.lblFcEntrySlopeTh = New System.Windows.Forms.Label()
        Me.nudFcExitErrTh = New System.Windows.Forms.NumericUpDown()
        Me.lblFcExitErrTh = New System.Windows.Forms.Label()
        Me.nudFcExitSlopeTh = New System.Windows.Forms.NumericUpDown()
        Me.lblFcExitSlopeTh = New System.Windows.Forms.Label()
        Me.nudVLift = New System.Windows.Forms.NumericUpDown()
        Me.lblVLift = New System.Windows.Forms.Label()
        Me.nudDbDuration = New System.Windows.Forms.NumericUpDown()
        Me.lblDbDuration = New System.Windows.Forms.Label()
        Me.grpFastControl.SuspendLayout()
        Me.grpDiodeBrake.SuspendLayout()
        CType(Me.nudErrLth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFcP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFcD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFcShape, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFcEntryErrTh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFcEntrySlopeTh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFcExitErrTh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFcExitSlopeTh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudVLift, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDbDuration, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblErrLth
        '
        Me.lblErrLth.AutoSize = True
        Me.lblErrLth.Location = New System.Drawing.Point(16, 23)
        Me.lblErrLth.Name = "lblErrLth"
        Me.lblErrLth.Text = "Error Threshold (err_lth)"
        '
        'nudErrLth
        '
        Me.nudErrLth.Location = New System.Drawing.Point(300, 20)
        Me.nudErrLth.Name = "nudErrLth"
        Me.nudErrLth.Size = New System.Drawing.Size(70, 20)
        Me.grpFastControl.Controls.Add(Me.lblErrLth)
        Me.grpFastControl.Controls.Add(Me.nudErrLth)
        '
        'lblFcP
        '
        Me.lblFcP.AutoSize = True
        Me.lblFcP.Location = New System.Drawing.Point(16, 47)
        Me.lblFcP.Name = "lblFcP"
        Me.lblFcP.Text = "Fast Control P (fc_p)"
        '
        'nudFcP
        '
        Me.nudFcP.Location = New System.Drawing.Point(300, 44)
        Me.nudFcP.Name = "nudFcP"
        Me.nudFcP.Size = New System.Drawing.Size(70, 20)
        Me.grpFastControl.Controls.Add(Me.lblFcP)
        Me.grpFastControl.Controls.Add(Me.nudFcP)
        '
        'lblFcD
        '
        Me.lblFcD.AutoSize = True
        Me.lblFcD.Location = New System.Drawing.Point(16, 71)
        Me.lblFcD.Name = "lblFcD"
        Me.lblFcD.Text = "Fast Control D (fc_d)"
        '
        'nudFcD
        '
        Me.nudFcD.Location = New System.Drawing.Point(300, 68)
        Me.nudFcD.Name = "nudFcD"
        Me.nudFcD.Size = New System.Drawing.Size(70, 20)
        Me.grpFastControl.Controls.Add(Me.lblFcD)
        Me.grpFastControl.Controls.Add(Me.nudFcD)
        '
        'lblFcShape
        '
        Me.lblFcShape.AutoSize = True
        Me.lblFcShape.Location = New System.Drawing.Point(16, 95)
        Me.lblFcShape.Name = "lblFcShape"
        Me.lblFcShape.Text = "Fast Control Shape (fc_shape)"
        '
        'nudFcShape
        '
        Me.nudFcShape.Location = New System.Drawing.Point(300, 92)
        Me.nudFcShape.Name = "nudFcShape"
        Me.nudFcShape.Size = New System.Drawing.Size(70, 20)
        Me.grpFastControl.Controls.Add(Me.lblFcShape)
        Me.grpFastControl.Controls.Add(Me.nudFcShape)
        '
        'lblFcEntryErrTh
        '
        Me.lblFcEntryErrTh.AutoSize = True
        Me.lblFcEntryErrTh.Location = New System.Drawing.Point(16, 119)
        Me.lblFcEntryErrTh.Name = "lblFcEntryErrTh"
        Me.lblFcEntryErrTh.Text = "Entry Error Threshold (fc_entry_err_th)"
        '
        'nudFcEntryErrTh
        '
        Me.nudFcEntryErrTh.Location = New System.Drawing.Point(300, 116)
        Me.nudFcEntryErrTh.Name = "nudFcEntryErrTh"
        Me.nudFcEntryErrTh.Size = New System.Drawing.Size(70, 20)
        Me.grpFastControl.Controls.Add(Me.lblFcEntryErrTh)
        Me.grpFastControl.Controls.Add(Me.nudFcEntryErrTh)
        '
        'lblFcEntrySlopeTh
        '
        Me.lblFcEntrySlopeTh.AutoSize = True
        Me.lblFcEntrySlopeTh.Location = New System.Drawing.Point(16, 143)
        Me.lblFcEntrySlopeTh.Name = "lblFcEntrySlopeTh"
        Me.lblFcEntrySlopeTh.Text = "Entry Slope Threshold (fc_entry_slope_th)"
        '
        'nudFcEntrySlopeTh
        '
        Me.nudFcEntrySlopeTh.Location = New System.Drawing.Point(300, 140)
        Me.nudFcEntrySlopeTh.Name = "nudFcEntrySlopeTh"
        Me.nudFcEntrySlopeTh.Size = New System.Drawing.Size(70, 20)
        Me.grpFastControl.Controls.Add(Me.lblFcEntrySlopeTh)
        Me.grpFastControl.Controls.Add(Me.nudFcEntrySlopeTh)
        '
        'lblFcExitErrTh
        '
        Me.lblFcExitErrTh.AutoSize = True
        Me.lblFcExitErrTh.Location = New System.Drawing.Point(16, 167)
        Me.lblFcExitErrTh.Name = "lblFcExitErrTh"
        Me.lblFcExitErrTh.Text = "Exit Error Threshold (fc_exit_err_th)"
        '
        'nudFcExitErrTh
        '
        Me.nudFcExitErrTh.Location = New System.Drawing.Point(300, 164)
        Me.nudFcExitErrTh.Name = "nudFcExitErrTh"
        Me.nudFcExitErrTh.Size = New System.Drawing.Size(70, 20)
        Me.grpFastControl.Controls.Add(Me.lblFcExitErrTh)
        Me.grpFastControl.Controls.Add(Me.nudFcExitErrTh)
        '
        'lblFcExitSlopeTh
        '
        Me.lblFcExitSlopeTh.AutoSize = True
        Me.lblFcExitSlopeTh.Location = New System.Drawing.Point(16, 191)
        Me.lblFcExitSlopeTh.Name = "lblFcExitSlopeTh"
        Me.lblFcExitSlopeTh.Text = "Exit Slope Threshold (fc_exit_slope_th)"
        '
        'nudFcExitSlopeTh
        '
        Me.nudFcExitSlopeTh.Location = New System.Drawing.Point(300, 188)
        Me.nudFcExitSlopeTh.Name = "nudFcExitSlopeTh"
        Me.nudFcExitSlopeTh.Size = New System.Drawing.Size(70, 20)
        Me.grpFastControl.Controls.Add(Me.lblFcExitSlopeTh)
        Me.grpFastControl.Controls.Add(Me.nudFcExitSlopeTh)
        '
        'lblVLift
        '
        Me.lblVLift.AutoSize = True
        Me.lblVLift.Location = New System.Drawing.Point(16, 47)
        Me.lblVLift.Name = "lblVLift"
        Me.lblVLift.Text = "V Lift (v_lift)"
        '
        'nudVLift
        '
        Me.nudVLift.Location = New System.Drawing.Point(300, 44)
        Me.nudVLift.Name = "nudVLift"
        Me.nudVLift.Size = New System.Drawing.Size(70, 20)
        Me.grpDiodeBrake.Controls.Add(Me.lblVLift)
        Me.grpDiodeBrake.Controls.Add(Me.nudVLift)
        '
        'lblDbDuration
        '
        Me.lblDbDuration.AutoSize = True
        Me.lblDbDuration.Location = New System.Drawing.Point(16, 71)
        Me.lblDbDuration.Name = "lblDbDuration"
        Me.lblDbDuration.Text = "Diode Brake Duration (db_duration)"
        '
        'nudDbDuration
        '
        Me.nudDbDuration.Location = New System.Drawing.Point(300, 68)
        Me.nudDbDuration.Name = "nudDbDuration"
        Me.nudDbDuration.Size = New System.Drawing.Size(70, 20)
        Me.grpDiodeBrake.Controls.Add(Me.lblDbDuration)
        Me.grpDiodeBrake.Controls.Add(Me.nudDbDuration)
        '
        'chkEnableDiodeBrake
        '
        Me.chkEnableDiodeBrake.AutoSize = True
        Me.chkEnableDiodeBrake.Location = New System.Drawing.Point(16, 20)
        Me.chkEnableDiodeBrake.Name = "chkEnableDiodeBrake"
        Me.chkEnableDiodeBrake.Text = "Enable Diode Brake"
        Me.grpDiodeBrake.Controls.Add(Me.chkEnableDiodeBrake)
        '
        'grpFastControl
        '
        Me.grpFastControl.Location = New System.Drawing.Point(12, 36)
        Me.grpFastControl.Name = "grpFastControl"
        Me.grpFastControl.Size = New System.Drawing.Size(528, 216)
        Me.grpFastControl.Text = "Fast Control"
        '
        'grpDiodeBrake
        '
        Me.grpDiodeBrake.Location = New System.Drawing.Point(12, 256)
        Me.grpDiodeBrake.Name = "grpDiodeBrake"
        Me.grpDiodeBrake.Size = New System.Drawing.Size(528, 96)
        Me.grpDiodeBrake.Text = "Diode Brake"
        '
        'chkTuningOn
        '
        Me.chkTuningOn.AutoSize = True
        Me.chkTuningOn.Location = New System.Drawing.Point(16, 10)
        Me.chkTuningOn.Name = "chkTuningOn"
        Me.chkTuningOn.Text = "ATA Tuning On"
        '
        'ATALoopUC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.chkTuningOn)
        Me.Controls.Add(Me.grpFastControl)
        Me.Controls.Add(Me.grpDiodeBrake)
        Me.Name = "ATALoopUC"
        Me.Size = New System.Drawing.Size(552, 352)
        Me.grpFastControl.ResumeLayout(False)
        Me.grpFastControl.PerformLayout()
        Me.grpDiodeBrake.ResumeLayout(False)
        Me.grpDiodeBrake.PerformLayout()
        CType(Me.nudErrLth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFcP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFcD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFcShape, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFcEntryErrTh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFcEntrySlopeTh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFcExitErrTh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFcExitSlopeTh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudVLift, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDbDuration, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpFastControl As System.Windows.Forms.GroupBox
    Friend WithEvents grpDiodeBrake As System.Windows.Forms.GroupBox
    Friend WithEvents chkTuningOn As System.Windows.Forms.CheckBox
    Friend WithEvents chkEnableDiodeBrake As System.Windows.Forms.CheckBox
    Friend WithEvents nudErrLth As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblErrLth As System.Windows.Forms.Label
    Friend WithEvents nudFcP As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblFcP As System.Windows.Forms.Label
    Friend WithEvents nudFcD As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblFcD As System.Windows.Forms.Label
    Friend WithEvents nudFcShape As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblFcShape As System.Windows.Forms.Label
    Friend WithEvents nudFcEntryErrTh As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblFcEntryErrTh As System.Windows.Forms.Label
    Friend WithEvents nudFcEntrySlopeTh As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblFcEntrySlopeTh As System.Windows.Forms.Label
    Friend WithEvents nudFcExitErrTh As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblFcExitErrTh As System.Windows.Forms.Label
    Friend WithEvents nudFcExitSlopeTh As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblFcExitSlopeTh As System.Windows.Forms.Label
    Friend WithEvents nudVLift As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblVLift As System.Windows.Forms.Label
    Friend WithEvents nudDbDuration As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblDbDuration As System.Windows.Forms.Label

End Class

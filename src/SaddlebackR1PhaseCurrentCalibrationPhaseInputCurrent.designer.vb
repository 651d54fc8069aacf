<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SaddlebackR1PhaseCurrentCalibrationPhaseInputCurrent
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtShuntVoltage = New System.Windows.Forms.TextBox()
        Me.lblIoutSetting = New System.Windows.Forms.Label()
        Me.lblREAD_IIN_Value = New System.Windows.Forms.Label()
        Me.txtShuntResistor = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnFinish = New System.Windows.Forms.Button()
        Me.txtOutputVoltage = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtInputVoltage = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(177, 93)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(22, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "mV"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 93)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Shunt Voltage:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtShuntVoltage
        '
        Me.txtShuntVoltage.Location = New System.Drawing.Point(95, 90)
        Me.txtShuntVoltage.Name = "txtShuntVoltage"
        Me.txtShuntVoltage.Size = New System.Drawing.Size(76, 20)
        Me.txtShuntVoltage.TabIndex = 0
        Me.txtShuntVoltage.Text = "0"
        Me.txtShuntVoltage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblIoutSetting
        '
        Me.lblIoutSetting.AutoSize = True
        Me.lblIoutSetting.Location = New System.Drawing.Point(22, 20)
        Me.lblIoutSetting.Name = "lblIoutSetting"
        Me.lblIoutSetting.Size = New System.Drawing.Size(67, 13)
        Me.lblIoutSetting.TabIndex = 3
        Me.lblIoutSetting.Text = "Iout is set to:"
        Me.lblIoutSetting.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblREAD_IIN_Value
        '
        Me.lblREAD_IIN_Value.AutoSize = True
        Me.lblREAD_IIN_Value.Location = New System.Drawing.Point(29, 43)
        Me.lblREAD_IIN_Value.Name = "lblREAD_IIN_Value"
        Me.lblREAD_IIN_Value.Size = New System.Drawing.Size(60, 13)
        Me.lblREAD_IIN_Value.TabIndex = 4
        Me.lblREAD_IIN_Value.Text = "READ_IIN:"
        Me.lblREAD_IIN_Value.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtShuntResistor
        '
        Me.txtShuntResistor.Location = New System.Drawing.Point(95, 116)
        Me.txtShuntResistor.Name = "txtShuntResistor"
        Me.txtShuntResistor.Size = New System.Drawing.Size(76, 20)
        Me.txtShuntResistor.TabIndex = 1
        Me.txtShuntResistor.Text = "0.0"
        Me.txtShuntResistor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 119)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Shunt Resistor:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(177, 119)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(24, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "mΩ"
        '
        'btnFinish
        '
        Me.btnFinish.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnFinish.Location = New System.Drawing.Point(11, 206)
        Me.btnFinish.Name = "btnFinish"
        Me.btnFinish.Size = New System.Drawing.Size(178, 35)
        Me.btnFinish.TabIndex = 4
        Me.btnFinish.Text = "Finish"
        Me.btnFinish.UseVisualStyleBackColor = True
        '
        'txtOutputVoltage
        '
        Me.txtOutputVoltage.Location = New System.Drawing.Point(95, 142)
        Me.txtOutputVoltage.Name = "txtOutputVoltage"
        Me.txtOutputVoltage.Size = New System.Drawing.Size(76, 20)
        Me.txtOutputVoltage.TabIndex = 2
        Me.txtOutputVoltage.Text = "0.0"
        Me.txtOutputVoltage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 145)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Output Voltage:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(177, 145)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(14, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "V"
        '
        'txtInputVoltage
        '
        Me.txtInputVoltage.Location = New System.Drawing.Point(95, 168)
        Me.txtInputVoltage.Name = "txtInputVoltage"
        Me.txtInputVoltage.Size = New System.Drawing.Size(76, 20)
        Me.txtInputVoltage.TabIndex = 3
        Me.txtInputVoltage.Text = "0.0"
        Me.txtInputVoltage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(16, 171)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(73, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Input Voltage:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(177, 171)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(14, 13)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "V"
        '
        'SaddlebackR1PhaseCurrentCalibrationPhaseInputCurrent
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(202, 253)
        Me.Controls.Add(Me.txtInputVoltage)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtOutputVoltage)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btnFinish)
        Me.Controls.Add(Me.txtShuntResistor)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblREAD_IIN_Value)
        Me.Controls.Add(Me.lblIoutSetting)
        Me.Controls.Add(Me.txtShuntVoltage)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "SaddlebackR1PhaseCurrentCalibrationPhaseInputCurrent"
        Me.Text = "IR35219 Phase Current Calibration Input Box"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtShuntVoltage As System.Windows.Forms.TextBox
    Friend WithEvents lblIoutSetting As System.Windows.Forms.Label
    Friend WithEvents lblREAD_IIN_Value As System.Windows.Forms.Label
    Friend WithEvents txtShuntResistor As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnFinish As System.Windows.Forms.Button
    Friend WithEvents txtOutputVoltage As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtInputVoltage As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class

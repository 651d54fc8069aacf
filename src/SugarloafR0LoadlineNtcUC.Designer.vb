<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SugarloafR0LoadlineNtcUC
    Inherits System.Windows.Forms.UserControl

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
        Me.grpLoadline = New System.Windows.Forms.GroupBox()
        Me.lblLoadline = New System.Windows.Forms.Label()
        Me.nudLoadline = New System.Windows.Forms.NumericUpDown()
        Me.lblLoadlineBW = New System.Windows.Forms.Label()
        Me.nudLoadlineBW = New System.Windows.Forms.NumericUpDown()
        Me.grpCurrentSense = New System.Windows.Forms.GroupBox()
        Me.radDcr = New System.Windows.Forms.RadioButton()
        Me.radRdsOn = New System.Windows.Forms.RadioButton()
        Me.lblCsen = New System.Windows.Forms.Label()
        Me.cboCsen = New System.Windows.Forms.ComboBox()
        Me.lblInductor = New System.Windows.Forms.Label()
        Me.nudInductor = New System.Windows.Forms.NumericUpDown()
        Me.lblDCR = New System.Windows.Forms.Label()
        Me.nudDCR = New System.Windows.Forms.NumericUpDown()
        Me.grpLoadline.SuspendLayout()
        Me.grpCurrentSense.SuspendLayout()
        CType(Me.nudLoadline, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLoadlineBW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudInductor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDCR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpLoadline
        '
        Me.grpLoadline.Location = New System.Drawing.Point(12, 30)
        Me.grpLoadline.Size = New System.Drawing.Size(440, 110)
        Me.grpLoadline.Text = "Loadline"
        Me.grpLoadline.Name = "grpLoadline"
        Me.grpLoadline.Controls.Add(Me.lblLoadline)
        Me.grpLoadline.Controls.Add(Me.nudLoadline)
        Me.grpLoadline.Controls.Add(Me.lblLoadlineBW)
        Me.grpLoadline.Controls.Add(Me.nudLoadlineBW)
        '
        'lblLoadline
        '
        Me.lblLoadline.AutoSize = True
        Me.lblLoadline.Location = New System.Drawing.Point(16, 27)
        Me.lblLoadline.Text = "Loadline (VOUT_DROOP)"
        Me.lblLoadline.Name = "lblLoadline"
        '
        'nudLoadline
        '
        Me.nudLoadline.Location = New System.Drawing.Point(300, 24)
        Me.nudLoadline.Size = New System.Drawing.Size(100, 20)
        Me.nudLoadline.Name = "nudLoadline"
        '
        'lblLoadlineBW
        '
        Me.lblLoadlineBW.AutoSize = True
        Me.lblLoadlineBW.Location = New System.Drawing.Point(16, 63)
        Me.lblLoadlineBW.Text = "Loadline BW (loadline_bw)"
        Me.lblLoadlineBW.Name = "lblLoadlineBW"
        '
        'nudLoadlineBW
        '
        Me.nudLoadlineBW.Location = New System.Drawing.Point(300, 60)
        Me.nudLoadlineBW.Size = New System.Drawing.Size(100, 20)
        Me.nudLoadlineBW.Name = "nudLoadlineBW"
        '
        '
        '
        '
        '
        '
        '
        '
        '
        'grpCurrentSense
        '
        Me.grpCurrentSense.Location = New System.Drawing.Point(12, 150)
        Me.grpCurrentSense.Size = New System.Drawing.Size(440, 200)
        Me.grpCurrentSense.Text = "Current Sense"
        Me.grpCurrentSense.Name = "grpCurrentSense"
        Me.grpCurrentSense.Controls.Add(Me.radDcr)
        Me.grpCurrentSense.Controls.Add(Me.radRdsOn)
        Me.grpCurrentSense.Controls.Add(Me.lblCsen)
        Me.grpCurrentSense.Controls.Add(Me.cboCsen)
        Me.grpCurrentSense.Controls.Add(Me.lblInductor)
        Me.grpCurrentSense.Controls.Add(Me.nudInductor)
        Me.grpCurrentSense.Controls.Add(Me.lblDCR)
        Me.grpCurrentSense.Controls.Add(Me.nudDCR)
        '
        'radDcr
        '
        Me.radDcr.AutoSize = True
        Me.radDcr.Checked = True
        Me.radDcr.Location = New System.Drawing.Point(16, 24)
        Me.radDcr.Text = "Inductor DCR sensing"
        Me.radDcr.Name = "radDcr"
        '
        'radRdsOn
        '
        Me.radRdsOn.AutoSize = True
        Me.radRdsOn.Location = New System.Drawing.Point(220, 24)
        Me.radRdsOn.Text = "Rds(on) sensing"
        Me.radRdsOn.Name = "radRdsOn"
        '
        'lblCsen
        '
        Me.lblCsen.AutoSize = True
        Me.lblCsen.Location = New System.Drawing.Point(16, 63)
        Me.lblCsen.Text = "Csen"
        Me.lblCsen.Name = "lblCsen"
        '
        'cboCsen
        '
        Me.cboCsen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCsen.Location = New System.Drawing.Point(300, 60)
        Me.cboCsen.Size = New System.Drawing.Size(100, 21)
        Me.cboCsen.Name = "cboCsen"
        '
        'lblInductor
        '
        Me.lblInductor.AutoSize = True
        Me.lblInductor.Location = New System.Drawing.Point(16, 103)
        Me.lblInductor.Text = "Inductor (nH)"
        Me.lblInductor.Name = "lblInductor"
        '
        'nudInductor
        '
        Me.nudInductor.Location = New System.Drawing.Point(300, 100)
        Me.nudInductor.Size = New System.Drawing.Size(100, 20)
        Me.nudInductor.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudInductor.Name = "nudInductor"
        '
        'lblDCR
        '
        Me.lblDCR.AutoSize = True
        Me.lblDCR.Location = New System.Drawing.Point(16, 143)
        Me.lblDCR.Text = "DCR (mΩ)"
        Me.lblDCR.Name = "lblDCR"
        '
        'nudDCR
        '
        Me.nudDCR.DecimalPlaces = 2
        Me.nudDCR.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudDCR.Location = New System.Drawing.Point(300, 140)
        Me.nudDCR.Size = New System.Drawing.Size(100, 20)
        Me.nudDCR.Name = "nudDCR"
        '
        'SugarloafR0LoadlineNtcUC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Size = New System.Drawing.Size(464, 380)
        Me.Controls.Add(Me.grpLoadline)
        Me.Controls.Add(Me.grpCurrentSense)
        Me.Name = "SugarloafR0LoadlineNtcUC"
        Me.grpLoadline.ResumeLayout(False)
        Me.grpLoadline.PerformLayout()
        Me.grpCurrentSense.ResumeLayout(False)
        Me.grpCurrentSense.PerformLayout()
        CType(Me.nudLoadline, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLoadlineBW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudInductor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDCR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpLoadline As System.Windows.Forms.GroupBox
    Friend WithEvents lblLoadline As System.Windows.Forms.Label
    Friend WithEvents nudLoadline As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblLoadlineBW As System.Windows.Forms.Label
    Friend WithEvents nudLoadlineBW As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpCurrentSense As System.Windows.Forms.GroupBox
    Friend WithEvents radDcr As System.Windows.Forms.RadioButton
    Friend WithEvents radRdsOn As System.Windows.Forms.RadioButton
    Friend WithEvents lblCsen As System.Windows.Forms.Label
    Friend WithEvents cboCsen As System.Windows.Forms.ComboBox
    Friend WithEvents lblInductor As System.Windows.Forms.Label
    Friend WithEvents nudInductor As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblDCR As System.Windows.Forms.Label
    Friend WithEvents nudDCR As System.Windows.Forms.NumericUpDown

End Class

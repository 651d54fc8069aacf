<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VoutForm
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
        Me.components = New System.ComponentModel.Container()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Me.btnOn = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.btnColor = New System.Windows.Forms.Button()
        Me.chkShowAll = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Chart1 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.btnImmediateOff = New System.Windows.Forms.Button()
        Me.btnMarginHigh = New System.Windows.Forms.Button()
        Me.btnMarginLow = New System.Windows.Forms.Button()
        Me.radSeparateCommand = New System.Windows.Forms.RadioButton()
        Me.radGroupCommand = New System.Windows.Forms.RadioButton()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btnSoftOff = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tssMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btnSetVout = New System.Windows.Forms.Button()
        Me.btnDvidOn = New System.Windows.Forms.Button()
        Me.btnDvidOff = New System.Windows.Forms.Button()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOn
        '
        Me.btnOn.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnOn.BackColor = System.Drawing.SystemColors.Control
        Me.btnOn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOn.Location = New System.Drawing.Point(103, 498)
        Me.btnOn.Name = "btnOn"
        Me.btnOn.Size = New System.Drawing.Size(75, 27)
        Me.btnOn.TabIndex = 357
        Me.btnOn.Text = "ON"
        Me.btnOn.UseVisualStyleBackColor = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(1, 2)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.AutoScroll = True
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.White
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnColor)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkShowAll)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label5)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Chart1)
        Me.SplitContainer1.Size = New System.Drawing.Size(629, 449)
        Me.SplitContainer1.SplitterDistance = 194
        Me.SplitContainer1.TabIndex = 356
        '
        'btnColor
        '
        Me.btnColor.BackgroundImage = Global.BelbeTia.My.Resources.Resources.ColorChooser
        Me.btnColor.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnColor.Location = New System.Drawing.Point(26, 3)
        Me.btnColor.Name = "btnColor"
        Me.btnColor.Size = New System.Drawing.Size(25, 20)
        Me.btnColor.TabIndex = 27
        Me.btnColor.UseVisualStyleBackColor = True
        '
        'chkShowAll
        '
        Me.chkShowAll.AutoSize = True
        Me.chkShowAll.Location = New System.Drawing.Point(5, 6)
        Me.chkShowAll.Name = "chkShowAll"
        Me.chkShowAll.Size = New System.Drawing.Size(15, 14)
        Me.chkShowAll.TabIndex = 26
        Me.chkShowAll.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Location = New System.Drawing.Point(488, 4)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(113, 18)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "Margin Low (V)"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Location = New System.Drawing.Point(373, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(114, 18)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "Margin High (V)"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Location = New System.Drawing.Point(299, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(73, 18)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "Vout (V)"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Location = New System.Drawing.Point(178, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 18)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Loop"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Location = New System.Drawing.Point(57, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 18)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Device"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Chart1
        '
        Me.Chart1.BackSecondaryColor = System.Drawing.Color.Black
        Me.Chart1.BorderlineColor = System.Drawing.Color.Black
        Me.Chart1.BorderlineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Solid
        Me.Chart1.BorderlineWidth = 2
        ChartArea1.AxisX.MajorGrid.Interval = 0R
        ChartArea1.AxisX.MajorGrid.LineColor = System.Drawing.Color.White
        ChartArea1.AxisX.MajorGrid.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.DashDot
        ChartArea1.AxisX.Title = "Time (ms)"
        ChartArea1.AxisX.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea1.AxisX2.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.DashDot
        ChartArea1.AxisX2.MajorGrid.LineColor = System.Drawing.Color.Lime
        ChartArea1.AxisY.InterlacedColor = System.Drawing.Color.Black
        ChartArea1.AxisY.LineWidth = 3
        ChartArea1.AxisY.MajorGrid.LineColor = System.Drawing.Color.White
        ChartArea1.AxisY.MajorGrid.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dash
        ChartArea1.AxisY.Title = "Vout (Volts)"
        ChartArea1.AxisY.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea1.BackColor = System.Drawing.Color.Black
        ChartArea1.Name = "ChartArea1"
        ChartArea1.ShadowColor = System.Drawing.Color.Black
        Me.Chart1.ChartAreas.Add(ChartArea1)
        Me.Chart1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Chart1.Location = New System.Drawing.Point(0, 0)
        Me.Chart1.Name = "Chart1"
        Me.Chart1.Size = New System.Drawing.Size(625, 247)
        Me.Chart1.TabIndex = 12
        Me.Chart1.Text = "Chart1"
        '
        'btnImmediateOff
        '
        Me.btnImmediateOff.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnImmediateOff.BackColor = System.Drawing.SystemColors.Control
        Me.btnImmediateOff.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImmediateOff.Location = New System.Drawing.Point(216, 465)
        Me.btnImmediateOff.Name = "btnImmediateOff"
        Me.btnImmediateOff.Size = New System.Drawing.Size(85, 27)
        Me.btnImmediateOff.TabIndex = 358
        Me.btnImmediateOff.Text = "Immediate Off"
        Me.btnImmediateOff.UseVisualStyleBackColor = False
        '
        'btnMarginHigh
        '
        Me.btnMarginHigh.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnMarginHigh.BackColor = System.Drawing.SystemColors.Control
        Me.btnMarginHigh.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMarginHigh.Location = New System.Drawing.Point(340, 465)
        Me.btnMarginHigh.Name = "btnMarginHigh"
        Me.btnMarginHigh.Size = New System.Drawing.Size(74, 27)
        Me.btnMarginHigh.TabIndex = 359
        Me.btnMarginHigh.Text = "Margin High"
        Me.btnMarginHigh.UseVisualStyleBackColor = False
        '
        'btnMarginLow
        '
        Me.btnMarginLow.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnMarginLow.BackColor = System.Drawing.SystemColors.Control
        Me.btnMarginLow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMarginLow.Location = New System.Drawing.Point(340, 498)
        Me.btnMarginLow.Name = "btnMarginLow"
        Me.btnMarginLow.Size = New System.Drawing.Size(75, 27)
        Me.btnMarginLow.TabIndex = 360
        Me.btnMarginLow.Text = "Margin Low"
        Me.btnMarginLow.UseVisualStyleBackColor = False
        '
        'radSeparateCommand
        '
        Me.radSeparateCommand.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.radSeparateCommand.AutoSize = True
        Me.radSeparateCommand.Location = New System.Drawing.Point(7, 476)
        Me.radSeparateCommand.Name = "radSeparateCommand"
        Me.radSeparateCommand.Size = New System.Drawing.Size(118, 17)
        Me.radSeparateCommand.TabIndex = 361
        Me.radSeparateCommand.Text = "Separate Command"
        Me.radSeparateCommand.UseVisualStyleBackColor = True
        Me.radSeparateCommand.Visible = False
        '
        'radGroupCommand
        '
        Me.radGroupCommand.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.radGroupCommand.AutoSize = True
        Me.radGroupCommand.Checked = True
        Me.radGroupCommand.Location = New System.Drawing.Point(7, 499)
        Me.radGroupCommand.Name = "radGroupCommand"
        Me.radGroupCommand.Size = New System.Drawing.Size(104, 17)
        Me.radGroupCommand.TabIndex = 362
        Me.radGroupCommand.TabStop = True
        Me.radGroupCommand.Text = "Group Command"
        Me.radGroupCommand.UseVisualStyleBackColor = True
        Me.radGroupCommand.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 500
        '
        'btnSoftOff
        '
        Me.btnSoftOff.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnSoftOff.BackColor = System.Drawing.SystemColors.Control
        Me.btnSoftOff.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSoftOff.Location = New System.Drawing.Point(216, 498)
        Me.btnSoftOff.Name = "btnSoftOff"
        Me.btnSoftOff.Size = New System.Drawing.Size(86, 27)
        Me.btnSoftOff.TabIndex = 363
        Me.btnSoftOff.Text = "Soft Off"
        Me.btnSoftOff.UseVisualStyleBackColor = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.White
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssMessage})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 536)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(632, 22)
        Me.StatusStrip1.TabIndex = 364
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tssMessage
        '
        Me.tssMessage.Name = "tssMessage"
        Me.tssMessage.Size = New System.Drawing.Size(39, 17)
        Me.tssMessage.Text = "Ready"
        '
        'btnSetVout
        '
        Me.btnSetVout.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnSetVout.BackColor = System.Drawing.SystemColors.Control
        Me.btnSetVout.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSetVout.Location = New System.Drawing.Point(104, 465)
        Me.btnSetVout.Name = "btnSetVout"
        Me.btnSetVout.Size = New System.Drawing.Size(75, 27)
        Me.btnSetVout.TabIndex = 365
        Me.btnSetVout.Text = "Set Vout"
        Me.btnSetVout.UseVisualStyleBackColor = False
        '
        'btnDvidOn
        '
        Me.btnDvidOn.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnDvidOn.BackColor = System.Drawing.SystemColors.Control
        Me.btnDvidOn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDvidOn.Location = New System.Drawing.Point(454, 465)
        Me.btnDvidOn.Name = "btnDvidOn"
        Me.btnDvidOn.Size = New System.Drawing.Size(75, 27)
        Me.btnDvidOn.TabIndex = 366
        Me.btnDvidOn.Text = "DVID On"
        Me.btnDvidOn.UseVisualStyleBackColor = False
        '
        'btnDvidOff
        '
        Me.btnDvidOff.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnDvidOff.BackColor = System.Drawing.SystemColors.Control
        Me.btnDvidOff.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDvidOff.Location = New System.Drawing.Point(454, 498)
        Me.btnDvidOff.Name = "btnDvidOff"
        Me.btnDvidOff.Size = New System.Drawing.Size(75, 27)
        Me.btnDvidOff.TabIndex = 367
        Me.btnDvidOff.Text = "DVID Off"
        Me.btnDvidOff.UseVisualStyleBackColor = False
        '
        'VoutForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(632, 558)
        Me.Controls.Add(Me.btnDvidOff)
        Me.Controls.Add(Me.btnDvidOn)
        Me.Controls.Add(Me.btnSetVout)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btnSoftOff)
        Me.Controls.Add(Me.radSeparateCommand)
        Me.Controls.Add(Me.btnMarginLow)
        Me.Controls.Add(Me.btnMarginHigh)
        Me.Controls.Add(Me.btnImmediateOff)
        Me.Controls.Add(Me.btnOn)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.radGroupCommand)
        Me.Name = "VoutForm"
        Me.Text = "Group Vout"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOn As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents btnColor As System.Windows.Forms.Button
    Friend WithEvents chkShowAll As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Chart1 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents btnImmediateOff As System.Windows.Forms.Button
    Friend WithEvents btnMarginHigh As System.Windows.Forms.Button
    Friend WithEvents btnMarginLow As System.Windows.Forms.Button
    Friend WithEvents radSeparateCommand As System.Windows.Forms.RadioButton
    Friend WithEvents radGroupCommand As System.Windows.Forms.RadioButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btnSoftOff As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tssMessage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnSetVout As System.Windows.Forms.Button
    Friend WithEvents btnDvidOn As System.Windows.Forms.Button
    Friend WithEvents btnDvidOff As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LoopVoutUC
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
        Me.nudMarginLow = New System.Windows.Forms.NumericUpDown()
        Me.nudMarginHigh = New System.Windows.Forms.NumericUpDown()
        Me.nudVout = New System.Windows.Forms.NumericUpDown()
        Me.lblLoop = New System.Windows.Forms.Label()
        Me.lblDevice = New System.Windows.Forms.Label()
        Me.btnColor = New System.Windows.Forms.Button()
        Me.chkShow = New System.Windows.Forms.CheckBox()
        Me.lblMarginHigh = New System.Windows.Forms.Label()
        Me.lblMarginLow = New System.Windows.Forms.Label()
        CType(Me.nudMarginLow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMarginHigh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudVout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'nudMarginLow
        '
        Me.nudMarginLow.BackColor = System.Drawing.Color.White
        Me.nudMarginLow.DecimalPlaces = 3
        Me.nudMarginLow.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.nudMarginLow.Location = New System.Drawing.Point(488, 0)
        Me.nudMarginLow.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudMarginLow.Name = "nudMarginLow"
        Me.nudMarginLow.Size = New System.Drawing.Size(63, 20)
        Me.nudMarginLow.TabIndex = 14
        Me.nudMarginLow.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'nudMarginHigh
        '
        Me.nudMarginHigh.BackColor = System.Drawing.Color.White
        Me.nudMarginHigh.DecimalPlaces = 3
        Me.nudMarginHigh.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.nudMarginHigh.Location = New System.Drawing.Point(374, 0)
        Me.nudMarginHigh.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudMarginHigh.Name = "nudMarginHigh"
        Me.nudMarginHigh.Size = New System.Drawing.Size(63, 20)
        Me.nudMarginHigh.TabIndex = 13
        Me.nudMarginHigh.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'nudVout
        '
        Me.nudVout.BackColor = System.Drawing.Color.White
        Me.nudVout.DecimalPlaces = 3
        Me.nudVout.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.nudVout.Location = New System.Drawing.Point(299, 0)
        Me.nudVout.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudVout.Name = "nudVout"
        Me.nudVout.Size = New System.Drawing.Size(73, 20)
        Me.nudVout.TabIndex = 12
        Me.nudVout.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblLoop
        '
        Me.lblLoop.BackColor = System.Drawing.Color.White
        Me.lblLoop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLoop.Location = New System.Drawing.Point(178, 1)
        Me.lblLoop.Name = "lblLoop"
        Me.lblLoop.Size = New System.Drawing.Size(120, 18)
        Me.lblLoop.TabIndex = 11
        Me.lblLoop.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDevice
        '
        Me.lblDevice.BackColor = System.Drawing.Color.White
        Me.lblDevice.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDevice.Location = New System.Drawing.Point(57, 1)
        Me.lblDevice.Name = "lblDevice"
        Me.lblDevice.Size = New System.Drawing.Size(120, 18)
        Me.lblDevice.TabIndex = 10
        Me.lblDevice.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnColor
        '
        Me.btnColor.BackColor = System.Drawing.Color.LightGray
        Me.btnColor.Location = New System.Drawing.Point(25, 0)
        Me.btnColor.Name = "btnColor"
        Me.btnColor.Size = New System.Drawing.Size(25, 20)
        Me.btnColor.TabIndex = 9
        Me.btnColor.UseVisualStyleBackColor = False
        '
        'chkShow
        '
        Me.chkShow.AutoSize = True
        Me.chkShow.Location = New System.Drawing.Point(5, 3)
        Me.chkShow.Name = "chkShow"
        Me.chkShow.Size = New System.Drawing.Size(15, 14)
        Me.chkShow.TabIndex = 8
        Me.chkShow.UseVisualStyleBackColor = True
        '
        'lblMarginHigh
        '
        Me.lblMarginHigh.BackColor = System.Drawing.Color.White
        Me.lblMarginHigh.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMarginHigh.Location = New System.Drawing.Point(439, 1)
        Me.lblMarginHigh.Name = "lblMarginHigh"
        Me.lblMarginHigh.Size = New System.Drawing.Size(48, 18)
        Me.lblMarginHigh.TabIndex = 16
        Me.lblMarginHigh.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMarginLow
        '
        Me.lblMarginLow.BackColor = System.Drawing.Color.White
        Me.lblMarginLow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMarginLow.Location = New System.Drawing.Point(552, 1)
        Me.lblMarginLow.Name = "lblMarginLow"
        Me.lblMarginLow.Size = New System.Drawing.Size(48, 18)
        Me.lblMarginLow.TabIndex = 17
        Me.lblMarginLow.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LoopVoutUC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblMarginLow)
        Me.Controls.Add(Me.lblMarginHigh)
        Me.Controls.Add(Me.nudMarginLow)
        Me.Controls.Add(Me.nudMarginHigh)
        Me.Controls.Add(Me.nudVout)
        Me.Controls.Add(Me.lblLoop)
        Me.Controls.Add(Me.lblDevice)
        Me.Controls.Add(Me.btnColor)
        Me.Controls.Add(Me.chkShow)
        Me.Name = "LoopVoutUC"
        Me.Size = New System.Drawing.Size(601, 20)
        CType(Me.nudMarginLow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMarginHigh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudVout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents nudMarginLow As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudMarginHigh As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudVout As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblLoop As System.Windows.Forms.Label
    Friend WithEvents lblDevice As System.Windows.Forms.Label
    Friend WithEvents btnColor As System.Windows.Forms.Button
    Friend WithEvents chkShow As System.Windows.Forms.CheckBox
    Friend WithEvents lblMarginHigh As System.Windows.Forms.Label
    Friend WithEvents lblMarginLow As System.Windows.Forms.Label

End Class

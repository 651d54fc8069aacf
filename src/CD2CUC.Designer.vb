<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CD2CUC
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
        Me.btnWrite = New System.Windows.Forms.Button
        Me.txtHelp = New System.Windows.Forms.RichTextBox
        Me.picWrite = New System.Windows.Forms.PictureBox
        Me.lblGamerLLScale = New System.Windows.Forms.Label
        Me.lblGamerType = New System.Windows.Forms.Label
        Me.lblGamerMode = New System.Windows.Forms.Label
        Me.nudGamerVoltage = New System.Windows.Forms.NumericUpDown
        Me.Label409 = New System.Windows.Forms.Label
        Me.nudGamerType = New System.Windows.Forms.NumericUpDown
        Me.nudGamerLLscale = New System.Windows.Forms.NumericUpDown
        Me.Label412 = New System.Windows.Forms.Label
        Me.nudGamerMode = New System.Windows.Forms.NumericUpDown
        Me.Label538 = New System.Windows.Forms.Label
        Me.Label550 = New System.Windows.Forms.Label
        Me.lblGamerVoltage = New System.Windows.Forms.Label
        CType(Me.picWrite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudGamerVoltage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudGamerType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudGamerLLscale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudGamerMode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnWrite
        '
        Me.btnWrite.BackColor = System.Drawing.SystemColors.Control
        Me.btnWrite.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWrite.Location = New System.Drawing.Point(87, 413)
        Me.btnWrite.Name = "btnWrite"
        Me.btnWrite.Size = New System.Drawing.Size(59, 27)
        Me.btnWrite.TabIndex = 962
        Me.btnWrite.Text = "Write"
        Me.btnWrite.UseVisualStyleBackColor = False
        '
        'txtHelp
        '
        Me.txtHelp.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHelp.Location = New System.Drawing.Point(10, 142)
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtHelp.Size = New System.Drawing.Size(241, 253)
        Me.txtHelp.TabIndex = 961
        Me.txtHelp.Text = ""
        '
        'picWrite
        '
        Me.picWrite.Location = New System.Drawing.Point(151, 416)
        Me.picWrite.Name = "picWrite"
        Me.picWrite.Size = New System.Drawing.Size(22, 22)
        Me.picWrite.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picWrite.TabIndex = 966
        Me.picWrite.TabStop = False
        '
        'lblGamerLLScale
        '
        Me.lblGamerLLScale.AutoSize = True
        Me.lblGamerLLScale.Location = New System.Drawing.Point(145, 74)
        Me.lblGamerLLScale.Name = "lblGamerLLScale"
        Me.lblGamerLLScale.Size = New System.Drawing.Size(51, 13)
        Me.lblGamerLLScale.TabIndex = 978
        Me.lblGamerLLScale.Text = "0% Scale"
        '
        'lblGamerType
        '
        Me.lblGamerType.AutoSize = True
        Me.lblGamerType.Location = New System.Drawing.Point(145, 50)
        Me.lblGamerType.Name = "lblGamerType"
        Me.lblGamerType.Size = New System.Drawing.Size(68, 13)
        Me.lblGamerType.TabIndex = 977
        Me.lblGamerType.Text = "VID Override"
        '
        'lblGamerMode
        '
        Me.lblGamerMode.AutoSize = True
        Me.lblGamerMode.Location = New System.Drawing.Point(145, 22)
        Me.lblGamerMode.Name = "lblGamerMode"
        Me.lblGamerMode.Size = New System.Drawing.Size(21, 13)
        Me.lblGamerMode.TabIndex = 976
        Me.lblGamerMode.Text = "On"
        '
        'nudGamerVoltage
        '
        Me.nudGamerVoltage.Location = New System.Drawing.Point(97, 98)
        Me.nudGamerVoltage.Maximum = New Decimal(New Integer() {459, 0, 0, 0})
        Me.nudGamerVoltage.Name = "nudGamerVoltage"
        Me.nudGamerVoltage.Size = New System.Drawing.Size(48, 20)
        Me.nudGamerVoltage.TabIndex = 968
        Me.nudGamerVoltage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudGamerVoltage.Value = New Decimal(New Integer() {459, 0, 0, 0})
        '
        'Label409
        '
        Me.Label409.AutoSize = True
        Me.Label409.Location = New System.Drawing.Point(61, 50)
        Me.Label409.Name = "Label409"
        Me.Label409.Size = New System.Drawing.Size(31, 13)
        Me.Label409.TabIndex = 975
        Me.Label409.Text = "Type"
        '
        'nudGamerType
        '
        Me.nudGamerType.Location = New System.Drawing.Point(97, 46)
        Me.nudGamerType.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudGamerType.Name = "nudGamerType"
        Me.nudGamerType.Size = New System.Drawing.Size(48, 20)
        Me.nudGamerType.TabIndex = 974
        Me.nudGamerType.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'nudGamerLLscale
        '
        Me.nudGamerLLscale.Location = New System.Drawing.Point(97, 72)
        Me.nudGamerLLscale.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.nudGamerLLscale.Name = "nudGamerLLscale"
        Me.nudGamerLLscale.Size = New System.Drawing.Size(48, 20)
        Me.nudGamerLLscale.TabIndex = 972
        Me.nudGamerLLscale.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudGamerLLscale.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'Label412
        '
        Me.Label412.AutoSize = True
        Me.Label412.Location = New System.Drawing.Point(48, 76)
        Me.Label412.Name = "Label412"
        Me.Label412.Size = New System.Drawing.Size(47, 13)
        Me.Label412.TabIndex = 973
        Me.Label412.Text = "LL scale"
        '
        'nudGamerMode
        '
        Me.nudGamerMode.Location = New System.Drawing.Point(97, 20)
        Me.nudGamerMode.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudGamerMode.Name = "nudGamerMode"
        Me.nudGamerMode.Size = New System.Drawing.Size(48, 20)
        Me.nudGamerMode.TabIndex = 970
        Me.nudGamerMode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudGamerMode.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label538
        '
        Me.Label538.AutoSize = True
        Me.Label538.Location = New System.Drawing.Point(52, 101)
        Me.Label538.Name = "Label538"
        Me.Label538.Size = New System.Drawing.Size(43, 13)
        Me.Label538.TabIndex = 969
        Me.Label538.Text = "Voltage"
        '
        'Label550
        '
        Me.Label550.AutoSize = True
        Me.Label550.Location = New System.Drawing.Point(61, 24)
        Me.Label550.Name = "Label550"
        Me.Label550.Size = New System.Drawing.Size(34, 13)
        Me.Label550.TabIndex = 971
        Me.Label550.Text = "Mode"
        '
        'lblGamerVoltage
        '
        Me.lblGamerVoltage.AutoSize = True
        Me.lblGamerVoltage.Location = New System.Drawing.Point(145, 101)
        Me.lblGamerVoltage.Name = "lblGamerVoltage"
        Me.lblGamerVoltage.Size = New System.Drawing.Size(41, 13)
        Me.lblGamerVoltage.TabIndex = 967
        Me.lblGamerVoltage.Text = "2.300V"
        '
        'CD2CUC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.Controls.Add(Me.lblGamerLLScale)
        Me.Controls.Add(Me.lblGamerType)
        Me.Controls.Add(Me.lblGamerMode)
        Me.Controls.Add(Me.nudGamerVoltage)
        Me.Controls.Add(Me.Label409)
        Me.Controls.Add(Me.nudGamerType)
        Me.Controls.Add(Me.nudGamerLLscale)
        Me.Controls.Add(Me.Label412)
        Me.Controls.Add(Me.nudGamerMode)
        Me.Controls.Add(Me.Label538)
        Me.Controls.Add(Me.Label550)
        Me.Controls.Add(Me.lblGamerVoltage)
        Me.Controls.Add(Me.picWrite)
        Me.Controls.Add(Me.btnWrite)
        Me.Controls.Add(Me.txtHelp)
        Me.Name = "CD2CUC"
        Me.Size = New System.Drawing.Size(260, 455)
        CType(Me.picWrite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudGamerVoltage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudGamerType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudGamerLLscale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudGamerMode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnWrite As System.Windows.Forms.Button
    Friend WithEvents txtHelp As System.Windows.Forms.RichTextBox
    Friend WithEvents picWrite As System.Windows.Forms.PictureBox
    Friend WithEvents lblGamerLLScale As System.Windows.Forms.Label
    Friend WithEvents lblGamerType As System.Windows.Forms.Label
    Friend WithEvents lblGamerMode As System.Windows.Forms.Label
    Friend WithEvents nudGamerVoltage As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label409 As System.Windows.Forms.Label
    Friend WithEvents nudGamerType As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudGamerLLscale As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label412 As System.Windows.Forms.Label
    Friend WithEvents nudGamerMode As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label538 As System.Windows.Forms.Label
    Friend WithEvents Label550 As System.Windows.Forms.Label
    Friend WithEvents lblGamerVoltage As System.Windows.Forms.Label

End Class

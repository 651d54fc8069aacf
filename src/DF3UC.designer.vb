<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DF3UC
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
        Me.picWrite = New System.Windows.Forms.PictureBox()
        Me.picRead = New System.Windows.Forms.PictureBox()
        Me.lblNumberOfPhases = New System.Windows.Forms.Label()
        Me.btnWrite = New System.Windows.Forms.Button()
        Me.txtHelp = New System.Windows.Forms.RichTextBox()
        Me.btnRead = New System.Windows.Forms.Button()
        Me.nudPhaseCountManual = New System.Windows.Forms.NumericUpDown()
        Me.radPhaseCountManual = New System.Windows.Forms.RadioButton()
        Me.radPhaseCountConfig = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.radPhaseShedAutomatic = New System.Windows.Forms.RadioButton()
        Me.radPhaseShedStatic = New System.Windows.Forms.RadioButton()
        CType(Me.picWrite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picRead, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPhaseCountManual, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'picWrite
        '
        Me.picWrite.Location = New System.Drawing.Point(220, 414)
        Me.picWrite.Name = "picWrite"
        Me.picWrite.Size = New System.Drawing.Size(22, 22)
        Me.picWrite.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picWrite.TabIndex = 924
        Me.picWrite.TabStop = False
        '
        'picRead
        '
        Me.picRead.Location = New System.Drawing.Point(110, 414)
        Me.picRead.Name = "picRead"
        Me.picRead.Size = New System.Drawing.Size(22, 22)
        Me.picRead.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picRead.TabIndex = 923
        Me.picRead.TabStop = False
        '
        'lblNumberOfPhases
        '
        Me.lblNumberOfPhases.AutoSize = True
        Me.lblNumberOfPhases.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumberOfPhases.ForeColor = System.Drawing.Color.Black
        Me.lblNumberOfPhases.Location = New System.Drawing.Point(167, 17)
        Me.lblNumberOfPhases.Name = "lblNumberOfPhases"
        Me.lblNumberOfPhases.Size = New System.Drawing.Size(18, 20)
        Me.lblNumberOfPhases.TabIndex = 922
        Me.lblNumberOfPhases.Text = "8"
        '
        'btnWrite
        '
        Me.btnWrite.BackColor = System.Drawing.SystemColors.Control
        Me.btnWrite.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWrite.Location = New System.Drawing.Point(156, 411)
        Me.btnWrite.Name = "btnWrite"
        Me.btnWrite.Size = New System.Drawing.Size(59, 27)
        Me.btnWrite.TabIndex = 921
        Me.btnWrite.Text = "Write"
        Me.btnWrite.UseVisualStyleBackColor = False
        '
        'txtHelp
        '
        Me.txtHelp.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHelp.Location = New System.Drawing.Point(10, 151)
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtHelp.Size = New System.Drawing.Size(241, 239)
        Me.txtHelp.TabIndex = 920
        Me.txtHelp.Text = ""
        '
        'btnRead
        '
        Me.btnRead.BackColor = System.Drawing.SystemColors.Control
        Me.btnRead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRead.Location = New System.Drawing.Point(46, 411)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.Size = New System.Drawing.Size(59, 27)
        Me.btnRead.TabIndex = 919
        Me.btnRead.Text = "Read"
        Me.btnRead.UseVisualStyleBackColor = False
        '
        'nudPhaseCountManual
        '
        Me.nudPhaseCountManual.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudPhaseCountManual.Location = New System.Drawing.Point(166, 40)
        Me.nudPhaseCountManual.Maximum = New Decimal(New Integer() {7, 0, 0, 0})
        Me.nudPhaseCountManual.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudPhaseCountManual.Name = "nudPhaseCountManual"
        Me.nudPhaseCountManual.Size = New System.Drawing.Size(35, 22)
        Me.nudPhaseCountManual.TabIndex = 918
        Me.nudPhaseCountManual.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudPhaseCountManual.Value = New Decimal(New Integer() {7, 0, 0, 0})
        '
        'radPhaseCountManual
        '
        Me.radPhaseCountManual.AutoSize = True
        Me.radPhaseCountManual.Location = New System.Drawing.Point(13, 42)
        Me.radPhaseCountManual.Name = "radPhaseCountManual"
        Me.radPhaseCountManual.Size = New System.Drawing.Size(153, 17)
        Me.radPhaseCountManual.TabIndex = 926
        Me.radPhaseCountManual.Text = "Manually Set Phase Count:"
        Me.radPhaseCountManual.UseVisualStyleBackColor = True
        '
        'radPhaseCountConfig
        '
        Me.radPhaseCountConfig.AutoSize = True
        Me.radPhaseCountConfig.Checked = True
        Me.radPhaseCountConfig.Location = New System.Drawing.Point(13, 19)
        Me.radPhaseCountConfig.Name = "radPhaseCountConfig"
        Me.radPhaseCountConfig.Size = New System.Drawing.Size(148, 17)
        Me.radPhaseCountConfig.TabIndex = 925
        Me.radPhaseCountConfig.TabStop = True
        Me.radPhaseCountConfig.Text = "Use Configuration Setting:"
        Me.radPhaseCountConfig.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.radPhaseCountConfig)
        Me.GroupBox1.Controls.Add(Me.lblNumberOfPhases)
        Me.GroupBox1.Controls.Add(Me.radPhaseCountManual)
        Me.GroupBox1.Controls.Add(Me.nudPhaseCountManual)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(248, 68)
        Me.GroupBox1.TabIndex = 929
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Active Phase Count"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.radPhaseShedAutomatic)
        Me.GroupBox2.Controls.Add(Me.radPhaseShedStatic)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 77)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(248, 68)
        Me.GroupBox2.TabIndex = 930
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Phase Shedding Control"
        '
        'radPhaseShedAutomatic
        '
        Me.radPhaseShedAutomatic.AutoSize = True
        Me.radPhaseShedAutomatic.Checked = True
        Me.radPhaseShedAutomatic.Location = New System.Drawing.Point(13, 19)
        Me.radPhaseShedAutomatic.Name = "radPhaseShedAutomatic"
        Me.radPhaseShedAutomatic.Size = New System.Drawing.Size(153, 17)
        Me.radPhaseShedAutomatic.TabIndex = 925
        Me.radPhaseShedAutomatic.TabStop = True
        Me.radPhaseShedAutomatic.Text = "Automatic Phase Shedding"
        Me.radPhaseShedAutomatic.UseVisualStyleBackColor = True
        '
        'radPhaseShedStatic
        '
        Me.radPhaseShedStatic.AutoSize = True
        Me.radPhaseShedStatic.Location = New System.Drawing.Point(13, 42)
        Me.radPhaseShedStatic.Name = "radPhaseShedStatic"
        Me.radPhaseShedStatic.Size = New System.Drawing.Size(116, 17)
        Me.radPhaseShedStatic.TabIndex = 926
        Me.radPhaseShedStatic.Text = "Static Phase Count"
        Me.radPhaseShedStatic.UseVisualStyleBackColor = True
        '
        'DF3UC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.picWrite)
        Me.Controls.Add(Me.picRead)
        Me.Controls.Add(Me.btnWrite)
        Me.Controls.Add(Me.txtHelp)
        Me.Controls.Add(Me.btnRead)
        Me.Name = "DF3UC"
        Me.Size = New System.Drawing.Size(260, 455)
        CType(Me.picWrite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picRead, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPhaseCountManual, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents picWrite As System.Windows.Forms.PictureBox
    Friend WithEvents picRead As System.Windows.Forms.PictureBox
    Friend WithEvents lblNumberOfPhases As System.Windows.Forms.Label
    Friend WithEvents btnWrite As System.Windows.Forms.Button
    Friend WithEvents txtHelp As System.Windows.Forms.RichTextBox
    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents nudPhaseCountManual As System.Windows.Forms.NumericUpDown
    Friend WithEvents radPhaseCountManual As System.Windows.Forms.RadioButton
    Friend WithEvents radPhaseCountConfig As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents radPhaseShedAutomatic As System.Windows.Forms.RadioButton
    Friend WithEvents radPhaseShedStatic As System.Windows.Forms.RadioButton

End Class

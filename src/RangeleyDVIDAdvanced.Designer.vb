<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RangeleyDVIDAdvanced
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
        Me.grpBoxLoop1DVID = New System.Windows.Forms.GroupBox()
        Me.PanelcmbBoxL1VidDecMode = New System.Windows.Forms.Panel()
        Me.PanelcboBoxL1AlwDecDown = New System.Windows.Forms.Panel()
        Me.cboBoxL1AlwDecDown = New System.Windows.Forms.ComboBox()
        Me.cmbBoxL1VidDecMode = New System.Windows.Forms.ComboBox()
        Me.lblL1VidDecMode = New System.Windows.Forms.Label()
        Me.lblL1AlwDecDown = New System.Windows.Forms.Label()
        Me.nudL1NevDecDown = New System.Windows.Forms.NumericUpDown()
        Me.lblL1NevDecDown = New System.Windows.Forms.Label()
        Me.nudL1ViddacHiRes = New System.Windows.Forms.NumericUpDown()
        Me.lblL1ViddacHiRes = New System.Windows.Forms.Label()
        Me.grpBoxLoop2DVID = New System.Windows.Forms.GroupBox()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.PanelcboBoxL2AlwDecDown = New System.Windows.Forms.Panel()
        Me.cboBoxL2AlwDecDown = New System.Windows.Forms.ComboBox()
        Me.PanelcmbBoxL2VidDecMode = New System.Windows.Forms.Panel()
        Me.cmbBoxL2VidDecMode = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblL2AlwDecDown = New System.Windows.Forms.Label()
        Me.nudL2NevDecDown = New System.Windows.Forms.NumericUpDown()
        Me.lblL2NevDecDown = New System.Windows.Forms.Label()
        Me.nudL2ViddacHiRes = New System.Windows.Forms.NumericUpDown()
        Me.lblL2ViddacHiRes = New System.Windows.Forms.Label()
        Me.grpBoxLoop1DVID.SuspendLayout()
        Me.PanelcmbBoxL1VidDecMode.SuspendLayout()
        Me.PanelcboBoxL1AlwDecDown.SuspendLayout()
        CType(Me.nudL1NevDecDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudL1ViddacHiRes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBoxLoop2DVID.SuspendLayout()
        Me.PanelcboBoxL2AlwDecDown.SuspendLayout()
        Me.PanelcmbBoxL2VidDecMode.SuspendLayout()
        CType(Me.nudL2NevDecDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudL2ViddacHiRes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpBoxLoop1DVID
        '
        Me.grpBoxLoop1DVID.Controls.Add(Me.PanelcboBoxL1AlwDecDown)
        Me.grpBoxLoop1DVID.Controls.Add(Me.PanelcmbBoxL1VidDecMode)
        Me.grpBoxLoop1DVID.Controls.Add(Me.lblL1VidDecMode)
        Me.grpBoxLoop1DVID.Controls.Add(Me.lblL1AlwDecDown)
        Me.grpBoxLoop1DVID.Controls.Add(Me.nudL1NevDecDown)
        Me.grpBoxLoop1DVID.Controls.Add(Me.lblL1NevDecDown)
        Me.grpBoxLoop1DVID.Controls.Add(Me.nudL1ViddacHiRes)
        Me.grpBoxLoop1DVID.Controls.Add(Me.lblL1ViddacHiRes)
        Me.grpBoxLoop1DVID.Location = New System.Drawing.Point(15, 27)
        Me.grpBoxLoop1DVID.Name = "grpBoxLoop1DVID"
        Me.grpBoxLoop1DVID.Size = New System.Drawing.Size(240, 134)
        Me.grpBoxLoop1DVID.TabIndex = 0
        Me.grpBoxLoop1DVID.TabStop = False
        Me.grpBoxLoop1DVID.Text = "Loop 1:"
        '
        'PanelcmbBoxL1VidDecMode
        '
        Me.PanelcmbBoxL1VidDecMode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelcmbBoxL1VidDecMode.Controls.Add(Me.cmbBoxL1VidDecMode)
        Me.PanelcmbBoxL1VidDecMode.Location = New System.Drawing.Point(133, 101)
        Me.PanelcmbBoxL1VidDecMode.Name = "PanelcmbBoxL1VidDecMode"
        Me.PanelcmbBoxL1VidDecMode.Size = New System.Drawing.Size(100, 23)
        Me.PanelcmbBoxL1VidDecMode.TabIndex = 32
        '
        'PanelcboBoxL1AlwDecDown
        '
        Me.PanelcboBoxL1AlwDecDown.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelcboBoxL1AlwDecDown.Controls.Add(Me.cboBoxL1AlwDecDown)
        Me.PanelcboBoxL1AlwDecDown.Location = New System.Drawing.Point(133, 74)
        Me.PanelcboBoxL1AlwDecDown.Name = "PanelcboBoxL1AlwDecDown"
        Me.PanelcboBoxL1AlwDecDown.Size = New System.Drawing.Size(100, 23)
        Me.PanelcboBoxL1AlwDecDown.TabIndex = 33
        '
        'cboBoxL1AlwDecDown
        '
        Me.cboBoxL1AlwDecDown.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboBoxL1AlwDecDown.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBoxL1AlwDecDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboBoxL1AlwDecDown.FormattingEnabled = True
        Me.cboBoxL1AlwDecDown.Items.AddRange(New Object() {"Do not decay", "Decay"})
        Me.cboBoxL1AlwDecDown.Location = New System.Drawing.Point(0, 0)
        Me.cboBoxL1AlwDecDown.Name = "cboBoxL1AlwDecDown"
        Me.cboBoxL1AlwDecDown.Size = New System.Drawing.Size(98, 21)
        Me.cboBoxL1AlwDecDown.TabIndex = 30
        '
        'cmbBoxL1VidDecMode
        '
        Me.cmbBoxL1VidDecMode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmbBoxL1VidDecMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBoxL1VidDecMode.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbBoxL1VidDecMode.FormattingEnabled = True
        Me.cmbBoxL1VidDecMode.Items.AddRange(New Object() {"PS2 only", "PS1 and PS2"})
        Me.cmbBoxL1VidDecMode.Location = New System.Drawing.Point(0, 0)
        Me.cmbBoxL1VidDecMode.Name = "cmbBoxL1VidDecMode"
        Me.cmbBoxL1VidDecMode.Size = New System.Drawing.Size(98, 21)
        Me.cmbBoxL1VidDecMode.TabIndex = 30
        '
        'lblL1VidDecMode
        '
        Me.lblL1VidDecMode.AutoSize = True
        Me.lblL1VidDecMode.Location = New System.Drawing.Point(6, 105)
        Me.lblL1VidDecMode.Name = "lblL1VidDecMode"
        Me.lblL1VidDecMode.Size = New System.Drawing.Size(92, 13)
        Me.lblL1VidDecMode.TabIndex = 24
        Me.lblL1VidDecMode.Text = "VID Decay Mode:"
        '
        'lblL1AlwDecDown
        '
        Me.lblL1AlwDecDown.AutoSize = True
        Me.lblL1AlwDecDown.Location = New System.Drawing.Point(6, 77)
        Me.lblL1AlwDecDown.Name = "lblL1AlwDecDown"
        Me.lblL1AlwDecDown.Size = New System.Drawing.Size(108, 13)
        Me.lblL1AlwDecDown.TabIndex = 20
        Me.lblL1AlwDecDown.Text = "Always Decay Down:"
        '
        'nudL1NevDecDown
        '
        Me.nudL1NevDecDown.Location = New System.Drawing.Point(135, 47)
        Me.nudL1NevDecDown.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudL1NevDecDown.Name = "nudL1NevDecDown"
        Me.nudL1NevDecDown.Size = New System.Drawing.Size(44, 20)
        Me.nudL1NevDecDown.TabIndex = 19
        '
        'lblL1NevDecDown
        '
        Me.lblL1NevDecDown.AutoSize = True
        Me.lblL1NevDecDown.Location = New System.Drawing.Point(6, 49)
        Me.lblL1NevDecDown.Name = "lblL1NevDecDown"
        Me.lblL1NevDecDown.Size = New System.Drawing.Size(104, 13)
        Me.lblL1NevDecDown.TabIndex = 18
        Me.lblL1NevDecDown.Text = "Never Decay Down:"
        '
        'nudL1ViddacHiRes
        '
        Me.nudL1ViddacHiRes.Location = New System.Drawing.Point(135, 20)
        Me.nudL1ViddacHiRes.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudL1ViddacHiRes.Name = "nudL1ViddacHiRes"
        Me.nudL1ViddacHiRes.Size = New System.Drawing.Size(44, 20)
        Me.nudL1ViddacHiRes.TabIndex = 15
        '
        'lblL1ViddacHiRes
        '
        Me.lblL1ViddacHiRes.AutoSize = True
        Me.lblL1ViddacHiRes.Location = New System.Drawing.Point(6, 22)
        Me.lblL1ViddacHiRes.Name = "lblL1ViddacHiRes"
        Me.lblL1ViddacHiRes.Size = New System.Drawing.Size(128, 13)
        Me.lblL1ViddacHiRes.TabIndex = 14
        Me.lblL1ViddacHiRes.Text = "VIDDAC High Resolution:"
        '
        'grpBoxLoop2DVID
        '
        Me.grpBoxLoop2DVID.Controls.Add(Me.PanelcboBoxL2AlwDecDown)
        Me.grpBoxLoop2DVID.Controls.Add(Me.lblL2AlwDecDown)
        Me.grpBoxLoop2DVID.Controls.Add(Me.PanelcmbBoxL2VidDecMode)
        Me.grpBoxLoop2DVID.Controls.Add(Me.lblL2ViddacHiRes)
        Me.grpBoxLoop2DVID.Controls.Add(Me.Label1)
        Me.grpBoxLoop2DVID.Controls.Add(Me.nudL2ViddacHiRes)
        Me.grpBoxLoop2DVID.Controls.Add(Me.lblL2NevDecDown)
        Me.grpBoxLoop2DVID.Controls.Add(Me.nudL2NevDecDown)
        Me.grpBoxLoop2DVID.Location = New System.Drawing.Point(262, 27)
        Me.grpBoxLoop2DVID.Name = "grpBoxLoop2DVID"
        Me.grpBoxLoop2DVID.Size = New System.Drawing.Size(247, 134)
        Me.grpBoxLoop2DVID.TabIndex = 28
        Me.grpBoxLoop2DVID.TabStop = False
        Me.grpBoxLoop2DVID.Text = "Loop 2:"
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(93, 178)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(101, 28)
        Me.btnOk.TabIndex = 29
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(228, 178)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(101, 28)
        Me.btnCancel.TabIndex = 30
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnApply
        '
        Me.btnApply.Location = New System.Drawing.Point(355, 178)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(101, 28)
        Me.btnApply.TabIndex = 31
        Me.btnApply.Text = "Apply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'PanelcboBoxL2AlwDecDown
        '
        Me.PanelcboBoxL2AlwDecDown.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelcboBoxL2AlwDecDown.Controls.Add(Me.cboBoxL2AlwDecDown)
        Me.PanelcboBoxL2AlwDecDown.Location = New System.Drawing.Point(135, 75)
        Me.PanelcboBoxL2AlwDecDown.Name = "PanelcboBoxL2AlwDecDown"
        Me.PanelcboBoxL2AlwDecDown.Size = New System.Drawing.Size(100, 23)
        Me.PanelcboBoxL2AlwDecDown.TabIndex = 41
        '
        'cboBoxL2AlwDecDown
        '
        Me.cboBoxL2AlwDecDown.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboBoxL2AlwDecDown.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBoxL2AlwDecDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboBoxL2AlwDecDown.FormattingEnabled = True
        Me.cboBoxL2AlwDecDown.Items.AddRange(New Object() {"Do not decay", "Decay"})
        Me.cboBoxL2AlwDecDown.Location = New System.Drawing.Point(0, 0)
        Me.cboBoxL2AlwDecDown.Name = "cboBoxL2AlwDecDown"
        Me.cboBoxL2AlwDecDown.Size = New System.Drawing.Size(98, 21)
        Me.cboBoxL2AlwDecDown.TabIndex = 30
        '
        'PanelcmbBoxL2VidDecMode
        '
        Me.PanelcmbBoxL2VidDecMode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelcmbBoxL2VidDecMode.Controls.Add(Me.cmbBoxL2VidDecMode)
        Me.PanelcmbBoxL2VidDecMode.Location = New System.Drawing.Point(135, 102)
        Me.PanelcmbBoxL2VidDecMode.Name = "PanelcmbBoxL2VidDecMode"
        Me.PanelcmbBoxL2VidDecMode.Size = New System.Drawing.Size(100, 23)
        Me.PanelcmbBoxL2VidDecMode.TabIndex = 40
        '
        'cmbBoxL2VidDecMode
        '
        Me.cmbBoxL2VidDecMode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmbBoxL2VidDecMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBoxL2VidDecMode.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbBoxL2VidDecMode.FormattingEnabled = True
        Me.cmbBoxL2VidDecMode.Items.AddRange(New Object() {"PS2 only", "PS1 and PS2"})
        Me.cmbBoxL2VidDecMode.Location = New System.Drawing.Point(0, 0)
        Me.cmbBoxL2VidDecMode.Name = "cmbBoxL2VidDecMode"
        Me.cmbBoxL2VidDecMode.Size = New System.Drawing.Size(98, 21)
        Me.cmbBoxL2VidDecMode.TabIndex = 30
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 105)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 13)
        Me.Label1.TabIndex = 39
        Me.Label1.Text = "VID Decay Mode:"
        '
        'lblL2AlwDecDown
        '
        Me.lblL2AlwDecDown.AutoSize = True
        Me.lblL2AlwDecDown.Location = New System.Drawing.Point(6, 78)
        Me.lblL2AlwDecDown.Name = "lblL2AlwDecDown"
        Me.lblL2AlwDecDown.Size = New System.Drawing.Size(108, 13)
        Me.lblL2AlwDecDown.TabIndex = 38
        Me.lblL2AlwDecDown.Text = "Always Decay Down:"
        '
        'nudL2NevDecDown
        '
        Me.nudL2NevDecDown.Location = New System.Drawing.Point(136, 48)
        Me.nudL2NevDecDown.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudL2NevDecDown.Name = "nudL2NevDecDown"
        Me.nudL2NevDecDown.Size = New System.Drawing.Size(44, 20)
        Me.nudL2NevDecDown.TabIndex = 37
        '
        'lblL2NevDecDown
        '
        Me.lblL2NevDecDown.AutoSize = True
        Me.lblL2NevDecDown.Location = New System.Drawing.Point(6, 50)
        Me.lblL2NevDecDown.Name = "lblL2NevDecDown"
        Me.lblL2NevDecDown.Size = New System.Drawing.Size(104, 13)
        Me.lblL2NevDecDown.TabIndex = 36
        Me.lblL2NevDecDown.Text = "Never Decay Down:"
        '
        'nudL2ViddacHiRes
        '
        Me.nudL2ViddacHiRes.Location = New System.Drawing.Point(135, 21)
        Me.nudL2ViddacHiRes.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudL2ViddacHiRes.Name = "nudL2ViddacHiRes"
        Me.nudL2ViddacHiRes.Size = New System.Drawing.Size(45, 20)
        Me.nudL2ViddacHiRes.TabIndex = 35
        '
        'lblL2ViddacHiRes
        '
        Me.lblL2ViddacHiRes.AutoSize = True
        Me.lblL2ViddacHiRes.Location = New System.Drawing.Point(6, 23)
        Me.lblL2ViddacHiRes.Name = "lblL2ViddacHiRes"
        Me.lblL2ViddacHiRes.Size = New System.Drawing.Size(128, 13)
        Me.lblL2ViddacHiRes.TabIndex = 34
        Me.lblL2ViddacHiRes.Text = "VIDDAC High Resolution:"
        '
        'RangeleyDVIDAdvanced
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(521, 228)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.grpBoxLoop2DVID)
        Me.Controls.Add(Me.grpBoxLoop1DVID)
        Me.Name = "RangeleyDVIDAdvanced"
        Me.Text = "Rangeley Decay Settings"
        Me.grpBoxLoop1DVID.ResumeLayout(False)
        Me.grpBoxLoop1DVID.PerformLayout()
        Me.PanelcmbBoxL1VidDecMode.ResumeLayout(False)
        Me.PanelcboBoxL1AlwDecDown.ResumeLayout(False)
        CType(Me.nudL1NevDecDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudL1ViddacHiRes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBoxLoop2DVID.ResumeLayout(False)
        Me.grpBoxLoop2DVID.PerformLayout()
        Me.PanelcboBoxL2AlwDecDown.ResumeLayout(False)
        Me.PanelcmbBoxL2VidDecMode.ResumeLayout(False)
        CType(Me.nudL2NevDecDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudL2ViddacHiRes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpBoxLoop1DVID As System.Windows.Forms.GroupBox
    Friend WithEvents lblL1VidDecMode As System.Windows.Forms.Label
    Friend WithEvents lblL1AlwDecDown As System.Windows.Forms.Label
    Friend WithEvents nudL1NevDecDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblL1NevDecDown As System.Windows.Forms.Label
    Friend WithEvents nudL1ViddacHiRes As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblL1ViddacHiRes As System.Windows.Forms.Label
    Friend WithEvents grpBoxLoop2DVID As System.Windows.Forms.GroupBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents PanelcmbBoxL1VidDecMode As System.Windows.Forms.Panel
    Friend WithEvents cmbBoxL1VidDecMode As System.Windows.Forms.ComboBox
    Friend WithEvents PanelcboBoxL1AlwDecDown As System.Windows.Forms.Panel
    Friend WithEvents cboBoxL1AlwDecDown As System.Windows.Forms.ComboBox
    Friend WithEvents PanelcboBoxL2AlwDecDown As System.Windows.Forms.Panel
    Friend WithEvents cboBoxL2AlwDecDown As System.Windows.Forms.ComboBox
    Friend WithEvents lblL2AlwDecDown As System.Windows.Forms.Label
    Friend WithEvents PanelcmbBoxL2VidDecMode As System.Windows.Forms.Panel
    Friend WithEvents cmbBoxL2VidDecMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblL2ViddacHiRes As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents nudL2ViddacHiRes As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblL2NevDecDown As System.Windows.Forms.Label
    Friend WithEvents nudL2NevDecDown As System.Windows.Forms.NumericUpDown
End Class

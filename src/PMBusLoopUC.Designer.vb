<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PMBusLoopUC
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
        Me.components = New System.ComponentModel.Container()
        Me.ucPMBusCommand = New BelbeTia.PMBusCommandUC()
        Me.lvwCommands = New System.Windows.Forms.ListView()
        Me.colCode = New System.Windows.Forms.ColumnHeader()
        Me.colCommand = New System.Windows.Forms.ColumnHeader()
        Me.colData = New System.Windows.Forms.ColumnHeader()
        Me.colMeaning = New System.Windows.Forms.ColumnHeader()
        Me.pnlStatus = New System.Windows.Forms.Panel()
        Me.btnReadOnce = New System.Windows.Forms.Button()
        Me.btnContinuous = New System.Windows.Forms.Button()
        Me.radBasicCommands = New System.Windows.Forms.RadioButton()
        Me.radAllCommands = New System.Windows.Forms.RadioButton()
        Me.btnConfigComparison = New System.Windows.Forms.Button()
        Me.btnStatusDecode = New System.Windows.Forms.Button()
        Me.btnTorritixCommands = New System.Windows.Forms.Button()
        Me.tmrPMBusLoop = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'ucPMBusCommand
        '
        Me.ucPMBusCommand.BackColor = System.Drawing.Color.White
        Me.ucPMBusCommand.Location = New System.Drawing.Point(3, 3)
        Me.ucPMBusCommand.Name = "ucPMBusCommand"
        Me.ucPMBusCommand.Size = New System.Drawing.Size(282, 520)
        Me.ucPMBusCommand.TabIndex = 0
        '
        'lvwCommands
        '
        Me.lvwCommands.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colCode, Me.colCommand, Me.colData, Me.colMeaning})
        Me.lvwCommands.FullRowSelect = True
        Me.lvwCommands.GridLines = True
        Me.lvwCommands.HideSelection = False
        Me.lvwCommands.Location = New System.Drawing.Point(291, 3)
        Me.lvwCommands.MultiSelect = False
        Me.lvwCommands.Name = "lvwCommands"
        Me.lvwCommands.Size = New System.Drawing.Size(620, 230)
        Me.lvwCommands.TabIndex = 1
        Me.lvwCommands.UseCompatibleStateImageBehavior = False
        Me.lvwCommands.View = System.Windows.Forms.View.Details
        '
        'colCode
        '
        Me.colCode.Text = "Code"
        Me.colCode.Width = 45
        '
        'colCommand
        '
        Me.colCommand.Text = "Command"
        Me.colCommand.Width = 190
        '
        'colData
        '
        Me.colData.Text = "Data"
        Me.colData.Width = 110
        '
        'colMeaning
        '
        Me.colMeaning.Text = "Meaning"
        Me.colMeaning.Width = 250
        '
        'pnlStatus
        '
        Me.pnlStatus.AutoScroll = True
        Me.pnlStatus.BackColor = System.Drawing.Color.White
        Me.pnlStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlStatus.Location = New System.Drawing.Point(291, 239)
        Me.pnlStatus.Name = "pnlStatus"
        Me.pnlStatus.Size = New System.Drawing.Size(620, 284)
        Me.pnlStatus.TabIndex = 2
        '
        'btnReadOnce
        '
        Me.btnReadOnce.Location = New System.Drawing.Point(3, 529)
        Me.btnReadOnce.Name = "btnReadOnce"
        Me.btnReadOnce.Size = New System.Drawing.Size(110, 25)
        Me.btnReadOnce.TabIndex = 3
        Me.btnReadOnce.Text = "Read Once"
        Me.btnReadOnce.UseVisualStyleBackColor = True
        '
        'btnContinuous
        '
        Me.btnContinuous.BackColor = System.Drawing.Color.White
        Me.btnContinuous.Location = New System.Drawing.Point(119, 529)
        Me.btnContinuous.Name = "btnContinuous"
        Me.btnContinuous.Size = New System.Drawing.Size(130, 25)
        Me.btnContinuous.TabIndex = 4
        Me.btnContinuous.Text = "Continuous Update"
        Me.btnContinuous.UseVisualStyleBackColor = False
        '
        'radBasicCommands
        '
        Me.radBasicCommands.AutoSize = True
        Me.radBasicCommands.Location = New System.Drawing.Point(291, 533)
        Me.radBasicCommands.Name = "radBasicCommands"
        Me.radBasicCommands.Size = New System.Drawing.Size(105, 17)
        Me.radBasicCommands.TabIndex = 5
        Me.radBasicCommands.Text = "Basic Commands"
        Me.radBasicCommands.UseVisualStyleBackColor = True
        '
        'radAllCommands
        '
        Me.radAllCommands.AutoSize = True
        Me.radAllCommands.Location = New System.Drawing.Point(410, 533)
        Me.radAllCommands.Name = "radAllCommands"
        Me.radAllCommands.Size = New System.Drawing.Size(92, 17)
        Me.radAllCommands.TabIndex = 6
        Me.radAllCommands.Text = "All Commands"
        Me.radAllCommands.UseVisualStyleBackColor = True
        '
        'btnConfigComparison
        '
        Me.btnConfigComparison.Location = New System.Drawing.Point(631, 529)
        Me.btnConfigComparison.Name = "btnConfigComparison"
        Me.btnConfigComparison.Size = New System.Drawing.Size(140, 25)
        Me.btnConfigComparison.TabIndex = 7
        Me.btnConfigComparison.Text = "Config Comparison"
        Me.btnConfigComparison.UseVisualStyleBackColor = True
        '
        'btnStatusDecode
        '
        Me.btnStatusDecode.Location = New System.Drawing.Point(777, 529)
        Me.btnStatusDecode.Name = "btnStatusDecode"
        Me.btnStatusDecode.Size = New System.Drawing.Size(134, 25)
        Me.btnStatusDecode.TabIndex = 8
        Me.btnStatusDecode.Text = "Offline Status Decode"
        Me.btnStatusDecode.UseVisualStyleBackColor = True
        '
        'btnTorritixCommands
        '
        Me.btnTorritixCommands.Location = New System.Drawing.Point(505, 529)
        Me.btnTorritixCommands.Name = "btnTorritixCommands"
        Me.btnTorritixCommands.Size = New System.Drawing.Size(120, 25)
        Me.btnTorritixCommands.TabIndex = 9
        Me.btnTorritixCommands.Text = "Torritix Commands"
        Me.btnTorritixCommands.UseVisualStyleBackColor = True
        Me.btnTorritixCommands.Visible = False
        '
        'tmrPMBusLoop
        '
        Me.tmrPMBusLoop.Interval = 1000
        '
        'PMBusLoopUC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ucPMBusCommand)
        Me.Controls.Add(Me.lvwCommands)
        Me.Controls.Add(Me.pnlStatus)
        Me.Controls.Add(Me.btnReadOnce)
        Me.Controls.Add(Me.btnContinuous)
        Me.Controls.Add(Me.radBasicCommands)
        Me.Controls.Add(Me.radAllCommands)
        Me.Controls.Add(Me.btnConfigComparison)
        Me.Controls.Add(Me.btnStatusDecode)
        Me.Controls.Add(Me.btnTorritixCommands)
        Me.Name = "PMBusLoopUC"
        Me.Size = New System.Drawing.Size(916, 560)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ucPMBusCommand As BelbeTia.PMBusCommandUC
    Friend WithEvents lvwCommands As System.Windows.Forms.ListView
    Friend WithEvents colCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents colCommand As System.Windows.Forms.ColumnHeader
    Friend WithEvents colData As System.Windows.Forms.ColumnHeader
    Friend WithEvents colMeaning As System.Windows.Forms.ColumnHeader
    Friend WithEvents pnlStatus As System.Windows.Forms.Panel
    Friend WithEvents btnReadOnce As System.Windows.Forms.Button
    Friend WithEvents btnContinuous As System.Windows.Forms.Button
    Friend WithEvents radBasicCommands As System.Windows.Forms.RadioButton
    Friend WithEvents radAllCommands As System.Windows.Forms.RadioButton
    Friend WithEvents btnConfigComparison As System.Windows.Forms.Button
    Friend WithEvents btnStatusDecode As System.Windows.Forms.Button
    Friend WithEvents btnTorritixCommands As System.Windows.Forms.Button
    Friend WithEvents tmrPMBusLoop As System.Windows.Forms.Timer

End Class

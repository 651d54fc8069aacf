<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SaddlebackConfigurationChecker_old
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
        Me.radStartUpWithVoutCommandRedundantSingleControllerMultiphase = New System.Windows.Forms.RadioButton()
        Me.btnCheck = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tssMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btnFixX = New System.Windows.Forms.Button()
        Me.btnFixAll = New System.Windows.Forms.Button()
        Me.lvwChecker = New System.Windows.Forms.ListView()
        Me.No = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.Register = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.Address = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.CurrentValue = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.NewValue = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.Explained = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.MarkX = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.radStartUpWithVoutCommandNonRedundant = New System.Windows.Forms.RadioButton()
        Me.radStartUpWithVoutCommandRedundantMultiControllerMultiphase = New System.Windows.Forms.RadioButton()
        Me.StatusStrip1.SuspendLayout
        Me.SuspendLayout
        '
        'radStartUpWithVoutCommandRedundantSingleControllerMultiphase
        '
        Me.radStartUpWithVoutCommandRedundantSingleControllerMultiphase.AutoSize = true
        Me.radStartUpWithVoutCommandRedundantSingleControllerMultiphase.Location = New System.Drawing.Point(711, 61)
        Me.radStartUpWithVoutCommandRedundantSingleControllerMultiphase.Name = "radStartUpWithVoutCommandRedundantSingleControllerMultiphase"
        Me.radStartUpWithVoutCommandRedundantSingleControllerMultiphase.Size = New System.Drawing.Size(179, 43)
        Me.radStartUpWithVoutCommandRedundantSingleControllerMultiphase.TabIndex = 910
        Me.radStartUpWithVoutCommandRedundantSingleControllerMultiphase.Text = "Start up with VOUT_COMMAND" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Redundant Single" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Controller Multi-phase" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.radStartUpWithVoutCommandRedundantSingleControllerMultiphase.UseVisualStyleBackColor = true
        '
        'btnCheck
        '
        Me.btnCheck.Location = New System.Drawing.Point(764, 198)
        Me.btnCheck.Name = "btnCheck"
        Me.btnCheck.Size = New System.Drawing.Size(75, 23)
        Me.btnCheck.TabIndex = 909
        Me.btnCheck.Text = "Check"
        Me.btnCheck.UseVisualStyleBackColor = true
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssMessage})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 362)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(902, 22)
        Me.StatusStrip1.SizingGrip = false
        Me.StatusStrip1.TabIndex = 908
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tssMessage
        '
        Me.tssMessage.AutoSize = false
        Me.tssMessage.BackColor = System.Drawing.Color.White
        Me.tssMessage.Name = "tssMessage"
        Me.tssMessage.Size = New System.Drawing.Size(900, 17)
        Me.tssMessage.Text = "Ready"
        Me.tssMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnFixX
        '
        Me.btnFixX.Location = New System.Drawing.Point(764, 238)
        Me.btnFixX.Name = "btnFixX"
        Me.btnFixX.Size = New System.Drawing.Size(75, 23)
        Me.btnFixX.TabIndex = 907
        Me.btnFixX.Text = "Fix X"
        Me.btnFixX.UseVisualStyleBackColor = true
        '
        'btnFixAll
        '
        Me.btnFixAll.BackColor = System.Drawing.SystemColors.Control
        Me.btnFixAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFixAll.Location = New System.Drawing.Point(764, 278)
        Me.btnFixAll.Name = "btnFixAll"
        Me.btnFixAll.Size = New System.Drawing.Size(75, 24)
        Me.btnFixAll.TabIndex = 906
        Me.btnFixAll.Text = "Fix All"
        Me.btnFixAll.UseVisualStyleBackColor = false
        '
        'lvwChecker
        '
        Me.lvwChecker.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.No, Me.Register, Me.Address, Me.CurrentValue, Me.NewValue, Me.Explained, Me.MarkX})
        Me.lvwChecker.FullRowSelect = true
        Me.lvwChecker.GridLines = true
        Me.lvwChecker.Location = New System.Drawing.Point(1, 2)
        Me.lvwChecker.Name = "lvwChecker"
        Me.lvwChecker.Size = New System.Drawing.Size(699, 358)
        Me.lvwChecker.TabIndex = 905
        Me.lvwChecker.UseCompatibleStateImageBehavior = false
        Me.lvwChecker.View = System.Windows.Forms.View.Details
        '
        'No
        '
        Me.No.Text = "No."
        Me.No.Width = 29
        '
        'Register
        '
        Me.Register.Text = "Register"
        Me.Register.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Register.Width = 190
        '
        'Address
        '
        Me.Address.Text = "Address"
        Me.Address.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Address.Width = 71
        '
        'CurrentValue
        '
        Me.CurrentValue.Text = "Val"
        Me.CurrentValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CurrentValue.Width = 32
        '
        'NewValue
        '
        Me.NewValue.Text = "New"
        Me.NewValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NewValue.Width = 35
        '
        'Explained
        '
        Me.Explained.Text = "Explained"
        Me.Explained.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Explained.Width = 293
        '
        'MarkX
        '
        Me.MarkX.Text = "X"
        Me.MarkX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.MarkX.Width = 20
        '
        'radStartUpWithVoutCommandNonRedundant
        '
        Me.radStartUpWithVoutCommandNonRedundant.AutoSize = true
        Me.radStartUpWithVoutCommandNonRedundant.Checked = true
        Me.radStartUpWithVoutCommandNonRedundant.Location = New System.Drawing.Point(711, 12)
        Me.radStartUpWithVoutCommandNonRedundant.Name = "radStartUpWithVoutCommandNonRedundant"
        Me.radStartUpWithVoutCommandNonRedundant.Size = New System.Drawing.Size(179, 30)
        Me.radStartUpWithVoutCommandNonRedundant.TabIndex = 911
        Me.radStartUpWithVoutCommandNonRedundant.TabStop = true
        Me.radStartUpWithVoutCommandNonRedundant.Text = "Start up with VOUT_COMMAND" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Non Redundant" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.radStartUpWithVoutCommandNonRedundant.UseVisualStyleBackColor = true
        '
        'radStartUpWithVoutCommandRedundantMultiControllerMultiphase
        '
        Me.radStartUpWithVoutCommandRedundantMultiControllerMultiphase.AutoSize = true
        Me.radStartUpWithVoutCommandRedundantMultiControllerMultiphase.Location = New System.Drawing.Point(711, 123)
        Me.radStartUpWithVoutCommandRedundantMultiControllerMultiphase.Name = "radStartUpWithVoutCommandRedundantMultiControllerMultiphase"
        Me.radStartUpWithVoutCommandRedundantMultiControllerMultiphase.Size = New System.Drawing.Size(179, 43)
        Me.radStartUpWithVoutCommandRedundantMultiControllerMultiphase.TabIndex = 912
        Me.radStartUpWithVoutCommandRedundantMultiControllerMultiphase.Text = "Start up with VOUT_COMMAND" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Redundant Multi" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Controller Multi-phase" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.radStartUpWithVoutCommandRedundantMultiControllerMultiphase.UseVisualStyleBackColor = true
        '
        'SaddlebackConfigurationChecker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(902, 384)
        Me.Controls.Add(Me.radStartUpWithVoutCommandRedundantMultiControllerMultiphase)
        Me.Controls.Add(Me.radStartUpWithVoutCommandNonRedundant)
        Me.Controls.Add(Me.radStartUpWithVoutCommandRedundantSingleControllerMultiphase)
        Me.Controls.Add(Me.btnCheck)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btnFixX)
        Me.Controls.Add(Me.btnFixAll)
        Me.Controls.Add(Me.lvwChecker)
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "SaddlebackConfigurationChecker"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Saddleback Configuration Checker"
        Me.StatusStrip1.ResumeLayout(false)
        Me.StatusStrip1.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents radStartUpWithVoutCommandRedundantSingleControllerMultiphase As System.Windows.Forms.RadioButton
    Friend WithEvents btnCheck As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tssMessage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnFixX As System.Windows.Forms.Button
    Friend WithEvents btnFixAll As System.Windows.Forms.Button
    Friend WithEvents lvwChecker As System.Windows.Forms.ListView
    Friend WithEvents No As System.Windows.Forms.ColumnHeader
    Friend WithEvents Register As System.Windows.Forms.ColumnHeader
    Friend WithEvents Address As System.Windows.Forms.ColumnHeader
    Friend WithEvents CurrentValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents NewValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents Explained As System.Windows.Forms.ColumnHeader
    Friend WithEvents MarkX As System.Windows.Forms.ColumnHeader
    Friend WithEvents radStartUpWithVoutCommandNonRedundant As System.Windows.Forms.RadioButton
    Friend WithEvents radStartUpWithVoutCommandRedundantMultiControllerMultiphase As System.Windows.Forms.RadioButton
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SugarloafR1ConfigurationChecker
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
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.tssMessage = New System.Windows.Forms.ToolStripStatusLabel
        Me.grpConfigCheckerWarning = New System.Windows.Forms.GroupBox
        Me.chkWarningItemCheckAll = New System.Windows.Forms.CheckBox
        Me.lvwWarningItems = New System.Windows.Forms.ListView
        Me.Check = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.Register = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.CurrentValue = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.SuggestedValue = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.Explanation = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.grpConfigCheckerError = New System.Windows.Forms.GroupBox
        Me.lvwErrorItems = New System.Windows.Forms.ListView
        Me.clnRegsiter = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.clnCurrentValue = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.clnSuggestedValue = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.clnExplanation = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.btnChecker = New System.Windows.Forms.Button
        Me.btnFix = New System.Windows.Forms.Button
        Me.cboSelectConfigMode = New System.Windows.Forms.ComboBox
        Me.lblSelectConfig = New System.Windows.Forms.Label
        Me.PanelcboSelectConfigMode = New System.Windows.Forms.Panel
        Me.StatusStrip1.SuspendLayout()
        Me.grpConfigCheckerWarning.SuspendLayout()
        Me.grpConfigCheckerError.SuspendLayout()
        Me.PanelcboSelectConfigMode.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssMessage})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 611)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(696, 24)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 908
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tssMessage
        '
        Me.tssMessage.AutoSize = False
        Me.tssMessage.BackColor = System.Drawing.Color.White
        Me.tssMessage.Name = "tssMessage"
        Me.tssMessage.Size = New System.Drawing.Size(900, 19)
        Me.tssMessage.Text = "Ready"
        Me.tssMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpConfigCheckerWarning
        '
        Me.grpConfigCheckerWarning.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.grpConfigCheckerWarning.Controls.Add(Me.chkWarningItemCheckAll)
        Me.grpConfigCheckerWarning.Controls.Add(Me.lvwWarningItems)
        Me.grpConfigCheckerWarning.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpConfigCheckerWarning.ForeColor = System.Drawing.Color.DarkOrange
        Me.grpConfigCheckerWarning.Location = New System.Drawing.Point(2, 296)
        Me.grpConfigCheckerWarning.Margin = New System.Windows.Forms.Padding(2)
        Me.grpConfigCheckerWarning.Name = "grpConfigCheckerWarning"
        Me.grpConfigCheckerWarning.Padding = New System.Windows.Forms.Padding(2)
        Me.grpConfigCheckerWarning.Size = New System.Drawing.Size(692, 280)
        Me.grpConfigCheckerWarning.TabIndex = 911
        Me.grpConfigCheckerWarning.TabStop = False
        Me.grpConfigCheckerWarning.Text = "Warning - Check the items below to correct to suggested values"
        '
        'chkWarningItemCheckAll
        '
        Me.chkWarningItemCheckAll.AutoSize = True
        Me.chkWarningItemCheckAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkWarningItemCheckAll.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.chkWarningItemCheckAll.Location = New System.Drawing.Point(10, 16)
        Me.chkWarningItemCheckAll.Margin = New System.Windows.Forms.Padding(2)
        Me.chkWarningItemCheckAll.Name = "chkWarningItemCheckAll"
        Me.chkWarningItemCheckAll.Size = New System.Drawing.Size(71, 17)
        Me.chkWarningItemCheckAll.TabIndex = 908
        Me.chkWarningItemCheckAll.Text = "Check All"
        Me.chkWarningItemCheckAll.UseVisualStyleBackColor = True
        '
        'lvwWarningItems
        '
        Me.lvwWarningItems.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvwWarningItems.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Check, Me.Register, Me.CurrentValue, Me.SuggestedValue, Me.Explanation})
        Me.lvwWarningItems.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwWarningItems.FullRowSelect = True
        Me.lvwWarningItems.GridLines = True
        Me.lvwWarningItems.HideSelection = False
        Me.lvwWarningItems.Location = New System.Drawing.Point(4, 35)
        Me.lvwWarningItems.Name = "lvwWarningItems"
        Me.lvwWarningItems.Size = New System.Drawing.Size(686, 240)
        Me.lvwWarningItems.TabIndex = 907
        Me.lvwWarningItems.UseCompatibleStateImageBehavior = False
        Me.lvwWarningItems.View = System.Windows.Forms.View.Details
        '
        'Check
        '
        Me.Check.Text = ""
        Me.Check.Width = 30
        '
        'Register
        '
        Me.Register.Text = "Register"
        Me.Register.Width = 120
        '
        'CurrentValue
        '
        Me.CurrentValue.Text = "Current Value"
        Me.CurrentValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CurrentValue.Width = 80
        '
        'SuggestedValue
        '
        Me.SuggestedValue.Text = "Suggested Value"
        Me.SuggestedValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SuggestedValue.Width = 100
        '
        'Explanation
        '
        Me.Explanation.Text = "Explanation"
        Me.Explanation.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Explanation.Width = 350
        '
        'grpConfigCheckerError
        '
        Me.grpConfigCheckerError.Controls.Add(Me.lvwErrorItems)
        Me.grpConfigCheckerError.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpConfigCheckerError.ForeColor = System.Drawing.Color.Red
        Me.grpConfigCheckerError.Location = New System.Drawing.Point(2, 12)
        Me.grpConfigCheckerError.Margin = New System.Windows.Forms.Padding(2)
        Me.grpConfigCheckerError.Name = "grpConfigCheckerError"
        Me.grpConfigCheckerError.Padding = New System.Windows.Forms.Padding(2)
        Me.grpConfigCheckerError.Size = New System.Drawing.Size(692, 273)
        Me.grpConfigCheckerError.TabIndex = 910
        Me.grpConfigCheckerError.TabStop = False
        Me.grpConfigCheckerError.Text = "Error - All items listed below will be corrected with suggested values"
        '
        'lvwErrorItems
        '
        Me.lvwErrorItems.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvwErrorItems.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clnRegsiter, Me.clnCurrentValue, Me.clnSuggestedValue, Me.clnExplanation})
        Me.lvwErrorItems.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwErrorItems.FullRowSelect = True
        Me.lvwErrorItems.GridLines = True
        Me.lvwErrorItems.HideSelection = False
        Me.lvwErrorItems.Location = New System.Drawing.Point(4, 23)
        Me.lvwErrorItems.Name = "lvwErrorItems"
        Me.lvwErrorItems.Size = New System.Drawing.Size(686, 245)
        Me.lvwErrorItems.TabIndex = 907
        Me.lvwErrorItems.UseCompatibleStateImageBehavior = False
        Me.lvwErrorItems.View = System.Windows.Forms.View.Details
        '
        'clnRegsiter
        '
        Me.clnRegsiter.Text = "Register"
        Me.clnRegsiter.Width = 150
        '
        'clnCurrentValue
        '
        Me.clnCurrentValue.Text = "Current Value"
        Me.clnCurrentValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.clnCurrentValue.Width = 80
        '
        'clnSuggestedValue
        '
        Me.clnSuggestedValue.Text = "Suggested Value"
        Me.clnSuggestedValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.clnSuggestedValue.Width = 100
        '
        'clnExplanation
        '
        Me.clnExplanation.Text = "Explanation"
        Me.clnExplanation.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.clnExplanation.Width = 350
        '
        'btnChecker
        '
        Me.btnChecker.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnChecker.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChecker.Location = New System.Drawing.Point(325, 580)
        Me.btnChecker.Name = "btnChecker"
        Me.btnChecker.Size = New System.Drawing.Size(95, 28)
        Me.btnChecker.TabIndex = 912
        Me.btnChecker.Text = "Check"
        Me.btnChecker.UseVisualStyleBackColor = True
        '
        'btnFix
        '
        Me.btnFix.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnFix.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFix.Location = New System.Drawing.Point(479, 579)
        Me.btnFix.Name = "btnFix"
        Me.btnFix.Size = New System.Drawing.Size(95, 28)
        Me.btnFix.TabIndex = 913
        Me.btnFix.Text = "Fix"
        Me.btnFix.UseVisualStyleBackColor = True
        '
        'cboSelectConfigMode
        '
        Me.cboSelectConfigMode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboSelectConfigMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSelectConfigMode.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboSelectConfigMode.FormattingEnabled = True
        Me.cboSelectConfigMode.Items.AddRange(New Object() {"LANLETRA_SVI2_14+2", "LANLETRA_SVI2_14+0", "PMBus_AVS_14+2", "PMBus_AVS_14+0", "Nvidia_14+2", "Nvidia_14+0"})
        Me.cboSelectConfigMode.Location = New System.Drawing.Point(0, 0)
        Me.cboSelectConfigMode.Name = "cboSelectConfigMode"
        Me.cboSelectConfigMode.Size = New System.Drawing.Size(133, 21)
        Me.cboSelectConfigMode.TabIndex = 914
        '
        'lblSelectConfig
        '
        Me.lblSelectConfig.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblSelectConfig.AutoSize = True
        Me.lblSelectConfig.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectConfig.Location = New System.Drawing.Point(22, 586)
        Me.lblSelectConfig.Name = "lblSelectConfig"
        Me.lblSelectConfig.Size = New System.Drawing.Size(127, 16)
        Me.lblSelectConfig.TabIndex = 915
        Me.lblSelectConfig.Text = "Select Configuration"
        '
        'PanelcboSelectConfigMode
        '
        Me.PanelcboSelectConfigMode.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.PanelcboSelectConfigMode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelcboSelectConfigMode.Controls.Add(Me.cboSelectConfigMode)
        Me.PanelcboSelectConfigMode.Location = New System.Drawing.Point(150, 583)
        Me.PanelcboSelectConfigMode.Name = "PanelcboSelectConfigMode"
        Me.PanelcboSelectConfigMode.Size = New System.Drawing.Size(135, 23)
        Me.PanelcboSelectConfigMode.TabIndex = 916
        '
        'SugarloafR1ConfigurationChecker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(696, 635)
        Me.Controls.Add(Me.PanelcboSelectConfigMode)
        Me.Controls.Add(Me.lblSelectConfig)
        Me.Controls.Add(Me.btnFix)
        Me.Controls.Add(Me.btnChecker)
        Me.Controls.Add(Me.grpConfigCheckerWarning)
        Me.Controls.Add(Me.grpConfigCheckerError)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Name = "SugarloafR1ConfigurationChecker"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Configuration Checker"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.grpConfigCheckerWarning.ResumeLayout(False)
        Me.grpConfigCheckerWarning.PerformLayout()
        Me.grpConfigCheckerError.ResumeLayout(False)
        Me.PanelcboSelectConfigMode.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tssMessage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents grpConfigCheckerWarning As System.Windows.Forms.GroupBox
    Friend WithEvents chkWarningItemCheckAll As System.Windows.Forms.CheckBox
    Friend WithEvents lvwWarningItems As System.Windows.Forms.ListView
    Friend WithEvents Check As System.Windows.Forms.ColumnHeader
    Friend WithEvents Register As System.Windows.Forms.ColumnHeader
    Friend WithEvents CurrentValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents SuggestedValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents Explanation As System.Windows.Forms.ColumnHeader
    Friend WithEvents grpConfigCheckerError As System.Windows.Forms.GroupBox
    Friend WithEvents lvwErrorItems As System.Windows.Forms.ListView
    Friend WithEvents clnRegsiter As System.Windows.Forms.ColumnHeader
    Friend WithEvents clnCurrentValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents clnSuggestedValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents clnExplanation As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnChecker As System.Windows.Forms.Button
    Friend WithEvents btnFix As System.Windows.Forms.Button
    Friend WithEvents cboSelectConfigMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblSelectConfig As System.Windows.Forms.Label
    Friend WithEvents PanelcboSelectConfigMode As System.Windows.Forms.Panel

    'AVS Configuration Change Checker
    Dim Mode As String
    Dim L0_voutCommand As Single
    Dim L1_voutCommand As Single
    Dim L0_voutMode As Integer
    Dim L1_voutMode As Integer
    Dim L0_tonRise As Single
    Dim L1_tonRise As Single


    Dim LOOP_1 As Integer
    Dim LOOP_2 As Integer
    Dim noErrorItem As Integer
    Dim noWarningItem As Integer
    Dim ErrorItemCheckList() As GlobalVariables.stCheckerList
    Dim WarningItemCheckList() As GlobalVariables.stCheckerList
    Dim originalWidth As Integer
    Dim originalHeight As Integer
    Dim originalErrorBoxHeight As Integer
    Dim originalErrorBoxWidth As Integer
    Dim originalWarningBoxHeight As Integer
    Dim originalWarningBoxWidth As Integer
    Dim PMBusCommandListForConfigChecker() As String
    Dim warningItemChecktoCheckBox() As CheckBox
    Dim formLoaded As Boolean
    Dim errorItemColumnWidthCoefficient() As Single
    Dim warningItemColumnWidthCoefficient() As Single

End Class

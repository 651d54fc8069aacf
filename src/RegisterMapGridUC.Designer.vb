<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RegisterMapGridUC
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
        Me.trvRegMap = New System.Windows.Forms.TreeView()
        Me.chkExpandAll = New System.Windows.Forms.CheckBox()
        Me.dgvRegMap = New System.Windows.Forms.DataGridView()
        Me.lblField = New System.Windows.Forms.Label()
        Me.txtFieldValue = New System.Windows.Forms.TextBox()
        Me.btnApplyField = New System.Windows.Forms.Button()
        Me.txtHelp = New System.Windows.Forms.TextBox()
        Me.btnRead = New System.Windows.Forms.Button()
        Me.btnWrite = New System.Windows.Forms.Button()
        Me.btnLoad = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.lblStatus = New System.Windows.Forms.Label()
        CType(Me.dgvRegMap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'trvRegMap
        '
        Me.trvRegMap.HideSelection = False
        Me.trvRegMap.Location = New System.Drawing.Point(3, 3)
        Me.trvRegMap.Name = "trvRegMap"
        Me.trvRegMap.Size = New System.Drawing.Size(230, 468)
        Me.trvRegMap.TabIndex = 0
        '
        'chkExpandAll
        '
        Me.chkExpandAll.AutoSize = True
        Me.chkExpandAll.Location = New System.Drawing.Point(3, 478)
        Me.chkExpandAll.Name = "chkExpandAll"
        Me.chkExpandAll.Size = New System.Drawing.Size(76, 17)
        Me.chkExpandAll.TabIndex = 1
        Me.chkExpandAll.Text = "Expand All"
        Me.chkExpandAll.UseVisualStyleBackColor = True
        '
        'dgvRegMap
        '
        Me.dgvRegMap.AllowUserToAddRows = False
        Me.dgvRegMap.AllowUserToDeleteRows = False
        Me.dgvRegMap.AllowUserToResizeRows = False
        Me.dgvRegMap.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvRegMap.Location = New System.Drawing.Point(239, 3)
        Me.dgvRegMap.Name = "dgvRegMap"
        Me.dgvRegMap.RowHeadersVisible = False
        Me.dgvRegMap.Size = New System.Drawing.Size(466, 330)
        Me.dgvRegMap.TabIndex = 2
        Me.dgvRegMap.Columns.Add("colAddress", "Addr")
        Me.dgvRegMap.Columns(0).ReadOnly = True
        Me.dgvRegMap.Columns(0).Width = 42
        For i As Integer = 0 To 15
            Me.dgvRegMap.Columns.Add("col" & Hex(i), Hex(i))
            Me.dgvRegMap.Columns(i + 1).Width = 25
            Me.dgvRegMap.Columns(i + 1).SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Next
        '
        'lblField
        '
        Me.lblField.AutoSize = True
        Me.lblField.Location = New System.Drawing.Point(239, 342)
        Me.lblField.Name = "lblField"
        Me.lblField.Size = New System.Drawing.Size(0, 13)
        Me.lblField.TabIndex = 3
        '
        'txtFieldValue
        '
        Me.txtFieldValue.Location = New System.Drawing.Point(239, 360)
        Me.txtFieldValue.Name = "txtFieldValue"
        Me.txtFieldValue.Size = New System.Drawing.Size(100, 20)
        Me.txtFieldValue.TabIndex = 4
        '
        'btnApplyField
        '
        Me.btnApplyField.Location = New System.Drawing.Point(345, 358)
        Me.btnApplyField.Name = "btnApplyField"
        Me.btnApplyField.Size = New System.Drawing.Size(75, 23)
        Me.btnApplyField.TabIndex = 5
        Me.btnApplyField.Text = "Apply"
        Me.btnApplyField.UseVisualStyleBackColor = True
        '
        'txtHelp
        '
        Me.txtHelp.Location = New System.Drawing.Point(239, 387)
        Me.txtHelp.Multiline = True
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ReadOnly = True
        Me.txtHelp.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtHelp.Size = New System.Drawing.Size(466, 84)
        Me.txtHelp.TabIndex = 6
        '
        'btnRead
        '
        Me.btnRead.Location = New System.Drawing.Point(239, 476)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.Size = New System.Drawing.Size(75, 23)
        Me.btnRead.TabIndex = 7
        Me.btnRead.Text = "Read"
        Me.btnRead.UseVisualStyleBackColor = True
        '
        'btnWrite
        '
        Me.btnWrite.Location = New System.Drawing.Point(320, 476)
        Me.btnWrite.Name = "btnWrite"
        Me.btnWrite.Size = New System.Drawing.Size(75, 23)
        Me.btnWrite.TabIndex = 8
        Me.btnWrite.Text = "Write"
        Me.btnWrite.UseVisualStyleBackColor = True
        '
        'btnLoad
        '
        Me.btnLoad.Location = New System.Drawing.Point(401, 476)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.Size = New System.Drawing.Size(75, 23)
        Me.btnLoad.TabIndex = 9
        Me.btnLoad.Text = "Load"
        Me.btnLoad.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(482, 476)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 10
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(563, 481)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(38, 13)
        Me.lblStatus.TabIndex = 11
        Me.lblStatus.Text = "Ready"
        '
        'RegisterMapGridUC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.trvRegMap)
        Me.Controls.Add(Me.chkExpandAll)
        Me.Controls.Add(Me.dgvRegMap)
        Me.Controls.Add(Me.lblField)
        Me.Controls.Add(Me.txtFieldValue)
        Me.Controls.Add(Me.btnApplyField)
        Me.Controls.Add(Me.txtHelp)
        Me.Controls.Add(Me.btnRead)
        Me.Controls.Add(Me.btnWrite)
        Me.Controls.Add(Me.btnLoad)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.lblStatus)
        Me.Name = "RegisterMapGridUC"
        Me.Size = New System.Drawing.Size(708, 533)
        CType(Me.dgvRegMap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents trvRegMap As System.Windows.Forms.TreeView
    Friend WithEvents chkExpandAll As System.Windows.Forms.CheckBox
    Friend WithEvents dgvRegMap As System.Windows.Forms.DataGridView
    Friend WithEvents lblField As System.Windows.Forms.Label
    Friend WithEvents txtFieldValue As System.Windows.Forms.TextBox
    Friend WithEvents btnApplyField As System.Windows.Forms.Button
    Friend WithEvents txtHelp As System.Windows.Forms.TextBox
    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents btnWrite As System.Windows.Forms.Button
    Friend WithEvents btnLoad As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents lblStatus As System.Windows.Forms.Label
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RangeleyPackageConfigSettings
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
        Me.lblPin50or44 = New System.Windows.Forms.Label
        Me.lblPin47or41 = New System.Windows.Forms.Label
        Me.lblPin26or24 = New System.Windows.Forms.Label
        Me.lblPin20or18 = New System.Windows.Forms.Label
        Me.cboPin20or18 = New System.Windows.Forms.ComboBox
        Me.cboPin26or24 = New System.Windows.Forms.ComboBox
        Me.cboPin47or41 = New System.Windows.Forms.ComboBox
        Me.cboPin50or44 = New System.Windows.Forms.ComboBox
        Me.btnSaveSettings = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.PanelcboPin20or18 = New System.Windows.Forms.Panel
        Me.PanelcboPin26or24 = New System.Windows.Forms.Panel
        Me.PanelcboPin47or41 = New System.Windows.Forms.Panel
        Me.PanelcboPin50or44 = New System.Windows.Forms.Panel
        Me.PanelcboPin20or18.SuspendLayout()
        Me.PanelcboPin26or24.SuspendLayout()
        Me.PanelcboPin47or41.SuspendLayout()
        Me.PanelcboPin50or44.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblPin50or44
        '
        Me.lblPin50or44.AutoSize = True
        Me.lblPin50or44.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPin50or44.Location = New System.Drawing.Point(21, 124)
        Me.lblPin50or44.Name = "lblPin50or44"
        Me.lblPin50or44.Size = New System.Drawing.Size(27, 16)
        Me.lblPin50or44.TabIndex = 3
        Me.lblPin50or44.Text = "Pin"
        '
        'lblPin47or41
        '
        Me.lblPin47or41.AutoSize = True
        Me.lblPin47or41.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPin47or41.Location = New System.Drawing.Point(21, 88)
        Me.lblPin47or41.Name = "lblPin47or41"
        Me.lblPin47or41.Size = New System.Drawing.Size(27, 16)
        Me.lblPin47or41.TabIndex = 4
        Me.lblPin47or41.Text = "Pin"
        '
        'lblPin26or24
        '
        Me.lblPin26or24.AutoSize = True
        Me.lblPin26or24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPin26or24.Location = New System.Drawing.Point(21, 52)
        Me.lblPin26or24.Name = "lblPin26or24"
        Me.lblPin26or24.Size = New System.Drawing.Size(27, 16)
        Me.lblPin26or24.TabIndex = 5
        Me.lblPin26or24.Text = "Pin"
        '
        'lblPin20or18
        '
        Me.lblPin20or18.AutoSize = True
        Me.lblPin20or18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPin20or18.Location = New System.Drawing.Point(21, 16)
        Me.lblPin20or18.Name = "lblPin20or18"
        Me.lblPin20or18.Size = New System.Drawing.Size(27, 16)
        Me.lblPin20or18.TabIndex = 6
        Me.lblPin20or18.Text = "Pin"
        '
        'cboPin20or18
        '
        Me.cboPin20or18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboPin20or18.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPin20or18.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboPin20or18.FormattingEnabled = True
        Me.cboPin20or18.Items.AddRange(New Object() {"VRHOT", "OCP_L"})
        Me.cboPin20or18.Location = New System.Drawing.Point(0, 0)
        Me.cboPin20or18.Name = "cboPin20or18"
        Me.cboPin20or18.Size = New System.Drawing.Size(128, 21)
        Me.cboPin20or18.TabIndex = 8
        '
        'cboPin26or24
        '
        Me.cboPin26or24.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboPin26or24.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPin26or24.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboPin26or24.FormattingEnabled = True
        Me.cboPin26or24.Items.AddRange(New Object() {"SVTI", "EN_L2", "IMON"})
        Me.cboPin26or24.Location = New System.Drawing.Point(0, 0)
        Me.cboPin26or24.Name = "cboPin26or24"
        Me.cboPin26or24.Size = New System.Drawing.Size(128, 21)
        Me.cboPin26or24.TabIndex = 9
        '
        'cboPin47or41
        '
        Me.cboPin47or41.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboPin47or41.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPin47or41.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboPin47or41.FormattingEnabled = True
        Me.cboPin47or41.Items.AddRange(New Object() {"EN_L2", "CATFAULT#"})
        Me.cboPin47or41.Location = New System.Drawing.Point(0, 0)
        Me.cboPin47or41.Name = "cboPin47or41"
        Me.cboPin47or41.Size = New System.Drawing.Size(128, 21)
        Me.cboPin47or41.TabIndex = 10
        '
        'cboPin50or44
        '
        Me.cboPin50or44.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboPin50or44.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPin50or44.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboPin50or44.FormattingEnabled = True
        Me.cboPin50or44.Items.AddRange(New Object() {"TSEN2", "VAUXSEN"})
        Me.cboPin50or44.Location = New System.Drawing.Point(0, 0)
        Me.cboPin50or44.Name = "cboPin50or44"
        Me.cboPin50or44.Size = New System.Drawing.Size(128, 21)
        Me.cboPin50or44.TabIndex = 11
        '
        'btnSaveSettings
        '
        Me.btnSaveSettings.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnSaveSettings.Location = New System.Drawing.Point(19, 157)
        Me.btnSaveSettings.Name = "btnSaveSettings"
        Me.btnSaveSettings.Size = New System.Drawing.Size(96, 23)
        Me.btnSaveSettings.TabIndex = 15
        Me.btnSaveSettings.Text = "Save Settings"
        Me.btnSaveSettings.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(121, 157)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 23)
        Me.btnCancel.TabIndex = 16
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(18, 184)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(194, 30)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Note: Please write to register " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "after saved" & _
            " settings in this window."
        '
        'PanelcboPin20or18
        '
        Me.PanelcboPin20or18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelcboPin20or18.Controls.Add(Me.cboPin20or18)
        Me.PanelcboPin20or18.Location = New System.Drawing.Point(71, 16)
        Me.PanelcboPin20or18.Name = "PanelcboPin20or18"
        Me.PanelcboPin20or18.Size = New System.Drawing.Size(130, 23)
        Me.PanelcboPin20or18.TabIndex = 18
        '
        'PanelcboPin26or24
        '
        Me.PanelcboPin26or24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelcboPin26or24.Controls.Add(Me.cboPin26or24)
        Me.PanelcboPin26or24.Location = New System.Drawing.Point(71, 47)
        Me.PanelcboPin26or24.Name = "PanelcboPin26or24"
        Me.PanelcboPin26or24.Size = New System.Drawing.Size(130, 23)
        Me.PanelcboPin26or24.TabIndex = 19
        '
        'PanelcboPin47or41
        '
        Me.PanelcboPin47or41.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelcboPin47or41.Controls.Add(Me.cboPin47or41)
        Me.PanelcboPin47or41.Location = New System.Drawing.Point(71, 83)
        Me.PanelcboPin47or41.Name = "PanelcboPin47or41"
        Me.PanelcboPin47or41.Size = New System.Drawing.Size(130, 23)
        Me.PanelcboPin47or41.TabIndex = 20
        '
        'PanelcboPin50or44
        '
        Me.PanelcboPin50or44.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelcboPin50or44.Controls.Add(Me.cboPin50or44)
        Me.PanelcboPin50or44.Location = New System.Drawing.Point(71, 124)
        Me.PanelcboPin50or44.Name = "PanelcboPin50or44"
        Me.PanelcboPin50or44.Size = New System.Drawing.Size(130, 23)
        Me.PanelcboPin50or44.TabIndex = 21
        '
        'RangeleyPackageConfigSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(252, 229)
        Me.Controls.Add(Me.PanelcboPin50or44)
        Me.Controls.Add(Me.PanelcboPin47or41)
        Me.Controls.Add(Me.PanelcboPin26or24)
        Me.Controls.Add(Me.PanelcboPin20or18)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSaveSettings)
        Me.Controls.Add(Me.lblPin20or18)
        Me.Controls.Add(Me.lblPin26or24)
        Me.Controls.Add(Me.lblPin47or41)
        Me.Controls.Add(Me.lblPin50or44)
        Me.Name = "RangeleyPackageConfigSettings"
        Me.Text = "Package Config"
        Me.PanelcboPin20or18.ResumeLayout(False)
        Me.PanelcboPin26or24.ResumeLayout(False)
        Me.PanelcboPin47or41.ResumeLayout(False)
        Me.PanelcboPin50or44.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblPin50or44 As System.Windows.Forms.Label
    Friend WithEvents lblPin47or41 As System.Windows.Forms.Label
    Friend WithEvents lblPin26or24 As System.Windows.Forms.Label
    Friend WithEvents lblPin20or18 As System.Windows.Forms.Label
    Friend WithEvents cboPin20or18 As System.Windows.Forms.ComboBox
    Friend WithEvents cboPin26or24 As System.Windows.Forms.ComboBox
    Friend WithEvents cboPin47or41 As System.Windows.Forms.ComboBox
    Friend WithEvents cboPin50or44 As System.Windows.Forms.ComboBox
    Friend WithEvents btnSaveSettings As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PanelcboPin20or18 As System.Windows.Forms.Panel
    Friend WithEvents PanelcboPin26or24 As System.Windows.Forms.Panel
    Friend WithEvents PanelcboPin47or41 As System.Windows.Forms.Panel
    Friend WithEvents PanelcboPin50or44 As System.Windows.Forms.Panel
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SugarloafR1PackageConfigSettings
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
        Me.lblPin34 = New System.Windows.Forms.Label()
        Me.lblPin35 = New System.Windows.Forms.Label()
        Me.lblPin37 = New System.Windows.Forms.Label()
        Me.lblPin38 = New System.Windows.Forms.Label()
        Me.cboPin21 = New System.Windows.Forms.ComboBox()
        Me.cboPin22 = New System.Windows.Forms.ComboBox()
        Me.cboPin47 = New System.Windows.Forms.ComboBox()
        Me.cboPin50 = New System.Windows.Forms.ComboBox()
        Me.btnSaveSettings = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblPin34
        '
        Me.lblPin34.AutoSize = True
        Me.lblPin34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPin34.Location = New System.Drawing.Point(21, 124)
        Me.lblPin34.Name = "lblPin34"
        Me.lblPin34.Size = New System.Drawing.Size(44, 16)
        Me.lblPin34.TabIndex = 3
        Me.lblPin34.Text = "Pin 50"
        '
        'lblPin35
        '
        Me.lblPin35.AutoSize = True
        Me.lblPin35.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPin35.Location = New System.Drawing.Point(21, 88)
        Me.lblPin35.Name = "lblPin35"
        Me.lblPin35.Size = New System.Drawing.Size(44, 16)
        Me.lblPin35.TabIndex = 4
        Me.lblPin35.Text = "Pin 47"
        '
        'lblPin37
        '
        Me.lblPin37.AutoSize = True
        Me.lblPin37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPin37.Location = New System.Drawing.Point(21, 52)
        Me.lblPin37.Name = "lblPin37"
        Me.lblPin37.Size = New System.Drawing.Size(44, 16)
        Me.lblPin37.TabIndex = 5
        Me.lblPin37.Text = "Pin 22"
        '
        'lblPin38
        '
        Me.lblPin38.AutoSize = True
        Me.lblPin38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPin38.Location = New System.Drawing.Point(21, 16)
        Me.lblPin38.Name = "lblPin38"
        Me.lblPin38.Size = New System.Drawing.Size(44, 16)
        Me.lblPin38.TabIndex = 6
        Me.lblPin38.Text = "Pin 21"
        '
        'cboPin21
        '
        Me.cboPin21.FormattingEnabled = True
        Me.cboPin21.Items.AddRange(New Object() {"WARN#2_L2", "IMON"})
        Me.cboPin21.Location = New System.Drawing.Point(71, 15)
        Me.cboPin21.Name = "cboPin21"
        Me.cboPin21.Size = New System.Drawing.Size(121, 21)
        Me.cboPin21.TabIndex = 8
        '
        'cboPin22
        '
        Me.cboPin22.FormattingEnabled = True
        Me.cboPin22.Items.AddRange(New Object() {"WARN#_L1", "CATFLT"})
        Me.cboPin22.Location = New System.Drawing.Point(71, 51)
        Me.cboPin22.Name = "cboPin22"
        Me.cboPin22.Size = New System.Drawing.Size(121, 21)
        Me.cboPin22.TabIndex = 9
        '
        'cboPin47
        '
        Me.cboPin47.FormattingEnabled = True
        Me.cboPin47.Items.AddRange(New Object() {"EN_L2", "PWROK"})
        Me.cboPin47.Location = New System.Drawing.Point(71, 87)
        Me.cboPin47.Name = "cboPin47"
        Me.cboPin47.Size = New System.Drawing.Size(121, 21)
        Me.cboPin47.TabIndex = 10
        '
        'cboPin50
        '
        Me.cboPin50.FormattingEnabled = True
        Me.cboPin50.Items.AddRange(New Object() {"TSEN2", "VAUXSEN", "Neither"})
        Me.cboPin50.Location = New System.Drawing.Point(71, 123)
        Me.cboPin50.Name = "cboPin50"
        Me.cboPin50.Size = New System.Drawing.Size(121, 21)
        Me.cboPin50.TabIndex = 11
        '
        'btnSaveSettings
        '
        Me.btnSaveSettings.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnSaveSettings.Location = New System.Drawing.Point(5, 157)
        Me.btnSaveSettings.Name = "btnSaveSettings"
        Me.btnSaveSettings.Size = New System.Drawing.Size(96, 23)
        Me.btnSaveSettings.TabIndex = 15
        Me.btnSaveSettings.Text = "Save Settings"
        Me.btnSaveSettings.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(107, 157)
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
        Me.Label1.Location = New System.Drawing.Point(9, 183)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(194, 30)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Note: Please write to register " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "after saved settings in this" & _
            " window."
        '
        'SugarloafR1PackageConfigSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(212, 226)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSaveSettings)
        Me.Controls.Add(Me.cboPin50)
        Me.Controls.Add(Me.cboPin47)
        Me.Controls.Add(Me.cboPin22)
        Me.Controls.Add(Me.cboPin21)
        Me.Controls.Add(Me.lblPin38)
        Me.Controls.Add(Me.lblPin37)
        Me.Controls.Add(Me.lblPin35)
        Me.Controls.Add(Me.lblPin34)
        Me.Name = "SugarloafR1PackageConfigSettings"
        Me.Text = "Package Config"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblPin34 As System.Windows.Forms.Label
    Friend WithEvents lblPin35 As System.Windows.Forms.Label
    Friend WithEvents lblPin37 As System.Windows.Forms.Label
    Friend WithEvents lblPin38 As System.Windows.Forms.Label
    Friend WithEvents cboPin21 As System.Windows.Forms.ComboBox
    Friend WithEvents cboPin22 As System.Windows.Forms.ComboBox
    Friend WithEvents cboPin47 As System.Windows.Forms.ComboBox
    Friend WithEvents cboPin50 As System.Windows.Forms.ComboBox
    Friend WithEvents btnSaveSettings As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HelpMTP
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblRWDescription = New System.Windows.Forms.Label()
        Me.lblRW = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lblRODescription = New System.Windows.Forms.Label()
        Me.lblRO = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblMfrDescription = New System.Windows.Forms.Label()
        Me.lblMfr = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblUserDescription = New System.Windows.Forms.Label()
        Me.lblUser = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblTrimDescription = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblTrim = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 75.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblRWDescription, 2, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblRW, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label14, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblRODescription, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblRO, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label11, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblMfrDescription, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblMfr, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label8, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblUserDescription, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblUser, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblTrimDescription, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblTitle, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblTrim, 1, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 6
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 17.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 17.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 17.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 17.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 17.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(641, 397)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'lblRWDescription
        '
        Me.lblRWDescription.AutoSize = True
        Me.lblRWDescription.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRWDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblRWDescription.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRWDescription.Location = New System.Drawing.Point(160, 327)
        Me.lblRWDescription.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.lblRWDescription.Name = "lblRWDescription"
        Me.lblRWDescription.Size = New System.Drawing.Size(480, 69)
        Me.lblRWDescription.TabIndex = 15
        Me.lblRWDescription.Text = "The Read-Write Section contains registers that can modify the device behavior on-" & _
    "the-fly. Resets on power cycle."
        Me.lblRWDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRW
        '
        Me.lblRW.AutoSize = True
        Me.lblRW.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRW.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblRW.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRW.Location = New System.Drawing.Point(64, 327)
        Me.lblRW.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblRW.Name = "lblRW"
        Me.lblRW.Size = New System.Drawing.Size(96, 69)
        Me.lblRW.TabIndex = 14
        Me.lblRW.Text = "Read-Write"
        Me.lblRW.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label14.Location = New System.Drawing.Point(1, 327)
        Me.Label14.Margin = New System.Windows.Forms.Padding(1, 0, 0, 1)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(63, 69)
        Me.Label14.TabIndex = 13
        '
        'lblRODescription
        '
        Me.lblRODescription.AutoSize = True
        Me.lblRODescription.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRODescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblRODescription.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRODescription.Location = New System.Drawing.Point(160, 260)
        Me.lblRODescription.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.lblRODescription.Name = "lblRODescription"
        Me.lblRODescription.Size = New System.Drawing.Size(480, 67)
        Me.lblRODescription.TabIndex = 12
        Me.lblRODescription.Text = "The Read-Only Section contains device information, such as telemetry, warnings, f" & _
    "aults, and system status."
        Me.lblRODescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRO
        '
        Me.lblRO.AutoSize = True
        Me.lblRO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblRO.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRO.Location = New System.Drawing.Point(64, 260)
        Me.lblRO.Margin = New System.Windows.Forms.Padding(0)
        Me.lblRO.Name = "lblRO"
        Me.lblRO.Size = New System.Drawing.Size(96, 67)
        Me.lblRO.TabIndex = 11
        Me.lblRO.Text = "Read-Only"
        Me.lblRO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.BurlyWood
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label11.Location = New System.Drawing.Point(1, 260)
        Me.Label11.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(63, 67)
        Me.Label11.TabIndex = 10
        '
        'lblMfrDescription
        '
        Me.lblMfrDescription.AutoSize = True
        Me.lblMfrDescription.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMfrDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMfrDescription.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMfrDescription.Location = New System.Drawing.Point(160, 193)
        Me.lblMfrDescription.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.lblMfrDescription.Name = "lblMfrDescription"
        Me.lblMfrDescription.Size = New System.Drawing.Size(480, 67)
        Me.lblMfrDescription.TabIndex = 9
        Me.lblMfrDescription.Text = "The Manufacturer Section contains registers that are Manufacturer Specific. Used" & _
    " by Manufacturing only. Part of the MTP."
        Me.lblMfrDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMfr
        '
        Me.lblMfr.AutoSize = True
        Me.lblMfr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMfr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMfr.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMfr.Location = New System.Drawing.Point(64, 193)
        Me.lblMfr.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMfr.Name = "lblMfr"
        Me.lblMfr.Size = New System.Drawing.Size(96, 67)
        Me.lblMfr.TabIndex = 8
        Me.lblMfr.Text = "Mfr"
        Me.lblMfr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.LightBlue
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label8.Location = New System.Drawing.Point(1, 193)
        Me.Label8.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(63, 67)
        Me.Label8.TabIndex = 7
        '
        'lblUserDescription
        '
        Me.lblUserDescription.AutoSize = True
        Me.lblUserDescription.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUserDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblUserDescription.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserDescription.Location = New System.Drawing.Point(160, 126)
        Me.lblUserDescription.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.lblUserDescription.Name = "lblUserDescription"
        Me.lblUserDescription.Size = New System.Drawing.Size(480, 67)
        Me.lblUserDescription.TabIndex = 6
        Me.lblUserDescription.Text = "The User Section contains registers that the Designer can modify to change how th" & _
    "e device behaves. Part of the MTP."
        Me.lblUserDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUser
        '
        Me.lblUser.AutoSize = True
        Me.lblUser.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblUser.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUser.Location = New System.Drawing.Point(64, 126)
        Me.lblUser.Margin = New System.Windows.Forms.Padding(0)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(96, 67)
        Me.lblUser.TabIndex = 5
        Me.lblUser.Text = "User" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblUser.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.PeachPuff
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Location = New System.Drawing.Point(1, 126)
        Me.Label5.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 67)
        Me.Label5.TabIndex = 4
        '
        'lblTrimDescription
        '
        Me.lblTrimDescription.AutoSize = True
        Me.lblTrimDescription.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTrimDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTrimDescription.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrimDescription.Location = New System.Drawing.Point(160, 59)
        Me.lblTrimDescription.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.lblTrimDescription.Name = "lblTrimDescription"
        Me.lblTrimDescription.Size = New System.Drawing.Size(480, 67)
        Me.lblTrimDescription.TabIndex = 3
        Me.lblTrimDescription.Text = "The Trim Section is used by Manufacturing only. It contains settings that are imp" & _
    "ortant for proper operation of the device. Part of the MTP."
        Me.lblTrimDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblTitle, 3)
        Me.lblTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.Blue
        Me.lblTitle.Location = New System.Drawing.Point(3, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(635, 59)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "The register map is divided into 6 sections"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Khaki
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Location = New System.Drawing.Point(1, 59)
        Me.Label2.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 67)
        Me.Label2.TabIndex = 1
        '
        'lblTrim
        '
        Me.lblTrim.AutoSize = True
        Me.lblTrim.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTrim.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTrim.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrim.Location = New System.Drawing.Point(64, 59)
        Me.lblTrim.Margin = New System.Windows.Forms.Padding(0)
        Me.lblTrim.Name = "lblTrim"
        Me.lblTrim.Size = New System.Drawing.Size(96, 67)
        Me.lblTrim.TabIndex = 2
        Me.lblTrim.Text = "Trim" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblTrim.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'HelpMTP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(641, 397)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "HelpMTP"
        Me.Text = "HelpMTP"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblTrimDescription As System.Windows.Forms.Label
    Friend WithEvents lblTrim As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblUserDescription As System.Windows.Forms.Label
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblMfrDescription As System.Windows.Forms.Label
    Friend WithEvents lblMfr As System.Windows.Forms.Label
    Friend WithEvents lblRODescription As System.Windows.Forms.Label
    Friend WithEvents lblRO As System.Windows.Forms.Label
    Friend WithEvents lblRWDescription As System.Windows.Forms.Label
    Friend WithEvents lblRW As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
End Class

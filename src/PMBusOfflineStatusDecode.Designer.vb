<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PMBusOfflineStatusDecode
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
        Me.tlpPMBusOfflineStatusDecode = New System.Windows.Forms.TableLayoutPanel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.txtSTATUS_VOUT = New System.Windows.Forms.TextBox()
        Me.txtSTATUS_IOUT = New System.Windows.Forms.TextBox()
        Me.txtSTATUS_TEMPERATURE = New System.Windows.Forms.TextBox()
        Me.txtSTATUS_INPUT = New System.Windows.Forms.TextBox()
        Me.txtSTATUS_MFR_SPECIFIC = New System.Windows.Forms.TextBox()
        Me.txtSTATUS_CML = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtSTATUS_WORD_LOW_BYTE = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtSTATUS_WORD_HIGH_BYTE = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.tlpPMBusOfflineStatusDecode.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpPMBusOfflineStatusDecode
        '
        Me.tlpPMBusOfflineStatusDecode.ColumnCount = 6
        Me.tlpPMBusOfflineStatusDecode.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.tlpPMBusOfflineStatusDecode.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 37.5!))
        Me.tlpPMBusOfflineStatusDecode.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.5!))
        Me.tlpPMBusOfflineStatusDecode.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 19.0!))
        Me.tlpPMBusOfflineStatusDecode.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 19.0!))
        Me.tlpPMBusOfflineStatusDecode.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.tlpPMBusOfflineStatusDecode.Controls.Add(Me.btnCancel, 4, 10)
        Me.tlpPMBusOfflineStatusDecode.Controls.Add(Me.txtSTATUS_VOUT, 4, 4)
        Me.tlpPMBusOfflineStatusDecode.Controls.Add(Me.txtSTATUS_IOUT, 4, 5)
        Me.tlpPMBusOfflineStatusDecode.Controls.Add(Me.txtSTATUS_TEMPERATURE, 4, 6)
        Me.tlpPMBusOfflineStatusDecode.Controls.Add(Me.txtSTATUS_INPUT, 4, 7)
        Me.tlpPMBusOfflineStatusDecode.Controls.Add(Me.txtSTATUS_MFR_SPECIFIC, 4, 8)
        Me.tlpPMBusOfflineStatusDecode.Controls.Add(Me.txtSTATUS_CML, 4, 9)
        Me.tlpPMBusOfflineStatusDecode.Controls.Add(Me.Label11, 1, 9)
        Me.tlpPMBusOfflineStatusDecode.Controls.Add(Me.Label10, 1, 8)
        Me.tlpPMBusOfflineStatusDecode.Controls.Add(Me.Label9, 1, 7)
        Me.tlpPMBusOfflineStatusDecode.Controls.Add(Me.Label8, 1, 6)
        Me.tlpPMBusOfflineStatusDecode.Controls.Add(Me.Label7, 1, 5)
        Me.tlpPMBusOfflineStatusDecode.Controls.Add(Me.Label6, 1, 4)
        Me.tlpPMBusOfflineStatusDecode.Controls.Add(Me.txtSTATUS_WORD_LOW_BYTE, 4, 3)
        Me.tlpPMBusOfflineStatusDecode.Controls.Add(Me.Label4, 1, 2)
        Me.tlpPMBusOfflineStatusDecode.Controls.Add(Me.Label2, 3, 2)
        Me.tlpPMBusOfflineStatusDecode.Controls.Add(Me.Label3, 4, 2)
        Me.tlpPMBusOfflineStatusDecode.Controls.Add(Me.Label1, 1, 1)
        Me.tlpPMBusOfflineStatusDecode.Controls.Add(Me.Label5, 1, 3)
        Me.tlpPMBusOfflineStatusDecode.Controls.Add(Me.txtSTATUS_WORD_HIGH_BYTE, 3, 3)
        Me.tlpPMBusOfflineStatusDecode.Controls.Add(Me.btnOK, 3, 10)
        Me.tlpPMBusOfflineStatusDecode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpPMBusOfflineStatusDecode.Location = New System.Drawing.Point(0, 0)
        Me.tlpPMBusOfflineStatusDecode.Name = "tlpPMBusOfflineStatusDecode"
        Me.tlpPMBusOfflineStatusDecode.RowCount = 11
        Me.tlpPMBusOfflineStatusDecode.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPMBusOfflineStatusDecode.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.tlpPMBusOfflineStatusDecode.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.tlpPMBusOfflineStatusDecode.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.0!))
        Me.tlpPMBusOfflineStatusDecode.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.0!))
        Me.tlpPMBusOfflineStatusDecode.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.0!))
        Me.tlpPMBusOfflineStatusDecode.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.0!))
        Me.tlpPMBusOfflineStatusDecode.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.0!))
        Me.tlpPMBusOfflineStatusDecode.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.0!))
        Me.tlpPMBusOfflineStatusDecode.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.0!))
        Me.tlpPMBusOfflineStatusDecode.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.0!))
        Me.tlpPMBusOfflineStatusDecode.Size = New System.Drawing.Size(920, 365)
        Me.tlpPMBusOfflineStatusDecode.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCancel.Location = New System.Drawing.Point(655, 335)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(168, 27)
        Me.btnCancel.TabIndex = 27
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'txtSTATUS_VOUT
        '
        Me.txtSTATUS_VOUT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSTATUS_VOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSTATUS_VOUT.Location = New System.Drawing.Point(655, 143)
        Me.txtSTATUS_VOUT.MaxLength = 2
        Me.txtSTATUS_VOUT.Name = "txtSTATUS_VOUT"
        Me.txtSTATUS_VOUT.Size = New System.Drawing.Size(168, 29)
        Me.txtSTATUS_VOUT.TabIndex = 25
        Me.txtSTATUS_VOUT.Text = "00"
        Me.txtSTATUS_VOUT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSTATUS_IOUT
        '
        Me.txtSTATUS_IOUT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSTATUS_IOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSTATUS_IOUT.Location = New System.Drawing.Point(655, 175)
        Me.txtSTATUS_IOUT.MaxLength = 2
        Me.txtSTATUS_IOUT.Name = "txtSTATUS_IOUT"
        Me.txtSTATUS_IOUT.Size = New System.Drawing.Size(168, 29)
        Me.txtSTATUS_IOUT.TabIndex = 24
        Me.txtSTATUS_IOUT.Text = "00"
        Me.txtSTATUS_IOUT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSTATUS_TEMPERATURE
        '
        Me.txtSTATUS_TEMPERATURE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSTATUS_TEMPERATURE.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSTATUS_TEMPERATURE.Location = New System.Drawing.Point(655, 207)
        Me.txtSTATUS_TEMPERATURE.MaxLength = 2
        Me.txtSTATUS_TEMPERATURE.Name = "txtSTATUS_TEMPERATURE"
        Me.txtSTATUS_TEMPERATURE.Size = New System.Drawing.Size(168, 29)
        Me.txtSTATUS_TEMPERATURE.TabIndex = 23
        Me.txtSTATUS_TEMPERATURE.Text = "00"
        Me.txtSTATUS_TEMPERATURE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSTATUS_INPUT
        '
        Me.txtSTATUS_INPUT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSTATUS_INPUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSTATUS_INPUT.Location = New System.Drawing.Point(655, 239)
        Me.txtSTATUS_INPUT.MaxLength = 2
        Me.txtSTATUS_INPUT.Name = "txtSTATUS_INPUT"
        Me.txtSTATUS_INPUT.Size = New System.Drawing.Size(168, 29)
        Me.txtSTATUS_INPUT.TabIndex = 22
        Me.txtSTATUS_INPUT.Text = "00"
        Me.txtSTATUS_INPUT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSTATUS_MFR_SPECIFIC
        '
        Me.txtSTATUS_MFR_SPECIFIC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSTATUS_MFR_SPECIFIC.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSTATUS_MFR_SPECIFIC.Location = New System.Drawing.Point(655, 271)
        Me.txtSTATUS_MFR_SPECIFIC.MaxLength = 2
        Me.txtSTATUS_MFR_SPECIFIC.Name = "txtSTATUS_MFR_SPECIFIC"
        Me.txtSTATUS_MFR_SPECIFIC.Size = New System.Drawing.Size(168, 29)
        Me.txtSTATUS_MFR_SPECIFIC.TabIndex = 21
        Me.txtSTATUS_MFR_SPECIFIC.Text = "00"
        Me.txtSTATUS_MFR_SPECIFIC.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSTATUS_CML
        '
        Me.txtSTATUS_CML.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSTATUS_CML.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSTATUS_CML.Location = New System.Drawing.Point(655, 303)
        Me.txtSTATUS_CML.MaxLength = 2
        Me.txtSTATUS_CML.Name = "txtSTATUS_CML"
        Me.txtSTATUS_CML.Size = New System.Drawing.Size(168, 29)
        Me.txtSTATUS_CML.TabIndex = 20
        Me.txtSTATUS_CML.Text = "00"
        Me.txtSTATUS_CML.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(95, 300)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(339, 32)
        Me.Label11.TabIndex = 13
        Me.Label11.Text = "STATUS_CML (7Eh)"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(95, 268)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(339, 32)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "STATUS_MFR_SPECIFIC (80h)"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(95, 236)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(339, 32)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "STATUS_INPUT (7Ch)"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(95, 204)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(339, 32)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "STATUS_TEMPERATURE (7Dh)"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(95, 172)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(339, 32)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "STATUS_IOUT (7Bh)"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(95, 140)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(339, 32)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "STATUS_VOUT (7Ah)"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSTATUS_WORD_LOW_BYTE
        '
        Me.txtSTATUS_WORD_LOW_BYTE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSTATUS_WORD_LOW_BYTE.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSTATUS_WORD_LOW_BYTE.Location = New System.Drawing.Point(655, 111)
        Me.txtSTATUS_WORD_LOW_BYTE.MaxLength = 2
        Me.txtSTATUS_WORD_LOW_BYTE.Name = "txtSTATUS_WORD_LOW_BYTE"
        Me.txtSTATUS_WORD_LOW_BYTE.Size = New System.Drawing.Size(168, 29)
        Me.txtSTATUS_WORD_LOW_BYTE.TabIndex = 7
        Me.txtSTATUS_WORD_LOW_BYTE.Text = "00"
        Me.txtSTATUS_WORD_LOW_BYTE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(95, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(339, 36)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Status Command"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(481, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(168, 36)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "High Byte"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(655, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(168, 36)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Low Byte"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.tlpPMBusOfflineStatusDecode.SetColumnSpan(Me.Label1, 4)
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(95, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(728, 54)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Enter the data to decode in the boxes below"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(95, 108)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(339, 32)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "STATUS_WORD (79h)"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSTATUS_WORD_HIGH_BYTE
        '
        Me.txtSTATUS_WORD_HIGH_BYTE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSTATUS_WORD_HIGH_BYTE.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSTATUS_WORD_HIGH_BYTE.Location = New System.Drawing.Point(481, 111)
        Me.txtSTATUS_WORD_HIGH_BYTE.MaxLength = 2
        Me.txtSTATUS_WORD_HIGH_BYTE.Name = "txtSTATUS_WORD_HIGH_BYTE"
        Me.txtSTATUS_WORD_HIGH_BYTE.Size = New System.Drawing.Size(168, 29)
        Me.txtSTATUS_WORD_HIGH_BYTE.TabIndex = 6
        Me.txtSTATUS_WORD_HIGH_BYTE.Text = "00"
        Me.txtSTATUS_WORD_HIGH_BYTE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnOK
        '
        Me.btnOK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnOK.Location = New System.Drawing.Point(481, 335)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(168, 27)
        Me.btnOK.TabIndex = 26
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'PMBusOfflineStatusDecode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(920, 365)
        Me.Controls.Add(Me.tlpPMBusOfflineStatusDecode)
        Me.Name = "PMBusOfflineStatusDecode"
        Me.Text = "PMBusOfflineStatusDecode"
        Me.tlpPMBusOfflineStatusDecode.ResumeLayout(False)
        Me.tlpPMBusOfflineStatusDecode.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpPMBusOfflineStatusDecode As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtSTATUS_WORD_LOW_BYTE As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtSTATUS_WORD_HIGH_BYTE As System.Windows.Forms.TextBox
    Friend WithEvents txtSTATUS_VOUT As System.Windows.Forms.TextBox
    Friend WithEvents txtSTATUS_IOUT As System.Windows.Forms.TextBox
    Friend WithEvents txtSTATUS_TEMPERATURE As System.Windows.Forms.TextBox
    Friend WithEvents txtSTATUS_INPUT As System.Windows.Forms.TextBox
    Friend WithEvents txtSTATUS_MFR_SPECIFIC As System.Windows.Forms.TextBox
    Friend WithEvents txtSTATUS_CML As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class

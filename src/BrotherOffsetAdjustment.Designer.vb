<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BrotherOffsetAdjustment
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
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tssMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblToutBufferOffset = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.nudToutBufferOffset = New System.Windows.Forms.NumericUpDown()
        Me.lblOrfetNegCurrentOffset = New System.Windows.Forms.Label()
        Me.nudOrfetNegCurrentOffset = New System.Windows.Forms.NumericUpDown()
        Me.lblIoutBufferOffset = New System.Windows.Forms.Label()
        Me.nudIinReportOffset = New System.Windows.Forms.NumericUpDown()
        Me.lblIinReportOffset = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nudIoutBufferOffset = New System.Windows.Forms.NumericUpDown()
        Me.lblVrefBufferOffset = New System.Windows.Forms.Label()
        Me.nudVrefBufferOffset = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblOVPOffset = New System.Windows.Forms.Label()
        Me.nudOVPOffset = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.nudToutBufferOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudOrfetNegCurrentOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudIinReportOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudIoutBufferOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudVrefBufferOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudOVPOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(236, 213)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 44
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(22, 213)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 25)
        Me.btnSave.TabIndex = 42
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnApply
        '
        Me.btnApply.Location = New System.Drawing.Point(128, 213)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(75, 25)
        Me.btnApply.TabIndex = 43
        Me.btnApply.Text = "Apply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssMessage, Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 257)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(324, 22)
        Me.StatusStrip1.TabIndex = 924
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tssMessage
        '
        Me.tssMessage.AutoSize = False
        Me.tssMessage.Name = "tssMessage"
        Me.tssMessage.Size = New System.Drawing.Size(565, 17)
        Me.tssMessage.Text = "Ready"
        Me.tssMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(565, 17)
        Me.ToolStripStatusLabel1.Text = "Ready"
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(63, 28)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(94, 15)
        Me.Label5.TabIndex = 927
        Me.Label5.Text = "Iin Report Offset"
        '
        'lblToutBufferOffset
        '
        Me.lblToutBufferOffset.AutoSize = True
        Me.lblToutBufferOffset.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblToutBufferOffset.ForeColor = System.Drawing.Color.Black
        Me.lblToutBufferOffset.Location = New System.Drawing.Point(205, 108)
        Me.lblToutBufferOffset.Name = "lblToutBufferOffset"
        Me.lblToutBufferOffset.Size = New System.Drawing.Size(15, 15)
        Me.lblToutBufferOffset.TabIndex = 932
        Me.lblToutBufferOffset.Text = "C"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(55, 54)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(102, 15)
        Me.Label7.TabIndex = 928
        Me.Label7.Text = "Orfet Neg Current"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(61, 81)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 15)
        Me.Label1.TabIndex = 925
        Me.Label1.Text = "Iout Buffer Offset"
        '
        'nudToutBufferOffset
        '
        Me.nudToutBufferOffset.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudToutBufferOffset.ForeColor = System.Drawing.Color.Black
        Me.nudToutBufferOffset.Location = New System.Drawing.Point(163, 106)
        Me.nudToutBufferOffset.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.nudToutBufferOffset.Name = "nudToutBufferOffset"
        Me.nudToutBufferOffset.Size = New System.Drawing.Size(18, 21)
        Me.nudToutBufferOffset.TabIndex = 931
        Me.nudToutBufferOffset.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'lblOrfetNegCurrentOffset
        '
        Me.lblOrfetNegCurrentOffset.AutoSize = True
        Me.lblOrfetNegCurrentOffset.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrfetNegCurrentOffset.ForeColor = System.Drawing.Color.Black
        Me.lblOrfetNegCurrentOffset.Location = New System.Drawing.Point(205, 54)
        Me.lblOrfetNegCurrentOffset.Name = "lblOrfetNegCurrentOffset"
        Me.lblOrfetNegCurrentOffset.Size = New System.Drawing.Size(14, 15)
        Me.lblOrfetNegCurrentOffset.TabIndex = 936
        Me.lblOrfetNegCurrentOffset.Text = "A"
        '
        'nudOrfetNegCurrentOffset
        '
        Me.nudOrfetNegCurrentOffset.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudOrfetNegCurrentOffset.ForeColor = System.Drawing.Color.Black
        Me.nudOrfetNegCurrentOffset.Location = New System.Drawing.Point(163, 52)
        Me.nudOrfetNegCurrentOffset.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.nudOrfetNegCurrentOffset.Name = "nudOrfetNegCurrentOffset"
        Me.nudOrfetNegCurrentOffset.Size = New System.Drawing.Size(18, 21)
        Me.nudOrfetNegCurrentOffset.TabIndex = 935
        Me.nudOrfetNegCurrentOffset.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'lblIoutBufferOffset
        '
        Me.lblIoutBufferOffset.AutoSize = True
        Me.lblIoutBufferOffset.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIoutBufferOffset.ForeColor = System.Drawing.Color.Black
        Me.lblIoutBufferOffset.Location = New System.Drawing.Point(205, 80)
        Me.lblIoutBufferOffset.Name = "lblIoutBufferOffset"
        Me.lblIoutBufferOffset.Size = New System.Drawing.Size(14, 15)
        Me.lblIoutBufferOffset.TabIndex = 930
        Me.lblIoutBufferOffset.Text = "A"
        '
        'nudIinReportOffset
        '
        Me.nudIinReportOffset.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudIinReportOffset.ForeColor = System.Drawing.Color.Black
        Me.nudIinReportOffset.Location = New System.Drawing.Point(163, 25)
        Me.nudIinReportOffset.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.nudIinReportOffset.Name = "nudIinReportOffset"
        Me.nudIinReportOffset.Size = New System.Drawing.Size(18, 21)
        Me.nudIinReportOffset.TabIndex = 933
        Me.nudIinReportOffset.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'lblIinReportOffset
        '
        Me.lblIinReportOffset.AutoSize = True
        Me.lblIinReportOffset.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIinReportOffset.ForeColor = System.Drawing.Color.Black
        Me.lblIinReportOffset.Location = New System.Drawing.Point(205, 27)
        Me.lblIinReportOffset.Name = "lblIinReportOffset"
        Me.lblIinReportOffset.Size = New System.Drawing.Size(14, 15)
        Me.lblIinReportOffset.TabIndex = 934
        Me.lblIinReportOffset.Text = "A"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(57, 108)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 15)
        Me.Label2.TabIndex = 926
        Me.Label2.Text = "Tout Buffer Offset"
        '
        'nudIoutBufferOffset
        '
        Me.nudIoutBufferOffset.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudIoutBufferOffset.ForeColor = System.Drawing.Color.Black
        Me.nudIoutBufferOffset.Location = New System.Drawing.Point(163, 79)
        Me.nudIoutBufferOffset.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.nudIoutBufferOffset.Name = "nudIoutBufferOffset"
        Me.nudIoutBufferOffset.Size = New System.Drawing.Size(18, 21)
        Me.nudIoutBufferOffset.TabIndex = 929
        Me.nudIoutBufferOffset.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'lblVrefBufferOffset
        '
        Me.lblVrefBufferOffset.AutoSize = True
        Me.lblVrefBufferOffset.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVrefBufferOffset.ForeColor = System.Drawing.Color.Black
        Me.lblVrefBufferOffset.Location = New System.Drawing.Point(205, 135)
        Me.lblVrefBufferOffset.Name = "lblVrefBufferOffset"
        Me.lblVrefBufferOffset.Size = New System.Drawing.Size(14, 15)
        Me.lblVrefBufferOffset.TabIndex = 939
        Me.lblVrefBufferOffset.Text = "V"
        '
        'nudVrefBufferOffset
        '
        Me.nudVrefBufferOffset.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudVrefBufferOffset.ForeColor = System.Drawing.Color.Black
        Me.nudVrefBufferOffset.Location = New System.Drawing.Point(163, 133)
        Me.nudVrefBufferOffset.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.nudVrefBufferOffset.Name = "nudVrefBufferOffset"
        Me.nudVrefBufferOffset.Size = New System.Drawing.Size(18, 21)
        Me.nudVrefBufferOffset.TabIndex = 938
        Me.nudVrefBufferOffset.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(60, 135)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(97, 15)
        Me.Label4.TabIndex = 937
        Me.Label4.Text = "Vref Buffer Offset"
        '
        'lblOVPOffset
        '
        Me.lblOVPOffset.AutoSize = True
        Me.lblOVPOffset.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOVPOffset.ForeColor = System.Drawing.Color.Black
        Me.lblOVPOffset.Location = New System.Drawing.Point(205, 162)
        Me.lblOVPOffset.Name = "lblOVPOffset"
        Me.lblOVPOffset.Size = New System.Drawing.Size(14, 15)
        Me.lblOVPOffset.TabIndex = 942
        Me.lblOVPOffset.Text = "V"
        '
        'nudOVPOffset
        '
        Me.nudOVPOffset.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudOVPOffset.ForeColor = System.Drawing.Color.Black
        Me.nudOVPOffset.Location = New System.Drawing.Point(163, 160)
        Me.nudOVPOffset.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.nudOVPOffset.Name = "nudOVPOffset"
        Me.nudOVPOffset.Size = New System.Drawing.Size(18, 21)
        Me.nudOVPOffset.TabIndex = 941
        Me.nudOVPOffset.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(92, 163)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 15)
        Me.Label8.TabIndex = 940
        Me.Label8.Text = "OVP Offset"
        '
        'BrotherOffsetAdjustment
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(324, 279)
        Me.Controls.Add(Me.lblOVPOffset)
        Me.Controls.Add(Me.nudOVPOffset)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lblVrefBufferOffset)
        Me.Controls.Add(Me.nudVrefBufferOffset)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblToutBufferOffset)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.nudToutBufferOffset)
        Me.Controls.Add(Me.lblOrfetNegCurrentOffset)
        Me.Controls.Add(Me.nudOrfetNegCurrentOffset)
        Me.Controls.Add(Me.lblIoutBufferOffset)
        Me.Controls.Add(Me.nudIinReportOffset)
        Me.Controls.Add(Me.lblIinReportOffset)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.nudIoutBufferOffset)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnApply)
        Me.Name = "BrotherOffsetAdjustment"
        Me.Text = "Brother Offset Adjustment"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.nudToutBufferOffset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudOrfetNegCurrentOffset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudIinReportOffset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudIoutBufferOffset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudVrefBufferOffset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudOVPOffset, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tssMessage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblToutBufferOffset As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents nudToutBufferOffset As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblOrfetNegCurrentOffset As System.Windows.Forms.Label
    Friend WithEvents nudOrfetNegCurrentOffset As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblIoutBufferOffset As System.Windows.Forms.Label
    Friend WithEvents nudIinReportOffset As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblIinReportOffset As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nudIoutBufferOffset As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblVrefBufferOffset As System.Windows.Forms.Label
    Friend WithEvents nudVrefBufferOffset As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblOVPOffset As System.Windows.Forms.Label
    Friend WithEvents nudOVPOffset As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SugarloafR0RegMapDecoder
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
        Me.lvwCommonRegDecode = New System.Windows.Forms.ListView
        Me.Register = New System.Windows.Forms.ColumnHeader
        Me.RegisterValue = New System.Windows.Forms.ColumnHeader
        Me.RegisterDecoded = New System.Windows.Forms.ColumnHeader
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.lvwLoop1RegDecode = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.lvwLoop2RegDecode = New System.Windows.Forms.ListView
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvwCommonRegDecode
        '
        Me.lvwCommonRegDecode.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Register, Me.RegisterValue, Me.RegisterDecoded})
        Me.lvwCommonRegDecode.FullRowSelect = True
        Me.lvwCommonRegDecode.GridLines = True
        Me.lvwCommonRegDecode.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvwCommonRegDecode.Location = New System.Drawing.Point(-3, -2)
        Me.lvwCommonRegDecode.Name = "lvwCommonRegDecode"
        Me.lvwCommonRegDecode.Size = New System.Drawing.Size(591, 521)
        Me.lvwCommonRegDecode.TabIndex = 738
        Me.lvwCommonRegDecode.UseCompatibleStateImageBehavior = False
        Me.lvwCommonRegDecode.View = System.Windows.Forms.View.Details
        '
        'Register
        '
        Me.Register.Text = "Register"
        Me.Register.Width = 194
        '
        'RegisterValue
        '
        Me.RegisterValue.Text = "Register Value"
        Me.RegisterValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.RegisterValue.Width = 85
        '
        'RegisterDecoded
        '
        Me.RegisterDecoded.Text = "Register Decoded"
        Me.RegisterDecoded.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.RegisterDecoded.Width = 308
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(593, 541)
        Me.TabControl1.TabIndex = 739
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lvwCommonRegDecode)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(585, 515)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Common"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.lvwLoop1RegDecode)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(585, 515)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Loop 1"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'lvwLoop1RegDecode
        '
        Me.lvwLoop1RegDecode.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lvwLoop1RegDecode.FullRowSelect = True
        Me.lvwLoop1RegDecode.GridLines = True
        Me.lvwLoop1RegDecode.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvwLoop1RegDecode.Location = New System.Drawing.Point(-3, -2)
        Me.lvwLoop1RegDecode.Name = "lvwLoop1RegDecode"
        Me.lvwLoop1RegDecode.Size = New System.Drawing.Size(591, 521)
        Me.lvwLoop1RegDecode.TabIndex = 739
        Me.lvwLoop1RegDecode.UseCompatibleStateImageBehavior = False
        Me.lvwLoop1RegDecode.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Register"
        Me.ColumnHeader1.Width = 194
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Register Value"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader2.Width = 85
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Register Decoded"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 308
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.lvwLoop2RegDecode)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(585, 515)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Loop 2"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'lvwLoop2RegDecode
        '
        Me.lvwLoop2RegDecode.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6})
        Me.lvwLoop2RegDecode.FullRowSelect = True
        Me.lvwLoop2RegDecode.GridLines = True
        Me.lvwLoop2RegDecode.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvwLoop2RegDecode.Location = New System.Drawing.Point(-4, -2)
        Me.lvwLoop2RegDecode.Name = "lvwLoop2RegDecode"
        Me.lvwLoop2RegDecode.Size = New System.Drawing.Size(591, 521)
        Me.lvwLoop2RegDecode.TabIndex = 740
        Me.lvwLoop2RegDecode.UseCompatibleStateImageBehavior = False
        Me.lvwLoop2RegDecode.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Register"
        Me.ColumnHeader4.Width = 194
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Register Value"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader5.Width = 85
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Register Decoded"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader6.Width = 308
        '
        'SugarloafR0RegMapDecoder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(617, 565)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SugarloafR0RegMapDecoder"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SugarloafR0 Register Map Decoder"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvwCommonRegDecode As System.Windows.Forms.ListView
    Friend WithEvents Register As System.Windows.Forms.ColumnHeader
    Friend WithEvents RegisterValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents RegisterDecoded As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents lvwLoop1RegDecode As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents lvwLoop2RegDecode As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RangeleyDeviceStatus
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
        Me.components = New System.ComponentModel.Container()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.cboSelectPhaseInfo = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.lblL1CurMaxActivePhases = New System.Windows.Forms.Label()
        Me.txtBoxL1CurMaxActivePhases = New System.Windows.Forms.TextBox()
        Me.txtBoxL2CurMaxActivePhases = New System.Windows.Forms.TextBox()
        Me.lblL2CurMaxActivePhases = New System.Windows.Forms.Label()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.DataGridView3 = New System.Windows.Forms.DataGridView()
        Me.PanelcboSelectPhaseInfo = New System.Windows.Forms.Panel()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelcboSelectPhaseInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'cboSelectPhaseInfo
        '
        Me.cboSelectPhaseInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboSelectPhaseInfo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSelectPhaseInfo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboSelectPhaseInfo.FormattingEnabled = True
        Me.cboSelectPhaseInfo.Items.AddRange(New Object() {"Raw ADC output. Bits [6:0]", "0A reference code, without leading 1. Q = 1/2 ADC code. Bits [6:0]", "Unfiltered, signed 2's complement phase current. Q = 1/8 A. [s8.3]. Bits [10:0]", "Filtered signed 2's complement phase current. Q = 1A. Bits [7:0]", "Signed 2's complement lspb adj_cnt. bits [10:2]. Q= 20.83 ns/64"})
        Me.cboSelectPhaseInfo.Location = New System.Drawing.Point(0, 0)
        Me.cboSelectPhaseInfo.Name = "cboSelectPhaseInfo"
        Me.cboSelectPhaseInfo.Size = New System.Drawing.Size(438, 21)
        Me.cboSelectPhaseInfo.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(128, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Select Phase Current Info"
        '
        'btnHelp
        '
        Me.btnHelp.BackColor = System.Drawing.Color.Transparent
        Me.btnHelp.BackgroundImage = My.Resources.Resources.HelpFileIcon
        Me.btnHelp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnHelp.FlatAppearance.BorderSize = 0
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.Location = New System.Drawing.Point(697, 337)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(31, 31)
        Me.btnHelp.TabIndex = 894
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(10, 86)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.DataGridView1.Size = New System.Drawing.Size(166, 204)
        Me.DataGridView1.TabIndex = 895
        '
        'lblL1CurMaxActivePhases
        '
        Me.lblL1CurMaxActivePhases.AutoSize = True
        Me.lblL1CurMaxActivePhases.Location = New System.Drawing.Point(12, 41)
        Me.lblL1CurMaxActivePhases.Name = "lblL1CurMaxActivePhases"
        Me.lblL1CurMaxActivePhases.Size = New System.Drawing.Size(217, 13)
        Me.lblL1CurMaxActivePhases.TabIndex = 897
        Me.lblL1CurMaxActivePhases.Text = "Number Of Current ActivePhases for Loop 1:"
        '
        'txtBoxL1CurMaxActivePhases
        '
        Me.txtBoxL1CurMaxActivePhases.BackColor = System.Drawing.Color.White
        Me.txtBoxL1CurMaxActivePhases.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBoxL1CurMaxActivePhases.Location = New System.Drawing.Point(230, 39)
        Me.txtBoxL1CurMaxActivePhases.Name = "txtBoxL1CurMaxActivePhases"
        Me.txtBoxL1CurMaxActivePhases.ReadOnly = True
        Me.txtBoxL1CurMaxActivePhases.Size = New System.Drawing.Size(29, 20)
        Me.txtBoxL1CurMaxActivePhases.TabIndex = 898
        '
        'txtBoxL2CurMaxActivePhases
        '
        Me.txtBoxL2CurMaxActivePhases.BackColor = System.Drawing.Color.White
        Me.txtBoxL2CurMaxActivePhases.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBoxL2CurMaxActivePhases.Location = New System.Drawing.Point(230, 60)
        Me.txtBoxL2CurMaxActivePhases.Name = "txtBoxL2CurMaxActivePhases"
        Me.txtBoxL2CurMaxActivePhases.ReadOnly = True
        Me.txtBoxL2CurMaxActivePhases.Size = New System.Drawing.Size(29, 20)
        Me.txtBoxL2CurMaxActivePhases.TabIndex = 900
        '
        'lblL2CurMaxActivePhases
        '
        Me.lblL2CurMaxActivePhases.AutoSize = True
        Me.lblL2CurMaxActivePhases.Location = New System.Drawing.Point(12, 62)
        Me.lblL2CurMaxActivePhases.Name = "lblL2CurMaxActivePhases"
        Me.lblL2CurMaxActivePhases.Size = New System.Drawing.Size(217, 13)
        Me.lblL2CurMaxActivePhases.TabIndex = 899
        Me.lblL2CurMaxActivePhases.Text = "Number Of Current ActivePhases for Loop 2:"
        '
        'DataGridView2
        '
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Location = New System.Drawing.Point(298, 86)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.DataGridView2.Size = New System.Drawing.Size(166, 204)
        Me.DataGridView2.TabIndex = 901
        '
        'DataGridView3
        '
        Me.DataGridView3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView3.Location = New System.Drawing.Point(492, 86)
        Me.DataGridView3.Name = "DataGridView3"
        Me.DataGridView3.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.DataGridView3.Size = New System.Drawing.Size(166, 204)
        Me.DataGridView3.TabIndex = 902
        '
        'PanelcboSelectPhaseInfo
        '
        Me.PanelcboSelectPhaseInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelcboSelectPhaseInfo.Controls.Add(Me.cboSelectPhaseInfo)
        Me.PanelcboSelectPhaseInfo.Location = New System.Drawing.Point(137, 4)
        Me.PanelcboSelectPhaseInfo.Name = "PanelcboSelectPhaseInfo"
        Me.PanelcboSelectPhaseInfo.Size = New System.Drawing.Size(440, 23)
        Me.PanelcboSelectPhaseInfo.TabIndex = 903
        '
        'RangeleyDeviceStatus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(752, 380)
        Me.Controls.Add(Me.PanelcboSelectPhaseInfo)
        Me.Controls.Add(Me.DataGridView3)
        Me.Controls.Add(Me.DataGridView2)
        Me.Controls.Add(Me.txtBoxL2CurMaxActivePhases)
        Me.Controls.Add(Me.lblL2CurMaxActivePhases)
        Me.Controls.Add(Me.txtBoxL1CurMaxActivePhases)
        Me.Controls.Add(Me.lblL1CurMaxActivePhases)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.Label1)
        Me.Name = "RangeleyDeviceStatus"
        Me.Text = "XDPE132G5C Device Status"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelcboSelectPhaseInfo.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents cboSelectPhaseInfo As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents lblL1CurMaxActivePhases As System.Windows.Forms.Label
    Friend WithEvents txtBoxL1CurMaxActivePhases As System.Windows.Forms.TextBox
    Friend WithEvents txtBoxL2CurMaxActivePhases As System.Windows.Forms.TextBox
    Friend WithEvents lblL2CurMaxActivePhases As System.Windows.Forms.Label
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents PanelcboSelectPhaseInfo As System.Windows.Forms.Panel
End Class

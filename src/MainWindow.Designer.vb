Partial Class MainWindow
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainWindow))
        Me.MainTabControl = New System.Windows.Forms.TabControl()
        Me.MainTab_Intro = New System.Windows.Forms.TabPage()
        Me.MainTab_UTO = New System.Windows.Forms.TabPage()
        Me.MainTab_SVI2 = New System.Windows.Forms.TabPage()
        Me.MainTab_SVI3 = New System.Windows.Forms.TabPage()
        Me.MainTab_RMW = New System.Windows.Forms.TabPage()
        Me.MainTab_MTP = New System.Windows.Forms.TabPage()
        Me.MainTab_Debug = New System.Windows.Forms.TabPage()
        Me.MainTab_RegisterMap = New System.Windows.Forms.TabPage()
        Me.MainTab_Analysis = New System.Windows.Forms.TabPage()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PrimaryMenuStrip = New System.Windows.Forms.MenuStrip()
        Me.Menu_File = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_MSEBackupFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_RestoreFromMSEFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_BurnToFlash = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_LoadChipDefaults = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_Exit = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_Utilities = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_Help = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainTabControl.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PrimaryMenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainTabControl
        '
        Me.MainTabControl.Controls.Add(Me.MainTab_Intro)
        Me.MainTabControl.Controls.Add(Me.MainTab_UTO)
        Me.MainTabControl.Controls.Add(Me.MainTab_SVI2)
        Me.MainTabControl.Controls.Add(Me.MainTab_SVI3)
        Me.MainTabControl.Controls.Add(Me.MainTab_RMW)
        Me.MainTabControl.Controls.Add(Me.MainTab_MTP)
        Me.MainTabControl.Controls.Add(Me.MainTab_Debug)
        Me.MainTabControl.Controls.Add(Me.MainTab_RegisterMap)
        Me.MainTabControl.Controls.Add(Me.MainTab_Analysis)
        Me.MainTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainTabControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold)
        Me.MainTabControl.Location = New System.Drawing.Point(0, 0)
        Me.MainTabControl.Multiline = True
        Me.MainTabControl.Name = "MainTabControl"
        Me.MainTabControl.SelectedIndex = 0
        Me.MainTabControl.Size = New System.Drawing.Size(625, 631)
        Me.MainTabControl.TabIndex = 0
        '
        'MainTab_Intro
        '
        Me.MainTab_Intro.Location = New System.Drawing.Point(4, 33)
        Me.MainTab_Intro.Name = "MainTab_Intro"
        Me.MainTab_Intro.Padding = New System.Windows.Forms.Padding(3)
        Me.MainTab_Intro.Size = New System.Drawing.Size(617, 594)
        Me.MainTab_Intro.TabIndex = 0
        Me.MainTab_Intro.Text = "Introduction"
        Me.MainTab_Intro.UseVisualStyleBackColor = True
        '
        'MainTab_UTO
        '
        Me.MainTab_UTO.Location = New System.Drawing.Point(4, 33)
        Me.MainTab_UTO.Name = "MainTab_UTO"
        Me.MainTab_UTO.Padding = New System.Windows.Forms.Padding(3)
        Me.MainTab_UTO.Size = New System.Drawing.Size(617, 594)
        Me.MainTab_UTO.TabIndex = 1
        Me.MainTab_UTO.Text = "UTO"
        Me.MainTab_UTO.UseVisualStyleBackColor = True
        '
        'MainTab_SVI2
        '
        Me.MainTab_SVI2.Location = New System.Drawing.Point(4, 33)
        Me.MainTab_SVI2.Name = "MainTab_SVI2"
        Me.MainTab_SVI2.Size = New System.Drawing.Size(617, 594)
        Me.MainTab_SVI2.TabIndex = 2
        Me.MainTab_SVI2.Text = "SVI2"
        Me.MainTab_SVI2.UseVisualStyleBackColor = True
        '
        'MainTab_SVI3
        '
        Me.MainTab_SVI3.Location = New System.Drawing.Point(4, 33)
        Me.MainTab_SVI3.Name = "MainTab_SVI3"
        Me.MainTab_SVI3.Size = New System.Drawing.Size(617, 594)
        Me.MainTab_SVI3.TabIndex = 8
        Me.MainTab_SVI3.Text = "SVI3"
        Me.MainTab_SVI3.UseVisualStyleBackColor = True
        '
        'MainTab_RMW
        '
        Me.MainTab_RMW.Location = New System.Drawing.Point(4, 33)
        Me.MainTab_RMW.Name = "MainTab_RMW"
        Me.MainTab_RMW.Padding = New System.Windows.Forms.Padding(3)
        Me.MainTab_RMW.Size = New System.Drawing.Size(617, 594)
        Me.MainTab_RMW.TabIndex = 3
        Me.MainTab_RMW.Text = "R/M/W"
        Me.MainTab_RMW.UseVisualStyleBackColor = True
        '
        'MainTab_MTP
        '
        Me.MainTab_MTP.Location = New System.Drawing.Point(4, 33)
        Me.MainTab_MTP.Name = "MainTab_MTP"
        Me.MainTab_MTP.Padding = New System.Windows.Forms.Padding(3)
        Me.MainTab_MTP.Size = New System.Drawing.Size(617, 594)
        Me.MainTab_MTP.TabIndex = 4
        Me.MainTab_MTP.Text = "MTP"
        Me.MainTab_MTP.UseVisualStyleBackColor = True
        '
        'MainTab_Debug
        '
        Me.MainTab_Debug.Location = New System.Drawing.Point(4, 33)
        Me.MainTab_Debug.Name = "MainTab_Debug"
        Me.MainTab_Debug.Padding = New System.Windows.Forms.Padding(3)
        Me.MainTab_Debug.Size = New System.Drawing.Size(617, 594)
        Me.MainTab_Debug.TabIndex = 5
        Me.MainTab_Debug.Text = "Debug"
        Me.MainTab_Debug.UseVisualStyleBackColor = True
        '
        'MainTab_RegisterMap
        '
        Me.MainTab_RegisterMap.Location = New System.Drawing.Point(4, 33)
        Me.MainTab_RegisterMap.Name = "MainTab_RegisterMap"
        Me.MainTab_RegisterMap.Size = New System.Drawing.Size(617, 594)
        Me.MainTab_RegisterMap.TabIndex = 6
        Me.MainTab_RegisterMap.Text = "RegisterMap"
        Me.MainTab_RegisterMap.UseVisualStyleBackColor = True
        '
        'MainTab_Analysis
        '
        Me.MainTab_Analysis.Location = New System.Drawing.Point(4, 33)
        Me.MainTab_Analysis.Name = "MainTab_Analysis"
        Me.MainTab_Analysis.Size = New System.Drawing.Size(617, 594)
        Me.MainTab_Analysis.TabIndex = 7
        Me.MainTab_Analysis.Text = "Analysis"
        Me.MainTab_Analysis.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 24)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.PictureBox1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.MainTabControl)
        Me.SplitContainer1.Size = New System.Drawing.Size(625, 759)
        Me.SplitContainer1.SplitterDistance = 128
        Me.SplitContainer1.SplitterWidth = 6
        Me.SplitContainer1.TabIndex = 1
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(625, 126)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'PrimaryMenuStrip
        '
        Me.PrimaryMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_File, Me.Menu_Utilities, Me.Menu_Help})
        Me.PrimaryMenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.PrimaryMenuStrip.Name = "PrimaryMenuStrip"
        Me.PrimaryMenuStrip.Size = New System.Drawing.Size(625, 24)
        Me.PrimaryMenuStrip.TabIndex = 2
        Me.PrimaryMenuStrip.Text = "MenuStrip1"
        '
        'Menu_File
        '
        Me.Menu_File.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_MSEBackupFile, Me.Menu_RestoreFromMSEFile, Me.Menu_BurnToFlash, Me.Menu_LoadChipDefaults, Me.Menu_Exit})
        Me.Menu_File.Name = "Menu_File"
        Me.Menu_File.Size = New System.Drawing.Size(37, 20)
        Me.Menu_File.Text = "File"
        '
        'Menu_MSEBackupFile
        '
        Me.Menu_MSEBackupFile.Name = "Menu_MSEBackupFile"
        Me.Menu_MSEBackupFile.Size = New System.Drawing.Size(162, 22)
        Me.Menu_MSEBackupFile.Text = "Save to MSE file"
        '
        'Menu_RestoreFromMSEFile
        '
        Me.Menu_RestoreFromMSEFile.Name = "Menu_RestoreFromMSEFile"
        Me.Menu_RestoreFromMSEFile.Size = New System.Drawing.Size(162, 22)
        Me.Menu_RestoreFromMSEFile.Text = "Restore MSE file"
        '
        'Menu_BurnToFlash
        '
        Me.Menu_BurnToFlash.Name = "Menu_BurnToFlash"
        Me.Menu_BurnToFlash.Size = New System.Drawing.Size(162, 22)
        Me.Menu_BurnToFlash.Text = "Burn to NVM"
        '
        'Menu_LoadChipDefaults
        '
        Me.Menu_LoadChipDefaults.Name = "Menu_LoadChipDefaults"
        Me.Menu_LoadChipDefaults.Size = New System.Drawing.Size(162, 22)
        Me.Menu_LoadChipDefaults.Text = "Load chip defaults"
        '
        'Menu_Exit
        '
        Me.Menu_Exit.Name = "Menu_Exit"
        Me.Menu_Exit.Size = New System.Drawing.Size(162, 22)
        Me.Menu_Exit.Text = "Exit"
        '
        'Menu_Utilities
        '
        Me.Menu_Utilities.Name = "Menu_Utilities"
        Me.Menu_Utilities.Size = New System.Drawing.Size(48, 20)
        Me.Menu_Utilities.Text = "Utilities"
        '
        'Menu_Help
        '
        Me.Menu_Help.Name = "Menu_Help"
        Me.Menu_Help.Size = New System.Drawing.Size(44, 20)
        Me.Menu_Help.Text = "Help"
        '
        'MainWindow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(625, 783)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.PrimaryMenuStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.PrimaryMenuStrip
        Me.MinimumSize = New System.Drawing.Size(628, 811)
        Me.Name = "MainWindow"
        Me.Text = "OpenPower GUI"
        Me.MainTabControl.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PrimaryMenuStrip.ResumeLayout(False)
        Me.PrimaryMenuStrip.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainTabControl As System.Windows.Forms.TabControl
    Friend WithEvents MainTab_Intro As System.Windows.Forms.TabPage
    Friend WithEvents MainTab_UTO As System.Windows.Forms.TabPage
    Friend WithEvents MainTab_SVI2 As System.Windows.Forms.TabPage
    Friend WithEvents MainTab_RMW As System.Windows.Forms.TabPage
    Friend WithEvents MainTab_MTP As System.Windows.Forms.TabPage
    Friend WithEvents MainTab_Debug As System.Windows.Forms.TabPage
    Friend WithEvents MainTab_RegisterMap As System.Windows.Forms.TabPage
    Friend WithEvents MainTab_Analysis As System.Windows.Forms.TabPage
    Friend WithEvents MainTab_SVI3 As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents PrimaryMenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents Menu_File As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Exit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_MSEBackupFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_RestoreFromMSEFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_BurnToFlash As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Menu_Utilities As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Help As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_LoadChipDefaults As System.Windows.Forms.ToolStripMenuItem

End Class

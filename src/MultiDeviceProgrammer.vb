Partial Public Class MultiDeviceProgrammer
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Shows the status text in StatusStrip1, starting as "Ready", and is the strip's only item.
    ''' </summary>
    Friend WithEvents tssMessage As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' Header captions share one row at y 3 of the list pane, left to right: Device at x 2, Addr
    ''' 122, Configuration File 161, Trim 578, User 648, MFR/CNFG 718 and CRC 771. This label's
    ''' 6-point font lets the longer MFR/CNFG caption fit the same 50-pixel width as Trim and User.
    ''' </summary>
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Panel2 holds the log and is fixed, so resizing the form grows only the device list.
    ''' </summary>
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' Read-only, multiline, and docked to fill the fixed lower pane. Courier New gives every
    ''' character the same width, and only vertical scrolling is offered.
    ''' </summary>
    Friend WithEvents txtLog As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The five action buttons are anchored only to the bottom, so they keep their gap to the
    ''' bottom edge as the form resizes. Left to right they are Load Production at x 83, Save
    ''' Production 222, Check MTP Left 361, Verify 500 and Program 639.
    ''' </summary>
    Friend WithEvents btnCheckMtpLeft As System.Windows.Forms.Button
    Friend WithEvents btnVerify As System.Windows.Forms.Button
    Friend WithEvents btnProgram As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' chkMfrAll and chkUserAll sit at y 6, just left of the MFR/CNFG and User headers, and both
    ''' stay visible.
    ''' </summary>
    Friend WithEvents chkMfrAll As System.Windows.Forms.CheckBox
    Friend WithEvents chkUserAll As System.Windows.Forms.CheckBox
    Friend WithEvents btnLoadProduction As System.Windows.Forms.Button
    Friend WithEvents btnSaveProduction As System.Windows.Forms.Button
    ''' <summary>
    ''' Placed at x 562 just left of the Trim header, but it starts hidden.
    ''' </summary>
    Friend WithEvents chkTrimAll As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label

    'Array to describe the user UI for each device configuration file.
    Private ucProgrammingList() As ProgrammingListUC

    ''' <summary>
    ''' The bound 300 makes 301 bytes, indices 0 through 300.
    ''' </summary>
    Private MrwBuffer(300) As Byte
    Private MrwIndex As Integer
    Private MrwReadByteNo As Integer
    Private MrwCommand As Integer
    ''' <summary>
    ''' Starts False until code sets it.
    ''' </summary>
    Private noConfigFile As Boolean = False
    Private CnfgLeft As Integer
    Private MfrLeft As Integer
    Private TrimLeft As Integer
    Private UserLeft As Integer
    Private NoImages As Integer

    ''' <summary>
    ''' Builds only the designer controls; ucProgrammingList stays Nothing here.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' disposing is False on the finalizer path, so owned components are released only on
            ' an explicit Dispose.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Kept in Finally so the base form still releases its window handle even if a
            ' component's Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.tssMessage = New System.Windows.Forms.ToolStripStatusLabel
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.Label3 = New System.Windows.Forms.Label
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.Label7 = New System.Windows.Forms.Label
        Me.chkTrimAll = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.chkMfrAll = New System.Windows.Forms.CheckBox
        Me.chkUserAll = New System.Windows.Forms.CheckBox
        Me.txtLog = New System.Windows.Forms.TextBox
        Me.btnCheckMtpLeft = New System.Windows.Forms.Button
        Me.btnVerify = New System.Windows.Forms.Button
        Me.btnProgram = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnLoadProduction = New System.Windows.Forms.Button
        Me.btnSaveProduction = New System.Windows.Forms.Button
        Me.StatusStrip1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tssMessage
        '
        Me.tssMessage.Name = "tssMessage"
        Me.tssMessage.Size = New System.Drawing.Size(39, 17)
        Me.tssMessage.Text = "Ready"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Lavender
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(718, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 18)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "MFR/CNFG"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Lavender
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Location = New System.Drawing.Point(648, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(50, 18)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "User"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Lavender
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Location = New System.Drawing.Point(161, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(397, 18)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Configuration File"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Lavender
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Location = New System.Drawing.Point(2, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(119, 18)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Device"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.White
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssMessage})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 396)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(833, 22)
        Me.StatusStrip1.TabIndex = 359
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Lavender
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Location = New System.Drawing.Point(122, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 18)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "Addr"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Loop"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn2.Width = 120
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Device"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn1.Width = 120
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 4)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.AutoScroll = True
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.White
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label7)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkTrimAll)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkMfrAll)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkUserAll)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label5)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label6)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtLog)
        Me.SplitContainer1.Size = New System.Drawing.Size(826, 330)
        Me.SplitContainer1.SplitterDistance = 197
        Me.SplitContainer1.TabIndex = 361
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Lavender
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label7.Location = New System.Drawing.Point(771, 3)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(42, 18)
        Me.Label7.TabIndex = 31
        Me.Label7.Text = "CRC"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkTrimAll
        '
        Me.chkTrimAll.AutoSize = True
        Me.chkTrimAll.Location = New System.Drawing.Point(562, 6)
        Me.chkTrimAll.Name = "chkTrimAll"
        Me.chkTrimAll.Size = New System.Drawing.Size(15, 14)
        Me.chkTrimAll.TabIndex = 30
        Me.ToolTip1.SetToolTip(Me.chkTrimAll, "Select/Deselect all User sections")
        Me.chkTrimAll.UseVisualStyleBackColor = True
        Me.chkTrimAll.Visible = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Lavender
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Location = New System.Drawing.Point(578, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 18)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "Trim"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkMfrAll
        '
        Me.chkMfrAll.AutoSize = True
        Me.chkMfrAll.Location = New System.Drawing.Point(702, 6)
        Me.chkMfrAll.Name = "chkMfrAll"
        Me.chkMfrAll.Size = New System.Drawing.Size(15, 14)
        Me.chkMfrAll.TabIndex = 28
        Me.ToolTip1.SetToolTip(Me.chkMfrAll, "Select/Deselect all MFR sections")
        Me.chkMfrAll.UseVisualStyleBackColor = True
        '
        'chkUserAll
        '
        Me.chkUserAll.AutoSize = True
        Me.chkUserAll.Location = New System.Drawing.Point(632, 6)
        Me.chkUserAll.Name = "chkUserAll"
        Me.chkUserAll.Size = New System.Drawing.Size(15, 14)
        Me.chkUserAll.TabIndex = 27
        Me.ToolTip1.SetToolTip(Me.chkUserAll, "Select/Deselect all User sections")
        Me.chkUserAll.UseVisualStyleBackColor = True
        '
        'txtLog
        '
        Me.txtLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLog.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLog.Location = New System.Drawing.Point(0, 0)
        Me.txtLog.Multiline = True
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ReadOnly = True
        Me.txtLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLog.Size = New System.Drawing.Size(822, 125)
        Me.txtLog.TabIndex = 0
        '
        'btnCheckMtpLeft
        '
        Me.btnCheckMtpLeft.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCheckMtpLeft.BackColor = System.Drawing.Color.White
        Me.btnCheckMtpLeft.Location = New System.Drawing.Point(361, 352)
        Me.btnCheckMtpLeft.Name = "btnCheckMtpLeft"
        Me.btnCheckMtpLeft.Size = New System.Drawing.Size(110, 27)
        Me.btnCheckMtpLeft.TabIndex = 568
        Me.btnCheckMtpLeft.Text = "Check MTP Left"
        Me.btnCheckMtpLeft.UseVisualStyleBackColor = False
        '
        'btnVerify
        '
        Me.btnVerify.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnVerify.BackColor = System.Drawing.Color.White
        Me.btnVerify.Location = New System.Drawing.Point(500, 352)
        Me.btnVerify.Name = "btnVerify"
        Me.btnVerify.Size = New System.Drawing.Size(110, 27)
        Me.btnVerify.TabIndex = 570
        Me.btnVerify.Text = "Verify Only"
        Me.ToolTip1.SetToolTip(Me.btnVerify, "Verify MTP against register contents")
        Me.btnVerify.UseVisualStyleBackColor = False
        '
        'btnProgram
        '
        Me.btnProgram.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnProgram.BackColor = System.Drawing.Color.White
        Me.btnProgram.Location = New System.Drawing.Point(639, 352)
        Me.btnProgram.Name = "btnProgram"
        Me.btnProgram.Size = New System.Drawing.Size(110, 27)
        Me.btnProgram.TabIndex = 571
        Me.btnProgram.Text = "Program + Verify"
        Me.ToolTip1.SetToolTip(Me.btnProgram, "Program and verify ")
        Me.btnProgram.UseVisualStyleBackColor = False
        '
        'btnLoadProduction
        '
        Me.btnLoadProduction.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnLoadProduction.BackColor = System.Drawing.Color.White
        Me.btnLoadProduction.Location = New System.Drawing.Point(83, 352)
        Me.btnLoadProduction.Name = "btnLoadProduction"
        Me.btnLoadProduction.Size = New System.Drawing.Size(115, 27)
        Me.btnLoadProduction.TabIndex = 572
        Me.btnLoadProduction.Text = "Load Production File"
        Me.btnLoadProduction.UseVisualStyleBackColor = False
        '
        'btnSaveProduction
        '
        Me.btnSaveProduction.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnSaveProduction.BackColor = System.Drawing.Color.White
        Me.btnSaveProduction.Location = New System.Drawing.Point(222, 352)
        Me.btnSaveProduction.Name = "btnSaveProduction"
        Me.btnSaveProduction.Size = New System.Drawing.Size(115, 27)
        Me.btnSaveProduction.TabIndex = 573
        Me.btnSaveProduction.Text = "Save Production File"
        Me.btnSaveProduction.UseVisualStyleBackColor = False
        '
        'MultiDeviceProgrammer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(833, 418)
        Me.Controls.Add(Me.btnSaveProduction)
        Me.Controls.Add(Me.btnLoadProduction)
        Me.Controls.Add(Me.btnProgram)
        Me.Controls.Add(Me.btnVerify)
        Me.Controls.Add(Me.btnCheckMtpLeft)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Name = "MultiDeviceProgrammer"
        Me.Text = "Multi Device Programmer"
        Me.ToolTip1.SetToolTip(Me, "Verify device registers against configuration files")
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

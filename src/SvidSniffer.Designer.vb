<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SVIDSniffer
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
        components = New System.ComponentModel.Container
        Me.btnCapture = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.lvwSniffer = New System.Windows.Forms.ListView()
        Me.FrameNo = New System.Windows.Forms.ColumnHeader()
        Me.Address = New System.Windows.Forms.ColumnHeader()
        Me.Command = New System.Windows.Forms.ColumnHeader()
        Me.Data = New System.Windows.Forms.ColumnHeader()
        Me.Parity = New System.Windows.Forms.ColumnHeader()
        Me.FrameEnd = New System.Windows.Forms.ColumnHeader()
        Me.Byte6 = New System.Windows.Forms.ColumnHeader()
        Me.Byte7 = New System.Windows.Forms.ColumnHeader()
        Me.Byte8 = New System.Windows.Forms.ColumnHeader()
        Me.FrameTime = New System.Windows.Forms.ColumnHeader()
        Me.Delay = New System.Windows.Forms.ColumnHeader()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tssMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCapture
        '
        Me.btnCapture.BackColor = System.Drawing.Color.Gainsboro
        Me.btnCapture.Location = New System.Drawing.Point(12, 12)
        Me.btnCapture.Name = "btnCapture"
        Me.btnCapture.Size = New System.Drawing.Size(75, 25)
        Me.btnCapture.TabIndex = 0
        Me.btnCapture.Text = "Start"
        Me.btnCapture.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(93, 12)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 25)
        Me.btnSave.TabIndex = 1
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'lvwSniffer
        '
        Me.lvwSniffer.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.FrameNo, Me.Address, Me.Command, Me.Data, Me.Parity, Me.FrameEnd, Me.Byte6, Me.Byte7, Me.Byte8, Me.FrameTime, Me.Delay})
        Me.lvwSniffer.FullRowSelect = True
        Me.lvwSniffer.GridLines = True
        Me.lvwSniffer.Location = New System.Drawing.Point(12, 43)
        Me.lvwSniffer.Name = "lvwSniffer"
        Me.lvwSniffer.Size = New System.Drawing.Size(700, 380)
        Me.lvwSniffer.TabIndex = 2
        Me.lvwSniffer.UseCompatibleStateImageBehavior = False
        Me.lvwSniffer.View = System.Windows.Forms.View.Details
        '
        'FrameNo
        '
        Me.FrameNo.Text = "No"
        Me.FrameNo.Width = 40
        '
        'Address
        '
        Me.Address.Text = "Address"
        Me.Address.Width = 55
        '
        'Command
        '
        Me.Command.Text = "Command"
        Me.Command.Width = 90
        '
        'Data
        '
        Me.Data.Text = "Data"
        Me.Data.Width = 50
        '
        'Parity
        '
        Me.Parity.Text = "Parity"
        Me.Parity.Width = 45
        '
        'FrameEnd
        '
        Me.FrameEnd.Text = "End"
        Me.FrameEnd.Width = 40
        '
        'Byte6
        '
        Me.Byte6.Text = "Byte 6"
        Me.Byte6.Width = 50
        '
        'Byte7
        '
        Me.Byte7.Text = "Byte 7"
        Me.Byte7.Width = 50
        '
        'Byte8
        '
        Me.Byte8.Text = "Byte 8"
        Me.Byte8.Width = 50
        '
        'FrameTime
        '
        Me.FrameTime.Text = "Time"
        Me.FrameTime.Width = 80
        '
        'Delay
        '
        Me.Delay.Text = "Delay"
        Me.Delay.Width = 80
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssMessage})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 432)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(724, 22)
        Me.StatusStrip1.TabIndex = 3
        '
        'tssMessage
        '
        Me.tssMessage.Name = "tssMessage"
        Me.tssMessage.Size = New System.Drawing.Size(39, 17)
        Me.tssMessage.Text = "Ready"
        '
        'SVIDSniffer
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(724, 454)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.lvwSniffer)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCapture)
        Me.Name = "SVIDSniffer"
        Me.Text = "SVID Sniffer"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents btnCapture As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents lvwSniffer As System.Windows.Forms.ListView
    Friend WithEvents FrameNo As System.Windows.Forms.ColumnHeader
    Friend WithEvents Address As System.Windows.Forms.ColumnHeader
    Friend WithEvents Command As System.Windows.Forms.ColumnHeader
    Friend WithEvents Data As System.Windows.Forms.ColumnHeader
    Friend WithEvents Parity As System.Windows.Forms.ColumnHeader
    Friend WithEvents FrameEnd As System.Windows.Forms.ColumnHeader
    Friend WithEvents Byte6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Byte7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Byte8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents FrameTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents Delay As System.Windows.Forms.ColumnHeader
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tssMessage As System.Windows.Forms.ToolStripStatusLabel

End Class

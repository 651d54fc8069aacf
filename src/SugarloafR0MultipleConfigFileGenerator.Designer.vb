<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SugarloafR0MultipleConfigFileGenerator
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
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.pnlConfigFiles = New System.Windows.Forms.Panel()
        Me.btnGenerate = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tssMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblHeader
        '
        Me.lblHeader.AutoSize = True
        Me.lblHeader.Location = New System.Drawing.Point(12, 9)
        Me.lblHeader.Text = "Select up to 16 config files, one per image, then Generate."
        Me.lblHeader.Name = "lblHeader"
        '
        'pnlConfigFiles
        '
        Me.pnlConfigFiles.AutoScroll = True
        Me.pnlConfigFiles.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlConfigFiles.Location = New System.Drawing.Point(12, 30)
        Me.pnlConfigFiles.Size = New System.Drawing.Size(460, 360)
        Me.pnlConfigFiles.Name = "pnlConfigFiles"
        '
        'btnGenerate
        '
        Me.btnGenerate.Location = New System.Drawing.Point(300, 400)
        Me.btnGenerate.Size = New System.Drawing.Size(80, 24)
        Me.btnGenerate.Text = "Generate"
        Me.btnGenerate.UseVisualStyleBackColor = True
        Me.btnGenerate.Name = "btnGenerate"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(392, 400)
        Me.btnClose.Size = New System.Drawing.Size(80, 24)
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        Me.btnClose.Name = "btnClose"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 432)
        Me.StatusStrip1.Size = New System.Drawing.Size(484, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Items.Add(Me.tssMessage)
        '
        'tssMessage
        '
        Me.tssMessage.Text = "Ready"
        Me.tssMessage.Name = "tssMessage"
        '
        'SugarloafR0MultipleConfigFileGenerator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 454)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Multiple Config File Generator"
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.pnlConfigFiles)
        Me.Controls.Add(Me.btnGenerate)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Name = "SugarloafR0MultipleConfigFileGenerator"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents pnlConfigFiles As System.Windows.Forms.Panel
    Friend WithEvents btnGenerate As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tssMessage As System.Windows.Forms.ToolStripStatusLabel

End Class

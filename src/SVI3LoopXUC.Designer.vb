<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SVI3LoopXUC
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.PanelSvi3ListView = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'PanelSvi3ListView
        '
        Me.PanelSvi3ListView.Location = New System.Drawing.Point(19, 14)
        Me.PanelSvi3ListView.Name = "PanelSvi3ListView"
        Me.PanelSvi3ListView.Size = New System.Drawing.Size(364, 465)
        Me.PanelSvi3ListView.TabIndex = 0
        '
        'SVI3LoopXUC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelSvi3ListView)
        Me.Name = "SVI3LoopXUC"
        Me.Size = New System.Drawing.Size(712, 555)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelSvi3ListView As System.Windows.Forms.Panel
End Class

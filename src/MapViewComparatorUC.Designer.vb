<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MapViewComparatorUC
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
        Me.dgvRegisterMap = New System.Windows.Forms.DataGridView()
        CType(Me.dgvRegisterMap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvRegisterMap
        '
        Me.dgvRegisterMap.AllowUserToAddRows = False
        Me.dgvRegisterMap.AllowUserToDeleteRows = False
        Me.dgvRegisterMap.AllowUserToResizeRows = False
        Me.dgvRegisterMap.BackgroundColor = System.Drawing.Color.White
        Me.dgvRegisterMap.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvRegisterMap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvRegisterMap.Location = New System.Drawing.Point(0, 0)
        Me.dgvRegisterMap.Name = "dgvRegisterMap"
        Me.dgvRegisterMap.ReadOnly = True
        Me.dgvRegisterMap.RowHeadersVisible = False
        Me.dgvRegisterMap.Size = New System.Drawing.Size(505, 425)
        Me.dgvRegisterMap.TabIndex = 0
        '
        'MapViewComparatorUC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgvRegisterMap)
        Me.Name = "MapViewComparatorUC"
        Me.Size = New System.Drawing.Size(505, 425)
        CType(Me.dgvRegisterMap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvRegisterMap As System.Windows.Forms.DataGridView

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RegisterComparatorUC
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
        Me.btnLoadFile = New System.Windows.Forms.Button()
        Me.btnReadDevice = New System.Windows.Forms.Button()
        Me.lblSource = New System.Windows.Forms.Label()
        Me.dgvRegisterMap = New System.Windows.Forms.DataGridView()
        CType(Me.dgvRegisterMap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnLoadFile
        '
        Me.btnLoadFile.Location = New System.Drawing.Point(0, 0)
        Me.btnLoadFile.Name = "btnLoadFile"
        Me.btnLoadFile.Size = New System.Drawing.Size(90, 23)
        Me.btnLoadFile.TabIndex = 0
        Me.btnLoadFile.Text = "Load File"
        Me.btnLoadFile.UseVisualStyleBackColor = True
        '
        'btnReadDevice
        '
        Me.btnReadDevice.Location = New System.Drawing.Point(96, 0)
        Me.btnReadDevice.Name = "btnReadDevice"
        Me.btnReadDevice.Size = New System.Drawing.Size(90, 23)
        Me.btnReadDevice.TabIndex = 1
        Me.btnReadDevice.Text = "Device"
        Me.btnReadDevice.UseVisualStyleBackColor = True
        '
        'lblSource
        '
        Me.lblSource.AutoSize = True
        Me.lblSource.Location = New System.Drawing.Point(192, 5)
        Me.lblSource.Name = "lblSource"
        Me.lblSource.Size = New System.Drawing.Size(0, 13)
        Me.lblSource.TabIndex = 2
        '
        'dgvRegisterMap
        '
        Me.dgvRegisterMap.AllowUserToAddRows = False
        Me.dgvRegisterMap.AllowUserToDeleteRows = False
        Me.dgvRegisterMap.AllowUserToResizeRows = False
        Me.dgvRegisterMap.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvRegisterMap.Location = New System.Drawing.Point(0, 29)
        Me.dgvRegisterMap.Name = "dgvRegisterMap"
        Me.dgvRegisterMap.ReadOnly = True
        Me.dgvRegisterMap.RowHeadersVisible = False
        Me.dgvRegisterMap.Size = New System.Drawing.Size(445, 440)
        Me.dgvRegisterMap.TabIndex = 3
        Me.dgvRegisterMap.Columns.Add("colAddress", "Addr")
        Me.dgvRegisterMap.Columns(0).Width = 45
        For i As Integer = 0 To 7
            Me.dgvRegisterMap.Columns.Add("col" & i.ToString, Hex(i * 2))
            Me.dgvRegisterMap.Columns(i + 1).Width = 46
        Next
        '
        'RegisterComparatorUC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnLoadFile)
        Me.Controls.Add(Me.btnReadDevice)
        Me.Controls.Add(Me.lblSource)
        Me.Controls.Add(Me.dgvRegisterMap)
        Me.Name = "RegisterComparatorUC"
        Me.Size = New System.Drawing.Size(448, 472)
        CType(Me.dgvRegisterMap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnLoadFile As System.Windows.Forms.Button
    Friend WithEvents btnReadDevice As System.Windows.Forms.Button
    Friend WithEvents lblSource As System.Windows.Forms.Label
    Friend WithEvents dgvRegisterMap As System.Windows.Forms.DataGridView
End Class

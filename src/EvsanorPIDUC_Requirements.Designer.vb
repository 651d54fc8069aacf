<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EvsanorPIDUC_Requirements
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblFcoReq = New System.Windows.Forms.Label()
        Me.lblDominantZeroReq = New System.Windows.Forms.Label()
        Me.lblPMReq = New System.Windows.Forms.Label()
        Me.lblGMReq = New System.Windows.Forms.Label()
        Me.lblFactorReq = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(50, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Requirements"
        '
        'lblFcoReq
        '
        Me.lblFcoReq.AutoSize = True
        Me.lblFcoReq.Location = New System.Drawing.Point(43, 38)
        Me.lblFcoReq.Name = "lblFcoReq"
        Me.lblFcoReq.Size = New System.Drawing.Size(79, 13)
        Me.lblFcoReq.TabIndex = 1
        Me.lblFcoReq.Text = "0 < Fco < 9999"
        '
        'lblDominantZeroReq
        '
        Me.lblDominantZeroReq.AutoSize = True
        Me.lblDominantZeroReq.Location = New System.Drawing.Point(43, 68)
        Me.lblDominantZeroReq.Name = "lblDominantZeroReq"
        Me.lblDominantZeroReq.Size = New System.Drawing.Size(128, 13)
        Me.lblDominantZeroReq.TabIndex = 2
        Me.lblDominantZeroReq.Text = "0 < DominantZero < 9999"
        '
        'lblPMReq
        '
        Me.lblPMReq.AutoSize = True
        Me.lblPMReq.Location = New System.Drawing.Point(43, 100)
        Me.lblPMReq.Name = "lblPMReq"
        Me.lblPMReq.Size = New System.Drawing.Size(77, 13)
        Me.lblPMReq.TabIndex = 3
        Me.lblPMReq.Text = "0 < PM < 9999"
        '
        'lblGMReq
        '
        Me.lblGMReq.AutoSize = True
        Me.lblGMReq.Location = New System.Drawing.Point(45, 130)
        Me.lblGMReq.Name = "lblGMReq"
        Me.lblGMReq.Size = New System.Drawing.Size(78, 13)
        Me.lblGMReq.TabIndex = 4
        Me.lblGMReq.Text = "0 < GM < 9999"
        '
        'lblFactorReq
        '
        Me.lblFactorReq.AutoSize = True
        Me.lblFactorReq.Location = New System.Drawing.Point(42, 157)
        Me.lblFactorReq.Name = "lblFactorReq"
        Me.lblFactorReq.Size = New System.Drawing.Size(91, 13)
        Me.lblFactorReq.TabIndex = 5
        Me.lblFactorReq.Text = "0 < Factor < 9999"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(34, 186)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(120, 23)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "Close Window"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'AcadiaPIDUC_Requirements
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(349, 238)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lblFactorReq)
        Me.Controls.Add(Me.lblGMReq)
        Me.Controls.Add(Me.lblPMReq)
        Me.Controls.Add(Me.lblDominantZeroReq)
        Me.Controls.Add(Me.lblFcoReq)
        Me.Controls.Add(Me.Label1)
        Me.Name = "AcadiaPIDUC_Requirements"
        Me.Text = "AcadiaPIDUC_Requirements"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblFcoReq As System.Windows.Forms.Label
    Friend WithEvents lblDominantZeroReq As System.Windows.Forms.Label
    Friend WithEvents lblPMReq As System.Windows.Forms.Label
    Friend WithEvents lblGMReq As System.Windows.Forms.Label
    Friend WithEvents lblFactorReq As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class

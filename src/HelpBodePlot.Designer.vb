<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HelpBodePlot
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(480, 30)
        Me.lblTitle.Text = "Bode Plot"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDescription
        '
        Me.lblDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Padding = New System.Windows.Forms.Padding(10)
        Me.lblDescription.Text = "The Bode plot shows the loop gain (dB) and phase (degrees) of the voltage loop over frequency, " & _
            "computed from the PID coefficients and the output filter (inductor, capacitor banks, load line)." & vbCrLf & vbCrLf & _
            "Crossover frequency: the frequency where the gain crosses 0 dB." & vbCrLf & _
            "Phase margin: the phase above -180 degrees at the crossover frequency; 45 degrees or more is usually stable." & vbCrLf & _
            "Gain margin: how far the gain is below 0 dB where the phase reaches -180 degrees." & vbCrLf & vbCrLf & _
            "Change the PID coefficients or the poles and zeros, then plot again to see the new margins."
        '
        'HelpBodePlot
        '
        Me.ClientSize = New System.Drawing.Size(480, 260)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.lblTitle)
        Me.Name = "HelpBodePlot"
        Me.Text = "Bode Plot Help"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
End Class

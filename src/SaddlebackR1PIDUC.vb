' Declares the Windows Forms controls of a user control and the private values kept alongside
' them. The controls include numeric inputs for output voltage and for the quantity, capacitance,
' ESR and ESL of several capacitor banks, as well as a preset track bar, load and save buttons, an
' impedance picture box and a Bode chart. The private Single and Integer fields hold PID gains,
' filter terms, switching and loadline settings, Bode results and impedance limits. Each field
' starts at its default of zero or False until it is assigned.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SaddlebackR1PIDUC
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new control to one moves any Handles-bound
    ''' event handlers from the old control to the new one.
    ''' </summary>
    Friend WithEvents Label535 As System.Windows.Forms.Label
    Friend WithEvents Label536 As System.Windows.Forms.Label
    Friend WithEvents lblHsMosfet As System.Windows.Forms.Label
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal, so storing it in the Single fields below needs a
    ''' conversion that can lose precision.
    ''' </summary>
    Friend WithEvents nudVout As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblLsMosfet As System.Windows.Forms.Label
    Friend WithEvents Label523 As System.Windows.Forms.Label
    Friend WithEvents Label526 As System.Windows.Forms.Label
    Friend WithEvents grpMLCC1 As System.Windows.Forms.GroupBox
    Friend WithEvents nudBank4ESL As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents nudBank4ESR As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents nudBank4Cap As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents Label104 As System.Windows.Forms.Label
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents nudBank4Quantity As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpBulk As System.Windows.Forms.GroupBox
    Friend WithEvents Label110 As System.Windows.Forms.Label
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents Label107 As System.Windows.Forms.Label
    Friend WithEvents Label108 As System.Windows.Forms.Label
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents Label111 As System.Windows.Forms.Label
    Friend WithEvents nudBank1Quantity As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpMLCC2 As System.Windows.Forms.GroupBox
    Friend WithEvents nudBank2ESL As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents Label113 As System.Windows.Forms.Label
    Friend WithEvents nudBank2ESR As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label115 As System.Windows.Forms.Label
    Friend WithEvents Label145 As System.Windows.Forms.Label
    Friend WithEvents nudBank2Cap As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label159 As System.Windows.Forms.Label
    Friend WithEvents Label185 As System.Windows.Forms.Label
    Friend WithEvents Label186 As System.Windows.Forms.Label
    Friend WithEvents nudBank2Quantity As System.Windows.Forms.NumericUpDown
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnSavePID As System.Windows.Forms.Button
    Friend WithEvents lblPreset As System.Windows.Forms.Label
    ''' <summary>
    ''' TrackBar.Value is an Integer clamped to the bar's Minimum and Maximum, so any preset chosen
    ''' from it is a whole-number step.
    ''' </summary>
    Friend WithEvents trkPreset As System.Windows.Forms.TrackBar
    Friend WithEvents btnLoadPID As System.Windows.Forms.Button
    Friend WithEvents tabOutputImpedance As System.Windows.Forms.TabPage
    Friend WithEvents picZoutPlot As System.Windows.Forms.PictureBox
    Friend WithEvents btnPoleZero2Pid As System.Windows.Forms.Button
    ''' <summary>
    ''' This field needs a reference to the System.Windows.Forms.DataVisualization assembly; without
    ''' it the class will not compile.
    ''' </summary>
    Friend WithEvents chtBodePlot As System.Windows.Forms.DataVisualization.Charting.Chart

    ' generic access to the PID coefficients
    Private _loopNumber As Integer

#Region "PID Variables"

    ''' <summary>
    ''' Visual Basic identifiers are case-insensitive, so Kp, KP and kp all name this same field,
    ''' and ki can be written Ki.
    ''' </summary>
    Private Kp As Single
    Private ki As Single
    Private Kd As Single

    Private lpf0 As Single
    Private lpf1 As Single
    Private lpf2 As Single

    Private Vo_SF As Single
    ''' <summary>
    ''' switchingFreq and Fsw are separate fields, and assigning one leaves the other unchanged.
    ''' </summary>
    Private switchingFreq As Single
    ''' <summary>
    ''' numberOfPhases starts at 0; dividing a Single by it yields Infinity or NaN rather than
    ''' throwing an exception.
    ''' </summary>
    Private numberOfPhases As Integer
    Private Fsw As Single

    ' stores loadline and AVP bandwith settings
    Private loadlineBW As Single
    ''' <summary>
    ''' loadlineEn defaults to False until it is set.
    ''' </summary>
    Private loadlineEn As Boolean
    Private loadline As Single
    Private avpBW As Single

    Private bodeCrossoverFreq As Single
    Private bodePhaseMargin As Single
    Private bodeGainMargin As Single

    ' these members define what powIR stage configuration has been selected

    Private Const MAXLOADLINEVALUE As Single = 2.1F
    ''' <summary>
    ''' L and DCR start at 0.0, and Single division by zero returns Infinity or NaN instead of
    ''' raising an error.
    ''' </summary>
    Private L As Single
    Private DCR As Single

    ' holding list for tabs that need hiding

    Private ZoutOLMax As Single
    ''' <summary>
    ''' ZoutOLMax and ZoutMax both start at 0.0 until assigned.
    ''' </summary>
    Private ZoutMax As Single
#End Region

End Class

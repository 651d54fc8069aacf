Imports System.Math                     'needed to use System.Math instead of System.Numerics.Complex

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class EvsanorR1PIDUC
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents nudVin As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label535 As System.Windows.Forms.Label
    Friend WithEvents Label536 As System.Windows.Forms.Label
    Friend WithEvents lblHsMosfet As System.Windows.Forms.Label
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
    Friend WithEvents trkPreset As System.Windows.Forms.TrackBar
    Friend WithEvents btnLoadPID As System.Windows.Forms.Button
    Friend WithEvents tabOutputImpedance As System.Windows.Forms.TabPage
    Friend WithEvents picZoutPlot As System.Windows.Forms.PictureBox
    Friend WithEvents btnPoleZero2Pid As System.Windows.Forms.Button

#Region "Structures"
    ''' <summary>
    ''' Dim at class level declares Private fields, so nothing outside this class can reach these
    ''' values.
    ''' </summary>
    Dim _loopNumber As Integer          'to keep track of the loop we are controlling

    'PID Coefficients
    Dim Kp As Single                    'Proportional constant
    ''' <summary>
    ''' Visual Basic identifiers are case-insensitive, so any local or parameter spelled Ki or KI in
    ''' this class would hide this field.
    ''' </summary>
    Dim ki As Single                    'Integrator constant
    Dim Kd As Single                    'Differentiator constant
    Dim lpf0 As Single                  'LPF0 - there's an extra pole in the feedback 
    Dim lpf1 As Single                  'LPF1 - there's an extra pole in the feedback                       
    Dim lpf2 As Single                  'LPF2 - there's an extra pole in the feedback

    Dim switchingFreq As Single           'switching frequency
    ''' <summary>
    ''' This defaults to 0 until set. Dividing a Single by it then gives Infinity or NaN rather than
    ''' an exception, while an Integer division throws DivideByZeroException.
    ''' </summary>
    Dim numberOfPhases As Integer         'number of phases
    Dim Fsw As Single                 'Switching Frequency (Hz)
    Dim loadlineBW As Single              'Loadline filter cutoff frequency (Hz)
    ''' <summary>
    ''' This defaults to False, so the loadline starts disabled until it is set.
    ''' </summary>
    Dim loadlineEn As Boolean             'Loadline state
    Dim loadline As Single                'Loadline value
    Dim bodeCrossoverFreq As Single
    Dim bodePhaseMargin As Single
    Dim bodeGainMargin As Single

    ' External References
    ''' <summary>
    ''' The F suffix makes the literal a Single. A plain 2.1 is a Double, and assigning it to a
    ''' Single constant is a narrowing conversion that Option Strict On rejects.
    ''' </summary>
    Const MAXLOADLINEVALUE As Single = 2.1F      'This way we can set the maximum value for the loadline within the modeler
#End Region

#Region "PID Tuning"
    Dim L As Single                             'Output filter inductance
    Dim DCR As Single                           'Output filter DCR

#End Region

#Region "Bode Plot"
    ''' <summary>
    ''' Both values start at 0.0 until they are computed, so a scale derived from them before then
    ''' would be zero.
    ''' </summary>
    Dim ZoutOLMax As Single
    Dim ZoutMax As Single
#End Region
End Class

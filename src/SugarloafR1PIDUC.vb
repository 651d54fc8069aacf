Imports System.Windows.Forms.DataVisualization.Charting
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SugarloafR1PIDUC
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is declared WithEvents, so any method in this class whose Handles clause names
    ''' the control is attached to that control's events automatically. Friend access lets other
    ''' code in the same assembly reach the control directly.
    ''' </summary>
    Friend WithEvents Label535 As Label
    Friend WithEvents Label536 As Label
    Friend WithEvents lblHsMosfet As Label
    ''' <summary>
    ''' A NumericUpDown returns its value as a Decimal that is held within the control's Minimum and
    ''' Maximum, so storing it in one of the Single fields below needs an explicit conversion.
    ''' </summary>
    Friend WithEvents nudVout As NumericUpDown
    Friend WithEvents lblLsMosfet As Label
    Friend WithEvents Label523 As Label
    Friend WithEvents Label526 As Label
    Friend WithEvents grpMLCC1 As GroupBox
    Friend WithEvents nudBank4ESL As NumericUpDown
    Friend WithEvents Label98 As Label
    Friend WithEvents Label99 As Label
    Friend WithEvents nudBank4ESR As NumericUpDown
    Friend WithEvents Label101 As Label
    Friend WithEvents Label102 As Label
    Friend WithEvents nudBank4Cap As NumericUpDown
    Friend WithEvents Label103 As Label
    Friend WithEvents Label104 As Label
    Friend WithEvents Label105 As Label
    Friend WithEvents nudBank4Quantity As NumericUpDown
    Friend WithEvents grpBulk As GroupBox
    Friend WithEvents Label110 As Label
    Friend WithEvents Label97 As Label
    Friend WithEvents Label100 As Label
    Friend WithEvents Label107 As Label
    Friend WithEvents Label108 As Label
    Friend WithEvents Label109 As Label
    Friend WithEvents Label111 As Label
    Friend WithEvents nudBank1Quantity As NumericUpDown
    Friend WithEvents grpMLCC2 As GroupBox
    Friend WithEvents nudBank2ESL As NumericUpDown
    Friend WithEvents Label96 As Label
    Friend WithEvents Label113 As Label
    Friend WithEvents nudBank2ESR As NumericUpDown
    Friend WithEvents Label115 As Label
    Friend WithEvents Label145 As Label
    Friend WithEvents nudBank2Cap As NumericUpDown
    Friend WithEvents Label159 As Label
    Friend WithEvents Label185 As Label
    Friend WithEvents Label186 As Label
    Friend WithEvents nudBank2Quantity As NumericUpDown
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents btnSavePID As Button
    Friend WithEvents lblPreset As Label
    ''' <summary>
    ''' A TrackBar's Value is an Integer limited to its Minimum through Maximum range, so each
    ''' preset position is a whole-number index.
    ''' </summary>
    Friend WithEvents trkPreset As TrackBar
    Friend WithEvents btnLoadPID As Button
    Friend WithEvents tabOutputImpedance As TabPage
    Friend WithEvents picZoutPlot As PictureBox
    Friend WithEvents btnPoleZero2Pid As Button
    ''' <summary>
    ''' The Chart type comes from the Windows Forms Chart Controls assembly, which the project must
    ''' reference for this field to compile.
    ''' </summary>
    Friend WithEvents chtBodePlot As DataVisualization.Charting.Chart

    ''' <summary>
    ''' None of these private fields has an initializer, so each one starts at its type's default: 0
    ''' for Integer, 0.0 for Single and False for Boolean. Reading a field before code assigns it
    ''' gives that default.
    ''' </summary>
    Private _loopNumber As Integer
    Private Kp As Single
    Private ki As Single
    Private Kd As Single
    Private lpf0 As Single
    Private lpf1 As Single
    Private lpf2 As Single
    Private Vo_SF As Single
    Private switchingFreq As Single
    Private numberOfPhases As Integer
    ''' <summary>
    ''' Fsw and switchingFreq are stored independently, and nothing declared here ties one to the
    ''' other.
    ''' </summary>
    Private Fsw As Single
    Private loadlineBW As Single
    ''' <summary>
    ''' loadlineEn starts as False no matter what value loadline or loadlineBW hold.
    ''' </summary>
    Private loadlineEn As Boolean
    Private loadline As Single
    Private avpBW As Single
    Private bodeCrossoverFreq As Single
    Private bodePhaseMargin As Single
    Private bodeGainMargin As Single
    Private L As Single
    Private DCR As Single
    Private ZoutOLMax As Single
    Private ZoutMax As Single
End Class

' Declares the designer-owned half of a Windows Forms user control. That half holds the labels,
' numeric entry boxes, group boxes, track bar, buttons, picture boxes, tab page and chart the
' control hosts. It also holds private single-precision fields for gains, filter coefficients,
' frequencies, loadline and impedance values. The DesignerGenerated attribute marks the class as
' maintained by the Windows Forms designer, so hand edits to this part may be overwritten when the
' designer regenerates it. The controls are Friend WithEvents, which lets methods in any part of
' the partial class bind their events with Handles clauses and lets other code in the same
' assembly reach them. Value fields start at zero or False until code assigns them.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SugarloafR0PIDUC
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label535 As System.Windows.Forms.Label
    Friend WithEvents Label536 As System.Windows.Forms.Label
    Friend WithEvents lblHsMosfet As System.Windows.Forms.Label
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal, so copying it into the Single fields below needs an
    ''' explicit conversion that can lose precision.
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
    ''' A TrackBar holds an Integer Value kept between its Minimum and Maximum, so it can only
    ''' select among discrete steps.
    ''' </summary>
    Friend WithEvents trkPreset As System.Windows.Forms.TrackBar
    Friend WithEvents btnLoadPID As System.Windows.Forms.Button
    Friend WithEvents tabOutputImpedance As System.Windows.Forms.TabPage
    Friend WithEvents picZoutPlot As System.Windows.Forms.PictureBox
    Friend WithEvents btnPoleZero2Pid As System.Windows.Forms.Button
    ''' <summary>
    ''' This chart type lives in the System.Windows.Forms.DataVisualization assembly, which the
    ''' project must reference for this declaration to compile.
    ''' </summary>
    Friend WithEvents chtBodePlot As System.Windows.Forms.DataVisualization.Charting.Chart

    ' PID gains
    Private _loopNumber As Integer  ' Selects which loop
    Private Kp, ki, Kd As Single  ' PID gains
    Private lpf0, lpf1, lpf2 As Single ' filter coefficients
    Private Vo_SF As Single
    Private switchingFreq, Fsw As Single

    ''' <summary>
    ''' Starts at 0 until assigned, so any arithmetic that divides by it must run only after it is
    ''' set.
    ''' </summary>
    Private numberOfPhases As Integer

    Private loadlineBW As Single

    Private loadlineEn As Boolean
    Private loadline As Single

    ' Tuning 
    Private avpBW As Single
    Private bodeCrossoverFreq As Single
    Private bodePhaseMargin As Single
    Private bodeGainMargin As Single


    ''' <summary>
    ''' Declared Const, so the value is fixed at compile time and cannot be changed at run time.
    ''' </summary>
    Private Const MAXLOADLINEVALUE As Single = 2.1

    ' Inductor Variables
    Private L, DCR As Single

    ' Zout plot
    Private ZoutOLMax As Single
    Private ZoutMax As Single


End Class

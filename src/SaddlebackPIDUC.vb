' Declares the field side of a Windows Forms user control, with no logic of its own. It holds
' references to labels, numeric up-down inputs, group boxes, buttons, a track bar, picture boxes,
' a tab page and a chart, plus private single-precision, integer and Boolean state. Any code that
' reads or sets these fields must live in another part of the partial class.
Imports System.ComponentModel
Imports System.Numerics
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SaddlebackPIDUC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' No initializer, so the field is Nothing until some code assigns it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Declaring each control WithEvents lets methods attach to its events with Handles clauses.
    ''' Assigning a new control to the field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents Label535 As System.Windows.Forms.Label
    Friend WithEvents Label536 As System.Windows.Forms.Label
    Friend WithEvents lblHsMosfet As System.Windows.Forms.Label
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal, so storing it in the Single fields below needs a
    ''' conversion, which can lose precision.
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
    Friend WithEvents trkPreset As System.Windows.Forms.TrackBar
    Friend WithEvents btnLoadPID As System.Windows.Forms.Button
    Friend WithEvents tabOutputImpedance As System.Windows.Forms.TabPage
    Friend WithEvents picZoutPlot As System.Windows.Forms.PictureBox
    Friend WithEvents btnPoleZero2Pid As System.Windows.Forms.Button
    ''' <summary>
    ''' This type comes from the System.Windows.Forms.DataVisualization assembly, which the project
    ''' must reference.
    ''' </summary>
    Friend WithEvents chtBodePlot As System.Windows.Forms.DataVisualization.Charting.Chart

    ''' <summary>
    ''' Integer fields start at 0 until assigned.
    ''' </summary>
    Private _loopNumber As Integer
#Region "Globals"
    ''' <summary>
    ''' All Single fields in this region start at 0 until code assigns them, so any division by one
    ''' of them needs a prior assignment.
    ''' </summary>
    Private Kp As Single
    Private ki As Single
    Private Kd As Single
    Private lpf0 As Single
    Private lpf1 As Single
    Private lpf2 As Single
    Private Vo_SF As Single
    Private switchingFreq As Single
    Private numberOfPhases As Integer
    Private Fsw As Single
    Private loadlineBW As Single
    ''' <summary>
    ''' Starts as False until set.
    ''' </summary>
    Private loadlineEn As Boolean
    Private loadline As Single
    Private avpBW As Single
    Private bodeCrossoverFreq As Single
    Private bodePhaseMargin As Single
    Private bodeGainMargin As Single
    ''' <summary>
    ''' As a Const, the value is fixed at compile time and is stored with Single precision, not as
    ''' an exact decimal.
    ''' </summary>
    Private Const MAXLOADLINEVALUE As Single = 2.1
    Private L As Single
    Private DCR As Single
    Private ZoutOLMax As Single
    Private ZoutMax As Single

#End Region

End Class

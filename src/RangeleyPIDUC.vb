Imports System.Numerics
Imports System.Windows.Forms.DataVisualization.Charting

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RangeleyPIDUC
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label536 As System.Windows.Forms.Label
    Friend WithEvents lblHsMosfet As System.Windows.Forms.Label
    ''' <summary>
    ''' Friend exposes these controls to the whole assembly, and WithEvents lets Handles clauses in
    ''' any part of this partial class attach to whichever control the field currently holds, so
    ''' assigning a new control moves those handlers to it.
    ''' </summary>
    Friend WithEvents nudVout As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblLsMosfet As System.Windows.Forms.Label
    Friend WithEvents Label523 As System.Windows.Forms.Label
    Friend WithEvents Label526 As System.Windows.Forms.Label
    Friend WithEvents grpMLCC1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal, so copying it into the Single fields below needs a
    ''' conversion and keeps only about seven significant digits.
    ''' </summary>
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
    ''' <summary>
    ''' A TabPage shows its controls only once it is added to a TabControl's TabPages collection.
    ''' </summary>
    Friend WithEvents tabOutputImpedance As System.Windows.Forms.TabPage
    Friend WithEvents picZoutPlot As System.Windows.Forms.PictureBox
    Friend WithEvents btnPoleZero2Pid As System.Windows.Forms.Button
    ''' <summary>
    ''' Importing the Charting namespace lets code in this file name Series, ChartArea and other
    ''' chart types without qualification.
    ''' </summary>
    Friend WithEvents chtBodePlot As System.Windows.Forms.DataVisualization.Charting.Chart

    ''' <summary>
    ''' Dim at class level is Private, yet every part of this partial class shares these fields.
    ''' </summary>
    Dim _loopNumber As Integer

    ''' <summary>
    ''' Gains and filter values are held as Single and start at 0 until assigned.
    ''' </summary>
    Dim Kp As Single
    ''' <summary>
    ''' Visual Basic identifiers are case-insensitive, so ki, Ki and KI are the same field, and no
    ''' second field with one of those spellings can be declared.
    ''' </summary>
    Dim ki As Single
    Dim Kd As Single
    Dim lpf0 As Single
    Dim lpf1 As Single
    Dim lpf2 As Single
    Dim Vo_SF As Single

    ''' <summary>
    ''' switchingFreq and Fsw are separate fields, so assigning one leaves the other unchanged until
    ''' it is set too.
    ''' </summary>
    Dim switchingFreq As Single
    ''' <summary>
    ''' Dividing a Single by this Integer is floating-point division, so a count of 0 gives Infinity
    ''' or NaN instead of an exception; for example 500000F / 0 gives Infinity.
    ''' </summary>
    Dim numberOfPhases As Integer
    Dim Fsw As Single

    Dim loadlineBW As Single
    ''' <summary>
    ''' Defaults to False until assigned.
    ''' </summary>
    Dim loadlineEn As Boolean
    Dim loadline As Single
    Dim avpBW As Single

    ''' <summary>
    ''' These stay 0 until a result is stored, so a zero here cannot be told apart from a value
    ''' never set.
    ''' </summary>
    Dim bodeCrossoverFreq As Single
    Dim bodePhaseMargin As Single
    Dim bodeGainMargin As Single

    ''' <summary>
    ''' Single constant, so 2.1F widens to about 2.0999999 as a Double and never equals a Double
    ''' literal 2.1; compare against Singles.
    ''' </summary>
    Const MAXLOADLINEVALUE As Single = 2.1F
    ''' <summary>
    ''' Private here means the same as Dim, and because names ignore case, a local variable named l
    ''' inside a method hides this field.
    ''' </summary>
    Private L As Single
    Private DCR As Single

    Dim ZoutOLMax As Single
    Dim ZoutMax As Single
End Class

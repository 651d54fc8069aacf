' Sets up the PID loop control: the constructor builds the designer components, stores the loop
' number, prepares MOSFET data, restores saved settings, resets the Bode results and runs the Bode
' and gain calculations before dropping one tab page.
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class SaddlebackR1PIDUC
    Inherits System.Windows.Forms.UserControl

    Public WithEvents nudBank1ESL As System.Windows.Forms.NumericUpDown
    Public WithEvents nudBank1ESR As System.Windows.Forms.NumericUpDown
    Public WithEvents nudBank1Cap As System.Windows.Forms.NumericUpDown

    Dim formLoaded As Boolean = False
    ''' <summary>
    ''' Index range 0 to 400 gives 401 points per array.
    ''' </summary>
    Dim bodePhase(0 To 400) As Single
    Dim bodeGain(0 To 400) As Single

    Dim mosfetCount As Integer = 7
    Dim powIRstages As ArrayList = New ArrayList()
    Dim hsMosfet(0 To 50) As stMosfet
    Dim lsMosfet(0 To 50) As stMosfet
    Dim hideTabs As List(Of TabPage) = New List(Of TabPage)
    Dim ZoutPhase(0 To 270) As Single
    Dim ZoutGain(0 To 270) As Single
    Dim ZoutOL(0 To 270) As Single

    Sub New(ByVal loopNo As Integer)
        InitializeComponent()
        _loopNumber = loopNo
        InitializeMosfet()

        RestoreSettings()

        ' Reset to -1 after settings are restored, so the calculations below start from these
        ' values.
        bodeCrossoverFreq = -1
        bodePhaseMargin = -1
        bodeGainMargin = -1

        CalculateBodePhaseGain()
        CalculateGainZeroPole()
        ' Removes the third tab page, counted from zero.
        tbcPID.TabPages.RemoveAt(2)
    End Sub

    Private Sub PIDForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Stays False until the Load event fires.
        formLoaded = True
    End Sub
End Class

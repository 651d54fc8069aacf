' Sets up the control for one loop: the constructor loads MOSFET data and saved settings, resets
' the Bode results, computes Bode and zero/pole values and drops a tab, and Load then marks it
' loaded.
Imports System.Numerics
Imports System.ComponentModel
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class SaddlebackPIDUC
    Inherits System.Windows.Forms.UserControl

    Public WithEvents nudBank1ESL As System.Windows.Forms.NumericUpDown
    Public WithEvents nudBank1ESR As System.Windows.Forms.NumericUpDown
    Public WithEvents nudBank1Cap As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' Stays False through the constructor and turns True only when the Load event runs.
    ''' </summary>
    Private formLoaded As Boolean = False

    Private bodePhase(400) As Single
    Private bodeGain(400) As Single

    Private mosfetCount As Integer = 7
    Private powIRstages As New ArrayList

    Private hsMosfet(50) As stMosfet
    Private lsMosfet(50) As stMosfet

    Private hideTabs As New List(Of TabPage)

    Private ZoutPhase(270) As Single
    Private ZoutGain(270) As Single
    Private ZoutOL(270) As Single

    Public Sub New(ByVal loopNo As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _loopNumber = loopNo

        InitializeMosfet()

        Try
            ' On failure the message is shown and construction goes on with the state set so far.
            RestoreSettings()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        ' All three results start at -1 before the calculations below run.
        bodeCrossoverFreq = -1
        bodePhaseMargin = -1
        bodeGainMargin = -1


        CalculateBodePhaseGain()
        CalculateGainZeroPole()
        ' Removes the third tab by index, so the design-time tab order decides which one goes.
        tbcPID.TabPages.RemoveAt(2)

    End Sub

    Private Sub PIDForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        formLoaded = True

    End Sub

End Class

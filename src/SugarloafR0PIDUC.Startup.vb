Imports System.Drawing.Drawing2D

Partial Public Class SugarloafR0PIDUC
    Inherits System.Windows.Forms.UserControl

    Public WithEvents nudBank1ESL As System.Windows.Forms.NumericUpDown
    Public WithEvents nudBank1ESR As System.Windows.Forms.NumericUpDown
    Public WithEvents nudBank1Cap As System.Windows.Forms.NumericUpDown

    '/// Power class declarations
    ''' <summary>
    ''' Stays False through the constructor, including RestoreSettings and the first calculations;
    ''' only the Load handler sets it True.
    ''' </summary>
    Private formLoaded As Boolean = False
    ''' <summary>
    ''' VB array bounds are inclusive, so bodePhase and bodeGain each hold 401 points, indices 0 to
    ''' 400.
    ''' </summary>
    Private bodePhase(400) As Single
    Private bodeGain(400) As Single

    ''' <summary>
    ''' hsMosfet and lsMosfet each have 51 slots, indices 0 to 50, so a count of 7 fits well within
    ''' them.
    ''' </summary>
    Private mosfetCount As Integer = 7
    Private powIRstages As New ArrayList
    Private hsMosfet(50) As stMosfet
    Private lsMosfet(50) As stMosfet

    Private hideTabs As New List(Of TabPage)
    '/// OUTPUT_IMPEDANCE: Declarations
    Private ZoutPhase(270) As Single
    ''' <summary>
    ''' Like ZoutPhase, ZoutGain and ZoutOL each hold 271 points, indices 0 to 270.
    ''' </summary>
    Private ZoutGain(270) As Single
    Private ZoutOL(270) As Single

    ' Constructor 
    Public Sub New(ByVal loopNo As Integer)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _loopNumber = loopNo

        ' Initialize MOSFETs
        InitializeMosfet()

        ' Restore User Settings
        RestoreSettings()

        ' All three start at -1 and are set only after RestoreSettings, just before the first Bode
        ' calculation runs.
        bodeCrossoverFreq = -1
        bodePhaseMargin = -1
        bodeGainMargin = -1

        ' Initialize PID gain and bode
        CalculateBodePhaseGain()
        CalculateGainZeroPole()

        'Disable PWL Tab
        tbcPID.TabPages.RemoveAt(2)
    End Sub
    ' Form Load
    Private Sub PIDForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Indicate form is fully loaded
        formLoaded = True
    End Sub
End Class

Imports System.Math


Partial Public Class SugarloafR1PIDUC
    Inherits System.Windows.Forms.UserControl

    Public WithEvents nudBank1ESL As System.Windows.Forms.NumericUpDown
    Public WithEvents nudBank1ESR As System.Windows.Forms.NumericUpDown
    Public WithEvents nudBank1Cap As System.Windows.Forms.NumericUpDown

    ''' <summary>
    ''' The loop number is stored before the initialization calls below, so any of them that reads
    ''' _loopNumber sees the value passed in.
    ''' </summary>
    Public Sub New(ByVal loopNo As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _loopNumber = loopNo

        'Initialize MOSFET list
        InitializeMosfet()
        RestoreSettings()

        ' These are set to -1 after RestoreSettings, so the Bode calculation below starts from -1
        ' and not from any restored value.
        bodeCrossoverFreq = -1
        bodePhaseMargin = -1
        bodeGainMargin = -1

        'Generate bode phase and gain data based on current PID values
        CalculateBodePhaseGain()
        CalculateGainZeroPole()

        ' Removes the third tab page by index, so reordering tabs in the designer changes which
        ' page disappears. It throws if the control has fewer than three pages.
        tbcPID.TabPages.RemoveAt(2)
    End Sub

    '------------------------------------------------------------------------------------------------------------------------------
    '------------------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Stays False until the Load event fires, which happens after the constructor, so code run
    ''' from New always sees False.
    ''' </summary>
    Private formLoaded As Boolean = False

    ''' <summary>
    ''' VB array bounds are inclusive, so each Bode array holds 401 points, indices 0 to 400.
    ''' </summary>
    Private bodePhase(400) As Single
    Private bodeGain(400) As Single

    'OP stage
    Private mosfetCount As Integer = 7
    Private powIRstages As ArrayList = New ArrayList()
    ''' <summary>
    ''' Each holds 51 entries, indices 0 to 50. Only the first mosfetCount of these are counted as
    ''' MOSFETs.
    ''' </summary>
    Private hsMosfet(50) As stMosfet
    Private lsMosfet(50) As stMosfet

    Private hideTabs As New List(Of TabPage)

    ''' <summary>
    ''' Each output impedance array holds 271 points, indices 0 to 270.
    ''' </summary>
    Private ZoutPhase(270) As Single
    Private ZoutGain(270) As Single
    Private ZoutOL(270) As Single

    Private Sub PIDForm_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        formLoaded = True
    End Sub
End Class

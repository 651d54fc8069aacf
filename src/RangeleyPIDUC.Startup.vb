Imports System.Math
Imports System.Numerics

Partial Public Class RangeleyPIDUC
    Inherits System.Windows.Forms.UserControl

    Public WithEvents nudBank1ESL As System.Windows.Forms.NumericUpDown
    Public WithEvents nudBank1ESR As System.Windows.Forms.NumericUpDown
    Public WithEvents nudBank1Cap As System.Windows.Forms.NumericUpDown

    Dim formLoaded As Boolean = False          'Controls the updating of graphs on certain events
    ''' <summary>
    ''' VB array bounds are inclusive, so each of these holds 401 points, indices 0 to 400.
    ''' </summary>
    Dim bodePhase(400) As Single                 'Stores the phase value of each frequency point when plotting the bode plot
    Dim bodeGain(400) As Single                 'Stores the gain value of each frequency point when plotting the bode plot

    'Variables to record output impedance
    Dim mosfetCount As Integer = 7                  'Number of MOSFETs selectable by comboxes, if no MOSFET is selected, current model requires value of one - 8 May 2012
    Dim powIRstages As New ArrayList    'The parallel pow stages collection
    ''' <summary>
    ''' Bound 50 gives 51 entries, indices 0 to 50.
    ''' </summary>
    Dim hsMosfet(50) As stMosfet            'High Side MOSFET of each parallel stage
    Dim lsMosfet(50) As stMosfet            'Low Side MOSFET of each parallel stage (Asymmetric PWM)

    Dim hideTabs As New List(Of TabPage)        'Arraylist to store and process the tabs in general tab control
    ''' <summary>
    ''' Bound 270 gives 271 entries for each output impedance array.
    ''' </summary>
    Dim ZoutPhase(270) As Single
    Dim ZoutGain(270) As Single
    Dim ZoutOL(270) As Single

    ''' <summary>
    ''' Order matters: controls must exist before any setup, settings are restored before gain,
    ''' phase and zero-pole values are worked out, and all of this runs before Load, so formLoaded
    ''' is still False throughout.
    ''' </summary>
    Public Sub New(ByVal loopNo As Integer)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        _loopNumber = loopNo

        InitializeMosfet()
        Try
            RestoreSettings()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        ' -1 means not yet found for crossover, phase margin and gain margin. These are set before
        ' CalculateBodePhaseGain so that any value it stores is not overwritten afterwards.
        bodeCrossoverFreq = -1
        bodePhaseMargin = -1
        bodeGainMargin = -1

        CalculateBodePhaseGain()
        CalculateGainZeroPole()

        ' Removes the third tab page by index. It throws if the tab control holds fewer than three
        ' pages, and removing any earlier page first would shift which page this hits.
        tbcPID.TabPages.RemoveAt(2)
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' This is the only place formLoaded becomes True, so it stays False during construction.
    ''' </summary>
    Private Sub PIDForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        formLoaded = True
    End Sub
End Class

Partial Public Class EvsanorR1PIDUC
    Inherits System.Windows.Forms.UserControl

    Public WithEvents nudBank1ESL As System.Windows.Forms.NumericUpDown
    Public WithEvents nudBank1ESR As System.Windows.Forms.NumericUpDown
    Public WithEvents nudBank1Cap As System.Windows.Forms.NumericUpDown


    ' All bode plot data variables

    Dim formLoaded As Boolean = False


    ' Mosfet properties (down to IR)

    Dim bodePhase(270) As Single, bodeGain(270) As Single

    Dim mosfetCount As Integer = 7

    Dim powIRstages As New ArrayList
    ''' <summary>
    ''' An upper bound of 50 gives 51 preset slots, indexed 0 to 50, for each of the high-side and
    ''' low-side arrays.
    ''' </summary>
    Dim hsMosfet(50) As stMosfet
    Dim lsMosfet(50) As stMosfet

    'Tabs to hide
    Dim hideTabs As New List(Of TabPage)

    ' Output impedance data

    Dim ZoutPhase(270) As Single, ZoutGain(270) As Single, ZoutOL(270) As Single ' Phase and Gain Magnitude of the output impedance of the converter


    ''' <summary>
    ''' The loop number is stored before the MOSFET presets, the saved settings and the bode data
    ''' are loaded, so each of those steps can read it.
    ''' </summary>
    Public Sub New(loopNo As Integer)

        ' This GUI is called from the Frequency response GUI in order to tweak
        ' PID parameters after the poles and zeros are initially calculated.
        ' We need to pass the loop number to this form.

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        _loopNumber = loopNo

        ' Preset list for MOSFET devices.
        InitializeMosfet()

        ' Restore PID settings
        RestoreSettings()

        ' Calculate bode plot data from given poles and zeroes
        CalculateBodePhaseGain()

        ' Reset all three to -1 before the calculation runs. A value still at -1 when the checks
        ' below run shows a placeholder in its box instead of a number.
        bodeCrossoverFreq = -1
        bodePhaseMargin = -1
        bodeGainMargin = -1

        ' Calculate bode plot data from given poles and zeroes
        ' Calculate the bode plot data

        CalculateBodePhaseGain() ' Calculate bode plot magnitude and phase response based on poles and zeros
        CalculateGainZeroPole()
        ' Invalidate only queues a repaint. The plot is drawn on a later paint pass, not inside
        ' this constructor.
        picBodePlot.Invalidate()

        ' The exact comparison with -1 holds because the sentinel is assigned as a literal. A real
        ' result of exactly -1 would also show as a placeholder.
        If (bodeCrossoverFreq = -1) Then
            txtCrossOverFreq.Text = "---"
        Else
            ' The value is divided by 1000 and shown with one decimal place, for example 12345
            ' becomes "12.3". Math.Abs drops any sign.
            txtCrossOverFreq.Text = Microsoft.VisualBasic.Format(Math.Abs(bodeCrossoverFreq / 1000), "##0.0")
        End If

        ' Display the phase margin value calculated in the previous function
        If (bodePhaseMargin = -1) Then
            txtPhaseMargin.Text = "N/A"
        Else
            txtPhaseMargin.Text = Microsoft.VisualBasic.Format(Math.Abs(bodePhaseMargin), "##0.0")
        End If

        ' Display the gain margin value calculated in the previous function
        If (bodeGainMargin = -1) Then
            txtGainMargin.Text = "N/A"
        Else
            txtGainMargin.Text = Microsoft.VisualBasic.Format(Math.Abs(bodeGainMargin), "##0.0")
        End If


    End Sub

    ''' <summary>
    ''' Load fires only after the constructor has finished, so formLoaded stays False during all of
    ''' the setup in New.
    ''' </summary>
    Private Sub PIDForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        formLoaded = True
    End Sub


End Class

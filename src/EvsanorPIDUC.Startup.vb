Partial Public Class EvsanorPIDUC
    Inherits System.Windows.Forms.UserControl

    Public WithEvents nudBank1ESL As System.Windows.Forms.NumericUpDown
    Public WithEvents nudBank1ESR As System.Windows.Forms.NumericUpDown
    Public WithEvents nudBank1Cap As System.Windows.Forms.NumericUpDown

    ' ====================================================================================================
    ' THIS CLASS IS THE USER CONTROL VERSION
    ' THIS CLASS ASSUMES THAT THE LOOP NUMBER WAS SET VIA CLASS CONSTRUCTOR
    ' FOR OLD FORMS VERSION (STAND ALONE FORMS, I WOULD SET THIS VALUE VIA LOAD EVENT
    ' BUT FOR USER CONTROL, I CAN'T CONTROL THE ORDER OF EVENTS, I.E. LOAD, CONSTRUCTOR, ETC.
    ' ====================================================================================================

    ''' <summary>
    ''' _loopNumber is set before InitializeMosfet and RestoreSettings run, so anything they read of
    ''' it already holds loopNo.
    ''' </summary>
    Public Sub New(ByVal loopNo As Integer)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _loopNumber = loopNo
        ' ----------------------------------------
        '    INITIALIZE ALL CONTROLS VAR's HERE
        ' ----------------------------------------
        InitializeMosfet()
        ' Settings are restored before any calculation, so the first Bode pass already uses this
        ' loop's saved values.
        RestoreSettings()
        '----------------------------------------------------------------------------------------------
        'CALCULATE BODE PHASE AND GAIN PLOT, ONLY 2 DEVICES
        'TO GET THE BODE PLOT, CALCULATION FOR OPEN AND CLOSE LOOP REQUIRED
        'AND THEN GET THE GAIN MARGIN WHICH IS THE CLOSE LOOP - OPEN LOOP
        '----------------------------------------------------------------------------------------------
        CalculateBodePhaseGain()

        ' The -1 reset comes after the first CalculateBodePhaseGain, so only the values from the
        ' calculation below reach the display. The checks further down treat -1 as "nothing
        ' found".
        bodeCrossoverFreq = -1
        bodePhaseMargin = -1
        bodeGainMargin = -1

        ' CALCULATE
        CalculateBodePhaseGain()
        ' CALCULATE GAIN ZERO POLE
        CalculateGainZeroPole()
        ' REDRAW
        picBodePlot.Invalidate()


        '-------------------------------------------------------------------------
        'DISPLAY CROSSING FREQUENCY, ZERO PHASE MARGIN AND ZERO DB GAIN MARGIN
        '-------------------------------------------------------------------------
        If (bodeCrossoverFreq = -1) Then
            ' The crossover box shows "---" when no crossover was found, while the two margin
            ' boxes below show "N/A".
            txtCrossOverFreq.Text = "---"
        Else
            ' The value is divided by 1000 and its sign is dropped. For example, 25000 becomes 25
            ' and is shown as "25.0", with one decimal.
            txtCrossOverFreq.Text = Format(Math.Abs(bodeCrossoverFreq / 1000), "##0.0")
        End If

        If (bodePhaseMargin = -1) Then
            txtPhaseMargin.Text = "N/A"
        Else
            ' Math.Abs drops the sign here too, so a margin of -12.3 is shown as "12.3".
            txtPhaseMargin.Text = Format(Math.Abs(bodePhaseMargin), "##0.0")
        End If

        If (bodeGainMargin = -1) Then
            txtGainMargin.Text = "N/A"
        Else
            txtGainMargin.Text = Format(Math.Abs(bodeGainMargin), "##0.0")
        End If

    End Sub
    Dim formLoaded As Boolean = False
    ''' <summary>
    ''' Load fires only after the constructor has finished, so formLoaded is still False for all of
    ''' the work done in New.
    ''' </summary>
    Private Sub PIDForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        formLoaded = True
    End Sub

    ''' <summary>
    ''' A VB bound of 270 gives indices 0 to 270, which is 271 points. bodePhase and bodeGain must
    ''' keep the same size and stay index for index.
    ''' </summary>
    Dim bodePhase(270) As Single   'PHASE AND GAIN
    Dim bodeGain(270) As Single
    Dim mosfetCount As Integer = 7
    Dim powIRstages As ArrayList = New ArrayList

    ''' <summary>
    ''' A bound of 50 gives 51 slots for each MOSFET table.
    ''' </summary>
    Dim hsMosfet(50) As stMosfet
    Dim lsMosfet(50) As stMosfet
    Dim hideTabs As New List(Of TabPage)

    'Variable added for tab control output impedance tab, 05/17/2017
    'These variable needed for slope computation to determine ESR effect on phase margin for both 
    'gain and phase margin 
    Dim ZoutPhase(270) As Single   'PHASE AND GAIN
    ''' <summary>
    ''' These use the same 0 to 270 bound as the Bode arrays.
    ''' </summary>
    Dim ZoutGain(270) As Single
    Dim ZoutOL(270) As Single

End Class

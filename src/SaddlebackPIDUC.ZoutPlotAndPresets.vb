' Draws an output-impedance plot against frequency and moves PID and ATA preset values between the
' form, the device registers and the device's preset slots. The three Shared drawing routines use
' the same hard-coded margins (45 px left and right, 30 top, 40 bottom) and a three-decade
' frequency axis, so their curves line up with the grid. DrawZoutGridLines clears the surface and
' must run before the two curve routines, which draw on top without clearing.
' DrawZoutPhaseGainCurve plots ZoutGain in green on a 1 mΩ scale, and DrawZoutLCCurve plots ZoutOL
' in red on a 5 mΩ scale. The preset handlers index the slot by the track bar value minus one,
' inside the loop chosen by _loopNumber.
Imports System.Math
Imports System.Drawing.Drawing2D
Partial Public Class SaddlebackPIDUC
    Inherits System.Windows.Forms.UserControl

#Region "variables"

#End Region


    ''' <summary>
    ''' Clears the surface and draws the frame, a green closed-loop scale on the right, a red
    ''' open-loop scale on the left, log frequency gridlines from 1K to 1M, and dashed horizontal
    ''' lines for both scales; ZoutGain and ZoutOL are not read here, only the two maxima.
    ''' </summary>
    Friend Shared Sub DrawZoutGridLines(ByVal gZout As System.Drawing.Graphics, ByVal picZoutPlot As Control, ByVal ZoutGain() As Single, ByVal ZoutOL() As Single, ByVal ZoutMax As Single, ByVal ZoutOLMax As Single)

        Dim i As Integer, j As Integer
        ' These margins are repeated in both curve routines; change all three together or the
        ' curves drift off the grid.
        Dim marginLeft As Single = 45, marginRight As Single = 45, marginBottom As Single = 40, marginTop As Single = 30
        Dim plotHeight As Single, plotWidth As Single, decadeWidth As Single
        Dim hStep As Single
        Dim yStep As Single, xNext As Integer

        ' Custom dash patterns are dash and gap lengths in pen widths, so the 12/6 closed-loop
        ' lines read longer than the 6/3 open-loop ones.
        Dim PatternGrey() As Single = {12, 6}

        Dim PenOLBrakeRipple As New System.Drawing.Pen(System.Drawing.Color.Green, 1)
        PenOLBrakeRipple.DashStyle = System.Drawing.Drawing2D.DashStyle.Custom
        PenOLBrakeRipple.DashPattern = PatternGrey

        Dim Pattern() As Single = {6, 3}
        Dim PenOLStandy As New System.Drawing.Pen(System.Drawing.Color.Coral, 1)
        PenOLStandy.DashStyle = System.Drawing.Drawing2D.DashStyle.Custom
        PenOLStandy.DashPattern = Pattern


        Dim PenZoutUser As New System.Drawing.Pen(System.Drawing.Color.DarkGray, 1)

        Dim PenDarkGrey As New System.Drawing.Pen(System.Drawing.Color.Gray, 1)

        Dim PenBlack As New System.Drawing.Pen(System.Drawing.Color.Black, 1)

        Dim yN As Single
        Dim fontSmall As New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Regular)
        Dim fontMedium As New System.Drawing.Font("Arial", 10, System.Drawing.FontStyle.Regular)
        Dim fontAbsoluteSmall As New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Regular)
        Dim fontBold As New System.Drawing.Font("Arial", 10, System.Drawing.FontStyle.Bold)

        Dim xT As Single
        Dim stringFormat As New System.Drawing.StringFormat()
        stringFormat.Alignment = StringAlignment.Center
        stringFormat.LineAlignment = StringAlignment.Center

        gZout.Clear(System.Drawing.Color.White)

        gZout.DrawLine(PenBlack, marginLeft, marginTop, picZoutPlot.Width - marginRight, marginTop)
        gZout.DrawLine(PenBlack, marginLeft, picZoutPlot.Height - marginBottom, picZoutPlot.Width - marginRight, picZoutPlot.Height - marginBottom)
        gZout.DrawLine(PenBlack, marginLeft, picZoutPlot.Height - marginBottom, marginLeft, marginTop)
        gZout.DrawLine(PenBlack, picZoutPlot.Width - marginRight, marginTop, picZoutPlot.Width - marginRight, picZoutPlot.Height - marginBottom)

        plotHeight = picZoutPlot.Height - (marginBottom + marginTop)
        plotWidth = picZoutPlot.Width - (marginLeft + marginRight)

        Dim numberOfBraids As Integer

        ' One grid step per 1 mΩ, rounded up: ZoutMax = 0.0042 gives 5 steps and a top label of
        ' 0.005.
        numberOfBraids = Ceiling(ZoutMax / 0.001)

        ' closed loop impedence
        hStep = plotHeight / numberOfBraids
        ' Width of one frequency decade, also used to space the frequency labels.
        yStep = plotWidth / 3

        ' Position
        yN = picZoutPlot.Height - marginBottom - 2

        Dim numberOfOLBraids As Integer, x As Integer
        For i = 0 To numberOfBraids
            ' Labels go just right of the frame, shifted up 6 px to sit roughly centred on their
            ' gridline.
            gZout.DrawString(Format(i * 0.001, "0.000"), fontMedium, Brushes.Green, picZoutPlot.Width - marginRight + 3, yN - 6)
            yN -= hStep
        Next i

        gZout.DrawString("Green : Closed Loop (Ω)", fontBold, Brushes.Green, 350, 7)
        gZout.DrawString("Red : Open Loop (Ω)", fontBold, Brushes.Red, 90, 7)

        ' Rotate-then-translate with Append places the text origin beside the plot with its
        ' baseline vertical; ResetTransform afterwards is needed so every later coordinate is
        ' unrotated.
        gZout.RotateTransform(270)
        gZout.TranslateTransform(9, marginTop + CInt(plotHeight / 2), MatrixOrder.Append)
        gZout.DrawString("", fontBold, Brushes.Green, 0, 3, stringFormat)

        gZout.ResetTransform()

        gZout.RotateTransform(90)
        gZout.TranslateTransform(picZoutPlot.Width - 10, marginTop + CInt(plotHeight / 2), MatrixOrder.Append)
        gZout.DrawString("", fontBold, Brushes.Blue, 0, 3, stringFormat)
        gZout.ResetTransform()

        ' The open-loop scale steps in 5 mΩ: ZoutOLMax = 0.012 gives 12, then Ceiling(12 / 5) = 3
        ' steps labelled 0.000 to 0.015.
        numberOfOLBraids = Ceiling(ZoutOLMax / 0.001)

        numberOfOLBraids = Ceiling(numberOfOLBraids / 5)

        hStep = plotHeight / numberOfOLBraids

        ' Position
        yN = picZoutPlot.Height - marginBottom - 2
        For i = 0 To numberOfOLBraids
            gZout.DrawString(Format(i * 0.005, "0.000"), fontMedium, Brushes.Red, 5, yN - 6)
            yN -= hStep
        Next i

        ' Three equal decades span the plot width, matching the positions the curve routines
        ' compute.
        decadeWidth = plotWidth / 3

        ' Only the two inner decade boundaries are drawn, because the outer ones coincide with the
        ' frame.
        xNext = marginLeft + decadeWidth
        For i = 0 To 1
            'Grille verticale Begining of the decad
            gZout.DrawLine(PenDarkGrey, xNext, picZoutPlot.Height - marginBottom, xNext, marginTop)
            xNext += CInt(decadeWidth)
        Next i

        For i = 0 To 2
            x = marginLeft + CInt(decadeWidth * i)
            For j = 2 To 9
                ' Minor lines sit at log10(j) of a decade, e.g. with a 200 px decade j = 2 falls
                ' about 60 px past the decade start.
                xNext = x + CInt(Log10(j) * decadeWidth)
                gZout.DrawLine(PenZoutUser, xNext, picZoutPlot.Height - marginBottom, xNext, marginTop)
            Next j
        Next i

        xT = marginLeft - 6
        yN = picZoutPlot.Height - marginBottom + 5

        For i = 0 To 2
            ' 10 ^ i yields 1, 10 and 100, giving the labels 1K, 10K and 100K; each label is
            ' shifted 3 px less than a full decade.
            gZout.DrawString(CStr(10 ^ i) & "K", fontMedium, Brushes.Black, xT, yN)
            xT += yStep - 3
        Next i


        ' After the loop xT sits at the right edge, so the final label marks the end of the third
        ' decade.
        gZout.DrawString("1M", fontMedium, Brushes.Black, xT, yN)

        gZout.DrawString("Freq (Hz)", fontBold, Brushes.Black, marginLeft + CInt(plotWidth / 2) - 20, yN + 10)

        Dim pt1 As New Point(CInt(marginLeft + 3), CInt(picZoutPlot.Height - marginBottom))
        Dim pt2 As New Point(CInt(picZoutPlot.Width - marginRight - 3), CInt(picZoutPlot.Height - marginBottom))

        hStep = plotHeight / numberOfBraids
        ' Starting one step above the baseline and stopping at numberOfBraids - 1 leaves out the
        ' bottom axis and top frame, which are already drawn.
        Dim ptLineL As New Point(pt1.X, CInt(pt1.Y - hStep))
        Dim ptLineR As New Point(pt2.X, CInt(pt1.Y - hStep))


        For i = 1 To numberOfBraids - 1
            gZout.DrawLine(PenOLBrakeRipple, ptLineL, ptLineR)
            ' Point coordinates are Integer, so each Single step is converted when subtracted and
            ' small rounding can build up over many steps.
            ptLineL.Y -= hStep
            ptLineR.Y -= hStep
        Next i

        pt1.X = marginLeft + 3
        pt1.Y = picZoutPlot.Height - marginBottom

        pt2.X = picZoutPlot.Width - marginRight - 3
        pt2.Y = picZoutPlot.Height - marginBottom

        ' The open-loop dashed lines use their own step count, so the two sets of gridlines
        ' usually do not coincide.
        hStep = plotHeight / numberOfOLBraids
        ptLineL.X = pt1.X
        ptLineL.Y = pt1.Y - hStep
        ptLineR.X = pt2.X
        ptLineR.Y = pt1.Y - hStep

        For i = 1 To numberOfOLBraids - 1
            gZout.DrawLine(PenOLStandy, ptLineL, ptLineR)
            ptLineL.Y -= hStep
            ptLineR.Y -= hStep
        Next i

        ' Every pen, font and format was created here, so all are disposed before returning to
        ' release their GDI handles.
        PenOLBrakeRipple.Dispose()
        PenOLStandy.Dispose()
        PenZoutUser.Dispose()
        PenDarkGrey.Dispose()
        PenBlack.Dispose()
        fontSmall.Dispose()
        fontMedium.Dispose()
        fontAbsoluteSmall.Dispose()
        fontBold.Dispose()
        stringFormat.Dispose()

    End Sub

    ''' <summary>
    ''' Plots ZoutGain as the green closed-loop curve; it expects at least 270 samples, spread 90
    ''' per decade, because indices 0 through 269 are read.
    ''' </summary>
    Friend Shared Sub DrawZoutPhaseGainCurve(ByVal gZout As System.Drawing.Graphics, ByVal picZoutPlot As Control, ByVal ZoutGain() As Single, ByVal ZoutOL() As Single, ByVal ZoutMax As Single, ByVal ZoutOLMax As Single)

        Dim marginLeft As Single = 45, marginRight As Single = 45, marginBottom As Single = 40, marginTop As Single = 30
        Dim plotHeight As Single, plotWidth As Single
        Dim unitX As Single

        Dim I As Integer, J As Integer
        ' Zoom
        Dim logFreqPosition(270) As Integer
        Dim yStep As Single

        ' Grid Phase

        Dim x1st As Single, x2nd As Single, y1st As Single, y2nd As Single

        Dim nextFreq As Integer

        Dim zoomToPlot As Boolean

        ' simple closed loop phase gain.

        plotHeight = picZoutPlot.Height - (marginTop + marginBottom)
        plotWidth = picZoutPlot.Width - (marginLeft + marginRight)

        unitX = plotWidth / 270

        yStep = plotWidth / 3
        I = 0
        For J = 0 To 2
            Dim xBase As Integer = CInt(marginLeft + Math.Round(yStep * J))

            logFreqPosition(I) = xBase

            I += 1

            ' Points sit at log10(1 + n/10) of a decade, i.e. at 1.1 to 9.9 times the decade
            ' start; with a 200 px decade n = 10 (2x) lands about 60 px in.
            For nextFreq = 1 To 89

                Dim xNext As Integer = CInt(xBase + Math.Round(Math.Log10(1 + (nextFreq / 10)) * yStep))
                logFreqPosition(I) = xNext
                I += 1
            Next nextFreq
        Next J

        Dim numberOfBraids As Integer

        ' Uses the same 1 mΩ rounding as the grid so the curve's full scale matches the right-hand
        ' labels.
        numberOfBraids = Ceiling(ZoutMax / 0.001)

        ' Pixels per ohm: with plotHeight 300 and 5 steps the scale is 60000, so Z = 0.002 maps to
        ' (0.005 - 0.002) * 60000 + 30 = 210 px.
        Dim scale As Single = CSng(plotHeight / (numberOfBraids * 0.001))
        x1st = logFreqPosition(0)
        x2nd = logFreqPosition(1)
        y1st = CSng(((numberOfBraids * 0.001) - ZoutGain(0)) * scale + marginTop)
        y2nd = CSng(((numberOfBraids * 0.001) - ZoutGain(1)) * scale + marginTop)

        Dim myBraidPath As New GraphicsPath

        ' Tests are strict, so a segment with an end exactly on the top or bottom frame is also
        ' left out, as are values above full scale or below zero.
        zoomToPlot = y1st > marginTop And y2nd > marginTop And y1st < (picZoutPlot.Height - marginBottom) And y2nd < (picZoutPlot.Height - marginBottom)

        If zoomToPlot Then
            ' GraphicsPath joins each added line to the end of the previous one. When segments are
            ' skipped, the loop below starts a new figure, so the gap stays open.
            myBraidPath.AddLine(x1st, y1st, x2nd, y2nd)
        End If

        ' Together with the first segment, the loop covers segments 0-1 through 268-269.
        For J = 1 To 268
            x1st = logFreqPosition(J)
            x2nd = logFreqPosition(J + 1)
            ' Reuses the previous end point so each sample is converted to a y position only once.
            y1st = y2nd
            y2nd = CSng(((numberOfBraids * 0.001) - ZoutGain(J + 1)) * scale + marginTop)
            zoomToPlot = y1st > marginTop And y2nd > marginTop And y1st < (picZoutPlot.Height - marginBottom) And y2nd < (picZoutPlot.Height - marginBottom)
            If zoomToPlot Then
                myBraidPath.AddLine(x1st, y1st, x2nd, y2nd)
            Else
                myBraidPath.StartFigure()
            End If
        Next J

        Dim penClosedLoop As New System.Drawing.Pen(System.Drawing.Color.Green, 2)

        ' One DrawPath call draws all the figures; the pen width of 2 sets the curve apart from
        ' the 1 px grid.
        gZout.DrawPath(penClosedLoop, myBraidPath)
        penClosedLoop.Dispose()
        myBraidPath.Dispose()

    End Sub

    ''' <summary>
    ''' Plots ZoutOL as the red open-loop curve with the same x table and clipping as the
    ''' closed-loop routine, but against the 5 mΩ open-loop scale.
    ''' </summary>
    Friend Shared Sub DrawZoutLCCurve(ByVal gZout As System.Drawing.Graphics, ByVal picZoutPlot As Control, ByVal ZoutGain() As Single, ByVal ZoutOL() As Single, ByVal ZoutMax As Single, ByVal ZoutOLMax As Single)

        Dim marginLeft As Single = 45, marginRight As Single = 45, marginBottom As Single = 40, marginTop As Single = 30
        Dim plotHeight As Single, plotWidth As Single
        Dim unitX As Single

        Dim I As Integer, J As Integer
        ' Zoom

        Dim logFreqPosition(270) As Integer
        Dim yStep As Single

        ' Grid Phase

        Dim x1st As Single, x2nd As Single, y1st As Single, y2nd As Single

        Dim nextFreq As Integer

        Dim zoomToPlot As Boolean

        Dim drawing As Boolean = False

        plotHeight = picZoutPlot.Height - (marginTop + marginBottom)
        plotWidth = picZoutPlot.Width - (marginLeft + marginRight)

        unitX = plotWidth / 270

        yStep = plotWidth / 3
        I = 0
        For J = 0 To 2
            Dim xBase As Integer = CInt(marginLeft + Math.Round(yStep * J))

            logFreqPosition(I) = xBase

            I += 1

            For nextFreq = 1 To 89

                Dim xNext As Integer = CInt(xBase + Math.Round(Math.Log10(1 + (nextFreq / 10)) * yStep))
                logFreqPosition(I) = xNext
                I += 1
            Next nextFreq
        Next J

        Dim numberOfBraids As Integer

        ' Rounds up to whole 5 mΩ steps to match the left-hand labels: ZoutOLMax = 0.012 gives 12,
        ' then Ceiling(2.4) * 5 = 15, so full scale is 0.015.
        numberOfBraids = Ceiling(ZoutOLMax / 0.001)

        numberOfBraids = CInt(Ceiling(numberOfBraids / 5) * 5)

        ' Full scale is numberOfBraids * 0.001 ohms, so a sample equal to it maps to marginTop and
        ' zero maps to the bottom frame.
        Dim scale As Single = CSng(plotHeight / (numberOfBraids * 0.001))
        x1st = logFreqPosition(0)
        x2nd = logFreqPosition(1)
        y1st = CSng(((numberOfBraids * 0.001) - ZoutOL(0)) * scale + marginTop)
        y2nd = CSng(((numberOfBraids * 0.001) - ZoutOL(1)) * scale + marginTop)

        Dim myBraidPath As New GraphicsPath

        zoomToPlot = y1st > marginTop And y2nd > marginTop And y1st < (picZoutPlot.Height - marginBottom) And y2nd < (picZoutPlot.Height - marginBottom)

        If zoomToPlot Then
            myBraidPath.AddLine(x1st, y1st, x2nd, y2nd)
        End If

        For J = 1 To 268
            x1st = logFreqPosition(J)
            x2nd = logFreqPosition(J + 1)
            y1st = y2nd
            ' Each segment needs both ends strictly inside the frame; otherwise StartFigure keeps
            ' the next drawn segment from joining the last one.
            y2nd = CSng(((numberOfBraids * 0.001) - ZoutOL(J + 1)) * scale + marginTop)
            zoomToPlot = y1st > marginTop And y2nd > marginTop And y1st < (picZoutPlot.Height - marginBottom) And y2nd < (picZoutPlot.Height - marginBottom)
            If zoomToPlot Then
                myBraidPath.AddLine(x1st, y1st, x2nd, y2nd)
            Else
                myBraidPath.StartFigure()
            End If
        Next J

        Dim penOL As New System.Drawing.Pen(System.Drawing.Color.Red, 2)

        gZout.DrawPath(penOL, myBraidPath)
        penOL.Dispose()
        myBraidPath.Dispose()

    End Sub

    ''' <summary>
    ''' Pairs a phase with a gain value for one point.
    ''' </summary>
    Public Structure stBode
        Public Phase As Single
        Public Gain As Single
    End Structure

    ''' <summary>
    ''' Groups per-part transistor figures as plain Single fields; no units are enforced by the
    ''' shown code.
    ''' </summary>
    Public Structure stMosfet
        Public PartNo As String
        Public Rds As Single 'Max value @25°c
        Public Rds10v As Single
        Public Rg As Single
        Public Vsp As Single
        Public Vth As Single
        Public Ciss As Single
        Public Coss As Single
        Public Qg As Single
        Public Qgs As Single 'total
        Public Qrr As Single
    End Structure


    ''' <summary>
    ''' Selects which loop's presets and which L0_ or L1_ register set the preset and tuning
    ''' handlers use.
    ''' </summary>
    Public Property LoopNumber() As Integer
        Get
            Return _loopNumber
        End Get
        Set(ByVal value As Integer)
            _loopNumber = value
        End Set
    End Property

    Private Sub trkPreset_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trkPreset.Scroll
        ' Shows the raw track value; the handlers use Value - 1 as the array index, so a track
        ' value of 1 selects slot 0.
        lblPreset.Text = trkPreset.Value.ToString
    End Sub

    ''' <summary>
    ''' Stores the five PID values shown in the controls, plus the loop's current boost, threshold,
    ''' shape and diode-brake registers, into the preset slot chosen by the track bar.
    ''' </summary>
    Private Sub btnSavePID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSavePID.Click
        ' CInt rounds the Decimal control value to the nearest integer, with ties going to the
        ' even number.
        Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetPIDs(trkPreset.Value - 1).Kp = CInt(nudKp.Value)
        Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetPIDs(trkPreset.Value - 1).Ki = CInt(nudKi.Value)
        Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetPIDs(trkPreset.Value - 1).Kd = CInt(nudKd.Value)
        Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetPIDs(trkPreset.Value - 1).Kpole1 = CInt(nudKpole1.Value)
        Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetPIDs(trkPreset.Value - 1).Kpole2 = CInt(nudKpole2.Value)
        ' Only loops 0 and 1 have an ATA register set; any other loop number saves the PID values
        ' alone.
        Select Case _loopNumber
            Case 0
                Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).P = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_P_BOOST)
                Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).D = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_D_BOOST)
                Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).Hth = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_FC_HTH)
                Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).Lth = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_ERR_LTH)
                Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).Shape = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_FC_SHAPE)
                ' CBool makes any nonzero register value True.
                Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).DiodeBrake = CBool(GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_DIODE_BRAKE))

            Case 1
                Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).P = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_P_BOOST)
                Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).D = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_D_BOOST)
                Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).Hth = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_FC_HTH)
                Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).Lth = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_ERR_LTH)
                Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).Shape = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_FC_SHAPE)
                Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).DiodeBrake = CBool(GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_DIODE_BRAKE))

        End Select
    End Sub

    ''' <summary>
    ''' Reverses the save: the stored PID values go back into the controls through SetValue, and the
    ''' stored ATA values are written to the loop's registers.
    ''' </summary>
    Private Sub btnLoadPID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadPID.Click
        SetValue(nudKp, CSng(Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetPIDs(trkPreset.Value - 1).Kp))
        SetValue(nudKi, CSng(Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetPIDs(trkPreset.Value - 1).Ki))
        SetValue(nudKd, CSng(Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetPIDs(trkPreset.Value - 1).Kd))
        SetValue(nudKpole1, CSng(Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetPIDs(trkPreset.Value - 1).Kpole1))
        SetValue(nudKpole2, CSng(Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetPIDs(trkPreset.Value - 1).Kpole2))
        ' Uses the same loop-to-register mapping as the save handler, so a slot saved on one loop
        ' loads into the same loop's registers.
        Select Case _loopNumber
            Case 0
                UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_P_BOOST, Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).P)
                UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_D_BOOST, Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).D)
                UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_FC_HTH, Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).Hth)
                UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_ERR_LTH, Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).Lth)
                UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_FC_SHAPE, Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).Shape)
                ' In Visual Basic CInt(True) is -1 and CInt(False) is 0, so these are the values
                ' passed for the diode-brake register.
                UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_DIODE_BRAKE, CInt(Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).DiodeBrake))

            Case 1
                UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_P_BOOST, Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).P)
                UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_D_BOOST, Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).D)
                UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_FC_HTH, Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).Hth)
                UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_ERR_LTH, Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).Lth)
                UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_FC_SHAPE, Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).Shape)
                UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_DIODE_BRAKE, CInt(Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).DiodeBrake))
        End Select

    End Sub

    Private Sub chkTuningOn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTuningOn.CheckedChanged
        ' Records the tuning state per device and per loop, so switching loops keeps each loop's
        ' own setting.
        Device(SelectedDeviceIndex).LoopNumber(_loopNumber).chkPIDTuningOn = Me.chkTuningOn.Checked
    End Sub

End Class

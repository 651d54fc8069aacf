' Draws an output impedance plot on picZoutPlot and moves PID presets between the numeric inputs
' and the shared device data. The plot is a log-frequency grid over three decades labelled 1K to
' 1M, with two separate vertical scales: a green closed-loop curve (ZoutGain) read against the
' right-hand labels and a red open-loop curve (ZoutOL) read against the left-hand labels.
' DrawZoutGridLines clears the surface, so it has to run before the two curve methods, which draw
' over it without clearing. All three methods use the same 45/45/40/30 pixel margins and round
' ZoutMax and ZoutOLMax to full-scale values in the same way, so the curves match the labels only
' while those values stay the same between the calls. The preset handlers read and write the slot
' chosen by the trackbar, in loop _loopNumber of the device at
' GlobalVariables.SelectedDeviceIndex.
Imports System.Drawing.Drawing2D

Partial Public Class SugarloafR1PIDUC
    Inherits System.Windows.Forms.UserControl

#Region "Graphing Functions"
    ''' <summary>
    ''' Builds the empty plot: frame, both value scales, legends, decade and minor frequency lines,
    ''' and dashed horizontal grid lines. Pens, fonts and the string format are created on each call
    ''' and disposed at the end.
    ''' </summary>
    Private Sub DrawZoutGridLines(ByVal gZout As Graphics)
        Dim iCtr, iInc, B As Integer
        Dim iOLInc, iLineStart As Integer
        Dim iLeftOff As Single = CSng(45)
        Dim iRightOff As Single = CSng(45)
        Dim iBottomOff As Single = CSng(40)
        Dim iTopOff As Single = CSng(30)
        Dim fYRatio, fXRatio, fLineSpacing As Single
        ' The dash pattern gives dash and gap lengths in pen widths: 12 on and 6 off here, and 6
        ' on and 3 off for the coral pen.
        Dim iDash() As Single = {12, 6}
        Dim OpenLoopPen As New Pen(Color.Green, 1)

        OpenLoopPen.DashStyle = Drawing2D.DashStyle.Custom
        OpenLoopPen.DashPattern = iDash

        Dim ClosedLoopPen As New Pen(Color.Coral, 1)
        Dim iDash2() As Single = {6, 3}
        ClosedLoopPen.DashStyle = Drawing2D.DashStyle.Custom
        ClosedLoopPen.DashPattern = iDash2

        Dim OpenPen2 As New Pen(Color.DarkGray, 1)
        Dim ClosedPen2 As New Pen(Color.Gray, 1)
        Dim BoldBlack As New Pen(Color.Black, 1)
        Dim LineX As Single
        Dim fXSpacing, fYSpacing As Single
        Dim fYPt As Single
        Dim FreqLabel As New Font("Arial", 8, FontStyle.Regular)
        Dim GainLabel As New Font("Arial", 10, FontStyle.Regular)
        Dim AxisLabel As New Font("Arial", 8, FontStyle.Regular)
        Dim PlotTitle As New Font("Arial", 10, FontStyle.Bold)
        Dim X As Integer
        Dim FreqLabelDrawingFormat As New StringFormat

        FreqLabelDrawingFormat.Alignment = StringAlignment.Center
        FreqLabelDrawingFormat.LineAlignment = StringAlignment.Center

        gZout.Clear(Color.White)

        'BORDERS
        gZout.DrawLine(BoldBlack, iLeftOff, iTopOff, picZoutPlot.Width - iRightOff, iTopOff)
        gZout.DrawLine(BoldBlack, iLeftOff, picZoutPlot.Height - iBottomOff, picZoutPlot.Width - iRightOff, picZoutPlot.Height - iBottomOff)
        gZout.DrawLine(BoldBlack, iLeftOff, picZoutPlot.Height - iBottomOff, iLeftOff, iTopOff)
        gZout.DrawLine(BoldBlack, picZoutPlot.Width - iRightOff, iTopOff, picZoutPlot.Width - iRightOff, picZoutPlot.Height - iBottomOff)

        ' PIXELS PER UNIT
        fYRatio = picZoutPlot.Height - (iBottomOff + iTopOff)
        ' Despite the Ratio names, these hold the plot area's height and width in pixels inside
        ' the margins. For example, a 600 by 400 box gives 510 by 330.
        fXRatio = picZoutPlot.Width - (iLeftOff + iRightOff)

        ' DRAWING HORIZONTAL LINES - CLOSED LOOP
        iInc = Math.Ceiling(Me.ZoutMax / 0.001)
        ' iInc counts the 1 mΩ steps needed to reach ZoutMax, rounded up. A ZoutMax of 0.0042
        ' gives 5, so the right-hand scale shows six labels from 0.000 to 0.005, each a fifth of
        ' the height apart.
        fYSpacing = fYRatio / iInc
        fXSpacing = fXRatio / 3
        ' Labels start 2 px above the bottom border, and each one is drawn 6 px higher so its text
        ' sits centred on its tick.
        fYPt = picZoutPlot.Height - iBottomOff - 2
        For iCtr = 0 To iInc
            gZout.DrawString(Format(iCtr * 0.001, "0.000"), GainLabel, Brushes.Green, picZoutPlot.Width - iRightOff + 3, fYPt - 6)
            fYPt -= fYSpacing
        Next
        gZout.DrawString("Green : Closed Loop (Ω)", PlotTitle, Brushes.Green, 350, 7)
        gZout.DrawString("Red : Open Loop (Ω)", PlotTitle, Brushes.Red, 90, 7)

        ' Rotates text 270 degrees and moves the origin to the vertical middle of the left edge
        ' for a sideways caption. ResetTransform must follow, because all later drawing uses
        ' untransformed coordinates.
        gZout.RotateTransform(270)
        gZout.TranslateTransform(9, iTopOff + CInt(fYRatio / CSng(2)), Drawing2D.MatrixOrder.Append)

        gZout.DrawString("", PlotTitle, Brushes.Green, 0, 3, FreqLabelDrawingFormat)
        gZout.ResetTransform()

        gZout.RotateTransform(90)
        ' Same as above for the right edge, rotated 90 degrees so the text reads top to bottom.
        gZout.TranslateTransform(picZoutPlot.Width - 10, iTopOff + CInt(fYRatio / CSng(2)), Drawing2D.MatrixOrder.Append)

        gZout.DrawString("", PlotTitle, Brushes.Blue, 0, 3, FreqLabelDrawingFormat)
        gZout.ResetTransform()

        ' DRAWING VERTICAL LINES - OPEN LOOP
        iOLInc = Math.Ceiling(Me.ZoutOLMax / 0.001)
        ' Open-loop labels step by 5 mΩ. The 1 mΩ count is rounded up to whole fives, so a
        ' ZoutOLMax of 0.0123 gives 13 and then 3 steps, labelled 0.000 to 0.015. DrawZoutLCCurve
        ' repeats this rounding.
        iOLInc = Math.Ceiling(iOLInc / 5)
        fYSpacing = fYRatio / iOLInc

        fYPt = picZoutPlot.Height - iBottomOff - 2
        For iCtr = 0 To iOLInc
            gZout.DrawString(Format(iCtr * 0.005, "0.000"), GainLabel, Brushes.Red, 5, fYPt - 6)
            fYPt -= fYSpacing
        Next

        ' Each decade gets a third of the width. Only the two inner decade lines are drawn here,
        ' because the frame already marks the outer two.
        fLineSpacing = fXRatio / 3
        X = iLeftOff + fLineSpacing
        For iCtr = 0 To 1
            gZout.DrawLine(ClosedPen2, X, picZoutPlot.Height - iBottomOff, X, iTopOff) 'draw line
            X = X + CInt(fLineSpacing)
        Next

        For iCtr = 0 To 3 - 1
            iLineStart = iLeftOff + CInt(fLineSpacing * iCtr)
            For B = 2 To 9
                ' Minor lines for 2x to 9x sit at log10(B) of the decade width. With a 170 px
                ' decade, B = 2 lands about 51 px in.
                X = iLineStart + CInt(Math.Log10(B) * fLineSpacing) 'draw line
                gZout.DrawLine(OpenPen2, X, picZoutPlot.Height - iBottomOff, X, iTopOff)
            Next
        Next
        ' Each decade label starts 6 px left of its line and moves right by the decade width less
        ' 3 px. The 1M label goes after the loop, at the right edge.
        LineX = iLeftOff - 6
        fYPt = picZoutPlot.Height - iBottomOff + 5
        For iCtr = 0 To 2
            gZout.DrawString(Math.Pow(10, iCtr) & "K", GainLabel, Brushes.Black, LineX, fYPt)
            LineX += (fXSpacing - 3)
        Next
        gZout.DrawString("1M", GainLabel, Brushes.Black, LineX, fYPt)
        gZout.DrawString("Freq (Hz)", PlotTitle, Brushes.Black, iLeftOff + CInt(fXRatio / CSng(2)) - 20, fYPt + 10)

        Dim iOLStart As New Point(iLeftOff + 3, picZoutPlot.Height - iBottomOff)
        Dim iOLEnd As New Point(picZoutPlot.Width - iRightOff - 3, picZoutPlot.Height - iBottomOff)
        ' fYSpacing is set back to the closed-loop step after being reused for the left-hand
        ' labels. The green dashed lines therefore match the right-hand ticks, and they skip the
        ' bottom and top, which the frame already draws.
        fYSpacing = fYRatio / iInc  ' -- 1k

        Dim iOLStart2 As New Point(iOLStart.X, iOLStart.Y - fYSpacing)
        Dim iOLEnd2 As New Point(iOLEnd.X, iOLStart.Y - fYSpacing)

        For iCtr = 1 To iInc - 1
            gZout.DrawLine(OpenLoopPen, iOLStart2, iOLEnd2)
            ' Each position is recomputed from the bottom rather than stepped, so whole-pixel
            ' rounding does not build up from line to line.
            iOLStart2.Y = CInt(iOLStart.Y - fYSpacing * (iCtr + 1))
            iOLEnd2.Y = iOLStart2.Y
        Next

        iOLStart = New Point(iLeftOff + 3, picZoutPlot.Height - iBottomOff)
        iOLEnd = New Point(picZoutPlot.Width - iRightOff - 3, picZoutPlot.Height - iBottomOff)
        ' The coral dashed lines use the open-loop step, so they line up with the red left-hand
        ' labels.
        fYSpacing = fYRatio / iOLInc

        iOLStart2 = New Point(iOLStart.X, iOLStart.Y - fYSpacing)
        iOLEnd2 = New Point(iOLEnd.X, iOLStart.Y - fYSpacing)

        For iCtr = 1 To iOLInc - 1
            gZout.DrawLine(ClosedLoopPen, iOLStart2, iOLEnd2)
            iOLStart2.Y = CInt(iOLStart.Y - fYSpacing * (iCtr + 1))
            iOLEnd2.Y = iOLStart2.Y
        Next

        ' Only the objects created in this method are released; gZout came from the caller and is
        ' left open.
        OpenLoopPen.Dispose()
        ClosedLoopPen.Dispose()
        OpenPen2.Dispose()
        ClosedPen2.Dispose()
        BoldBlack.Dispose()
        FreqLabel.Dispose()
        GainLabel.Dispose()
        AxisLabel.Dispose()
        PlotTitle.Dispose()
        FreqLabelDrawingFormat.Dispose()

    End Sub

    '-----------------------------------------------
    ' Description:  Sub to draw the ZoutPhaseGain Curve
    '-----------------------------------------------
    Public Sub DrawZoutPhaseGainCurve(ByVal gZout As Graphics)
        ' Draws ZoutGain as a green line using the same margins and closed-loop full scale as the
        ' grid. ZoutGain must hold at least 270 values, indexed 0 to 269.
        Dim iCtr, B As Integer
        Dim bDrawPt As Boolean
        Dim iLeft As Single = CSng(45)
        Dim iRight As Single = CSng(45)
        Dim iBott As Single = CSng(40)
        Dim iTop As Single = CSng(30)
        Dim fYRange As Single = CSng(picZoutPlot.Height - (iTop + iBott))
        Dim fXRange As Single = CSng(picZoutPlot.Width - (iLeft + iRight))
        Dim fXInc As New Single
        Dim fSpacing As Single
        Dim iStartPt As Integer
        Dim iInc, LastInc As Integer ' Incremental counter
        Dim aryXPt(270) As Integer
        Dim X, Y, lastX, lastY As Single
        Dim YScale As Single

        fSpacing = fXRange / 3
        fXInc = fXRange / 270   'increment per index

        '---- write x values as constants to  aryXPt
        iInc = 0
        ' Maps sample index to pixel across three decades of 90 points each, at 1.0, 1.1 … 9.9
        ' times the decade start, each placed at log10 of that factor. With a 170 px decade, index
        ' 1 (1.1) sits 7 px into the decade.
        For iCtr = 0 To 3 - 1
            iStartPt = iLeft + Math.Round(fSpacing * iCtr)
            aryXPt(iInc) = iStartPt
            iInc += 1
            For B = 1 To 89
                aryXPt(iInc) = CInt(iStartPt + Math.Round(Math.Log10(1.0 + B / 10) * fSpacing))
                iInc += 1
            Next
        Next

        '-- PLOT GAIN

        LastInc = Math.Ceiling(Me.ZoutMax / 0.001)
        ' Full scale is ZoutMax rounded up to whole mΩ, as in the grid, so full scale maps to the
        ' top border and zero to the bottom. With full scale 0.005 over 330 px, a value of 0.002
        ' lands at 30 + 0.003 × 66000 = 228.
        YScale = CSng(fYRange / (LastInc * 0.001))
        lastX = aryXPt(0)
        X = aryXPt(1)
        lastY = CSng((LastInc * 0.001 - Me.ZoutGain(0)) * YScale + iTop)
        Y = CSng((LastInc * 0.001 - Me.ZoutGain(1)) * YScale + iTop)

        Dim GainPath As New GraphicsPath()

        ' A segment is added only when both of its ends lie strictly inside the frame. Otherwise
        ' StartFigure breaks the path, so points are not joined across the clipped stretch.
        bDrawPt = (lastY > iTop) And (Y > iTop) And (lastY < picZoutPlot.Height - iBott) And (Y < picZoutPlot.Height - iBott)
        If bDrawPt = True Then
            GainPath.AddLine(lastX, lastY, X, Y)
        End If

        ' Adds segments 1–2 through 268–269. The previous Y is carried forward, so each value is
        ' converted only once.
        For iCtr = 1 To 268
            lastX = aryXPt(iCtr)
            X = aryXPt(iCtr + 1)
            lastY = Y
            Y = CSng((LastInc * 0.001 - Me.ZoutGain(iCtr + 1)) * YScale + iTop)

            bDrawPt = (lastY > iTop) And (Y > iTop) And (lastY < picZoutPlot.Height - iBott) And (Y < picZoutPlot.Height - iBott)
            If bDrawPt = True Then
                GainPath.AddLine(lastX, lastY, X, Y)
            Else
                GainPath.StartFigure()
            End If
        Next

        Dim GainPen As New Pen(Color.Green, 2)
        gZout.DrawPath(GainPen, GainPath)
        GainPen.Dispose()
        GainPath.Dispose()

    End Sub


    '-----------------------------------------------
    ' Description:  Sub to the open loop zout curve
    '-----------------------------------------------
    Public Sub DrawZoutLCCurve(ByVal gZout As Graphics)
        ' Works like DrawZoutPhaseGainCurve, but plots ZoutOL in red against the open-loop scale.
        Dim iCtr, B As Integer
        Dim bDrawPt As Boolean
        Dim iLeft As Single = CSng(45)
        Dim iRight As Single = CSng(45)
        Dim iBott As Single = CSng(40)
        Dim iTop As Single = CSng(30)
        Dim fYRange As Single = CSng(picZoutPlot.Height - (iTop + iBott))
        Dim fXRange As Single = CSng(picZoutPlot.Width - (iLeft + iRight))
        Dim fXInc As New Single

        Dim fSpacing As Single
        Dim iStartPt As Integer
        Dim iInc, LastInc As Integer ' Incremental counter
        Dim aryXPt(270) As Integer
        Dim X, Y, lastX, lastY As Single
        Dim YScale As Single

        Dim bClip As Boolean = False
        '---- write x values as constants to  aryXPt
        fSpacing = fXRange / 3
        fXInc = fXRange / 270

        iInc = 0
        For iCtr = 0 To 3 - 1
            iStartPt = iLeft + Math.Round(fSpacing * iCtr)
            aryXPt(iInc) = iStartPt
            iInc += 1
            For B = 1 To 89
                aryXPt(iInc) = CInt(iStartPt + Math.Round(Math.Log10(1.0 + B / 10) * fSpacing))
                iInc += 1
            Next
        Next

        '-- PLOT GAIN --
        LastInc = Math.Ceiling(ZoutOLMax / 0.001)
        ' Rounds the mΩ count up to a multiple of five to match the grid's 5 mΩ label steps. For
        ' example, 13 becomes 15, giving a full scale of 0.015.
        LastInc = Math.Round(Math.Ceiling(LastInc / 5) * 5)
        YScale = CSng(fYRange / (LastInc * 0.001))
        lastX = aryXPt(0)
        X = aryXPt(1)

        lastY = CSng((LastInc * 0.001 - Me.ZoutOL(0)) * YScale + iTop)
        Y = CSng((LastInc * 0.001 - Me.ZoutOL(1)) * YScale + iTop)

        Dim GainPath As New GraphicsPath()

        ' Uses the same inside-the-frame test as the closed-loop curve; a failing segment starts a
        ' new figure.
        bDrawPt = (lastY > iTop) And (Y > iTop) And (lastY < picZoutPlot.Height - iBott) And (Y < picZoutPlot.Height - iBott)
        If bDrawPt = True Then
            GainPath.AddLine(lastX, lastY, X, Y)
        End If

        For iCtr = 1 To 268
            lastX = aryXPt(iCtr)
            X = aryXPt(iCtr + 1)
            lastY = Y
            Y = CSng((LastInc * 0.001 - Me.ZoutOL(iCtr + 1)) * YScale + iTop)

            bDrawPt = (lastY > iTop) And (Y > iTop) And (lastY < picZoutPlot.Height - iBott) And (Y < picZoutPlot.Height - iBott)
            If bDrawPt = True Then
                GainPath.AddLine(lastX, lastY, X, Y)
            Else
                GainPath.StartFigure()
            End If
        Next

        Dim GainPen As New Pen(Color.Red, 2)
        gZout.DrawPath(GainPen, GainPath)
        GainPen.Dispose()
        GainPath.Dispose()

    End Sub

    Structure stBode
        Dim Phase As Single
        Dim Gain As Single
    End Structure

#End Region

    Structure stMosfet
        Dim PartNo As String
        Dim Rds As Single
        Dim Rds10v As Single
        Dim Rg As Single
        Dim Vsp As Single
        Dim Vth As Single
        Dim Ciss As Single
        Dim Coss As Single
        Dim Qg As Single
        Dim Qgs As Single
        Dim Qrr As Single
    End Structure

    ''' <summary>
    ''' Chooses which loop record of the selected device the preset buttons and the tuning checkbox
    ''' use. The handlers read _loopNumber when each event fires, so changing it redirects later
    ''' clicks.
    ''' </summary>
    Public Property LoopNumber() As Integer
        Get
            LoopNumber = _loopNumber
        End Get
        Set(Value As Integer)
            _loopNumber = Value
        End Set
    End Property

    Private Sub trkPreset_Scroll(sender As Object, e As EventArgs) Handles trkPreset.Scroll
        ' The trackbar value is shown as the preset number. The save and load handlers use that
        ' value minus one as the slot index, so value 1 means slot 0.
        lblPreset.Text = trkPreset.Value.ToString
    End Sub

    Private Sub btnSavePID_Click(sender As Object, e As EventArgs) Handles btnSavePID.Click
        ' The slot is taken from trkPreset.Value at click time, and all five coefficients are
        ' written into the shared device data.
        With GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(_loopNumber).PresetPIDs(trkPreset.Value - 1)
            .Kp = nudKp.Value
            .Ki = nudKi.Value
            .Kd = nudKd.Value
            .Kpole1 = nudKpole1.Value
            .Kpole2 = nudKpole2.Value
        End With
    End Sub

    Private Sub btnLoadPID_Click(sender As Object, e As EventArgs) Handles btnLoadPID.Click
        With GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(_loopNumber).PresetPIDs(trkPreset.Value - 1)
            ' Reads the same slot that btnSavePID_Click writes and passes each coefficient through
            ' SetValue into its input.
            SetValue(nudKp, .Kp)
            SetValue(nudKi, .Ki)
            SetValue(nudKd, .Kd)
            SetValue(nudKpole1, .Kpole1)
            SetValue(nudKpole2, .Kpole2)
        End With
    End Sub

    Private Sub chkTuningOn_CheckedChanged(sender As Object, e As EventArgs) Handles chkTuningOn.CheckedChanged
        ' Copies the checkbox state into the loop record on every change, so code reading
        ' chkPIDTuningOn sees the current setting.
        GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(_loopNumber).chkPIDTuningOn = chkTuningOn.Checked
    End Sub

End Class

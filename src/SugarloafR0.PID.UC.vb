' Draws the output-impedance plot for the picZoutPlot area and handles the buttons that save and
' load preset PID coefficients for one loop of the selected device. DrawZoutGridLines clears the
' Graphics to white and draws the frame, a three-decade logarithmic frequency axis and two
' vertical scales: closed-loop in 0.001 steps on the right and open-loop in 0.005 steps on the
' left. DrawZoutPhaseGainCurve then overlays ZoutGain in green, and DrawZoutLCCurve overlays
' ZoutOL in red. Because the grid clears the surface, the curves must be drawn after it on the
' same Graphics. All three methods share the margins 45/45/40/30 and derive their vertical scale
' from ZoutMax and ZoutOLMax in the same way, so the curves line up with the labels.
Imports System.Drawing.Drawing2D.GraphicsPath
Imports System.Math

Partial Public Class SugarloafR0PIDUC
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Holds one phase and gain pair.
    ''' </summary>
    Structure stBode
        Dim Phase As Single
        Dim Gain As Single
    End Structure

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
    ''' Scale rule: the closed-loop axis top is the ceiling of ZoutMax in 0.001 steps. The open-loop
    ''' axis top is the ceiling of ZoutOLMax in 0.001 steps, rounded up to a multiple of 0.005. The
    ''' two curve methods repeat exactly these rules, so any change here must be mirrored there.
    ''' </summary>
    Private Sub DrawZoutGridLines(ByVal gZout As Graphics)
        Const LeftMargin As Single = 45
        Const RightMargin As Single = 45
        Const BottomMargin As Single = 40
        Const TopMargin As Single = 30
        Dim i As Integer
        Dim j As Integer
        Dim xPos As Integer

        Dim DrawingHeight As Single
        Dim DrawingWidth As Single
        Dim GridHeight As Single
        Dim DecadeSpacing As Single
        Dim sglVertDivision As Single


        'create dashed bounding lines for Y axis
        Dim VertDashValues() As Single = {12, 6} '{dash length, space length}
        ' Green dashes mark the closed-loop grid and coral dashes the open-loop grid, matching the
        ' colours of the two label columns.
        Dim myPen As New Pen(Color.Green, 1)
        myPen.DashStyle = Drawing2D.DashStyle.Custom
        myPen.DashPattern = VertDashValues
        Dim myPen2 As New Pen(Color.Coral, 1)
        Dim VertDashValues2() As Single = {6, 3} '{dash length, space length}
        myPen2.DashStyle = Drawing2D.DashStyle.Custom
        myPen2.DashPattern = VertDashValues2
        Dim PenGrid As New Pen(Color.DarkGray, 1) 'pen used for decades grid
        Dim PenGrid2 As New Pen(Color.Gray, 1)            'pen used for 6db grid 
        Dim PenBnd As New Pen(Color.Black, 1)

        Dim LabelX As Single
        Dim LabelY As Single
        Dim TextXOffset As Single
        Dim TextYOffset As Single

        Dim sf As Font = New Font("Arial", 8, FontStyle.Regular)
        Dim hf As Font = New Font("Arial", 10, FontStyle.Regular)
        Dim sf1 As Font = New Font("Arial", 8, FontStyle.Regular)
        Dim hf1 As Font = New Font("Arial", 10, FontStyle.Bold)
        Dim xLoc As Integer

        Dim sf2 As New StringFormat
        sf2.Alignment = StringAlignment.Center
        sf2.LineAlignment = StringAlignment.Center


        'setup bounding rectangle
        gZout.Clear(Color.White)
        ' Frame edges sit at the margins, so the plot area is DrawingWidth by DrawingHeight pixels
        ' inside picZoutPlot.
        gZout.DrawLine(PenBnd, LeftMargin, TopMargin, picZoutPlot.Width - RightMargin, TopMargin)
        gZout.DrawLine(PenBnd, LeftMargin, picZoutPlot.Height - BottomMargin, _
                picZoutPlot.Width - RightMargin, picZoutPlot.Height - BottomMargin)
        gZout.DrawLine(PenBnd, LeftMargin, picZoutPlot.Height - BottomMargin, LeftMargin, TopMargin)
        gZout.DrawLine(PenBnd, picZoutPlot.Width - RightMargin, TopMargin, _
                picZoutPlot.Width - RightMargin, picZoutPlot.Height - BottomMargin)

        'generate vertical grid lines
        DrawingHeight = picZoutPlot.Height - (BottomMargin + TopMargin)
        DrawingWidth = (picZoutPlot.Width - (LeftMargin + RightMargin))

        ' Example: ZoutMax 0.0042 gives 4.2, rounded up to 5 divisions, labelled 0.000 to 0.005.
        Dim NoDivisionMajorZ As Integer = CType(Ceiling(ZoutMax / 0.001), Integer)

        sglVertDivision = DrawingHeight / NoDivisionMajorZ

        ' The X axis holds exactly three decades of equal width.
        DecadeSpacing = DrawingWidth / 3

        'create labels for Zout scale
        LabelY = picZoutPlot.Height - BottomMargin - 2

        ' N divisions need N+1 labels, from the bottom edge to the top. Each label is drawn 6 px
        ' above its line so the text straddles it, placed just outside the right frame edge.
        For i = 0 To NoDivisionMajorZ
            gZout.DrawString(Format(i * 0.001, "0.000"), hf, Brushes.Green, picZoutPlot.Width - RightMargin + 3, LabelY - 6)
            LabelY = LabelY - sglVertDivision
        Next

        ' Legend positions are fixed pixel coordinates and do not scale with the control size.
        gZout.DrawString("Green : Closed Loop (Ω)", hf1, Brushes.Green, 350, 7)
        gZout.DrawString("Red : Open Loop (Ω)", hf1, Brushes.Red, 90, 7)

        ' Rotating first and then appending the translation turns text to read upwards and moves
        ' its origin to the middle of the left margin.
        gZout.RotateTransform(270)     ' Rotate text 270 degrees - for hf and sf
        gZout.TranslateTransform(9, TopMargin + CInt(DrawingHeight / 2), Drawing2D.MatrixOrder.Append)
        gZout.DrawString("", hf1, Brushes.Green, 0, 3, sf2)
        ' Resetting here keeps every later DrawString in unrotated control coordinates.
        gZout.ResetTransform()

        gZout.RotateTransform(90)     ' Rotate text 90 degrees - for hf1
        gZout.TranslateTransform(CInt(picZoutPlot.Width - 10), TopMargin + CInt(DrawingHeight / 2), Drawing2D.MatrixOrder.Append)
        gZout.DrawString("", hf1, Brushes.Blue, 0, 3, sf2)
        gZout.ResetTransform()

        'create lables for Open Loop Zout currents

        Dim NoDivisionMajorZOL As Integer = CType(Ceiling(ZoutOLMax / 0.001), Integer)

        ' Example: ZoutOLMax 0.0123 gives 13 steps of 0.001, then ceiling(13/5) = 3 divisions of
        ' 0.005, so the labels run 0.000, 0.005, 0.010, 0.015.
        NoDivisionMajorZOL = CType(Ceiling(NoDivisionMajorZOL / 5), Integer)

        sglVertDivision = DrawingHeight / NoDivisionMajorZOL

        LabelY = picZoutPlot.Height - BottomMargin - 2

        ' Red labels go in the left margin, 5 px from the control edge.
        For i = 0 To NoDivisionMajorZOL
            gZout.DrawString(Format(i * 0.005, "0.000"), hf, Brushes.Red, 5, LabelY - 6)
            LabelY = LabelY - sglVertDivision
        Next


        'generate decade lines
        'create major divisions
        xLoc = CType(LeftMargin + DecadeSpacing, Integer)
        ' Only the two inner decade boundaries are drawn, because the outer two coincide with the
        ' frame edges.
        For i = 0 To 1
            gZout.DrawLine(PenGrid2, xLoc, _
                    picZoutPlot.Height - BottomMargin, xLoc, TopMargin)
            xLoc = xLoc + CType(DecadeSpacing, Integer)
        Next

        'create minor divisions

        For i = 0 To 2
            ' Minor lines sit at log10(2..9) of each decade. Example: with DecadeSpacing 200, the
            ' 2x line is 60 px and the 5x line is 140 px past the decade start.
            xPos = CType(LeftMargin + CType((DecadeSpacing * i), Integer), Integer)
            For j = 2 To 9
                xLoc = xPos + CInt(Log10(j) * DecadeSpacing)
                gZout.DrawLine(PenGrid, xLoc, _
                               picZoutPlot.Height - BottomMargin, xLoc, TopMargin)
            Next
        Next


        'create labels for decades
        LabelX = LeftMargin - 6
        LabelY = picZoutPlot.Height - BottomMargin + 5

        ' Labels 1K, 10K and 100K mark the decade starts, and 1M is drawn after the loop at the
        ' right edge.
        For i = 0 To 2
            gZout.DrawString(Math.Pow(10, i) & "K", hf, Brushes.Black, LabelX, LabelY)
            LabelX = LabelX + DecadeSpacing - 3
        Next
        gZout.DrawString("1M", hf, Brushes.Black, LabelX, LabelY)

        'create labels for X-axis
        gZout.DrawString("Freq (Hz)", hf1, Brushes.Black, _
                    LeftMargin + CType(DrawingWidth / 2, Integer) - 20, LabelY + 10)


        '------------------------------------------------------------------------------------------------
        'create horizontal gridlines - Zout Closed Loop - single Green Line
        Dim HorzDashPt1 As Point = New Point(CInt(LeftMargin + 3), _
                CInt(picZoutPlot.Height - BottomMargin))
        Dim HorzDashPt2 As Point = New Point(CInt(picZoutPlot.Width - RightMargin - 3), _
                CInt(picZoutPlot.Height - BottomMargin))


        ' Recomputed because sglVertDivision was overwritten by the open-loop scale above.
        sglVertDivision = DrawingHeight / NoDivisionMajorZ

        Dim HorzDashPt3 As Point = New Point(HorzDashPt1.X, _
                CInt(HorzDashPt1.Y - sglVertDivision))
        Dim HorzDashPt4 As Point = New Point(HorzDashPt2.X, _
                CInt(HorzDashPt1.Y - sglVertDivision))
        For i = 1 To (NoDivisionMajorZ - 1)
            gZout.DrawLine(myPen, HorzDashPt3, HorzDashPt4)
            HorzDashPt3.Y = CInt(HorzDashPt1.Y - sglVertDivision * (i + 1))
            HorzDashPt4.Y = HorzDashPt3.Y
        Next

        'create horizontal gridlines - Zout Open Loop - single Red Line
        HorzDashPt1 = New Point(CInt(LeftMargin + 3), _
                CInt(picZoutPlot.Height - BottomMargin))
        HorzDashPt2 = New Point(CInt(picZoutPlot.Width - RightMargin - 3), _
                CInt(picZoutPlot.Height - BottomMargin))


        sglVertDivision = DrawingHeight / NoDivisionMajorZOL

        HorzDashPt3 = New Point(HorzDashPt1.X, _
                CInt(HorzDashPt1.Y - sglVertDivision))
        HorzDashPt4 = New Point(HorzDashPt2.X, _
                CInt(HorzDashPt1.Y - sglVertDivision))
        ' Same scheme on the open-loop scale; the two sets of dashed lines generally do not
        ' coincide.
        For i = 1 To (NoDivisionMajorZOL - 1)
            gZout.DrawLine(myPen2, HorzDashPt3, HorzDashPt4)
            HorzDashPt3.Y = CInt(HorzDashPt1.Y - sglVertDivision * (i + 1))
            HorzDashPt4.Y = HorzDashPt3.Y
        Next

        ' Every pen, font and StringFormat is created per call and released here, so repeated
        ' repaints do not accumulate GDI objects.
        myPen.Dispose()
        myPen2.Dispose()
        PenGrid.Dispose()
        PenGrid2.Dispose()
        PenBnd.Dispose()
        sf.Dispose()
        hf.Dispose()
        sf1.Dispose()
        hf1.Dispose()
        sf2.Dispose()
    End Sub

    ''' <summary>
    ''' Plots ZoutGain as a connected green path on the closed-loop scale drawn by
    ''' DrawZoutGridLines. ZoutGain is read at indices 0 to 269, one value per X position.
    ''' </summary>
    Public Sub DrawZoutPhaseGainCurve(ByVal gZout As Graphics)
        'setup coordinate points for bode plot X-axis -freq Hz (1Hz to 1M Hz)
        Dim LeftMargin As Single = 45
        Dim RightMargin As Single = 45
        Dim BottomMargin As Single = 40
        Dim TopMargin As Single = 30

        Dim DrawingHeight As Single
        Dim DrawingWidth As Single
        Dim GridHeight As Single
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim IsCurveValid As Boolean

        DrawingHeight = picZoutPlot.Height - (TopMargin + BottomMargin)
        DrawingWidth = picZoutPlot.Width - (LeftMargin + RightMargin)

        Dim StepSize As Single = DrawingWidth / 270  'not sure of significance for this!!

        Dim X(270) As Integer    'frequency (not used directly in plot but becomes X coordinate)
        Dim Xtemp As Integer
        'Y coordinate is Gain and Phase
        Dim DecadeSpacing As Single = DrawingWidth / 3
        'setup stepped value X (also X is log based - can probably calculate using LOG10 formula)
        k = 0
        ' X holds 270 pixel positions: for each decade, its start plus 89 points at multipliers
        ' 1.1 to 9.9. Example with DecadeSpacing 200: multiplier 1.9 lands log10(1.9)*200 ≈ 56 px
        ' past the decade start. Index k = decade*90 + j, and X(270) is never filled.
        For i = 0 To 2
            Xtemp = CInt(LeftMargin + Math.Round(DecadeSpacing * i))
            X(k) = Xtemp
            k = k + 1
            For j = 1 To 89
                X(k) = CInt(Math.Round(Xtemp + Math.Round(Math.Log10(1 + j / 10) * DecadeSpacing)))
                k = k + 1
            Next
        Next

        'Plot Zout - Close Loop
        Dim NoDivisionMajor As Integer = CType(Ceiling(ZoutMax / 0.001), Integer)

        ' Pixels per ohm. Example: DrawingHeight 300 and 5 divisions give 300/0.005 = 60000, so a
        ' value of 0.002 maps to (0.005-0.002)*60000+30 = 210.
        GridHeight = CSng(DrawingHeight / (NoDivisionMajor * 0.001))

        Dim xPt1 As Single
        Dim xPt2 As Single
        Dim yPt1 As Single
        Dim yPt2 As Single

        xPt1 = X(0)
        xPt2 = X(1)
        yPt1 = CType(((NoDivisionMajor * 0.001) - ZoutGain(0)) * GridHeight + TopMargin, Single)
        yPt2 = CType(((NoDivisionMajor * 0.001) - ZoutGain(1)) * GridHeight + TopMargin, Single)

        Dim DrawPath As Drawing2D.GraphicsPath = New Drawing2D.GraphicsPath()

        ' A segment is kept only if both endpoints lie strictly inside the frame vertically, so
        ' values above the axis top or at or below zero are clipped out.
        IsCurveValid = ((yPt1 > TopMargin) And (yPt2 > TopMargin) And (yPt1 < (picZoutPlot.Height - BottomMargin)) And (yPt2 < (picZoutPlot.Height - BottomMargin)))

        If IsCurveValid = True Then
            DrawPath.AddLine(xPt1, yPt1, xPt2, yPt2)
        End If

        ' Each pass reuses the previous right endpoint as the new left endpoint and covers
        ' segments up to X(268)-X(269).
        For i = 1 To 268
            xPt1 = X(i)
            xPt2 = X(i + 1)
            yPt1 = yPt2
            yPt2 = CType(((NoDivisionMajor * 0.001) - ZoutGain(i + 1)) * GridHeight + TopMargin, Single)

            IsCurveValid = ((yPt1 > TopMargin) And (yPt2 > TopMargin) And (yPt1 < (picZoutPlot.Height - BottomMargin)) And (yPt2 < (picZoutPlot.Height - BottomMargin)))

            If IsCurveValid = True Then
                DrawPath.AddLine(xPt1, yPt1, xPt2, yPt2)
            Else
                ' Starting a new figure breaks the path, so the next valid segment is not joined
                ' across the clipped gap.
                DrawPath.StartFigure()
            End If
        Next
        Dim PenCurve As New Pen(Color.Green, 2)
        gZout.DrawPath(PenCurve, DrawPath)
        PenCurve.Dispose()
        DrawPath.Dispose()

    End Sub

    ''' <summary>
    ''' Same path and clipping scheme as DrawZoutPhaseGainCurve, but for ZoutOL in red on the
    ''' open-loop scale.
    ''' </summary>
    Public Sub DrawZoutLCCurve(ByVal gZout As Graphics)
        'setup coordinate points for Open Loop Zout curve

        Dim LeftMargin As Single = 45
        Dim RightMargin As Single = 45
        Dim BottomMargin As Single = 40
        Dim TopMargin As Single = 30

        Dim DrawingHeight As Single
        Dim DrawingWidth As Single
        Dim GridHeight As Single
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim IsCurveValid As Boolean

        DrawingHeight = picZoutPlot.Height - (TopMargin + BottomMargin)
        DrawingWidth = picZoutPlot.Width - (LeftMargin + RightMargin)

        Dim StepSize As Single = DrawingWidth / 270  'not sure of significance for this!!

        Dim X(270) As Integer    'frequency (not used directly in plot but becomes X coordinate)
        Dim Xtemp As Integer
        'Y coordinate is Gain and Phase
        Dim DecadeSpacing As Single = DrawingWidth / 3
        Dim xPtValid As Boolean = False

        'setup stepped value X (also X is log based - can probably calculate using LOG10 formula)
        k = 0
        For i = 0 To 2
            Xtemp = CInt(LeftMargin + Math.Round(DecadeSpacing * i))
            X(k) = Xtemp
            k = k + 1
            For j = 1 To 89
                X(k) = CInt(Math.Round(Xtemp + Math.Round(Math.Log10(1 + j / 10) * DecadeSpacing)))
                k = k + 1
            Next
        Next

        'Plot Zout - Open Loop
        Dim NoDivisionMajor As Integer = CType(Ceiling(ZoutOLMax / 0.001), Integer)

        ' Rounding up to a multiple of 5 makes the axis top equal the top 0.005-step label of the
        ' grid. Example: 13 becomes 15, so the top is 0.015.
        NoDivisionMajor = CType(Math.Ceiling(NoDivisionMajor / 5) * 5, Integer)

        GridHeight = CSng(DrawingHeight / (NoDivisionMajor * 0.001))

        Dim xPt1 As Single
        Dim xPt2 As Single
        Dim yPt1 As Single
        Dim yPt2 As Single

        xPt1 = X(0)
        xPt2 = X(1)
        ' Heights are measured down from the axis top, so larger impedance plots higher.
        yPt1 = CType(((NoDivisionMajor * 0.001) - ZoutOL(0)) * GridHeight + TopMargin, Single)
        yPt2 = CType(((NoDivisionMajor * 0.001) - ZoutOL(1)) * GridHeight + TopMargin, Single)

        Dim DrawPath As Drawing2D.GraphicsPath = New Drawing2D.GraphicsPath()

        'if first point is out of bounds, then leave it out
        IsCurveValid = ((yPt1 > TopMargin) And (yPt2 > TopMargin) And (yPt1 < (picZoutPlot.Height - BottomMargin)) And (yPt2 < (picZoutPlot.Height - BottomMargin)))

        If IsCurveValid = True Then
            DrawPath.AddLine(xPt1, yPt1, xPt2, yPt2)
        End If

        For i = 1 To 268
            xPt1 = X(i)
            xPt2 = X(i + 1)
            yPt1 = yPt2
            yPt2 = CType(((NoDivisionMajor * 0.001) - ZoutOL(i + 1)) * GridHeight + TopMargin, Single)

            IsCurveValid = ((yPt1 > TopMargin) And (yPt2 > TopMargin) And (yPt1 < (picZoutPlot.Height - BottomMargin)) And (yPt2 < (picZoutPlot.Height - BottomMargin)))

            If IsCurveValid = True Then
                DrawPath.AddLine(xPt1, yPt1, xPt2, yPt2)
            Else
                DrawPath.StartFigure()
            End If

        Next
        Dim PenCurve As New Pen(Color.Red, 2)
        gZout.DrawPath(PenCurve, DrawPath)
        PenCurve.Dispose()
        DrawPath.Dispose()

    End Sub

    ''' <summary>
    ''' Selects which entry of Device(SelectedDeviceIndex).LoopNumber the PID handlers below read
    ''' and write. No range check is made here.
    ''' </summary>
    Public Property LoopNumber() As Integer
        Get
            Return _loopNumber
        End Get
        Set(ByVal value As Integer)
            _loopNumber = value
        End Set
    End Property

    Private Sub trkPreset_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkPreset.Scroll
        ' Shows the one-based preset number that the save and load handlers convert to a
        ' zero-based index.
        lblPreset.Text = trkPreset.Value.ToString
    End Sub

    ''' <summary>
    ''' Writes the five coefficient boxes into the preset slot chosen by the slider, for the current
    ''' device and loop. Convert.ToInt32 on the Decimal values rounds to the nearest integer, with
    ''' halves going to even, so 2.5 is stored as 2.
    ''' </summary>
    Private Sub btnSavePID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSavePID.Click

        Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetPIDs(trkPreset.Value - 1).Kp = _
              Convert.ToInt32(nudKp.Value)

        Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetPIDs(trkPreset.Value - 1).Ki = _
              Convert.ToInt32(nudKi.Value)

        Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetPIDs(trkPreset.Value - 1).Kd = _
              Convert.ToInt32(nudKd.Value)

        Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetPIDs(trkPreset.Value - 1).Kpole1 = _
              Convert.ToInt32(nudKpole1.Value)


        Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetPIDs(trkPreset.Value - 1).Kpole2 = _
             Convert.ToInt32(nudKpole2.Value)


    End Sub

    Private Sub btnLoadPID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadPID.Click

        ' Reads back the same slot the save handler writes, indexed by slider value minus one.
        SetValue(nudKp, Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetPIDs(trkPreset.Value - 1).Kp)
        SetValue(nudKi, Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetPIDs(trkPreset.Value - 1).Ki)
        SetValue(nudKd, Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetPIDs(trkPreset.Value - 1).Kd)
        SetValue(nudKpole1, Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetPIDs(trkPreset.Value - 1).Kpole1)
        SetValue(nudKpole2, Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetPIDs(trkPreset.Value - 1).Kpole2)
    End Sub

    Private Sub chkTuningOn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTuningOn.CheckedChanged
        ' The tuning flag is stored on the loop as soon as the box changes, with no separate save
        ' step.
        Device(SelectedDeviceIndex).LoopNumber(_loopNumber).chkPIDTuningOn = chkTuningOn.Checked
    End Sub
End Class

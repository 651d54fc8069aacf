' Draws the output-impedance plot on picZoutPlot, and saves and restores per-loop tuning presets.
' DrawZoutGridLines clears the surface and draws the frame and a three-decade log frequency axis.
' It also draws two value scales: green on the right in 1 mΩ steps and red on the left in 5 mΩ
' steps. The two curve methods then plot ZoutGain and ZoutOL on those same scales with the same
' margins, so they belong after the grid on the same Graphics and control size. Presets are chosen
' by the 1-based trkPreset value and by the loop set through LoopNumber.
Imports System.Math
Imports System.Drawing.Drawing2D

Partial Public Class EvsanorPIDUC
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Picks which entry of Device(SelectedDeviceIndex).LoopNumber the preset buttons read and
    ''' write, and whether the L0 or L1 register set is used (only 0 and 1 have one); nothing here
    ''' checks the range.
    ''' </summary>
    Public Property LoopNumber As Integer
        Set(value As Integer)
            _loopNumber = value
        End Set
        Get
            Return _loopNumber
        End Get
    End Property

    ''' <summary>
    ''' Draws the empty chart that the curve methods plot onto; it clears the surface first, so it
    ''' must run before them or it erases their curves.
    ''' </summary>
    Private Sub DrawZoutGridLines(ByVal gZout As Graphics)
        Dim lnum As Integer
        Dim cnum As Integer

        Dim lo As Single
        Dim ro As Single
        Dim tmargin As Single
        Dim bmargin As Single
        Dim gx As Single
        Dim gy As Single
        Dim a() As Single = {12, 6}
        Dim tGreenTol As New Pen(Color.Green, 1)
        tGreenTol.DashStyle = Drawing.Drawing2D.DashStyle.Custom
        tGreenTol.DashPattern = a
        Dim tRedTol As New Pen(Color.Coral, 1)
        Dim b() As Single = {6, 3}
        tRedTol.DashStyle = Drawing.Drawing2D.DashStyle.Custom
        tRedTol.DashPattern = b
        Dim tgray As New Pen(Color.DarkGray, 1)
        Dim tgraylt As New Pen(Color.Gray, 1)
        Dim tblack As New Pen(Color.Black, 1)
        Dim xgrid As Single
        Dim ygrid As Single
        Dim xmark As Single
        Dim ymark As Single
        Dim fnt1 As New Font("Arial", 8, FontStyle.Regular)
        Dim fnt2 As New Font("Arial", 10, FontStyle.Regular)
        Dim fnt3 As New Font("Arial", 8, FontStyle.Regular)
        Dim fntb As New Font("Arial", 10, FontStyle.Bold)
        Dim lngrid As Integer
        Dim lngridOL As Integer
        Dim sf As New StringFormat()
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        gZout.Clear(Color.White)

        ' Y grows downward, so tmargin is the gap below the plot and bmargin the gap above it:
        ' zero impedance sits at Height - tmargin and full scale at bmargin. The curve methods
        ' repeat these four numbers, so a change here must be made in all three methods.
        lo = 45
        ro = 45
        tmargin = 40
        bmargin = 30

        gZout.DrawLine(tblack, lo, bmargin, picZoutPlot.Width - ro, bmargin)
        gZout.DrawLine(tblack, lo, picZoutPlot.Height - tmargin, picZoutPlot.Width - ro, picZoutPlot.Height - tmargin)

        gZout.DrawLine(tblack, lo, picZoutPlot.Height - tmargin, lo, bmargin)
        gZout.DrawLine(tblack, picZoutPlot.Width - ro, bmargin, picZoutPlot.Width - ro, picZoutPlot.Height - tmargin)

        gy = picZoutPlot.Height - (tmargin + bmargin)
        gx = picZoutPlot.Width - (lo + ro)

        ' Closed-loop scale steps are 1 mΩ, and the full scale is the maximum rounded up to a
        ' whole step: ZoutMax = 0.0042 gives lngrid = 5, labels 0.000 to 0.005, and ygrid = gy / 5
        ' pixels per step.
        lngrid = CInt(Ceiling(ZoutMax / 0.001))
        ygrid = gy / lngrid
        xgrid = gx / 3
        ymark = picZoutPlot.Height - tmargin - 2
        ' Runs to lngrid inclusive, giving lngrid + 1 labels from the bottom edge to the top edge;
        ' the -2 and -6 offsets roughly centre the text on each grid line.
        For lnum = 0 To lngrid
            gZout.DrawString(Format(lnum * 0.001, "0.000"), fnt2, Brushes.Green, picZoutPlot.Width - ro + 3, ymark - 6)
            ymark = ymark - ygrid
        Next

        gZout.DrawString("Green : Closed Loop (Ω)", fntb, Brushes.Green, 350, 7)
        gZout.DrawString("Red : Open Loop (Ω)", fntb, Brushes.Red, 90, 7)

        ' Rotating first and appending the translation turns text drawn at the origin sideways and
        ' then moves it to mid-height at the edge; ResetTransform restores normal drawing for
        ' everything after it.
        gZout.RotateTransform(270)
        gZout.TranslateTransform(9, bmargin + CInt(gy / 2), MatrixOrder.Append)
        gZout.DrawString("", fntb, Brushes.Green, 0, 3, sf)
        gZout.ResetTransform()
        gZout.RotateTransform(90)
        gZout.TranslateTransform(picZoutPlot.Width - 10, bmargin + CInt(gy / 2), MatrixOrder.Append)
        gZout.DrawString("", fntb, Brushes.Blue, 0, 3, sf)
        gZout.ResetTransform()

        ' Open-loop labels step by 5 mΩ, so the count is rounded up twice: ZoutOLMax = 0.0123
        ' gives 13 steps of 1 mΩ, then Ceiling(13 / 5) = 3, with labels 0.000, 0.005, 0.010 and
        ' 0.015.
        lngridOL = CInt(Ceiling(ZoutOLMax / 0.001))
        lngridOL = CInt(Ceiling(lngridOL / 5))
        ygrid = gy / lngridOL
        ymark = picZoutPlot.Height - tmargin - 2

        For lnum = 0 To lngridOL
            gZout.DrawString(Format(lnum * 0.005, "0.000"), fnt2, Brushes.Red, 5, ymark - 6)
            ymark = ymark - ygrid
        Next

        ' The plot width is split into three equal decades (1K–10K, 10K–100K, 100K–1M), and the
        ' two inner decade boundaries get a light line.
        xmark = gx / 3
        xgrid = CInt(lo + xmark)
        For lnum = 0 To 1
            gZout.DrawLine(tgraylt, xgrid, picZoutPlot.Height - tmargin, xgrid, bmargin)
            xgrid = xgrid + CInt(xmark)
        Next

        ' Minor lines for 2 to 9 times each decade start sit at Log10(n) of a decade width: with
        ' xmark = 180, the line for 2 is at lo + 54 and the line for 5 at lo + 126.
        For cnum = 0 To 2
            ymark = lo + CInt(xmark * cnum)
            For lnum = 2 To 9
                xgrid = ymark + CInt(Log10(lnum) * xmark)
                gZout.DrawLine(tgray, xgrid, picZoutPlot.Height - tmargin, xgrid, bmargin)
            Next
        Next

        ' The labels start 6 px left of each decade line to roughly centre them; "1M" is drawn
        ' separately because the loop only covers 10^0 to 10^2 K.
        xgrid = lo - 6
        ygrid = picZoutPlot.Height - tmargin + 5
        For lnum = 0 To 2
            gZout.DrawString((10 ^ lnum) & "K", fnt2, Brushes.Black, xgrid, ygrid)
            xgrid = xgrid + (xmark - 3)
        Next
        gZout.DrawString("1M", fnt2, Brushes.Black, xgrid, ygrid)

        gZout.DrawString("Freq (Hz)", fntb, Brushes.Black, lo + CInt(gx / 2) - 20, ygrid + 10)

        ' Dashed value lines are inset 3 px from the side frame lines; their coordinates are held
        ' as integer Point values, so each step's position is rounded.
        Dim point1, point2, point3, point4 As Point
        point1 = New Point(lo + 3, picZoutPlot.Height - tmargin)
        point2 = New Point(picZoutPlot.Width - ro - 3, picZoutPlot.Height - tmargin)
        ygrid = gy / lngrid
        point3 = New Point(point1.X, point1.Y - ygrid)
        point4 = New Point(point2.X, point1.Y - ygrid)

        ' Starts at 1 and stops at lngrid - 1 because the zero line and the top line already
        ' coincide with the solid frame.
        For lnum = 1 To lngrid - 1
            gZout.DrawLine(tGreenTol, point3, point4)
            point3.Y = point3.Y - ygrid
            point4.Y = point4.Y - ygrid
        Next

        point1 = New Point(lo + 3, picZoutPlot.Height - tmargin)
        point2 = New Point(picZoutPlot.Width - ro - 3, picZoutPlot.Height - tmargin)
        ygrid = gy / lngridOL
        point3 = New Point(point1.X, point1.Y - ygrid)
        point4 = New Point(point2.X, point1.Y - ygrid)

        For lnum = 1 To lngridOL - 1
            gZout.DrawLine(tRedTol, point3, point4)
            point3.Y = point3.Y - ygrid
            point4.Y = point4.Y - ygrid
        Next
        ' Every pen, font and StringFormat made above is released here, since the method creates
        ' new ones on each redraw.
        tGreenTol.Dispose()
        tRedTol.Dispose()
        tgray.Dispose()
        tgraylt.Dispose()
        tblack.Dispose()
        fnt1.Dispose()
        fnt2.Dispose()
        fnt3.Dispose()
        fntb.Dispose()
        sf.Dispose()

    End Sub

    ''' <summary>
    ''' Plots ZoutGain as a green line against the 1 mΩ closed-loop scale drawn by
    ''' DrawZoutGridLines, skipping any segment that would leave the plot area.
    ''' </summary>
    Public Sub DrawZoutPhaseGainCurve(ByVal gZout As Graphics)

        Dim cnum As Integer
        Dim lnum As Integer
        Dim decPtr As Integer
        Dim xp As Single
        Dim xdec As Integer
        Dim lGridT As Integer
        Dim loMargin As Single
        Dim roMargin As Single
        Dim tmargin As Single
        Dim bmargin As Single
        Dim gx, gy, xstrt, xend, ystrt, yend As Single
        Dim DrfValid As Boolean
        Dim divider1, divID As Single
        Dim v(270) As Integer

        loMargin = 45
        roMargin = 45
        tmargin = 40
        bmargin = 30

        gy = picZoutPlot.Height - (bmargin + tmargin)
        gx = picZoutPlot.Width - (loMargin + roMargin)
        xp = gx / 270
        ' divider1 is one decade's pixel width, matching xmark in the grid method.
        divider1 = gx / 3

        ' v holds the x pixel of 270 log-spaced points, 90 per decade at 1.0, 1.1 … 9.9 times the
        ' decade start: point n is at the decade start plus Log10(1 + n/10) * divider1. Entry 270
        ' is never filled or read. The data arrays are indexed by the same point number.
        decPtr = 0
        For cnum = 0 To 2

            xdec = Round(loMargin + Round(divider1 * cnum))
            v(decPtr) = xdec
            decPtr += 1

            For lnum = 1 To 89
                v(decPtr) = Round(xdec + Round(((Log10(1 + (lnum / 10))) * divider1)))
                decPtr += 1
            Next
        Next

        ' This must match lngrid in the grid method so the curve shares the green scale; divID is
        ' pixels per ohm.
        lGridT = Ceiling(ZoutMax / 0.001)

        divID = gy / (lGridT * 0.001)

        xstrt = v(0)
        xend = v(1)
        ' A value v maps to y = (full scale - v) * divID + bmargin. For example, with gy = 300 and
        ' full scale 0.005 Ω, divID = 60000, and 0.002 Ω lands at 0.003 * 60000 + 30 = 210.
        ystrt = ((lGridT * 0.001 - ZoutGain(0)) * divID) + bmargin
        yend = ((lGridT * 0.001 - ZoutGain(1)) * divID) + bmargin

        Dim g1_path As New GraphicsPath()
        ' Both ends must lie strictly inside the frame, so a value of exactly zero or exactly full
        ' scale also drops the segment. The first segment needs no StartFigure when dropped
        ' because the path is still empty then.
        DrfValid = ystrt > bmargin And yend > bmargin And ystrt < picZoutPlot.Height - tmargin And yend < picZoutPlot.Height - tmargin

        If DrfValid Then
            g1_path.AddLine(xstrt, ystrt, xend, yend)
        End If

        ' Segments 1 to 268 join points 1 to 269; each reuses the previous end y as its start, so
        ' every gain value is mapped only once.
        For lnum = 1 To 268
            xstrt = v(lnum)
            xend = v(lnum + 1)
            ystrt = yend
            yend = ((lGridT * 0.001 - ZoutGain(lnum + 1)) * divID) + bmargin

            DrfValid = ystrt > bmargin And yend > bmargin And ystrt < picZoutPlot.Height - tmargin And yend < picZoutPlot.Height - tmargin

            If DrfValid Then
                ' GraphicsPath.AddLine joins each new segment to the last point of the figure, so
                ' a dropped stretch starts a new figure and is left as a gap.
                g1_path.AddLine(xstrt, ystrt, xend, yend)
            Else
                g1_path.StartFigure()
            End If
        Next

        ' The pen and path are created per call and disposed right after drawing.
        Dim p1 As New Pen(Color.Green, 2)
        gZout.DrawPath(p1, g1_path)
        p1.Dispose()
        g1_path.Dispose()

    End Sub

    ''' <summary>
    ''' Plots ZoutOL as a red line against the 5 mΩ open-loop scale, using the same x table, mapping
    ''' and clipping as the closed-loop curve.
    ''' </summary>
    Public Sub DrawZoutLCCurve(ByVal gZout As Graphics)

        Dim cnum As Integer
        Dim lnum As Integer
        Dim decPtr As Integer
        Dim xp As Single
        Dim xdec As Integer
        Dim lGridT As Integer
        Dim loMargin As Single
        Dim roMargin As Single
        Dim tmargin As Single
        Dim bmargin As Single
        Dim gx, gy, xstrt, xend, ystrt, yend As Single
        Dim DrfValid As Boolean
        Dim divider1, divID As Single
        Dim v(270) As Integer
        Dim multi10flg As Boolean

        loMargin = 45
        roMargin = 45
        tmargin = 40
        bmargin = 30
        multi10flg = False

        gy = picZoutPlot.Height - (bmargin + tmargin)
        gx = picZoutPlot.Width - (loMargin + roMargin)

        xp = gx / 270
        divider1 = gx / 3
        decPtr = 0
        For cnum = 0 To 2

            xdec = Round(loMargin + Round(divider1 * cnum))
            v(decPtr) = xdec
            decPtr += 1

            For lnum = 1 To 89
                v(decPtr) = Round(xdec + Round(((Log10(1 + (lnum / 10))) * divider1)))
                decPtr += 1
            Next
        Next

        ' Rounds the full scale up to a whole number of 5 mΩ steps so it equals lngridOL * 5 from
        ' the grid: 0.0123 gives 13, then Ceiling(13 / 5) * 5 = 15, so the scale tops out at 0.015
        ' Ω.
        lGridT = Ceiling(ZoutOLMax / 0.001)
        lGridT = Ceiling(lGridT / 5) * 5

        divID = gy / (lGridT * 0.001)

        xstrt = v(0)
        xend = v(1)
        ystrt = ((lGridT * 0.001 - ZoutOL(0)) * divID) + bmargin
        yend = ((lGridT * 0.001 - ZoutOL(1)) * divID) + bmargin

        Dim g1_path As New GraphicsPath()
        DrfValid = ystrt > bmargin And yend > bmargin And ystrt < picZoutPlot.Height - tmargin And yend < picZoutPlot.Height - tmargin

        If DrfValid Then
            g1_path.AddLine(xstrt, ystrt, xend, yend)
        End If

        ' As in the closed-loop curve, a segment with either end on or outside the frame starts a
        ' new figure, leaving a gap instead of a line drawn across the frame.
        For lnum = 1 To 268
            xstrt = v(lnum)
            xend = v(lnum + 1)
            ystrt = yend
            yend = ((lGridT * 0.001 - ZoutOL(lnum + 1)) * divID) + bmargin

            DrfValid = ystrt > bmargin And yend > bmargin And ystrt < picZoutPlot.Height - tmargin And yend < picZoutPlot.Height - tmargin

            If DrfValid Then
                g1_path.AddLine(xstrt, ystrt, xend, yend)
            Else
                g1_path.StartFigure()
            End If
        Next

        Dim p1 As New Pen(Color.Red, 2)
        gZout.DrawPath(p1, g1_path)
        p1.Dispose()
        g1_path.Dispose()

    End Sub

    ''' <summary>
    ''' Echoes the slider position, which is the 1-based preset number the Save and Load buttons act
    ''' on.
    ''' </summary>
    Private Sub trkPreset_Scroll(sender As Object, e As EventArgs) Handles trkPreset.Scroll
        lblPreset.Text = trkPreset.Value.ToString()
    End Sub

    ''' <summary>
    ''' Stores the current tuning into preset slot trkPreset.Value - 1 of the selected device and
    ''' loop. The five numeric fields are always copied, but register values are captured only when
    ''' the loop is 0 or 1.
    ''' </summary>
    Private Sub btnSavePID_Click(sender As Object, e As EventArgs) Handles btnSavePID.Click

        Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetPIDs(trkPreset.Value - 1).Kp = nudKp.Value
        Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetPIDs(trkPreset.Value - 1).Ki = nudKi.Value
        Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetPIDs(trkPreset.Value - 1).Kd = nudKd.Value
        Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetPIDs(trkPreset.Value - 1).Kpole1 = nudKpole1.Value
        Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetPIDs(trkPreset.Value - 1).Kpole2 = nudKpole2.Value

        Select Case _loopNumber
            Case 0
                ' Each value comes from GetWordRegisterValue for the matching L0 register and is
                ' stored in the preset's PresetATAs entry; the Case 1 branch does the same with
                ' the L1 registers.
                Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).P = GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_FC_P)
                Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).D = GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_FC_D)
                Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).Hth = GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_FC_HTH)
                Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).Lth = GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_ERR_LTH)
                Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).Shape = GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_FC_SHAPE)
                Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).DiodeBrake = GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_DIODE_BRAKE)

            Case 1
                Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).P = GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_FC_P)
                Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).D = GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_FC_D)
                Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).Hth = GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_FC_HTH)
                Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).Lth = GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_ERR_LTH)
                Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).Shape = GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_FC_SHAPE)
                Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).DiodeBrake = GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_DIODE_BRAKE)

        End Select

    End Sub

    ''' <summary>
    ''' Reverses the save. It puts the preset's five values back into the numeric fields through
    ''' SetValue. For loops 0 and 1 it then passes the stored register values to
    ''' UpdateWordRegisterValue. Any other loop number loads only the numeric fields.
    ''' </summary>
    Private Sub btnLoadPID_Click(sender As Object, e As EventArgs) Handles btnLoadPID.Click

        SetValue(Me.nudKp, Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetPIDs(trkPreset.Value - 1).Kp)
        SetValue(Me.nudKi, Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetPIDs(trkPreset.Value - 1).Ki)
        SetValue(Me.nudKd, Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetPIDs(trkPreset.Value - 1).Kd)
        SetValue(Me.nudKpole1, Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetPIDs(trkPreset.Value - 1).Kpole1)
        SetValue(Me.nudKpole2, Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetPIDs(trkPreset.Value - 1).Kpole2)

        Select Case _loopNumber
            Case 0
                ' The register-to-field pairing must mirror btnSavePID_Click exactly, or a loaded
                ' preset would write values into the wrong registers.
                UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_FC_P, Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).P)
                UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_FC_D, Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).D)
                UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_FC_HTH, Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).Hth)
                UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_ERR_LTH, Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).Lth)
                UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_FC_SHAPE, Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).Shape)
                UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_DIODE_BRAKE, Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).DiodeBrake)

            Case 1
                UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_FC_P, Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).P)
                UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_FC_D, Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).D)
                UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_FC_HTH, Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).Hth)
                UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_ERR_LTH, Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).Lth)
                UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_FC_SHAPE, Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).Shape)
                UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_DIODE_BRAKE, Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetATAs(trkPreset.Value - 1).DiodeBrake)

        End Select
    End Sub

End Class

Imports System.Math

Partial Public Class RangeleyPIDUC
    Inherits System.Windows.Forms.UserControl

    Property LoopNumber As Integer
        Get
            Return _loopNumber
        End Get
        Set(ByVal value As Integer)
            _loopNumber = value
        End Set
    End Property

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
    ''' Draws the frame, the two impedance scales and the log frequency grid from 1 kHz to 1 MHz.
    ''' The green scale on the right has one division per 1 mΩ and the red scale on the left one per
    ''' 5 mΩ. ZoutMax and ZoutOLMax must be set above zero first so each scale has at least one
    ''' division.
    ''' </summary>
    Private Sub DrawZoutGridLines(ByVal gZout As Graphics)
        '--------------------------------------------------
        ' Draws the output impedance grid
        '--------------------------------------------------

        Dim i As Single
        Dim j As Integer
        Dim k As Integer
        Dim mult As Integer

        ' These margins are repeated in both curve methods. Change all three together or the
        ' curves will no longer sit on this grid.
        Dim XLeft As Single = 45
        Dim YTop As Single = 30
        Dim XRight As Single = 45
        Dim YBottom As Single = 40
        Dim XLabel As Single

        Dim PicHeight As Single
        Dim PicWidth As Single

        Dim VerGridLines As Single
        Dim HorGridLines As Integer
        Dim HorGridLinesOL As Integer

        Dim VerLineSpacing As Single
        Dim HorLineSpacing As Single

        Dim VerSubGridLines As Single
        Dim HorSubGridLines As Single

        Dim dash() As Single = {12.0F, 6.0F}
        Dim ucGreen As Pen
        ucGreen = New Pen(Color.Green, 1)
        ucGreen.DashStyle = Drawing2D.DashStyle.Custom
        ucGreen.DashPattern = dash

        Dim ucRed As Pen
        Dim dash2() As Single = {6.0F, 3.0F}
        ucRed = New Pen(Color.Coral, 1)
        ucRed.DashStyle = Drawing2D.DashStyle.Custom
        ucRed.DashPattern = dash2

        Dim gridColorLightGray As Pen
        gridColorLightGray = New Pen(Color.DarkGray, 1)
        Dim gridColorGray As Pen
        gridColorGray = New Pen(Color.Gray, 1)
        Dim gridColorBlack As Pen
        gridColorBlack = New Pen(Color.Black, 1)

        Dim xAxisLineNumbers As Font
        xAxisLineNumbers = New Font("Arial", 8, FontStyle.Regular)

        Dim gainAndPhaseNumbers As Font
        gainAndPhaseNumbers = New Font("Arial", 10, FontStyle.Regular)

        Dim HorLineNumbers As Font
        HorLineNumbers = New Font("Arial", 8, FontStyle.Regular)

        Dim gainAndPhaseTitle As Font
        gainAndPhaseTitle = New Font("Arial", 10, FontStyle.Bold)

        Dim xAxisTitle As StringFormat
        xAxisTitle = New StringFormat
        xAxisTitle.Alignment = StringAlignment.Center
        xAxisTitle.LineAlignment = StringAlignment.Center

        ' Clear wipes the whole surface, so this method must run before the curve methods, never
        ' after them.
        gZout.Clear(Color.White)

        '--------------------------------------------------
        ' Draws the outside rectangle
        '--------------------------------------------------
        gZout.DrawLine(gridColorBlack, XLeft, YTop, picZoutPlot.Width - XRight, YTop) 'Top line
        gZout.DrawLine(gridColorBlack, XLeft, picZoutPlot.Height - YBottom, picZoutPlot.Width - XRight, picZoutPlot.Height - YBottom) ' Bottom line
        gZout.DrawLine(gridColorBlack, XLeft, picZoutPlot.Height - YBottom, XLeft, YTop) ' Left line
        gZout.DrawLine(gridColorBlack, picZoutPlot.Width - XRight, YTop, picZoutPlot.Width - XRight, picZoutPlot.Height - YBottom) ' Right line


        '--------------------------------------------------
        ' Horizontal line values
        '--------------------------------------------------

        PicHeight = picZoutPlot.Height - (YBottom + YTop)
        PicWidth = picZoutPlot.Width - (XLeft + XRight)
        ' For example, ZoutMax = 0.0042 gives 4.2, rounded up to 5 divisions with a top label of
        ' 0.005.
        HorGridLines = Ceiling(ZoutMax / 1.0E-03)
        HorLineSpacing = PicHeight / (HorGridLines) 'Pixels between each gridline

        VerLineSpacing = PicWidth / 3

        i = picZoutPlot.Height - YBottom - 2 'Offset the first value by 2
        'Y-AXIS
        For j = 0 To HorGridLines
            ' The -6 roughly centres a 10-point label on its grid line.
            gZout.DrawString(Format((j * 1.0E-03), "0.000"), gainAndPhaseNumbers, Brushes.Green, picZoutPlot.Width - XRight + 3, i - 6)
            i = i - HorLineSpacing
        Next

        gZout.DrawString("Green : Closed Loop (Ω)", gainAndPhaseTitle, Brushes.Green, 350, 7)
        gZout.DrawString("Red : Open Loop (Ω)", gainAndPhaseTitle, Brushes.Red, 90, 7)

        ' Rotate first and then append the translation, so the text turns about its own origin
        ' before it is moved to the middle of the margin.
        gZout.RotateTransform(270)
        gZout.TranslateTransform(9, YTop + CInt(PicHeight / 2), Drawing2D.MatrixOrder.Append)
        gZout.DrawString("", gainAndPhaseTitle, Brushes.Green, 0, 3, xAxisTitle) 'Rotated text (veritcal)

        ' Reset before the second rotation so the two rotations do not add up.
        gZout.ResetTransform()
        gZout.RotateTransform(90)
        gZout.TranslateTransform(picZoutPlot.Width - 10, YTop + CInt(PicHeight / 2), Drawing2D.MatrixOrder.Append)
        gZout.DrawString("", gainAndPhaseTitle, Brushes.Blue, 0, 3, xAxisTitle) 'Rotated text (veritcal)

        ' Everything drawn after this point uses plain, untransformed pixel coordinates.
        gZout.ResetTransform()

        ' For example, ZoutOLMax = 0.0123 gives 13 mΩ, then 13 / 5 = 2.6, rounded up to 3
        ' divisions with a top label of 0.015.
        HorGridLinesOL = Ceiling(ZoutOLMax / 1.0E-03)
        HorGridLinesOL = Ceiling(HorGridLinesOL / 5.0)
        HorLineSpacing = PicHeight / (HorGridLinesOL) 'Pixels between each gridline

        i = picZoutPlot.Height - YBottom - 2 'Off set first value by 2 to center.

        'Y-AXIS
        For j = 0 To HorGridLinesOL
            gZout.DrawString(Format((j * 0.005), "0.000"), gainAndPhaseNumbers, Brushes.Red, 5, i - 6)
            i = i - HorLineSpacing
        Next


        '--------------------------------------------------
        ' Vertical Lines (LOG10)
        '--------------------------------------------------


        k = XLeft + (VerLineSpacing) 'Offset the first line

        ' Only the two inner decade lines are drawn here. The frame already supplies the 1 kHz and
        ' 1 MHz edges.
        For j = 0 To 1
            gZout.DrawLine(gridColorGray, k, picZoutPlot.Height - YBottom, k, YTop)

            k = k + CInt(VerLineSpacing)
        Next j

        'Vertical Thin Lines for Each Decade (LOG10)
        For j = 0 To 2
            Dim k_save As Integer
            k_save = XLeft + CInt(VerLineSpacing * j)
            For mult = 2 To 9
                ' With 300 px per decade, the line for 2 sits about 90 px into the decade and the
                ' line for 5 about 210 px.
                k = k_save + CInt(Log10(mult) * VerLineSpacing)
                gZout.DrawLine(gridColorLightGray, k, picZoutPlot.Height - YBottom, k, YTop)
            Next mult
        Next j

        '--------------------------------------------------
        ' Display numbers for the frequency axis (LOG10)
        '--------------------------------------------------
        i = picZoutPlot.Height - YBottom + 5
        'X-AXIS

        XLabel = XLeft - 6
        ' Gives 1K, 10K and 100K. 1M is drawn separately because 10 ^ 3 would read 1000K.
        For j = 0 To 2 ' Puts numbers every decade
            gZout.DrawString(10 ^ j & "K", gainAndPhaseNumbers, Brushes.Black, XLabel, i)
            XLabel += VerLineSpacing - 3
        Next
        gZout.DrawString("1M", gainAndPhaseNumbers, Brushes.Black, XLabel, i)


        gZout.DrawString("Freq (Hz)", gainAndPhaseTitle, Brushes.Black, XLeft + CInt(PicWidth / 2) - 20, i + 10)
        '--------------------------------------------------
        ' Draws horizontal sub grid lines
        '--------------------------------------------------

        Dim Pixel1 As Point
        Dim Pixel2 As Point
        Dim Pixel3 As Point
        Dim Pixel4 As Point

        Pixel1 = New Point(XLeft + 3, picZoutPlot.Height - YBottom) 'Bottom Left
        Pixel2 = New Point(picZoutPlot.Width - XRight - 3, picZoutPlot.Height - YBottom) 'Bottom Right

        HorSubGridLines = PicHeight / HorGridLines
        Pixel3 = New Point(Pixel1.X, Pixel1.Y - HorSubGridLines) 'Top Left
        Pixel4 = New Point(Pixel2.X, Pixel1.Y - HorSubGridLines) 'Top Right

        ' Starts at 1 and stops one short because the bottom and top lines are part of the frame.
        For k = 1 To HorGridLines - 1
            gZout.DrawLine(ucGreen, Pixel3, Pixel4) 'ZoutGrid
            Pixel3.Y = Pixel3.Y - HorSubGridLines
            Pixel4.Y = Pixel4.Y - HorSubGridLines

        Next k

        ' Start again from the bottom for the red set, which uses the coarser 5 mΩ spacing.
        Pixel1 = New Point(XLeft + 3, picZoutPlot.Height - YBottom) 'Bottom Left
        Pixel2 = New Point(picZoutPlot.Width - XRight - 3, picZoutPlot.Height - YBottom) 'Bottom Right

        HorSubGridLines = PicHeight / HorGridLinesOL
        Pixel3 = New Point(Pixel1.X, Pixel1.Y - HorSubGridLines) 'Top Left
        Pixel4 = New Point(Pixel2.X, Pixel1.Y - HorSubGridLines) 'Top Right

        For k = 1 To HorGridLinesOL - 1
            gZout.DrawLine(ucRed, Pixel3, Pixel4) 'ZoutGrid
            Pixel3.Y = Pixel3.Y - HorSubGridLines
            Pixel4.Y = Pixel4.Y - HorSubGridLines

        Next k

        ucGreen.Dispose()
        ucRed.Dispose()
        gridColorLightGray.Dispose()
        gridColorGray.Dispose()
        gridColorBlack.Dispose()
        xAxisLineNumbers.Dispose()
        gainAndPhaseNumbers.Dispose()
        HorLineNumbers.Dispose()
        gainAndPhaseTitle.Dispose()
        xAxisTitle.Dispose()
    End Sub

    Private Sub chtBodePlot_Click(sender As Object, e As EventArgs) Handles chtBodePlot.Click

    End Sub

    ''' <summary>
    ''' Plots ZoutGain as a green curve on the 1 mΩ scale. ZoutGain must hold at least 270 values,
    ''' sampled at 1.0, 1.1 ... 9.9 times 1 kHz, 10 kHz and 100 kHz, in that order.
    ''' </summary>
    Sub DrawZoutPhaseGainCurve(ByVal gZout As Graphics)

        Dim i As Integer
        Dim j As Integer
        Dim Pixel As Integer

        Dim XLeft As Single
        Dim YTop As Single
        Dim XRight As Single
        Dim YBottom As Single

        Dim PicHeight As Single
        Dim PicWidth As Single

        Dim YLineSpacing As Single

        Dim PixCountX As Single
        Dim PixCountY As Single

        Dim XScale As Single
        Dim YScale As Single

        ' Indexes 0 to 269 hold the x pixel for each sample. The array has 271 slots and the last
        ' one is never filled.
        Dim stBode(270) As Integer 'Optimized Bode Array, Frew are broken into pixels from the above graph.

        XLeft = 45
        YTop = 30
        XRight = 45
        YBottom = 40

        'Fit the Bode data to the pic box.
        PicHeight = picZoutPlot.Height - (YTop + YBottom)
        PicWidth = picZoutPlot.Width - (XLeft + XRight)
        XScale = PicWidth / 270
        YLineSpacing = PicWidth / 3 'number of pixels per dec

        'create an array with 270 elements, one for each individual pixel for the bodeplot
        i = 0
        ' Each decade takes 90 entries: its start pixel, then 89 log-spaced steps of 0.1.
        For j = 0 To 2
            Pixel = XLeft + Round(YLineSpacing * j)
            stBode(i) = Pixel
            i += 1
            For k = 1 To 89 Step 1
                ' With 300 px per decade, k = 10 (2x the decade start) lands at round(0.301 * 300)
                ' = 90 px.
                stBode(i) = Pixel + Round(Log10(1 + k / 10) * YLineSpacing) 'Find the next pixel in this decade
                i += 1
            Next k
        Next j

        Dim PWM_pk2pk As Integer
        PWM_pk2pk = Ceiling(ZoutMax / 1.0E-03)
        Dim yLinearScale As Single
        ' Pixels per ohm, using the same rounded-up full scale as the green labels. Example: 300
        ' px over 0.005 Ω gives 60000 px per Ω.
        yLinearScale = PicHeight / (PWM_pk2pk * 1.0E-03)

        'Begin collecting the pixel locations to plot the curve
        ' Initially get the first 2 positions to begin the opt. bode plot
        PixCountX = stBode(0)   'X1
        PixCountY = stBode(1)   'X2

        Dim PixCountA As Single
        Dim PixCountB As Single

        ' Flips the y axis so that 0 Ω lands on the bottom line and full scale on the top.
        ' Example: 0.002 Ω gives 0.003 * 60000 + 30 = 210.
        PixCountA = (((PWM_pk2pk * 1.0E-03) - ZoutGain(0)) * yLinearScale) + YTop
        PixCountB = (((PWM_pk2pk * 1.0E-03) - ZoutGain(1)) * yLinearScale) + YTop

        ' GraphicsPath joins each added line to the previous one, so a dropped stretch starts a
        ' new figure and shows as a gap.
        Dim gainCoords As New Drawing2D.GraphicsPath
        Dim static_gainCoords As Boolean
        ' A segment is kept only if both ends lie strictly inside the plot area. Values at exactly
        ' 0 Ω or at full scale fall on the frame and are dropped.
        static_gainCoords = (PixCountA > YTop And PixCountB > YTop) And (PixCountA < (picZoutPlot.Height - YBottom) And PixCountB < (picZoutPlot.Height - YBottom))

        If static_gainCoords Then gainCoords.AddLine(PixCountX, PixCountA, PixCountY, PixCountB) 'YGain

        ' Plot the curve segment by segment
        For i = 1 To 268 Step 1
            PixCountX = stBode(i)
            PixCountY = stBode(i + 1)

            ' The previous segment's end becomes this segment's start, so each value is converted
            ' only once.
            PixCountA = PixCountB
            PixCountB = (((PWM_pk2pk * 1.0E-03) - ZoutGain(i + 1)) * yLinearScale) + YTop

            static_gainCoords = (PixCountA > YTop And PixCountB > YTop) And _
                (PixCountA < ((picZoutPlot.Height - YBottom)) And PixCountB < ((picZoutPlot.Height - YBottom)))

            If static_gainCoords Then gainCoords.AddLine(PixCountX, PixCountA, PixCountY, PixCountB) Else gainCoords.StartFigure() 'Ygain
        Next i

        Dim pGainPen As Pen
        pGainPen = New Pen(Color.Green, 2)

        'Draw the curve
        gZout.DrawPath(pGainPen, gainCoords)
        pGainPen.Dispose()
        gainCoords.Dispose()

    End Sub

    ''' <summary>
    ''' Plots ZoutOL as a red curve on the 5 mΩ scale. ZoutOL must hold at least 270 values at the
    ''' same frequencies as ZoutGain.
    ''' </summary>
    Sub DrawZoutLCCurve(ByVal gZout As Graphics)

        Dim i As Integer
        Dim j As Integer
        Dim Pixel As Integer

        Dim XLeft As Single
        Dim YTop As Single
        Dim XRight As Single
        Dim YBottom As Single

        Dim PicHeight As Single
        Dim PicWidth As Single

        Dim YLineSpacing As Single

        Dim PixCountX As Single
        Dim PixCountY As Single

        Dim XScale As Single
        Dim YScale As Single

        Dim stBode(270) As Integer 'Optimized Bode Array, Frew are broken into pixels from the above graph.

        XLeft = 45
        YTop = 30
        XRight = 45
        YBottom = 40

        'Fit the Bode data to the pic box.
        PicHeight = picZoutPlot.Height - (YTop + YBottom)
        PicWidth = picZoutPlot.Width - (XLeft + XRight)
        XScale = PicWidth / 270
        YLineSpacing = PicWidth / 3 'number of pixels per dec

        'create an array with 270 elements, one for each individual pixel for the bodeplot
        Dim flip As Boolean = False
        'the following loop computes and saves the pixel number for each of the 90 log-scale frequencies for every decade
        i = 0
        For j = 0 To 2
            Pixel = XLeft + Round(YLineSpacing * j)
            stBode(i) = Pixel
            i += 1
            For k = 1 To 89 Step 1
                stBode(i) = Pixel + Round(Log10(1 + k / 10) * YLineSpacing) 'Find the next pixel in this decade
                i += 1
            Next k
        Next j
        Dim PWM_pk2pk As Integer
        PWM_pk2pk = Ceiling(ZoutOLMax / 1.0E-03)
        ' Rounding up to a multiple of 5 mΩ gives the same full scale as the red labels in
        ' DrawZoutGridLines. Example: 13 mΩ becomes 15 mΩ.
        PWM_pk2pk = (Ceiling(PWM_pk2pk / 5) * 5)
        Dim yLinearScale As Single
        yLinearScale = PicHeight / (PWM_pk2pk * 1.0E-03)

        'Begin collecting the pixel locations to plot the curve
        ' Initially get the first 2 positions to begin the opt. bode plot
        PixCountX = stBode(0)   'X1
        PixCountY = stBode(1)   'X2

        Dim PixCountA As Single
        Dim PixCountB As Single

        PixCountA = (((PWM_pk2pk * 1.0E-03) - ZoutOL(0)) * yLinearScale) + YTop
        PixCountB = (((PWM_pk2pk * 1.0E-03) - ZoutOL(1)) * yLinearScale) + YTop

        Dim gainCoords As New Drawing2D.GraphicsPath
        Dim static_gainCoords As Boolean
        static_gainCoords = (PixCountA > YTop And PixCountB > YTop) And (PixCountA < (picZoutPlot.Height - YBottom) And PixCountB < (picZoutPlot.Height - YBottom))

        If static_gainCoords Then gainCoords.AddLine(PixCountX, PixCountA, PixCountY, PixCountB) 'YGain

        ' Plot the curve segment by segment
        For i = 1 To 268 Step 1
            PixCountX = stBode(i)
            PixCountY = stBode(i + 1)

            PixCountA = PixCountB
            PixCountB = (((PWM_pk2pk * 1.0E-03) - ZoutOL(i + 1)) * yLinearScale) + YTop

            static_gainCoords = (PixCountA > YTop And PixCountB > YTop) And _
                (PixCountA < ((picZoutPlot.Height - YBottom)) And PixCountB < ((picZoutPlot.Height - YBottom)))

            If static_gainCoords Then gainCoords.AddLine(PixCountX, PixCountA, PixCountY, PixCountB) Else gainCoords.StartFigure() 'Ygain
        Next i

        Dim gPen As Pen
        gPen = New Pen(Color.Red, 2)

        'Draw the curve
        gZout.DrawPath(gPen, gainCoords)
        gPen.Dispose()
        gainCoords.Dispose()

    End Sub


    Private Sub nudPoleZeroGain_ValueChanged(sender As Object, e As EventArgs) Handles nudPoleZeroGain.ValueChanged

    End Sub

End Class

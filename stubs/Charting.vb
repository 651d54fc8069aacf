' Stand-in for the .NET Framework Chart control (System.Windows.Forms.DataVisualization.Charting).
' Mono ships that assembly only as a non-working stub (BeginInit, ChartAreas.Add, Series.Add,
' Points.AddXY... throw NotImplementedException), so this file, compiled into the program, declares
' the types and members the program's forms use and draws them plainly: each chart area's axes
' (fixed or data-driven range, logarithmic where set), grid lines, axis titles, and each series as
' a line/curve or as markers in its colour.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace Global.System.Windows.Forms.DataVisualization.Charting

    Public Enum SeriesChartType
        Point = 0
        Line = 3
        Spline = 4
        FastLine = 6
    End Enum

    Public Enum ChartDashStyle
        Dash = 1
        DashDot = 2
        Solid = 5
    End Enum

    Public Enum DateTimeIntervalType
        Auto = 0
    End Enum

    Public Enum AxisType
        Primary = 0
        Secondary = 1
    End Enum

    Public Enum AxisEnabled
        Auto = 0
        [True] = 1
        [False] = 2
    End Enum

    Public MustInherit Class ChartNamedElement
        Public Property Name As String = ""
    End Class

    ''' <summary>Elements looked up by index or by name; a name is used once. Changes repaint the chart.</summary>
    Public Class ChartNamedElementCollection(Of T As ChartNamedElement)
        Inherits Collection(Of T)
        Friend Owner As Chart

        Default Public Overloads ReadOnly Property Item(name As String) As T
            Get
                Dim found = FindByName(name)
                If found Is Nothing Then Throw New ArgumentException("'" & name & "' is not in the collection.")
                Return found
            End Get
        End Property

        Public Function FindByName(name As String) As T
            Return Me.FirstOrDefault(Function(x) x.Name = name)
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            If item.Name = "" Then item.Name = GetType(T).Name & (Count + 1).ToString
            If FindByName(item.Name) IsNot Nothing Then Throw New ArgumentException("'" & item.Name & "' is already in the collection.")
            MyBase.InsertItem(index, item)
            Changed()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Changed()
        End Sub

        Friend Sub Changed()
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub
    End Class

    Public Class ChartAreaCollection
        Inherits ChartNamedElementCollection(Of ChartArea)
    End Class

    Public Class SeriesCollection
        Inherits ChartNamedElementCollection(Of Series)

        Public Overloads Function Add(name As String) As Series
            Dim s As New Series(name)
            Add(s)
            Return s
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As Series)
            item.Chart = Owner
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    Public Class Grid
        Public Property Enabled As Boolean = True
        Public Property Interval As Double = Double.NaN
        Public Property IntervalOffset As Double
        Public Property IntervalType As DateTimeIntervalType
        Public Property IntervalOffsetType As DateTimeIntervalType
        Public Property LineColor As Color = Color.Black
        Public Property LineDashStyle As ChartDashStyle = ChartDashStyle.Solid
    End Class

    Public Class Axis
        Public Property Enabled As AxisEnabled = AxisEnabled.Auto
        Public Property Minimum As Double = Double.NaN
        Public Property Maximum As Double = Double.NaN
        Public Property Interval As Double
        Public Property IsLogarithmic As Boolean
        Public Property IsStartedFromZero As Boolean = True
        Public Property Title As String = ""
        Public Property TitleFont As New Font("Microsoft Sans Serif", 8)
        Public Property TitleForeColor As Color = Color.Black
        Public Property LineColor As Color = Color.Black
        Public Property LineWidth As Integer = 1
        Public Property LineDashStyle As ChartDashStyle = ChartDashStyle.Solid
        Public Property InterlacedColor As Color = Color.Empty
        Public Property MajorGrid As New Grid
        Public Property MinorGrid As New Grid With {.Enabled = False}

        ' Range in use for the current paint (log10 of the values on a logarithmic axis)
        Friend Lo, Hi As Double

        Friend Function Scaled(v As Double) As Double
            Return If(IsLogarithmic, Math.Log10(v), v)
        End Function

        ''' <summary>Sets Lo/Hi from Minimum/Maximum, or from the values of the series drawn against this axis.</summary>
        Friend Sub FitTo(values As IEnumerable(Of Double))
            ' On a logarithmic axis, zero and negative values are left out of the range here, and
            ' their points are left out again when the series are drawn; the .NET Chart instead
            ' throws an exception when a logarithmic axis has to show such a value.
            Dim vals = values.Where(Function(v) Not Double.IsNaN(v) AndAlso (Not IsLogarithmic OrElse v > 0)).ToList()
            Dim dataLo = If(vals.Count > 0, vals.Min(), If(IsLogarithmic, 1.0, 0.0))
            Dim dataHi = If(vals.Count > 0, vals.Max(), If(IsLogarithmic, 10.0, 1.0))
            If Not IsLogarithmic AndAlso IsStartedFromZero AndAlso Double.IsNaN(Minimum) Then
                dataLo = Math.Min(dataLo, 0) : dataHi = Math.Max(dataHi, 0)
            End If
            Lo = Scaled(If(Double.IsNaN(Minimum), dataLo, Minimum))
            Hi = Scaled(If(Double.IsNaN(Maximum), dataHi, Maximum))
            If IsLogarithmic Then
                If Double.IsNaN(Minimum) Then Lo = Math.Floor(Lo)
                If Double.IsNaN(Maximum) Then Hi = Math.Ceiling(Hi)
            ElseIf Double.IsNaN(Minimum) OrElse Double.IsNaN(Maximum) Then
                Dim st = StepSize(0)
                If Double.IsNaN(Minimum) Then Lo = Math.Floor(Lo / st) * st
                If Double.IsNaN(Maximum) Then Hi = Math.Ceiling(Hi / st) * st
            End If
            If Hi <= Lo Then Hi = Lo + 1
        End Sub

        ''' <summary>Step between labels/grid lines (in decades on a logarithmic axis).</summary>
        Friend Function StepSize(gridInterval As Double) As Double
            If gridInterval > 0 Then Return gridInterval
            If Interval > 0 Then Return Interval
            If IsLogarithmic Then Return 1
            Dim raw = (Hi - Lo) / 5
            If raw <= 0 Then raw = 1
            Dim p = Math.Pow(10, Math.Floor(Math.Log10(raw)))
            For Each m In {1, 2, 5, 10}
                If m * p >= raw Then Return m * p
            Next
            Return 10 * p
        End Function

        ''' <summary>Positions (in Lo..Hi units) of the lines/labels for the given step.</summary>
        Friend Function Ticks(stepSize As Double, offset As Double) As List(Of Double)
            Dim list As New List(Of Double)
            Dim t = Math.Ceiling((Lo - offset) / stepSize - 0.000001) * stepSize + offset
            While t <= Hi + stepSize * 0.000001 AndAlso list.Count < 200
                list.Add(t)
                t += stepSize
            End While
            Return list
        End Function

        Friend Function Label(t As Double) As String
            Return If(IsLogarithmic, Math.Pow(10, t), t).ToString("G6")
        End Function
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement
        Public Property AxisX As New Axis
        Public Property AxisX2 As New Axis
        Public Property AxisY As New Axis
        Public Property AxisY2 As New Axis
        Public Property BackColor As Color = Color.Empty
        Public Property ShadowColor As Color = Color.Empty
    End Class

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double()

        Public Sub New(xValue As Double, yValue As Double)
            Me.XValue = xValue
            YValues = {yValue}
        End Sub
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)
        Private ReadOnly series As Series

        Friend Sub New(series As Series)
            Me.series = series
        End Sub

        Public Function AddXY(xValue As Object, yValue As Object) As Integer
            Add(New DataPoint(Convert.ToDouble(xValue), Convert.ToDouble(yValue)))
            Return Count - 1
        End Function

        ''' <summary>Replaces the points with one per pair of x and y values.</summary>
        Public Sub DataBindXY(xValues As IEnumerable, yValues As IEnumerable)
            Dim xs = xValues.Cast(Of Object)().ToList(), ys = yValues.Cast(Of Object)().ToList()
            Items.Clear()
            For i = 0 To Math.Min(xs.Count, ys.Count) - 1
                Items.Add(New DataPoint(Convert.ToDouble(xs(i)), Convert.ToDouble(ys(i))))
            Next
            Changed()
        End Sub

        ''' <summary>Replaces the points with one per record of the source, x and y read from the named fields.</summary>
        Public Sub DataBind(dataSource As IEnumerable, xField As String, yFields As String, otherFields As String)
            Items.Clear()
            For Each record In dataSource
                Dim props = TypeDescriptor.GetProperties(record)
                ' yFields is read as one field name and otherFields is ignored in this stub,
                ' whereas the .NET Chart takes a comma-separated list of y fields and binds the
                ' fields named in otherFields to point properties such as labels and tooltips.
                Items.Add(New DataPoint(Convert.ToDouble(props(xField).GetValue(record)), Convert.ToDouble(props(yFields).GetValue(record))))
            Next
            Changed()
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As DataPoint)
            MyBase.InsertItem(index, item)
            Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Changed()
        End Sub

        Private Sub Changed()
            If series.Chart IsNot Nothing Then series.Chart.Invalidate()
        End Sub
    End Class

    Public Class Series
        Inherits ChartNamedElement
        Public Property ChartArea As String = ""
        Public Property ChartType As SeriesChartType = SeriesChartType.Line
        Public Property Color As Color = Color.Empty
        Public Property BorderWidth As Integer = 1
        Public Property BorderDashStyle As ChartDashStyle = ChartDashStyle.Solid
        Public Property MarkerColor As Color = Color.Empty
        Public Property YAxisType As AxisType = AxisType.Primary
        Public ReadOnly Property Points As DataPointCollection
        Friend Chart As Chart

        Public Sub New()
            Points = New DataPointCollection(Me)
        End Sub

        Public Sub New(name As String)
            Me.New()
            Me.Name = name
        End Sub
    End Class

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Private Shared ReadOnly Palette As Color() = {Color.FromArgb(65, 140, 240), Color.FromArgb(252, 180, 65), Color.FromArgb(224, 64, 10),
            Color.FromArgb(5, 100, 146), Color.FromArgb(191, 191, 191), Color.FromArgb(26, 59, 105), Color.FromArgb(255, 227, 130),
            Color.FromArgb(18, 156, 221), Color.FromArgb(202, 107, 75), Color.FromArgb(0, 92, 219)}

        Public ReadOnly Property ChartAreas As New ChartAreaCollection With {.Owner = Me}
        Public ReadOnly Property Series As New SeriesCollection With {.Owner = Me}
        Public Property BackSecondaryColor As Color = Color.Empty
        Public Property BorderlineColor As Color = Color.Empty
        Public Property BorderlineWidth As Integer = 1
        Public Property BorderlineDashStyle As ChartDashStyle = ChartDashStyle.Solid

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
            BackColor = Color.White
        End Sub

        Private Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Private Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Private Shared Function MakePen(c As Color, width As Integer, style As ChartDashStyle) As Pen
            Dim p As New Pen(c, Math.Max(1, width))
            If style = ChartDashStyle.Dash Then p.DashStyle = DashStyle.Dash
            If style = ChartDashStyle.DashDot Then p.DashStyle = DashStyle.DashDot
            Return p
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g = e.Graphics
            g.Clear(BackColor)
            ' Chart areas share the height, one under the other
            For i = 0 To ChartAreas.Count - 1
                Dim h = ClientSize.Height \ ChartAreas.Count
                DrawArea(g, ChartAreas(i), i, New Rectangle(0, i * h, ClientSize.Width, h))
            Next
            If BorderlineColor <> Color.Empty AndAlso BorderlineWidth > 0 Then
                Using p = MakePen(BorderlineColor, BorderlineWidth, BorderlineDashStyle)
                    g.DrawRectangle(p, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1)
                End Using
            End If
        End Sub

        Private Sub DrawArea(g As Graphics, area As ChartArea, areaIndex As Integer, bounds As Rectangle)
            ' A series with no chart area named goes to the first one
            Dim list = Series.Where(Function(s) s.ChartArea = area.Name OrElse (areaIndex = 0 AndAlso ChartAreas.FindByName(s.ChartArea) Is Nothing)).ToList()
            Dim onY2 = list.Where(Function(s) s.YAxisType = AxisType.Secondary).ToList()
            Dim onY = list.Except(onY2).ToList()
            area.AxisX.FitTo(list.SelectMany(Function(s) s.Points.Select(Function(p) p.XValue)))
            area.AxisY.FitTo(onY.SelectMany(Function(s) s.Points.Select(Function(p) p.YValues(0))))
            area.AxisY2.FitTo(onY2.SelectMany(Function(s) s.Points.Select(Function(p) p.YValues(0))))
            Dim showY2 = area.AxisY2.Enabled = AxisEnabled.True OrElse (area.AxisY2.Enabled = AxisEnabled.Auto AndAlso onY2.Count > 0)

            ' Room for tick labels and titles around the plot
            Dim lineH = CInt(g.MeasureString("0", Font).Height)
            Dim labelW = Function(ax As Axis) CInt(ax.Ticks(ax.StepSize(0), 0).Select(Function(t) g.MeasureString(ax.Label(t), Font).Width).DefaultIfEmpty(0).Max())
            Dim titleH = Function(ax As Axis) If(ax.Title = "", 0, CInt(g.MeasureString(ax.Title, ax.TitleFont).Height))
            Dim left = bounds.Left + 6 + titleH(area.AxisY) + labelW(area.AxisY) + 4
            Dim right = bounds.Right - 10 - If(showY2, titleH(area.AxisY2) + labelW(area.AxisY2) + 4, 0)
            Dim top = bounds.Top + 10
            Dim bottom = bounds.Bottom - 6 - titleH(area.AxisX) - lineH - 4
            If right <= left + 10 OrElse bottom <= top + 10 Then Return
            Dim plot = Rectangle.FromLTRB(left, top, right, bottom)

            If area.BackColor <> Color.Empty Then
                Using b As New SolidBrush(area.BackColor) : g.FillRectangle(b, plot) : End Using
            End If

            Dim px = Function(v As Double) CSng(plot.Left + (area.AxisX.Scaled(v) - area.AxisX.Lo) / (area.AxisX.Hi - area.AxisX.Lo) * plot.Width)
            Dim py = Function(ax As Axis, v As Double) CSng(plot.Bottom - (ax.Scaled(v) - ax.Lo) / (ax.Hi - ax.Lo) * plot.Height)
            Dim xAt = Function(t As Double) CSng(plot.Left + (t - area.AxisX.Lo) / (area.AxisX.Hi - area.AxisX.Lo) * plot.Width)
            Dim yAt = Function(ax As Axis, t As Double) CSng(plot.Bottom - (t - ax.Lo) / (ax.Hi - ax.Lo) * plot.Height)

            ' Grid lines: minor first, then major
            Dim axes = {area.AxisX, area.AxisY, area.AxisY2}
            For Each ax In axes
                If ax Is area.AxisY2 AndAlso Not showY2 Then Continue For
                If ax.Enabled = AxisEnabled.False Then Continue For
                For Each grd In {ax.MinorGrid, ax.MajorGrid}
                    If Not grd.Enabled Then Continue For
                    Dim positions As List(Of Double)
                    If grd Is ax.MinorGrid AndAlso ax.IsLogarithmic Then
                        ' 2..9 times each decade
                        positions = New List(Of Double)
                        For d = Math.Floor(ax.Lo) To Math.Ceiling(ax.Hi)
                            For m = 2 To 9
                                Dim t = d + Math.Log10(m)
                                If t > ax.Lo AndAlso t < ax.Hi Then positions.Add(t)
                            Next
                        Next
                    Else
                        positions = ax.Ticks(ax.StepSize(If(Double.IsNaN(grd.Interval), 0, grd.Interval)), grd.IntervalOffset)
                    End If
                    Using p = MakePen(grd.LineColor, 1, grd.LineDashStyle)
                        For Each t In positions
                            If ax Is area.AxisX Then
                                g.DrawLine(p, xAt(t), plot.Top, xAt(t), plot.Bottom)
                            Else
                                g.DrawLine(p, plot.Left, yAt(ax, t), plot.Right, yAt(ax, t))
                            End If
                        Next
                    End Using
                Next
            Next

            ' Axis lines, tick labels and titles
            Using textBrush As New SolidBrush(ForeColor)
                If area.AxisX.Enabled <> AxisEnabled.False Then
                    Using p = MakePen(area.AxisX.LineColor, area.AxisX.LineWidth, area.AxisX.LineDashStyle) : g.DrawLine(p, plot.Left, plot.Bottom, plot.Right, plot.Bottom) : End Using
                    For Each t In area.AxisX.Ticks(area.AxisX.StepSize(0), 0)
                        Dim s = area.AxisX.Label(t)
                        g.DrawString(s, Font, textBrush, xAt(t) - g.MeasureString(s, Font).Width / 2, plot.Bottom + 2)
                    Next
                    DrawTitle(g, area.AxisX, New PointF((plot.Left + plot.Right) / 2.0F, plot.Bottom + lineH + 4), 0)
                End If
                For Each ax In {area.AxisY, area.AxisY2}
                    Dim isY2 = ax Is area.AxisY2
                    If (isY2 AndAlso Not showY2) OrElse ax.Enabled = AxisEnabled.False Then Continue For
                    Dim x = If(isY2, plot.Right, plot.Left)
                    Using p = MakePen(ax.LineColor, ax.LineWidth, ax.LineDashStyle) : g.DrawLine(p, x, plot.Top, x, plot.Bottom) : End Using
                    For Each t In ax.Ticks(ax.StepSize(0), 0)
                        Dim s = ax.Label(t)
                        Dim sz = g.MeasureString(s, Font)
                        g.DrawString(s, Font, textBrush, If(isY2, x + 2, x - 2 - sz.Width), yAt(ax, t) - sz.Height / 2)
                    Next
                    Dim off = labelW(ax) + 4 + titleH(ax) / 2.0F
                    DrawTitle(g, ax, New PointF(If(isY2, x + off, x - off), (plot.Top + plot.Bottom) / 2.0F), If(isY2, 90, -90))
                Next
            End Using

            ' Series
            Dim state = g.Save()
            g.SetClip(plot)
            g.SmoothingMode = SmoothingMode.AntiAlias
            For Each s In list
                Dim ax = If(s.YAxisType = AxisType.Secondary, area.AxisY2, area.AxisY)
                Dim pts = s.Points.Where(Function(p) Not area.AxisX.IsLogarithmic OrElse p.XValue > 0).
                    Where(Function(p) Not ax.IsLogarithmic OrElse p.YValues(0) > 0).
                    Select(Function(p) New PointF(px(p.XValue), py(ax, p.YValues(0)))).ToArray()
                Dim c = If(s.Color = Color.Empty, Palette(Series.IndexOf(s) Mod Palette.Length), s.Color)
                If s.ChartType = SeriesChartType.Point Then
                    Using b As New SolidBrush(If(s.MarkerColor = Color.Empty, c, s.MarkerColor))
                        For Each pt In pts
                            g.FillEllipse(b, pt.X - 3, pt.Y - 3, 6, 6)
                        Next
                    End Using
                ElseIf pts.Length > 1 Then
                    Using p = MakePen(c, s.BorderWidth, s.BorderDashStyle)
                        If s.ChartType = SeriesChartType.Spline Then g.DrawCurve(p, pts) Else g.DrawLines(p, pts)
                    End Using
                End If
            Next
            g.Restore(state)
        End Sub

        Private Shared Sub DrawTitle(g As Graphics, ax As Axis, center As PointF, angle As Single)
            If ax.Title = "" Then Return
            Dim state = g.Save()
            g.TranslateTransform(center.X, center.Y)
            g.RotateTransform(angle)
            Using b As New SolidBrush(ax.TitleForeColor), sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                g.DrawString(ax.Title, ax.TitleFont, b, 0, 0, sf)
            End Using
            g.Restore(state)
        End Sub
    End Class
End Namespace

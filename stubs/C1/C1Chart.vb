' Stands in for ComponentOne C1Chart 2-D (C1.Win.C1Chart): a chart control holding chart groups,
' X/Y data series, axes and header/footer titles, and drawing the series scaled to its axes.
' A series with a fill colour is drawn as an area under its line, any other series as a line.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace C1.Win.C1Chart

    Public Enum AnnotationMethodEnum
        Values
        ValueLabels
    End Enum

    Public Enum CompassEnum
        North
        South
        East
        West
    End Enum

    Public Enum SymbolShapeEnum
        None
        Dot
        Box
    End Enum

    ''' <summary>A 2-D chart: two chart groups of X/Y series drawn against the X and Y axes.</summary>
    Public Class C1Chart
        Inherits Control
        Implements ISupportInitialize

        Private mBorderStyle As BorderStyle = BorderStyle.None
        Public ReadOnly Property ChartGroups As ChartGroups
        Public ReadOnly Property ChartArea As Area
        Public ReadOnly Property Header As Title
        Public ReadOnly Property Footer As Title
        ''' <summary>The designer's saved layout; this stand-in does not read it, Nothing is accepted.</summary>
        Public Property PropBag As String

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
            MyBase.BackColor = Color.White
            ChartGroups = New ChartGroups(Me)
            ChartArea = New Area(Me)
            Header = New Title(Me)
            Footer = New Title(Me)
        End Sub

        Public Property BorderStyle As BorderStyle
            Get
                Return mBorderStyle
            End Get
            Set(value As BorderStyle)
                mBorderStyle = value
                Invalidate()
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Draw(e.Graphics, ClientRectangle)
        End Sub

        ''' <summary>Draws titles, legend, axes and every series into the given rectangle.</summary>
        Private Sub Draw(g As Graphics, bounds As Rectangle)
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim area = Rectangle.Inflate(bounds, -6, -6)
            area = DrawTitle(g, Header, area, True)
            area = DrawTitle(g, Footer, area, False)
            Dim series As New List(Of ChartDataSeries)
            For Each grp In ChartGroups.ChartGroupsCollection
                series.AddRange(grp.ChartData.SeriesList.Items)
            Next
            area = DrawLegend(g, series, area)
            Dim ax = ChartArea.AxisX, ay = ChartArea.AxisY
            ' Only the X axis's Compass is read here, and only North moves it to the top. The Y
            ' axis always stays on the left whatever its Compass, whereas C1Chart places a Y axis
            ' set to East on the right.
            Dim north = ax.Compass = CompassEnum.North
            Dim fx = If(ax.Font, Font), fy = If(ay.Font, Font)
            Dim plot = Rectangle.FromLTRB(area.Left + CInt(g.MeasureString("00000", fy).Width), area.Top + If(north, fx.Height + 8, fy.Height \ 2),
                                          area.Right - 12, area.Bottom - If(north, fy.Height \ 2, fx.Height + 8))
            If plot.Width < 10 OrElse plot.Height < 10 Then Return
            Dim xr = ax.Range(series, True), yr = ay.Range(series, False)
            Dim toX = Function(v As Double) CSng(plot.Left + (v - xr.Item1) / (xr.Item2 - xr.Item1) * plot.Width)
            Dim toY = Function(v As Double) CSng(plot.Bottom - (v - yr.Item1) / (yr.Item2 - yr.Item1) * plot.Height)
            ' Both axis lines are drawn with the X axis's Thickness, so AxisY.Thickness has no
            ' effect in this stub. C1Chart draws each axis with its own thickness.
            Using gridPen As New Pen(Color.Gainsboro), axisPen As New Pen(ForeColor, Math.Max(1, ax.Thickness)), br As New SolidBrush(ForeColor)
                Dim lastRight = Single.MinValue
                For Each t In ax.Ticks(xr)
                    Dim px = toX(t.Item1)
                    Dim sz = g.MeasureString(t.Item2, fx)
                    g.DrawLine(gridPen, px, plot.Top, px, plot.Bottom)
                    If px - sz.Width / 2 > lastRight Then
                        g.DrawString(t.Item2, fx, br, px - sz.Width / 2, If(north, plot.Top - sz.Height - 4, plot.Bottom + 4))
                        lastRight = px + sz.Width / 2
                    End If
                Next
                For Each t In ay.Ticks(yr)
                    Dim py = toY(t.Item1)
                    Dim sz = g.MeasureString(t.Item2, fy)
                    g.DrawLine(gridPen, plot.Left, py, plot.Right, py)
                    g.DrawString(t.Item2, fy, br, plot.Left - sz.Width - 3, py - sz.Height / 2)
                Next
                g.DrawLine(axisPen, plot.Left, plot.Top, plot.Left, plot.Bottom)
                g.DrawLine(axisPen, plot.Left, If(north, plot.Top, plot.Bottom), plot.Right, If(north, plot.Top, plot.Bottom))
            End Using
            Dim oldClip = g.Clip
            g.SetClip(plot)
            For Each s In series
                Dim pts = s.Points().Select(Function(p) New PointF(toX(p.X), toY(p.Y))).ToArray()
                If pts.Length = 0 Then Continue For
                If Not s.FillStyle.Color1.IsEmpty AndAlso pts.Length > 1 Then
                    Dim baseY = toY(Math.Max(yr.Item1, Math.Min(0, yr.Item2)))
                    Dim poly As New List(Of PointF) From {New PointF(pts(0).X, baseY)}
                    poly.AddRange(pts)
                    poly.Add(New PointF(pts(pts.Length - 1).X, baseY))
                    Using fill As New SolidBrush(Color.FromArgb(170, s.FillStyle.Color1))
                        g.FillPolygon(fill, poly.ToArray())
                    End Using
                End If
                Using pen As New Pen(s.LineStyle.Color, Math.Max(1, s.LineStyle.Thickness))
                    If pts.Length > 1 Then g.DrawLines(pen, pts)
                End Using
                If s.SymbolStyle.Shape <> SymbolShapeEnum.None Then
                    Using sb As New SolidBrush(s.LineStyle.Color)
                        For Each p In pts
                            If s.SymbolStyle.Shape = SymbolShapeEnum.Box Then g.FillRectangle(sb, p.X - 3, p.Y - 3, 6, 6) Else g.FillEllipse(sb, p.X - 3, p.Y - 3, 6, 6)
                        Next
                    End Using
                End If
            Next
            g.Clip = oldClip
            Select Case BorderStyle
                Case BorderStyle.FixedSingle : ControlPaint.DrawBorder(g, bounds, Color.Black, ButtonBorderStyle.Solid)
                Case BorderStyle.Fixed3D : ControlPaint.DrawBorder3D(g, bounds)
            End Select
        End Sub

        Private Function DrawTitle(g As Graphics, t As Title, area As Rectangle, top As Boolean) As Rectangle
            If Not t.Visible OrElse String.IsNullOrWhiteSpace(t.Text) Then Return area
            Dim f As New Font(Font.FontFamily, Font.Size + 2, FontStyle.Bold)
            Dim sz = g.MeasureString(t.Text, f)
            Using br As New SolidBrush(ForeColor)
                g.DrawString(t.Text, f, br, area.Left + (area.Width - sz.Width) / 2, If(top, area.Top, area.Bottom - sz.Height))
            End Using
            f.Dispose()
            Dim h = CInt(sz.Height) + 4
            Return If(top, Rectangle.FromLTRB(area.Left, area.Top + h, area.Right, area.Bottom), Rectangle.FromLTRB(area.Left, area.Top, area.Right, area.Bottom - h))
        End Function

        Private Function DrawLegend(g As Graphics, series As List(Of ChartDataSeries), area As Rectangle) As Rectangle
            Dim named = series.Where(Function(s) Not String.IsNullOrEmpty(s.Label)).ToList()
            If named.Count = 0 Then Return area
            Dim w = CInt(named.Max(Function(s) g.MeasureString(s.Label, Font).Width)) + 24
            Dim y = area.Top + 4
            Using br As New SolidBrush(ForeColor)
                For Each s In named
                    Using sb As New SolidBrush(If(s.FillStyle.Color1.IsEmpty, s.LineStyle.Color, s.FillStyle.Color1))
                        g.FillRectangle(sb, area.Right - w, y + 3, 14, Font.Height - 6)
                    End Using
                    g.DrawString(s.Label, Font, br, area.Right - w + 18, y)
                    y += Font.Height + 2
                Next
            End Using
            Return Rectangle.FromLTRB(area.Left, area.Top, area.Right - w - 6, area.Bottom)
        End Function
    End Class

    ''' <summary>The chart's two groups, reached by index or through ChartGroupsCollection.</summary>
    Public Class ChartGroups
        Public ReadOnly Property ChartGroupsCollection As ReadOnlyCollection(Of ChartGroup)

        Friend Sub New(owner As C1Chart)
            ChartGroupsCollection = New ReadOnlyCollection(Of ChartGroup)({New ChartGroup(owner), New ChartGroup(owner)})
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As ChartGroup
            Get
                Return ChartGroupsCollection(index)
            End Get
        End Property
    End Class

    Public Class ChartGroup
        Public ReadOnly Property ChartData As ChartData

        Friend Sub New(owner As C1Chart)
            ChartData = New ChartData(owner)
        End Sub
    End Class

    ''' <summary>A group's data: its list of series; indexing it reaches a series directly.</summary>
    Public Class ChartData
        Public ReadOnly Property SeriesList As ChartDataSeriesCollection

        Friend Sub New(owner As C1Chart)
            SeriesList = New ChartDataSeriesCollection(owner)
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As ChartDataSeries
            Get
                Return SeriesList(index)
            End Get
        End Property
    End Class

    ''' <summary>The series of a group. Reaching a series past the end adds empty series up to it,
    ''' as the designed layout (which held the series) is not read.</summary>
    Public Class ChartDataSeriesCollection
        Private ReadOnly mOwner As C1Chart
        Friend ReadOnly Items As New List(Of ChartDataSeries)

        Friend Sub New(owner As C1Chart)
            mOwner = owner
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As ChartDataSeries
            Get
                While Items.Count <= index
                    AddNewSeries()
                End While
                Return Items(index)
            End Get
        End Property

        Public Function AddNewSeries() As ChartDataSeries
            Dim s As New ChartDataSeries(mOwner, Items.Count)
            Items.Add(s)
            mOwner.Invalidate()
            Return s
        End Function

        Public Sub RemoveAll()
            Items.Clear()
            mOwner.Invalidate()
        End Sub
    End Class

    Public Class ChartDataSeries
        Private Shared ReadOnly Palette As Color() = {Color.DarkTurquoise, Color.Blue, Color.Red, Color.Green, Color.DarkOrange, Color.Purple, Color.Brown, Color.Magenta, Color.Olive, Color.Teal}
        Public ReadOnly Property X As ChartDataArray
        Public ReadOnly Property Y As ChartDataArray
        Public ReadOnly Property LineStyle As New ChartLineStyle
        Public ReadOnly Property FillStyle As New ChartFillStyle
        Public ReadOnly Property SymbolStyle As New ChartSymbolStyle
        ''' <summary>Legend text; Nothing or empty leaves the series out of the legend.</summary>
        Public Property Label As String

        Friend Sub New(owner As C1Chart, index As Integer)
            X = New ChartDataArray(owner)
            Y = New ChartDataArray(owner)
            LineStyle.Color = Palette(index Mod Palette.Length)
        End Sub

        ''' <summary>The X/Y pairs; without X values the index is the X value.</summary>
        Friend Function Points() As List(Of PointD)
            Dim n = If(X.Values.Count = 0, Y.Values.Count, Math.Min(X.Values.Count, Y.Values.Count))
            Dim result As New List(Of PointD)
            For i = 0 To n - 1
                Dim xv = If(X.Values.Count = 0, i, X.Values(i)), yv = Y.Values(i)
                If Not Double.IsNaN(xv) AndAlso Not Double.IsNaN(yv) Then result.Add(New PointD With {.X = xv, .Y = yv})
            Next
            Return result
        End Function
    End Class

    Friend Structure PointD
        Public X As Double
        Public Y As Double
    End Structure

    Public Class ChartLineStyle
        Public Property Color As Color
        Friend Property Thickness As Integer = 2
    End Class

    Public Class ChartFillStyle
        ''' <summary>Fill colour under the series' line; empty (the default) draws only the line.</summary>
        Public Property Color1 As Color = Color.Empty
    End Class

    Public Class ChartSymbolStyle
        Public Property Shape As SymbolShapeEnum = SymbolShapeEnum.None
    End Class

    ''' <summary>The X or Y values of a series.</summary>
    Public Class ChartDataArray
        Private ReadOnly mOwner As C1Chart
        Friend ReadOnly Values As New List(Of Double)

        Friend Sub New(owner As C1Chart)
            mOwner = owner
        End Sub

        ''' <summary>Replaces the values with the elements of a numeric array.</summary>
        Public Sub CopyDataIn(data As Array)
            Values.Clear()
            For Each v In data
                Values.Add(Convert.ToDouble(v))
            Next
            mOwner.Invalidate()
        End Sub

        Public Sub Add(value As Double)
            Values.Add(value)
            mOwner.Invalidate()
        End Sub
    End Class

    Public Class Area
        Public ReadOnly Property AxisX As Axis
        Public ReadOnly Property AxisY As Axis

        Friend Sub New(owner As C1Chart)
            AxisX = New Axis(owner)
            AxisY = New Axis(owner)
        End Sub

        ''' <summary>The axis named "X" or "Y".</summary>
        Public ReadOnly Property Axes(name As String) As Axis
            Get
                Select Case name.ToUpperInvariant()
                    Case "X" : Return AxisX
                    Case "Y" : Return AxisY
                End Select
                ' Any other name, including "Y2", throws in this stub, while C1Chart also has a
                ' second Y axis reached by that name.
                Throw New ArgumentException("No axis named " & name)
            End Get
        End Property
    End Class

    ''' <summary>An axis: range (automatic until Min/Max are set), annotation and labels.</summary>
    Public Class Axis
        Private ReadOnly mOwner As C1Chart
        Private mMin As Double = Double.NaN
        Private mMax As Double = Double.NaN
        Public Property AnnoMethod As AnnotationMethodEnum = AnnotationMethodEnum.Values
        Public Property Compass As CompassEnum = CompassEnum.South
        ''' <summary>Label font; Nothing uses the chart's font.</summary>
        Public Property Font As Font
        Public Property Thickness As Integer = 1
        Public ReadOnly Property ValueLabels As New ValueLabelsCollection

        Friend Sub New(owner As C1Chart)
            mOwner = owner
        End Sub

        Public Property Min As Double
            Get
                Return mMin
            End Get
            Set(value As Double)
                mMin = value
                mOwner.Invalidate()
            End Set
        End Property

        Public Property Max As Double
            Get
                Return mMax
            End Get
            Set(value As Double)
                mMax = value
                mOwner.Invalidate()
            End Set
        End Property

        ''' <summary>The shown range: Min/Max where set, otherwise taken from the data.</summary>
        Friend Function Range(series As List(Of ChartDataSeries), isX As Boolean) As Tuple(Of Double, Double)
            Dim vals = series.SelectMany(Function(s) s.Points()).Select(Function(p) If(isX, p.X, p.Y)).ToList()
            Dim lo = If(vals.Count = 0, 0, vals.Min()), hi = If(vals.Count = 0, 1, vals.Max())
            If Not isX Then
                lo = Math.Min(0, lo)
                hi += (hi - lo) * 0.05
            End If
            If Not Double.IsNaN(mMin) Then lo = mMin
            If Not Double.IsNaN(mMax) Then hi = mMax
            If hi <= lo Then hi = lo + 1
            Return Tuple.Create(lo, hi)
        End Function

        ''' <summary>Positions and texts of the annotations within the range.</summary>
        Friend Function Ticks(r As Tuple(Of Double, Double)) As List(Of Tuple(Of Double, String))
            If AnnoMethod = AnnotationMethodEnum.ValueLabels Then
                Return ValueLabels.Items.Where(Function(t) t.Item1 >= r.Item1 AndAlso t.Item1 <= r.Item2).ToList()
            End If
            Dim raw = (r.Item2 - r.Item1) / 8
            Dim mag = Math.Pow(10, Math.Floor(Math.Log10(raw)))
            Dim f = raw / mag
            Dim [step] = mag * If(f <= 1, 1, If(f <= 2, 2, If(f <= 5, 5, 10)))
            Dim result As New List(Of Tuple(Of Double, String))
            Dim v = Math.Ceiling(r.Item1 / [step]) * [step]
            While v <= r.Item2 + [step] / 1000
                result.Add(Tuple.Create(v, Math.Round(v, 6).ToString()))
                v += [step]
            End While
            Return result
        End Function
    End Class

    Public Class ValueLabelsCollection
        Friend ReadOnly Items As New List(Of Tuple(Of Double, String))

        ''' <summary>Puts a text label at an axis value.</summary>
        Public Sub Add(value As Double, text As String)
            Items.Add(Tuple.Create(value, text))
        End Sub
    End Class

    ''' <summary>Header or footer text of the chart.</summary>
    Public Class Title
        Private ReadOnly mOwner As C1Chart
        Private mText As String
        Private mVisible As Boolean = True

        Friend Sub New(owner As C1Chart)
            mOwner = owner
        End Sub

        Public Property Text As String
            Get
                Return mText
            End Get
            Set(value As String)
                mText = value
                mOwner.Invalidate()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return mVisible
            End Get
            Set(value As Boolean)
                mVisible = value
                mOwner.Invalidate()
            End Set
        End Property
    End Class

End Namespace

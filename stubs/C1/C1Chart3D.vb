' Stands in for ComponentOne C1Chart3D (C1.Win.C1Chart3D): a chart control that draws its grid
' of values as a projected surface, turned by the view's X/Y/Z rotations (degrees).
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace C1.Win.C1Chart3D

    Public Class C1Chart3D
        Inherits Control
        Implements ISupportInitialize

        Public ReadOnly Property ChartArea As Chart3DArea
        Public ReadOnly Property ChartGroups As Chart3DGroups
        ''' <summary>The designer's saved layout; this stand-in does not read it, Nothing is accepted.</summary>
        Public Property PropBag As String

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
            MyBase.BackColor = Color.White
            ChartArea = New Chart3DArea(Me)
            ChartGroups = New Chart3DGroups(Me)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Draw(e.Graphics, ClientRectangle)
        End Sub

        ''' <summary>Board (first index), distance (second index) and value axes are scaled into a box,
        ''' turned by the view, and the cells are painted far to near, coloured by height.</summary>
        Private Sub Draw(g As Graphics, bounds As Rectangle)
            Dim grid = ChartGroups.Group0.ChartData.SetGrid
            Dim nx = grid.CountX, ny = grid.CountY
            If nx < 2 OrElse ny < 2 Then Return
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim zMax = 0.0, zMin = 0.0
            For i = 0 To nx - 1
                For j = 0 To ny - 1
                    zMax = Math.Max(zMax, grid(i, j))
                    zMin = Math.Min(zMin, grid(i, j))
                Next
            Next
            If zMax - zMin <= 0 Then zMax = zMin + 1
            Dim view = ChartArea.View
            Dim rz = view.RotationZ * Math.PI / 180, rx = view.RotationX * Math.PI / 180, ry = view.RotationY * Math.PI / 180
            ' x across the boards (-1..1), y along the lane (-1.5..1.5), z up (0..1): returns screen x, screen up, depth.
            Dim project = Function(i As Double, j As Double, v As Double)
                              Dim x = i / (nx - 1) * 2 - 1, y = (j / (ny - 1) * 2 - 1) * 1.5, z = (v - zMin) / (zMax - zMin)
                              Dim x1 = x * Math.Cos(rz) - y * Math.Sin(rz), y1 = x * Math.Sin(rz) + y * Math.Cos(rz)
                              Dim up = y1 * Math.Cos(rx) + z * Math.Sin(rx), depth = z * Math.Cos(rx) - y1 * Math.Sin(rx)
                              Return New Double() {x1 * Math.Cos(ry) - up * Math.Sin(ry), x1 * Math.Sin(ry) + up * Math.Cos(ry), depth}
                          End Function
            Dim corners As New List(Of Double())
            For Each c In {0, nx - 1}
                For Each d In {0, ny - 1}
                    For Each v In {zMin, zMax}
                        corners.Add(project(c, d, v))
                    Next
                Next
            Next
            Dim minX = corners.Min(Function(p) p(0)), maxX = corners.Max(Function(p) p(0))
            Dim minU = corners.Min(Function(p) p(1)), maxU = corners.Max(Function(p) p(1))
            Dim plot = Rectangle.Inflate(bounds, -40, -30)
            Dim scale = Math.Min(plot.Width / Math.Max(maxX - minX, 0.001), plot.Height / Math.Max(maxU - minU, 0.001))
            Dim toScreen = Function(p As Double()) New PointF(CSng(plot.Left + plot.Width / 2 + (p(0) - (minX + maxX) / 2) * scale),
                                                               CSng(plot.Top + plot.Height / 2 - (p(1) - (minU + maxU) / 2) * scale))
            Dim cells As New List(Of Tuple(Of Double, PointF(), Double))
            For i = 0 To nx - 2
                For j = 0 To ny - 2
                    Dim p = {project(i, j, grid(i, j)), project(i + 1, j, grid(i + 1, j)), project(i + 1, j + 1, grid(i + 1, j + 1)), project(i, j + 1, grid(i, j + 1))}
                    Dim h = (grid(i, j) + grid(i + 1, j) + grid(i + 1, j + 1) + grid(i, j + 1)) / 4
                    cells.Add(Tuple.Create(p.Average(Function(q) q(2)), p.Select(toScreen).ToArray(), (h - zMin) / (zMax - zMin)))
                Next
            Next
            Dim o = toScreen(project(0, 0, zMin))
            Dim ends = {Tuple.Create(project(nx - 1, 0, zMin), ChartArea.AxisX.Title), Tuple.Create(project(0, ny - 1, zMin), ChartArea.AxisY.Title), Tuple.Create(project(0, 0, zMax), ChartArea.AxisZ.Title)}
            ' The axes are drawn only as bare lines from the origin corner, with just their titles
            ' at the far ends. C1Chart3D also labels its axes with values.
            Using pen As New Pen(ForeColor)
                For Each a In ends
                    g.DrawLine(pen, o, toScreen(a.Item1))
                Next
            End Using
            Using edge As New Pen(Color.FromArgb(90, Color.Black))
                For Each c In cells.OrderBy(Function(t) t.Item1)
                    Using br As New SolidBrush(HeightColor(c.Item3))
                        g.FillPolygon(br, c.Item2)
                    End Using
                    g.DrawPolygon(edge, c.Item2)
                Next
            End Using
            Using br As New SolidBrush(ForeColor)
                For Each a In ends.Where(Function(t) Not String.IsNullOrEmpty(t.Item2))
                    g.DrawString(a.Item2, Font, br, toScreen(a.Item1))
                Next
            End Using
        End Sub

        ''' <summary>Blue (low) through green and yellow to red (high).</summary>
        Private Shared Function HeightColor(t As Double) As Color
            t = Math.Max(0, Math.Min(1, t))
            Dim stops = {Color.RoyalBlue, Color.LimeGreen, Color.Gold, Color.Red}
            Dim k = Math.Min(2, CInt(Math.Floor(t * 3))), f = t * 3 - k
            Dim a = stops(k), b = stops(k + 1)
            Return Color.FromArgb(CInt(a.R + (CInt(b.R) - a.R) * f), CInt(a.G + (CInt(b.G) - a.G) * f), CInt(a.B + (CInt(b.B) - a.B) * f))
        End Function
    End Class

    Public Class Chart3DArea
        Public ReadOnly Property AxisX As New Chart3DAxis
        Public ReadOnly Property AxisY As New Chart3DAxis
        Public ReadOnly Property AxisZ As New Chart3DAxis
        Public ReadOnly Property View As Chart3DView

        Friend Sub New(owner As C1Chart3D)
            View = New Chart3DView(owner)
        End Sub
    End Class

    Public Class Chart3DAxis
        Public Property Title As String
    End Class

    ''' <summary>View angles in degrees: X tilts from looking down (0) to looking along the lane
    ''' (90), Z turns the lane about its upright axis, Y turns the picture.</summary>
    Public Class Chart3DView
        Private ReadOnly mOwner As C1Chart3D
        Private mX As Integer = 60
        Private mY As Integer
        Private mZ As Integer = -30

        Friend Sub New(owner As C1Chart3D)
            mOwner = owner
        End Sub

        Public Property RotationX As Integer
            Get
                Return mX
            End Get
            Set(value As Integer)
                mX = value
                mOwner.Invalidate()
            End Set
        End Property

        Public Property RotationY As Integer
            Get
                Return mY
            End Get
            Set(value As Integer)
                mY = value
                mOwner.Invalidate()
            End Set
        End Property

        Public Property RotationZ As Integer
            Get
                Return mZ
            End Get
            Set(value As Integer)
                mZ = value
                mOwner.Invalidate()
            End Set
        End Property
    End Class

    Public Class Chart3DGroups
        Public ReadOnly Property Group0 As Chart3DGroup

        Friend Sub New(owner As C1Chart3D)
            Group0 = New Chart3DGroup(owner)
        End Sub
    End Class

    Public Class Chart3DGroup
        Public ReadOnly Property ChartData As Chart3DData

        Friend Sub New(owner As C1Chart3D)
            ChartData = New Chart3DData(owner)
        End Sub
    End Class

    Public Class Chart3DData
        Public ReadOnly Property SetGrid As Chart3DGrid

        Friend Sub New(owner As C1Chart3D)
            SetGrid = New Chart3DGrid(owner)
        End Sub
    End Class

    ''' <summary>Grid of values; it grows to take any non-negative index pair set.</summary>
    Public Class Chart3DGrid
        Private ReadOnly mOwner As C1Chart3D
        Private mValues(-1, -1) As Double
        Friend ReadOnly Property CountX As Integer
        Friend ReadOnly Property CountY As Integer

        Friend Sub New(owner As C1Chart3D)
            mOwner = owner
        End Sub

        Default Public Property Item(i As Integer, j As Integer) As Double
            Get
                If i < 0 OrElse j < 0 Then Throw New ArgumentOutOfRangeException()
                Return If(i < CountX AndAlso j < CountY, mValues(i, j), 0)
            End Get
            Set(value As Double)
                SetValue(i, j, value)
            End Set
        End Property

        Public Sub SetValue(i As Integer, j As Integer, value As Double)
            If i < 0 OrElse j < 0 Then Throw New ArgumentOutOfRangeException()
            If i >= CountX OrElse j >= CountY Then
                Dim nx = Math.Max(CountX, i + 1), ny = Math.Max(CountY, j + 1)
                Dim grown(nx - 1, ny - 1) As Double
                For a = 0 To CountX - 1
                    For b = 0 To CountY - 1
                        grown(a, b) = mValues(a, b)
                    Next
                Next
                mValues = grown
                _CountX = nx
                _CountY = ny
            End If
            mValues(i, j) = value
            mOwner.Invalidate()
        End Sub
    End Class

End Namespace

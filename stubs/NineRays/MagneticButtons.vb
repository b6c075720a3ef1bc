' Stands in for the 9Rays.Net Magnetic buttons (NineRays.Windows.Forms.Magnetic): Shape3DButton,
' ShapeButton and Push3DButton, shaped buttons that draw their face, image and 3-D text and raise Click.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace NineRays.Windows.Forms.Magnetic

    ''' <summary>Outline of a shaped button.</summary>
    Public Enum ShapeKinds
        Rectangle
        Ellipse
        Circle
        Triangle
        InvertedTriangle
        UpArrow
        ''' <summary>6 and 7: LaneToLaneGlobalAdjust writes CType(6/7, ShapeKinds) where its CP1L twin writes LeftArrow/RightArrow.</summary>
        LeftArrow = 6
        RightArrow = 7
        DownArrow
        ArrowHeadUp
        ArrowHeadDown
        kArrowUp
        kArrowDown
        Arrow5L
        Arrow5R
        TriangleUp
        TriangleDown
        Back
        Forward
    End Enum

    ''' <summary>How a button's text is drawn: with a shadow below right and/or a highlight above left.</summary>
    Public Class Text3D
        Public ReadOnly Shadow As Boolean
        Public ReadOnly Highlight As Boolean
        Public ReadOnly ShadowColor As Color
        Public ReadOnly HighlightColor As Color

        Public Sub New(shadow As Boolean, highlight As Boolean, shadowColor As Color, highlightColor As Color)
            Me.Shadow = shadow
            Me.Highlight = highlight
            Me.ShadowColor = shadowColor
            Me.HighlightColor = highlightColor
        End Sub
    End Class

    ''' <summary>The shared drawing and pressing of the shaped buttons.</summary>
    Public MustInherit Class ShapedButtonBase
        Inherits Control

        Private mFaceColor As Color = SystemColors.Control
        Private mPressedColor As Color = Color.Empty
        Private mHighlightColor As Color = Color.Empty
        Private mShape As ShapeKinds = ShapeKinds.Rectangle
        Private mText3D As Text3D
        Private mImage As Image
        Private mDown As Boolean
        Private mHover As Boolean

        Protected Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor Or ControlStyles.Selectable Or
                     ControlStyles.StandardClick, True)
            Size = New Size(75, 40)
        End Sub

        Public Property FaceColor As Color
            Get
                Return mFaceColor
            End Get
            Set(value As Color)
                mFaceColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Face colour while pressed; empty means a darker face.</summary>
        Public Property PressedColor As Color
            Get
                Return mPressedColor
            End Get
            Set(value As Color)
                mPressedColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Face colour under the mouse; empty means the face colour.</summary>
        Public Property HighlightColor As Color
            Get
                Return mHighlightColor
            End Get
            Set(value As Color)
                mHighlightColor = value
                Invalidate()
            End Set
        End Property

        Public Property Shape As ShapeKinds
            Get
                Return mShape
            End Get
            Set(value As ShapeKinds)
                mShape = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Nothing draws the text flat.</summary>
        Public Property Text3D As Text3D
            Get
                Return mText3D
            End Get
            Set(value As Text3D)
                mText3D = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Picture drawn in the middle of the face; Nothing for none.</summary>
        Public Property Image As Image
            Get
                Return mImage
            End Get
            Set(value As Image)
                mImage = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            Invalidate()
            MyBase.OnTextChanged(e)
        End Sub

        Protected Overrides Sub OnEnabledChanged(e As EventArgs)
            Invalidate()
            MyBase.OnEnabledChanged(e)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            If e.Button = MouseButtons.Left Then
                mDown = True
                Invalidate()
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            mDown = False
            Invalidate()
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnMouseEnter(e As EventArgs)
            mHover = True
            Invalidate()
            MyBase.OnMouseEnter(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            mHover = False
            mDown = False
            Invalidate()
            MyBase.OnMouseLeave(e)
        End Sub

        Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
            If e.KeyCode = Keys.Space OrElse e.KeyCode = Keys.Enter Then OnClick(EventArgs.Empty)
            MyBase.OnKeyUp(e)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim r As New Rectangle(0, 0, Width - 1, Height - 1)
            If r.Width < 2 OrElse r.Height < 2 Then Return
            Dim face As Color = mFaceColor
            If mDown Then
                face = If(mPressedColor.IsEmpty, ControlPaint.Dark(mFaceColor), mPressedColor)
            ElseIf mHover AndAlso Not mHighlightColor.IsEmpty Then
                face = mHighlightColor
            End If
            If face.A = 0 Then face = SystemColors.Control
            If Not Enabled Then face = ControlPaint.Light(face)
            Using path As GraphicsPath = ShapePath(mShape, r),
                  fill As New LinearGradientBrush(r, ControlPaint.LightLight(face), face, If(mDown, 270.0F, 90.0F)),
                  edge As New Pen(ControlPaint.Dark(face))
                g.FillPath(fill, path)
                g.DrawPath(edge, path)
            End Using
            ' An image with text sits above the text; both are centred together.
            Dim textTop As Single = 0, textHeight As Single = Height
            If mImage IsNot Nothing Then
                textHeight = If(String.IsNullOrEmpty(Text), 0, g.MeasureString(Text, Font).Height)
                Dim y As Integer = CInt((Height - mImage.Height - textHeight) / 2)
                g.DrawImage(mImage, (Width - mImage.Width) \ 2, y, mImage.Width, mImage.Height)
                textTop = y + mImage.Height
            End If
            If String.IsNullOrEmpty(Text) Then Return
            Dim shift As Integer = If(mDown, 1, 0)
            Dim box As New RectangleF(shift, textTop + shift, Width, textHeight)
            Using sf As New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                If mText3D IsNot Nothing AndAlso Enabled Then
                    If mText3D.Highlight Then DrawText(g, mText3D.HighlightColor, box, -1, sf)
                    If mText3D.Shadow Then DrawText(g, mText3D.ShadowColor, box, 1, sf)
                End If
                DrawText(g, If(Enabled, ForeColor, SystemColors.GrayText), box, 0, sf)
            End Using
        End Sub

        Private Sub DrawText(g As Graphics, c As Color, box As RectangleF, offset As Integer, sf As StringFormat)
            box.Offset(offset, offset)
            Using b As New SolidBrush(c)
                g.DrawString(Text, Font, b, box, sf)
            End Using
        End Sub

        ''' <summary>The outline of a shape inside r.</summary>
        Friend Shared Function ShapePath(kind As ShapeKinds, r As Rectangle) As GraphicsPath
            Dim path As New GraphicsPath()
            ' Outlines pointing up in a unit square (x, y pairs); the direction letter turns them.
            Dim pts As Single() = Nothing
            Dim dir As Char = "U"c
            Select Case kind
                Case ShapeKinds.Ellipse
                    path.AddEllipse(r)
                Case ShapeKinds.Circle
                    Dim d As Integer = Math.Min(r.Width, r.Height)
                    path.AddEllipse(r.X + (r.Width - d) \ 2, r.Y + (r.Height - d) \ 2, d, d)
                Case ShapeKinds.Triangle, ShapeKinds.TriangleUp, ShapeKinds.InvertedTriangle, ShapeKinds.TriangleDown
                    pts = {0.5F, 0, 1, 1, 0, 1}
                    If kind = ShapeKinds.InvertedTriangle OrElse kind = ShapeKinds.TriangleDown Then dir = "D"c
                Case ShapeKinds.UpArrow, ShapeKinds.DownArrow, ShapeKinds.LeftArrow, ShapeKinds.RightArrow
                    pts = {0.5F, 0, 1, 0.5F, 0.7F, 0.5F, 0.7F, 1, 0.3F, 1, 0.3F, 0.5F, 0, 0.5F}
                    dir = kind.ToString()(0)
                Case ShapeKinds.ArrowHeadUp, ShapeKinds.ArrowHeadDown
                    pts = {0.5F, 0.1F, 1, 0.9F, 0.5F, 0.65F, 0, 0.9F}
                    If kind = ShapeKinds.ArrowHeadDown Then dir = "D"c
                Case ShapeKinds.kArrowUp, ShapeKinds.kArrowDown
                    pts = {0.5F, 0, 1, 0.6F, 1, 1, 0.5F, 0.4F, 0, 1, 0, 0.6F}
                    If kind = ShapeKinds.kArrowDown Then dir = "D"c
                Case ShapeKinds.Arrow5L, ShapeKinds.Back, ShapeKinds.Arrow5R, ShapeKinds.Forward
                    pts = {0.5F, 0, 1, 0.35F, 1, 1, 0, 1, 0, 0.35F}
                    dir = If(kind = ShapeKinds.Arrow5L OrElse kind = ShapeKinds.Back, "L"c, "R"c)
                Case Else
                    path.AddRectangle(r)
            End Select
            If pts IsNot Nothing Then
                Dim poly(pts.Length \ 2 - 1) As PointF
                For i As Integer = 0 To poly.Length - 1
                    Dim x As Single = pts(2 * i), y As Single = pts(2 * i + 1)
                    Select Case dir
                        Case "D"c : y = 1 - y
                        Case "L"c : Dim t As Single = x : x = y : y = t
                        Case "R"c : Dim t As Single = x : x = 1 - y : y = t
                    End Select
                    poly(i) = New PointF(r.X + x * r.Width, r.Y + y * r.Height)
                Next
                path.AddPolygon(poly)
            End If
            Return path
        End Function
    End Class

    ''' <summary>A shaped button with 3-D text.</summary>
    Public Class Shape3DButton
        Inherits ShapedButtonBase
    End Class

    ''' <summary>A shaped button that lights up under the mouse.</summary>
    Public Class ShapeButton
        Inherits ShapedButtonBase
    End Class

    ''' <summary>A rectangular push button with 3-D text.</summary>
    Public Class Push3DButton
        Inherits ShapedButtonBase
    End Class

End Namespace

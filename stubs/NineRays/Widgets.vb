' Stands in for the 9Rays.Net widgets (NineRays.Win.Widgets): LevelBar, a bar showing a value from
' 0 to Maximum, and LevelSlider, the same bar that the user sets by mouse or arrow keys; both raise
' ValueChanged.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace NineRays.Win.Widgets

    Public Enum BevelStyle
        None
        Flat
        Lowered
        Raised
        Rectangular
        Simple
        FixedFocusRectangle
    End Enum

    Public Enum Orientation
        Horizontal
        Vertical
    End Enum

    ''' <summary>The border of a level bar or slider.</summary>
    Public Class BevelOptions
        Private ReadOnly mOwner As Control
        Private mStyle As BevelStyle = BevelStyle.Lowered

        Friend Sub New(owner As Control)
            mOwner = owner
        End Sub

        Public Property Style As BevelStyle
            Get
                Return mStyle
            End Get
            Set(value As BevelStyle)
                mStyle = value
                mOwner.Invalidate()
            End Set
        End Property

        Friend ReadOnly Property Width As Integer
            Get
                Select Case mStyle
                    Case BevelStyle.None : Return 0
                    Case BevelStyle.Lowered, BevelStyle.Raised, BevelStyle.FixedFocusRectangle : Return 2
                    Case Else : Return 1
                End Select
            End Get
        End Property

        Friend Sub Draw(g As Graphics, r As Rectangle)
            Select Case mStyle
                Case BevelStyle.Flat, BevelStyle.Simple
                    ControlPaint.DrawBorder(g, r, SystemColors.ControlDark, ButtonBorderStyle.Solid)
                Case BevelStyle.Rectangular
                    ControlPaint.DrawBorder(g, r, SystemColors.WindowFrame, ButtonBorderStyle.Solid)
                Case BevelStyle.Lowered
                    ControlPaint.DrawBorder3D(g, r, Border3DStyle.Sunken)
                Case BevelStyle.Raised
                    ControlPaint.DrawBorder3D(g, r, Border3DStyle.Raised)
                Case BevelStyle.FixedFocusRectangle
                    ControlPaint.DrawBorder3D(g, r, Border3DStyle.Sunken)
                    If mOwner.Focused Then ControlPaint.DrawFocusRectangle(g, Rectangle.Inflate(r, -2, -2))
            End Select
        End Sub
    End Class

    ''' <summary>The value, range, colours and drawing shared by LevelBar and LevelSlider.</summary>
    Public MustInherit Class LevelWidget
        Inherits Control

        Private mValue As Integer
        Private mMaximum As Integer = 100
        Private mIncrement As Integer = 1
        Private mOrientation As Orientation = Orientation.Horizontal
        Private mSmooth As Boolean
        Private mStartColor As Color = Color.Lime
        Private mMiddleColor As Color = Color.Yellow
        Private mEndColor As Color = Color.Red

        Public Event ValueChanged As EventHandler

        Protected Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            Bevel = New BevelOptions(Me)
            Size = New Size(150, 20)
        End Sub

        Public ReadOnly Property Bevel As BevelOptions

        ''' <summary>Kept within 0 to Maximum.</summary>
        Public Property Value As Integer
            Get
                Return mValue
            End Get
            Set(value As Integer)
                value = Math.Max(0, Math.Min(mMaximum, value))
                If value = mValue Then Return
                mValue = value
                Invalidate()
                RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Maximum As Integer
            Get
                Return mMaximum
            End Get
            Set(value As Integer)
                mMaximum = Math.Max(0, value)
                If mValue > mMaximum Then Me.Value = mMaximum
                Invalidate()
            End Set
        End Property

        ''' <summary>Step of the slider, and the size of one block of a bar that is not Smooth.</summary>
        Public Property Increment As Integer
            Get
                Return mIncrement
            End Get
            Set(value As Integer)
                mIncrement = Math.Max(1, value)
                Invalidate()
            End Set
        End Property

        Public Property Orientation As Orientation
            Get
                Return mOrientation
            End Get
            Set(value As Orientation)
                mOrientation = value
                Invalidate()
            End Set
        End Property

        Public Property Smooth As Boolean
            Get
                Return mSmooth
            End Get
            Set(value As Boolean)
                mSmooth = value
                Invalidate()
            End Set
        End Property

        Public Property StartColor As Color
            Get
                Return mStartColor
            End Get
            Set(value As Color)
                mStartColor = value
                Invalidate()
            End Set
        End Property

        Public Property MiddleColor As Color
            Get
                Return mMiddleColor
            End Get
            Set(value As Color)
                mMiddleColor = value
                Invalidate()
            End Set
        End Property

        Public Property EndColor As Color
            Get
                Return mEndColor
            End Get
            Set(value As Color)
                mEndColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The area inside the bevel.</summary>
        Protected ReadOnly Property Track As Rectangle
            Get
                Return Rectangle.Inflate(ClientRectangle, -Bevel.Width, -Bevel.Width)
            End Get
        End Property

        ''' <summary>Pixels along the track (left to right, bottom to top) that the value v reaches.</summary>
        Protected Function Reach(v As Integer) As Integer
            Dim length As Integer = If(mOrientation = Orientation.Vertical, Track.Height, Track.Width)
            Return If(mMaximum = 0, 0, CInt(CLng(length) * v \ mMaximum))
        End Function

        ''' <summary>The rectangle of the track from the start up to reach.</summary>
        Protected Function Part(reach As Integer) As Rectangle
            Dim t As Rectangle = Track
            If mOrientation = Orientation.Vertical Then Return New Rectangle(t.X, t.Bottom - reach, t.Width, reach)
            Return New Rectangle(t.X, t.Y, reach, t.Height)
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Dim t As Rectangle = Track
            Bevel.Draw(g, ClientRectangle)
            If t.Width < 1 OrElse t.Height < 1 Then Return
            Dim vertical As Boolean = mOrientation = Orientation.Vertical
            ' The colours run along the whole track, so the fill shows how far the value is.
            Using fill As New LinearGradientBrush(t, mStartColor, mEndColor, If(vertical, 270.0F, 0.0F))
                fill.InterpolationColors = New ColorBlend() With {.Colors = {mStartColor, mMiddleColor, mEndColor}, .Positions = {0, 0.5F, 1}}
                If mSmooth OrElse mMaximum \ mIncrement > Reach(mMaximum) \ 3 Then
                    g.FillRectangle(fill, Part(Reach(mValue)))
                Else
                    For v As Integer = 0 To mValue - 1 Step mIncrement
                        Dim a As Integer = Reach(v), b As Integer = Reach(Math.Min(mValue, v + mIncrement)) - 1
                        Dim block As Rectangle = Part(b)
                        If vertical Then block.Height = b - a Else block.X += a : block.Width = b - a
                        g.FillRectangle(fill, block)
                    Next
                End If
            End Using
        End Sub
    End Class

    ''' <summary>Shows a value as a filled bar.</summary>
    Public Class LevelBar
        Inherits LevelWidget
    End Class

    ''' <summary>A level bar with a thumb that the user drags, clicks or moves with the arrow keys.</summary>
    Public Class LevelSlider
        Inherits LevelWidget

        Public Sub New()
            SetStyle(ControlStyles.Selectable, True)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            If e.Button = MouseButtons.Left Then SetFromPoint(e.Location)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If e.Button = MouseButtons.Left Then SetFromPoint(e.Location)
        End Sub

        Private Sub SetFromPoint(p As Point)
            Dim t As Rectangle = Track
            Dim f As Double = If(Orientation = Orientation.Vertical, (t.Bottom - p.Y) / Math.Max(1, t.Height), (p.X - t.X) / Math.Max(1, t.Width))
            Value = CInt(Math.Round(f * Maximum / Increment)) * Increment
        End Sub

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Return keyData = Keys.Left OrElse keyData = Keys.Right OrElse keyData = Keys.Up OrElse keyData = Keys.Down OrElse MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode = Keys.Right OrElse e.KeyCode = Keys.Up Then Value += Increment
            If e.KeyCode = Keys.Left OrElse e.KeyCode = Keys.Down Then Value -= Increment
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            Invalidate()
            MyBase.OnGotFocus(e)
        End Sub

        Protected Overrides Sub OnLostFocus(e As EventArgs)
            Invalidate()
            MyBase.OnLostFocus(e)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim t As Rectangle = Track
            Dim at As Integer = Reach(Value)
            Dim thumb As Rectangle = If(Orientation = Orientation.Vertical,
                New Rectangle(t.X, t.Bottom - at - 3, t.Width, 6), New Rectangle(t.X + at - 3, t.Y, 6, t.Height))
            ControlPaint.DrawButton(e.Graphics, thumb, ButtonState.Normal)
        End Sub
    End Class

End Namespace

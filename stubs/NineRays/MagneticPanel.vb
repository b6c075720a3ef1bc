' Stands in for the 9Rays.Net MagneticPanel (NineRays.Windows.Forms.Magnetic): a panel under a
' gradient caption; a click on the caption (or Expand/Collapse) folds it to the caption or opens it
' to ExpandSize and raises Collapsed/Expanded.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace NineRays.Windows.Forms.Magnetic

    Public Class MagneticPanel
        Inherits Panel

        Private mCaptionStartColor As Color = SystemColors.ActiveCaption
        Private mCaptionEndColor As Color = SystemColors.GradientActiveCaption
        Private mCaptionForeColor As Color = SystemColors.ActiveCaptionText
        Private mExpandSize As Size
        Private mCollapsed As Boolean
        Private mOpenHeight As Integer

        Public Event Collapsed As EventHandler
        Public Event Expanded As EventHandler

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
            Padding = New Padding(0, CaptionHeight, 0, 0)
        End Sub

        Private ReadOnly Property CaptionHeight As Integer
            Get
                Return Font.Height + 8
            End Get
        End Property

        Public Property CaptionStartColor As Color
            Get
                Return mCaptionStartColor
            End Get
            Set(value As Color)
                mCaptionStartColor = value
                Invalidate()
            End Set
        End Property

        Public Property CaptionEndColor As Color
            Get
                Return mCaptionEndColor
            End Get
            Set(value As Color)
                mCaptionEndColor = value
                Invalidate()
            End Set
        End Property

        Public Property CaptionForeColor As Color
            Get
                Return mCaptionForeColor
            End Get
            Set(value As Color)
                mCaptionForeColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Size of the open panel; its width is kept while collapsed. A width of 0, or a height no taller than the caption,
        ''' leaves the panel its own.
        ''' </summary>
        Public Property ExpandSize As Size
            Get
                Return mExpandSize
            End Get
            Set(value As Size)
                If Not mCollapsed Then mOpenHeight = Height
                mExpandSize = value
                Size = New Size(If(value.Width > 0, value.Width, Width), If(mCollapsed, CaptionHeight, OpenHeight))
            End Set
        End Property

        Private ReadOnly Property OpenHeight As Integer
            Get
                Return If(mExpandSize.Height > CaptionHeight, mExpandSize.Height, mOpenHeight)
            End Get
        End Property

        ''' <summary>Folds or opens the panel without raising an event.</summary>
        Public Property IsCollapsed As Boolean
            Get
                Return mCollapsed
            End Get
            Set(value As Boolean)
                If Not mCollapsed Then mOpenHeight = Height
                mCollapsed = value
                Size = New Size(If(mExpandSize.Width > 0, mExpandSize.Width, Width), If(value, CaptionHeight, OpenHeight))
                Invalidate()
            End Set
        End Property

        Public Sub Expand()
            If Not mCollapsed Then Return
            IsCollapsed = False
            RaiseEvent Expanded(Me, EventArgs.Empty)
        End Sub

        Private Sub Collapse()
            If mCollapsed Then Return
            IsCollapsed = True
            RaiseEvent Collapsed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            Padding = New Padding(0, CaptionHeight, 0, 0)
            MyBase.OnFontChanged(e)
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            Invalidate()
            MyBase.OnTextChanged(e)
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            If e.Button <> MouseButtons.Left OrElse e.Y >= CaptionHeight Then Return
            If mCollapsed Then Expand() Else Collapse()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim h As Integer = CaptionHeight
            If Width < 2 Then Return
            Dim bar As New Rectangle(0, 0, Width, h)
            Using fill As New LinearGradientBrush(bar, mCaptionStartColor, mCaptionEndColor, LinearGradientMode.Horizontal),
                  fore As New SolidBrush(mCaptionForeColor),
                  sf As New StringFormat() With {.LineAlignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter}
                e.Graphics.FillRectangle(fill, bar)
                e.Graphics.DrawString(Text, Font, fore, New RectangleF(4, 0, Width - h - 4, h), sf)
                ' The fold glyph: a triangle pointing down when folded, up when open.
                Dim x As Single = Width - h + h / 4.0F, w As Single = h / 2.0F, top As Single = h / 3.0F, bottom As Single = 2 * h / 3.0F
                e.Graphics.FillPolygon(fore, If(mCollapsed,
                    {New PointF(x, top), New PointF(x + w, top), New PointF(x + w / 2, bottom)},
                    {New PointF(x, bottom), New PointF(x + w, bottom), New PointF(x + w / 2, top)}))
            End Using
            ControlPaint.DrawBorder(e.Graphics, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)
        End Sub
    End Class

End Namespace

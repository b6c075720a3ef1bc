' Stands in for the mirabyte touch list box (mirabyte.Mobile.TouchControls2): a list of items that
' scrolls by dragging or the wheel, selects the item tapped and raises SelectedIndexChanged and Click.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace mirabyte.Mobile.TouchControls2

    ''' <summary>Where an item's text sits across the item.</summary>
    Public Class TouchTextPosition
        Public Property HorizontalAlignment As StringAlignment = StringAlignment.Near
        Public Property LeftSpace As Integer = 4
        Public Property RightSpace As Integer = 4
    End Class

    ''' <summary>An item showing one line of text on a coloured background.</summary>
    Public Class TouchListDefaultItem
        Private ReadOnly mOwner As TouchListBox

        Public Sub New(owner As TouchListBox)
            mOwner = owner
        End Sub

        Public Property Text As String = ""
        Public Property Height As Integer = 40
        ''' <summary>Nothing means the list's font.</summary>
        Public Property TextFont As Font
        ''' <summary>Nothing means TextFont.</summary>
        Public Property TextFontSelected As Font
        Public Property TextFontColorSelected As Color = SystemColors.HighlightText
        Public Property BackgroundColor As Color = SystemColors.Window
        Public Property BackgroundColorSelected As Color = SystemColors.Highlight
        ''' <summary>A selected item's background runs from BackgroundColorSelected down to this colour.</summary>
        Public Property BackgroundColorSelected2 As Color = SystemColors.Highlight
        Public ReadOnly Property TextPosition As New TouchTextPosition()

        Friend Sub Draw(g As Graphics, r As Rectangle, selected As Boolean)
            If r.Width < 1 OrElse r.Height < 1 Then Return
            Using back As Brush = If(selected, CType(New LinearGradientBrush(r, BackgroundColorSelected, BackgroundColorSelected2, 90.0F), Brush), New SolidBrush(BackgroundColor)),
                  fore As New SolidBrush(If(selected, TextFontColorSelected, mOwner.ForeColor)),
                  sf As New StringFormat() With {.Alignment = TextPosition.HorizontalAlignment, .LineAlignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter},
                  line As New Pen(SystemColors.ControlDark)
                g.FillRectangle(back, r)
                Dim f As Font = If(TextFont, mOwner.Font)
                If selected AndAlso TextFontSelected IsNot Nothing Then f = TextFontSelected
                g.DrawString(Text, f, fore, New RectangleF(r.X + TextPosition.LeftSpace, r.Y, r.Width - TextPosition.LeftSpace - TextPosition.RightSpace, r.Height), sf)
                g.DrawLine(line, r.Left, r.Bottom - 1, r.Right, r.Bottom - 1)
            End Using
        End Sub
    End Class

    Public Class TouchListItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of TouchListDefaultItem)

        Private ReadOnly mOwner As TouchListBox

        Friend Sub New(owner As TouchListBox)
            mOwner = owner
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            mOwner.SelectedIndex = -1
            mOwner.UpdateList()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            If mOwner.SelectedIndex >= Count Then mOwner.SelectedIndex = -1
            mOwner.UpdateList()
        End Sub
    End Class

    Public Class TouchListBox
        Inherits Control

        Private mSelectedIndex As Integer = -1
        Private mOffset As Integer
        Private mScrollBarColor As Color = Color.Gray
        Private mDownY As Integer
        Private mDownOffset As Integer
        Private mDragged As Boolean
        Private mPressed As Boolean

        Public Event SelectedIndexChanged As EventHandler

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.Selectable Or ControlStyles.StandardClick, True)
            BackColor = SystemColors.Window
            Items = New TouchListItemCollection(Me)
            Size = New Size(200, 300)
        End Sub

        Public ReadOnly Property Items As TouchListItemCollection

        ''' <summary>-1 for none; setting it scrolls the item into view.</summary>
        Public Property SelectedIndex As Integer
            Get
                Return mSelectedIndex
            End Get
            Set(value As Integer)
                If value < -1 OrElse value >= Items.Count Then Throw New ArgumentOutOfRangeException(NameOf(SelectedIndex))
                If value = mSelectedIndex Then Return
                mSelectedIndex = value
                If value >= 0 Then
                    Dim top As Integer = ItemTop(value)
                    If top < mOffset Then mOffset = top
                    If top + Items(value).Height > mOffset + Height Then mOffset = top + Items(value).Height - Height
                    ClampOffset()
                End If
                Invalidate()
                RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>Pixels scrolled per wheel notch, divided by 4.</summary>
        Public Property Speed As Double = 10
        ''' <summary>A drag past either end springs back when released; otherwise it stops at the end.</summary>
        Public Property FlipBack As Boolean = True
        Public Property ShowScrollBar As Boolean = True
        Public Property ScrollBarWidth As Integer = 6
        Public Property ScrollBarMinHeight As Integer = 20
        ' Kept for the designer; this list draws every time and selects on release.
        Public Property UseCache As Boolean
        Public Property CacheDistance As Integer
        Public Property SelectionTimerInterval As Integer

        Public Property ScrollBarColor As Color
            Get
                Return mScrollBarColor
            End Get
            Set(value As Color)
                mScrollBarColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Lays the list out again after items were added or changed, and redraws it.</summary>
        Public Sub UpdateList()
            ClampOffset()
            Invalidate()
        End Sub

        Private Function ItemTop(index As Integer) As Integer
            Dim y As Integer = 0
            For i As Integer = 0 To index - 1
                y += Items(i).Height
            Next
            Return y
        End Function

        Private Function TotalHeight() As Integer
            Return ItemTop(Items.Count)
        End Function

        Private Sub ClampOffset()
            mOffset = Math.Max(0, Math.Min(mOffset, TotalHeight() - Height))
        End Sub

        ''' <summary>The item at y pixels from the top of the control, or -1.</summary>
        Private Function IndexAt(y As Integer) As Integer
            Dim top As Integer = -mOffset
            For i As Integer = 0 To Items.Count - 1
                If y >= top AndAlso y < top + Items(i).Height Then Return i
                top += Items(i).Height
            Next
            Return -1
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            mPressed = e.Button = MouseButtons.Left
            mDragged = False
            mDownY = e.Y
            mDownOffset = mOffset
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If Not mPressed OrElse (Not mDragged AndAlso Math.Abs(e.Y - mDownY) < 5) Then Return
            mDragged = True
            mOffset = mDownOffset - (e.Y - mDownY)
            If Not FlipBack Then ClampOffset()
            Invalidate()
        End Sub

        ''' <summary>A tap (press and release without dragging) selects the item under it before Click is raised.</summary>
        Protected Overrides Sub OnClick(e As EventArgs)
            If mPressed AndAlso Not mDragged Then
                Dim i As Integer = IndexAt(mDownY)
                If i >= 0 Then SelectedIndex = i
            End If
            MyBase.OnClick(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            mPressed = False
            UpdateList()
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            mOffset -= CInt(e.Delta / 120 * Speed * 4)
            UpdateList()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim total As Integer = TotalHeight()
            Dim bar As Boolean = ShowScrollBar AndAlso total > Height
            Dim w As Integer = Width - If(bar, ScrollBarWidth, 0)
            Dim top As Integer = -mOffset
            For i As Integer = 0 To Items.Count - 1
                Dim h As Integer = Items(i).Height
                If top + h > 0 AndAlso top < Height Then Items(i).Draw(e.Graphics, New Rectangle(0, top, w, h), i = mSelectedIndex)
                top += h
            Next
            If bar Then
                Dim thumb As Integer = Math.Max(ScrollBarMinHeight, CInt(CLng(Height) * Height \ total))
                Dim y As Integer = CInt((Height - thumb) * Math.Max(0, Math.Min(1, mOffset / (total - Height))))
                Using b As New SolidBrush(mScrollBarColor)
                    e.Graphics.FillRectangle(b, w, y, ScrollBarWidth, thumb)
                End Using
            End If
        End Sub
    End Class

End Namespace

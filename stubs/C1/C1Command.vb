' Stands in for ComponentOne C1Command docking tabs (C1.Win.C1Command): C1CommandDock (a plain
' container), C1DockingTab (pages under a strip of captioned tabs; a click on a tab shows its page)
' and C1DockingTabPage.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace C1.Win.C1Command

    Public Enum TabSizeModeEnum
        Fit
        Fixed
        FitText
        Fill
        FillToEnd
        FillFixedTabAreaHeight
    End Enum

    Public Enum TabStyleEnum
        [Default]
        Office
        Office2003
        Office2003Theme
        Office2007
        VisualStudio
        ExcelOneNote2010
    End Enum

    <Flags>
    Public Enum ButtonLookFlags
        Text = 1
        Image = 2
    End Enum

    Public Enum ButtonLayoutEnum
        Vertical
        Horizontal
    End Enum

    Public Enum VisualStyle
        Custom
        Office2007Silver
    End Enum

    ''' <summary>Container that holds a docking tab.</summary>
    Public Class C1CommandDock
        Inherits Panel
        Implements ISupportInitialize

        Public Property Id As Integer

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A page of a docking tab; its Text is the tab caption.</summary>
    Public Class C1DockingTabPage
        Inherits Panel

        Public Property CaptionVisible As Boolean
        Public Property TabBackColor As Color = SystemColors.Control
        Public Property TabBackColorSelected As Color = SystemColors.Window
    End Class

    ''' <summary>Shows one of its pages at a time below (or above) a strip of tabs.</summary>
    Public Class C1DockingTab
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly mPages As New List(Of C1DockingTabPage)
        Private mSelected As Integer
        Private mShowTabs As Boolean = True
        Private mBorderStyle As BorderStyle
        Private mAlignment As TabAlignment = TabAlignment.Top

        Public Property AlignTabs As StringAlignment = StringAlignment.Near
        Public Property Indent As Integer
        Public Property SelectedTabBold As Boolean
        ''' <summary>
        ''' ShowCaption, TabAreaSpacing, TabLayout, TabLook, TabStyle, VisualStyle and
        ''' VisualStyleBase are only stored and never read in this stub, so the strip always looks
        ''' the same. C1DockingTab uses them to choose its caption, tab layout and look.
        ''' </summary>
        Public Property ShowCaption As Boolean
        Public Property TabAreaBackColor As Color = SystemColors.Control
        Public Property TabAreaSpacing As Integer
        Public Property TabLayout As ButtonLayoutEnum = ButtonLayoutEnum.Horizontal
        Public Property TabLook As ButtonLookFlags = ButtonLookFlags.Text
        Public Property TabSizeMode As TabSizeModeEnum = TabSizeModeEnum.Fit
        Public Property TabStyle As TabStyleEnum
        Public Property TabsSpacing As Integer
        Public Property VisualStyle As VisualStyle
        Public Property VisualStyleBase As VisualStyle

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        End Sub

        ''' <summary>Index of the shown page; a value past either end shows the first or last page.</summary>
        Public Property SelectedIndex As Integer
            Get
                Return If(mPages.Count = 0, -1, Math.Max(0, Math.Min(mSelected, mPages.Count - 1)))
            End Get
            Set(value As Integer)
                ' Changing the shown page here raises no event, whereas C1DockingTab raises
                ' SelectedIndexChanged when the selection changes.
                mSelected = If(mPages.Count = 0, value, Math.Max(0, Math.Min(value, mPages.Count - 1)))
                ShowSelected()
            End Set
        End Property

        Public Property ShowTabs As Boolean
            Get
                Return mShowTabs
            End Get
            Set(value As Boolean)
                mShowTabs = value
                PerformLayout()
                Invalidate()
            End Set
        End Property

        Public Property BorderStyle As BorderStyle
            Get
                Return mBorderStyle
            End Get
            Set(value As BorderStyle)
                mBorderStyle = value
                PerformLayout()
                Invalidate()
            End Set
        End Property

        ''' <summary>Top or Bottom puts the strip there; Left and Right are drawn as Top.</summary>
        Public Property Alignment As TabAlignment
            Get
                Return mAlignment
            End Get
            Set(value As TabAlignment)
                mAlignment = value
                PerformLayout()
                Invalidate()
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ShowSelected()
        End Sub

        Private ReadOnly Property StripHeight As Integer
            Get
                Return If(mShowTabs, Font.Height + 10, 0)
            End Get
        End Property

        Private ReadOnly Property PageBounds As Rectangle
            Get
                Dim r = ClientRectangle
                If mBorderStyle <> BorderStyle.None Then r.Inflate(-1, -1)
                Dim h = StripHeight
                Return If(mAlignment = TabAlignment.Bottom, New Rectangle(r.X, r.Y, r.Width, Math.Max(0, r.Height - h)),
                          New Rectangle(r.X, r.Y + h, r.Width, Math.Max(0, r.Height - h)))
            End Get
        End Property

        ''' <summary>The tab rectangles in page order.</summary>
        Private Function TabRects(g As Graphics) As List(Of Rectangle)
            Dim result As New List(Of Rectangle)
            If Not mShowTabs OrElse mPages.Count = 0 Then Return result
            Dim stripTop = If(mAlignment = TabAlignment.Bottom, PageBounds.Bottom, ClientRectangle.Top)
            Dim h = StripHeight
            Dim widths = mPages.Select(Function(p) CInt(g.MeasureString(p.Text, BoldFont()).Width) + 16).ToList()
            Dim avail = ClientSize.Width - Indent * 2 - TabsSpacing * (mPages.Count - 1)
            If TabSizeMode = TabSizeModeEnum.Fill OrElse TabSizeMode = TabSizeModeEnum.FillToEnd OrElse TabSizeMode = TabSizeModeEnum.FillFixedTabAreaHeight Then
                widths = widths.Select(Function(w) Math.Max(10, avail \ mPages.Count)).ToList()
            End If
            Dim total = widths.Sum() + TabsSpacing * (mPages.Count - 1)
            Dim x = Indent + If(AlignTabs = StringAlignment.Center, Math.Max(0, (avail - total + TabsSpacing * (mPages.Count - 1)) \ 2),
                                If(AlignTabs = StringAlignment.Far, Math.Max(0, avail - total + TabsSpacing * (mPages.Count - 1)), 0))
            For Each w In widths
                result.Add(New Rectangle(x, stripTop + 2, w, h - 2))
                x += w + TabsSpacing
            Next
            Return result
        End Function

        Private mBold As Font

        Private Function BoldFont() As Font
            If Not SelectedTabBold Then Return Font
            If mBold Is Nothing OrElse Not mBold.FontFamily.Equals(Font.FontFamily) OrElse mBold.Size <> Font.Size Then mBold = New Font(Font, FontStyle.Bold)
            Return mBold
        End Function

        Private Sub ShowSelected()
            Dim sel = SelectedIndex
            For i = 0 To mPages.Count - 1
                mPages(i).Visible = (i = sel)
            Next
            If sel >= 0 Then mPages(sel).BringToFront()
            PerformLayout()
            Invalidate()
        End Sub

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            Dim page = TryCast(e.Control, C1DockingTabPage)
            If page Is Nothing Then Return
            mPages.Add(page)
            AddHandler page.TextChanged, AddressOf PageTextChanged
            ShowSelected()
        End Sub

        Protected Overrides Sub OnControlRemoved(e As ControlEventArgs)
            MyBase.OnControlRemoved(e)
            Dim page = TryCast(e.Control, C1DockingTabPage)
            If page Is Nothing Then Return
            mPages.Remove(page)
            RemoveHandler page.TextChanged, AddressOf PageTextChanged
            ShowSelected()
        End Sub

        Private Sub PageTextChanged(sender As Object, e As EventArgs)
            Invalidate()
        End Sub

        Protected Overrides Sub OnLayout(levent As LayoutEventArgs)
            Dim r = PageBounds
            For Each p In mPages
                If p.Bounds <> r Then p.Bounds = r
            Next
            MyBase.OnLayout(levent)
        End Sub

        ''' <summary>A press on a tab shows its page; the Click event follows as for any control.</summary>
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            Using g = CreateGraphics()
                Dim rects = TabRects(g)
                For i = 0 To rects.Count - 1
                    If rects(i).Contains(e.Location) Then SelectedIndex = i
                Next
            End Using
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g = e.Graphics
            If mShowTabs Then
                Dim stripTop = If(mAlignment = TabAlignment.Bottom, PageBounds.Bottom, 0)
                Using br As New SolidBrush(TabAreaBackColor)
                    g.FillRectangle(br, 0, stripTop, ClientSize.Width, StripHeight)
                End Using
                Dim rects = TabRects(g)
                Dim sel = SelectedIndex
                For i = 0 To rects.Count - 1
                    Dim page = mPages(i)
                    Dim f = If(i = sel, BoldFont(), Font)
                    Using br As New SolidBrush(If(i = sel, page.TabBackColorSelected, page.TabBackColor)), tb As New SolidBrush(ForeColor)
                        g.FillRectangle(br, rects(i))
                        g.DrawRectangle(SystemPens.ControlDark, rects(i))
                        Dim sz = g.MeasureString(page.Text, f)
                        g.DrawString(page.Text, f, tb, rects(i).Left + (rects(i).Width - sz.Width) / 2, rects(i).Top + (rects(i).Height - sz.Height) / 2)
                    End Using
                Next
            End If
            If mBorderStyle <> BorderStyle.None Then ControlPaint.DrawBorder(g, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)
        End Sub
    End Class

End Namespace

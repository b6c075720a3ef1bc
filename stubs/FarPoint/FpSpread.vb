' Stand-in for FarPoint Spread: the FpSpread grid control (paints the active sheet, scrolls, selects, edits, raises events).
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports FarPoint.Win.Spread.Model

Namespace FarPoint.Win.Spread
    Public Class FpSpread
        Inherits Control
        Implements ISupportInitialize

        Public Event CellClick(sender As Object, e As CellClickEventArgs)
        Public Event EnterCell(sender As Object, e As EnterCellEventArgs)
        Public Event SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        Public Event Grouped(sender As Object, e As EventArgs)
        Public Event TextTipFetch(sender As Object, e As TextTipFetchEventArgs)

        Public ReadOnly Property Sheets As SheetViewCollection
        Public ReadOnly Property TabStrip As New SheetTabStrip
        Public Property AllowColumnMove As Boolean
        Public Property SelectionBlockOptions As SelectionBlockOptions
        Public Property TabStripInsertTab As Boolean = True
        Public Property TabStripRatio As Double = 0.5
        Public Property TextTipDelay As Integer = 500
        Public Property TextTipPolicy As TextTipPolicy
        Private mActive As Integer
        Private mBorder As BorderStyle = BorderStyle.Fixed3D
        Private mHPolicy, mVPolicy As ScrollBarPolicy
        Private mVWidth As Integer
        Private ReadOnly mV As New VScrollBar, mH As New HScrollBar
        Private mEdit As TextBox
        Private mEditRow, mEditCol As Integer
        Private mDragCol As Integer = -1

        Public Sub New()
            Sheets = New SheetViewCollection(Me)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable Or ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
            BackColor = SystemColors.ControlDark
            mV.Visible = False : mH.Visible = False
            Controls.Add(mV) : Controls.Add(mH)
            AddHandler mV.ValueChanged, Sub()
                                            If ActiveSheet IsNot Nothing Then ActiveSheet.TopRow = mV.Value : Invalidate()
                                        End Sub
            AddHandler mH.ValueChanged, Sub()
                                            If ActiveSheet IsNot Nothing Then ActiveSheet.LeftColumn = ActiveSheet.FrozenColumnCount + mH.Value : Invalidate()
                                        End Sub
        End Sub

        Private mRepaintPosted As Boolean
        ''' <summary>Invalidates the grid, also when a sheet is changed from another thread.</summary>
        Friend Sub Repaint()
            If Not IsHandleCreated Then Return
            If Not InvokeRequired Then Invalidate() : Return
            If mRepaintPosted Then Return
            mRepaintPosted = True
            BeginInvoke(New MethodInvoker(Sub()
                                              mRepaintPosted = False
                                              Invalidate()
                                          End Sub))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub

        Public ReadOnly Property ActiveSheet As SheetView
            Get
                Return If(mActive < Sheets.Count, Sheets(mActive), Nothing)
            End Get
        End Property
        Public Property ActiveSheetIndex As Integer
            Get
                Return mActive
            End Get
            Set(value As Integer)
                EndEdit(True)
                mActive = value : Invalidate()
            End Set
        End Property
        Public Property BorderStyle As BorderStyle
            Get
                Return mBorder
            End Get
            Set(value As BorderStyle)
                mBorder = value : Invalidate()
            End Set
        End Property
        Public Property HorizontalScrollBarPolicy As ScrollBarPolicy
            Get
                Return mHPolicy
            End Get
            Set(value As ScrollBarPolicy)
                mHPolicy = value : Invalidate()
            End Set
        End Property
        Public Property VerticalScrollBarPolicy As ScrollBarPolicy
            Get
                Return mVPolicy
            End Get
            Set(value As ScrollBarPolicy)
                mVPolicy = value : Invalidate()
            End Set
        End Property
        Public Property VerticalScrollBarWidth As Integer
            Get
                Return If(mVWidth > 0, mVWidth, SystemInformation.VerticalScrollBarWidth)
            End Get
            Set(value As Integer)
                mVWidth = value : Invalidate()
            End Set
        End Property
        ''' <summary>Binds the active sheet (a first sheet is made when there is none).</summary>
        Public Property DataSource As Object
            Get
                Return ActiveSheet?.DataSource
            End Get
            Set(value As Object)
                If Sheets.Count = 0 Then Sheets.AddRange({New SheetView})
                ActiveSheet.DataSource = value
            End Set
        End Property

        ''' <summary>This grid has one viewport, always active.</summary>
        Public Sub SetActiveViewport(rowViewport As Integer, row As Integer, column As Integer)
        End Sub
        ''' <summary>
        ''' Both viewport indices are ignored in this stub, and the sheet's own LeftColumn is set.
        ''' Spread, which can split the grid into several viewports, scrolls only the one named.
        ''' </summary>
        Public Sub SetViewportLeftColumn(rowViewport As Integer, columnViewport As Integer, column As Integer)
            If ActiveSheet IsNot Nothing Then ActiveSheet.LeftColumn = column : Invalidate()
        End Sub
        ''' <summary>
        ''' Only VerticalPosition.Top is honoured in this stub; every other position puts the row
        ''' about half the currently visible row count below the top. Spread places it at the
        ''' center, bottom or nearest edge as asked, and this stub also ignores the viewport index.
        ''' </summary>
        Public Sub ShowRow(rowViewport As Integer, row As Integer, position As VerticalPosition)
            Dim s = ActiveSheet
            If s Is Nothing Then Return
            Dim g = Measure()
            s.TopRow = If(position = VerticalPosition.Top, row, Math.Max(0, row - g.Rows.Count \ 2))
            Invalidate()
        End Sub

        ' ---- layout ----

        Private Class Geo
            Public Sheet As SheetView
            Public Inner, Data, Strip As Rectangle
            Public GroupH, HeadH, HeadW As Integer
            Public NeedV, NeedH As Boolean
            Public ReadOnly Cols As New List(Of Integer()), Rows As New List(Of Integer())
        End Class

        Private Function RowSize(s As SheetView, r As Integer) As Integer
            Dim d = s.DataRowOf(r)
            Return If(d < 0, s.Rows.SizeOf(-1), s.Rows.SizeOf(d))
        End Function

        Private Function Measure() As Geo
            Dim g As New Geo With {.Sheet = ActiveSheet}
            Dim b = If(mBorder = BorderStyle.None, 0, If(mBorder = BorderStyle.FixedSingle, 1, 2))
            g.Inner = New Rectangle(b, b, Math.Max(0, Width - 2 * b), Math.Max(0, Height - 2 * b))
            Dim s = g.Sheet
            If s Is Nothing Then Return g
            If s.AllowGroup AndAlso s.GroupBarVisible AndAlso s.GroupBarInfo.Visible Then g.GroupH = 26
            If s.ColumnHeader.Visible Then
                For i = 0 To s.ColumnHeader.RowCount - 1 : g.HeadH += s.ColumnHeader.Rows.SizeOf(i) : Next
            End If
            If s.RowHeader.Visible Then
                For i = 0 To s.RowHeader.ColumnCount - 1 : g.HeadW += s.RowHeader.Columns.SizeOf(i) : Next
            End If
            Dim totalH = 0, totalW = 0, sb = SystemInformation.HorizontalScrollBarHeight
            For r = 0 To s.RowCount - 1 : totalH += RowSize(s, r) : Next
            For c = 0 To s.ColumnCount - 1 : totalW += s.Columns.SizeOf(c) : Next
            Dim availH = g.Inner.Height - g.GroupH - g.HeadH - If(Sheets.Count > 1, sb, 0), availW = g.Inner.Width - g.HeadW
            g.NeedV = mVPolicy = ScrollBarPolicy.Always OrElse (mVPolicy = ScrollBarPolicy.AsNeeded AndAlso totalH > availH)
            If g.NeedV Then availW -= VerticalScrollBarWidth
            g.NeedH = mHPolicy = ScrollBarPolicy.Always OrElse (mHPolicy = ScrollBarPolicy.AsNeeded AndAlso totalW > availW)
            If g.NeedH AndAlso Sheets.Count <= 1 Then availH -= sb
            If g.NeedH AndAlso Not g.NeedV AndAlso mVPolicy = ScrollBarPolicy.AsNeeded AndAlso totalH > availH Then g.NeedV = True : availW -= VerticalScrollBarWidth
            g.Data = New Rectangle(g.Inner.X + g.HeadW, g.Inner.Y + g.GroupH + g.HeadH, Math.Max(0, availW), Math.Max(0, availH))
            If g.NeedH OrElse Sheets.Count > 1 Then g.Strip = New Rectangle(g.Inner.X, g.Data.Bottom, g.Inner.Width - If(g.NeedV, VerticalScrollBarWidth, 0), sb)
            Dim x = g.Data.X, frozen = Math.Min(s.FrozenColumnCount, s.ColumnCount)
            For c = 0 To s.ColumnCount - 1
                If c = frozen Then c = Math.Max(frozen, s.LeftColumn)
                If c >= s.ColumnCount OrElse x >= g.Data.Right Then Exit For
                Dim w = s.Columns.SizeOf(c)
                If w > 0 Then g.Cols.Add({c, x, w}) : x += w
            Next
            s.TopRow = Math.Max(0, Math.Min(s.TopRow, s.RowCount - 1))
            Dim y = g.Data.Y
            For r = s.TopRow To s.RowCount - 1
                If y >= g.Data.Bottom Then Exit For
                Dim h = RowSize(s, r)
                If h > 0 Then g.Rows.Add({r, y, h}) : y += h
            Next
            Return g
        End Function

        Private Sub PlaceBars(g As Geo)
            Dim s = g.Sheet
            Dim full = g.Rows.Where(Function(r) r(1) + r(2) <= g.Data.Bottom).Count()
            SetBar(mV, g.NeedV, New Rectangle(g.Inner.Right - VerticalScrollBarWidth, g.Inner.Y + g.GroupH, VerticalScrollBarWidth, g.Data.Bottom - g.Inner.Y - g.GroupH),
                   If(s Is Nothing, 0, s.RowCount - 1), Math.Max(1, full), If(s Is Nothing, 0, s.TopRow))
            Dim tabsW = If(Sheets.Count > 1, CInt(g.Strip.Width * If(TabStripRatio > 0, TabStripRatio, 0.5)), 0)
            Dim frozen = If(s Is Nothing, 0, Math.Min(s.FrozenColumnCount, s.ColumnCount))
            SetBar(mH, g.NeedH, New Rectangle(g.Strip.X + tabsW, g.Strip.Y, g.Strip.Width - tabsW, g.Strip.Height),
                   If(s Is Nothing, 0, s.ColumnCount - 1 - frozen), Math.Max(1, g.Cols.Count - frozen - 1), If(s Is Nothing, 0, Math.Max(0, s.LeftColumn - frozen)))
        End Sub

        Private Shared Sub SetBar(bar As ScrollBar, show As Boolean, r As Rectangle, max As Integer, large As Integer, value As Integer)
            If bar.Visible <> show Then bar.Visible = show
            If Not show Then Return
            If bar.Bounds <> r Then bar.Bounds = r
            If bar.Maximum <> Math.Max(0, max) Then bar.Maximum = Math.Max(0, max)
            If bar.LargeChange <> large Then bar.LargeChange = large
            value = Math.Max(0, Math.Min(value, bar.Maximum))
            If bar.Value <> value Then bar.Value = value
        End Sub

        ' ---- painting ----

        Private Shared Function ColumnName(c As Integer) As String
            Dim n = ""
            c += 1
            While c > 0
                n = ChrW(AscW("A"c) + (c - 1) Mod 26) & n
                c = (c - 1) \ 26
            End While
            Return n
        End Function

        Private Sub DrawText(gr As Graphics, text As String, font As Font, fore As Color, r As Rectangle, h As CellHorizontalAlignment, v As CellVerticalAlignment, numeric As Boolean)
            If String.IsNullOrEmpty(text) OrElse r.Width <= 2 Then Return
            Using f As New StringFormat(StringFormatFlags.NoWrap) With {.Trimming = StringTrimming.Character}
                f.Alignment = If(h = CellHorizontalAlignment.Center, StringAlignment.Center, If(h = CellHorizontalAlignment.Right OrElse (h = CellHorizontalAlignment.General AndAlso numeric), StringAlignment.Far, StringAlignment.Near))
                f.LineAlignment = If(v = CellVerticalAlignment.Top, StringAlignment.Near, If(v = CellVerticalAlignment.Bottom, StringAlignment.Far, StringAlignment.Center))
                Using br As New SolidBrush(fore)
                    gr.DrawString(text, If(font, Me.Font), br, New RectangleF(r.X + 1, r.Y, r.Width - 2, r.Height), f)
                End Using
            End Using
        End Sub

        Private Sub DrawHeader(gr As Graphics, st As StyleBase, cell As Cell, text As String, r As Rectangle)
            Dim back = If(cell IsNot Nothing AndAlso Not cell.mBack.IsEmpty, cell.mBack, If(st.mBack.IsEmpty, SystemColors.Control, st.mBack))
            Using br As New SolidBrush(back) : gr.FillRectangle(br, r) : End Using
            gr.DrawRectangle(SystemPens.ControlDark, r.X, r.Y, r.Width - 1, r.Height - 1)
            DrawText(gr, text, If(cell?.mFont, st.mFont), If(cell IsNot Nothing AndAlso Not cell.mFore.IsEmpty, cell.mFore, If(st.mFore.IsEmpty, Color.Black, st.mFore)), r, CellHorizontalAlignment.Center, CellVerticalAlignment.Center, False)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim gr = e.Graphics
            Dim g = Measure()
            Dim s = g.Sheet
            Using br As New SolidBrush(If(s Is Nothing OrElse s.GrayAreaBackColor.IsEmpty, BackColor, s.GrayAreaBackColor)) : gr.FillRectangle(br, ClientRectangle) : End Using
            If mBorder <> BorderStyle.None Then ControlPaint.DrawBorder(gr, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)
            PlaceBars(g)
            If s Is Nothing Then Return
            gr.SetClip(g.Inner)
            If g.GroupH > 0 Then
                Dim bar As New Rectangle(g.Inner.X, g.Inner.Y, g.Inner.Width, g.GroupH)
                gr.FillRectangle(SystemBrushes.ControlLight, bar)
                DrawText(gr, If(s.GroupModel Is Nothing, "Drag a column header here to group by that column.", "Grouped by " & HeaderText(s, s.ColumnHeader.RowCount - 1, s.GroupModel.Column) & "  (click to ungroup)"),
                         Font, SystemColors.ControlText, bar, CellHorizontalAlignment.Left, CellVerticalAlignment.Center, False)
            End If
            ' column headers
            Dim y = g.Inner.Y + g.GroupH
            If g.HeadH > 0 Then
                For hr = 0 To s.ColumnHeader.RowCount - 1
                    Dim h = s.ColumnHeader.Rows.SizeOf(hr)
                    If g.HeadW > 0 Then DrawHeader(gr, s.SheetCornerStyle, Nothing, "", New Rectangle(g.Inner.X, y, g.HeadW, h))
                    For Each c In g.Cols
                        DrawHeader(gr, s.ColumnHeader.DefaultStyle, s.ColumnHeader.Cells.Peek(hr, c(0)), HeaderText(s, hr, c(0)), New Rectangle(c(1), y, c(2), h))
                    Next
                    y += h
                Next
            End If
            For Each r In g.Rows
                Dim d = s.DataRowOf(r(0))
                If g.HeadW > 0 Then
                    Dim x = g.Inner.X
                    For hc = 0 To s.RowHeader.ColumnCount - 1
                        Dim w = s.RowHeader.Columns.SizeOf(hc)
                        Dim cell = s.RowHeader.Cells.Peek(r(0), hc)
                        Dim t = If(cell?.mValue IsNot Nothing, Convert.ToString(cell.mValue), If(hc = s.RowHeader.ColumnCount - 1 AndAlso d >= 0, CStr(r(0) + 1), ""))
                        DrawHeader(gr, s.RowHeader.DefaultStyle, cell, t, New Rectangle(x, r(1), w, r(2)))
                        x += w
                    Next
                End If
                If d < 0 Then
                    Dim grp = s.GroupModel.GetGroup(r(0))
                    Dim band As New Rectangle(g.Data.X, r(1), If(g.Cols.Count = 0, 0, g.Cols.Last()(1) + g.Cols.Last()(2) - g.Data.X), r(2))
                    gr.FillRectangle(SystemBrushes.Control, band)
                    gr.DrawRectangle(SystemPens.ControlDark, band.X, band.Y, band.Width - 1, band.Height - 1)
                    DrawText(gr, If(grp.Expanded, "[-] ", "[+] ") & HeaderText(s, s.ColumnHeader.RowCount - 1, s.GroupModel.Column) & ": " & grp.Text & " (" & grp.Rows.Count & ")",
                             Font, SystemColors.ControlText, band, CellHorizontalAlignment.Left, CellVerticalAlignment.Center, False)
                    Continue For
                End If
                For Each c In g.Cols
                    DrawCell(gr, s, r(0), d, c(0), New Rectangle(c(1), r(1), c(2), r(2)))
                Next
            Next
            If Sheets.Count > 1 Then DrawTabs(gr, g)
        End Sub

        Private Function HeaderText(s As SheetView, headerRow As Integer, c As Integer) As String
            Dim cell = s.ColumnHeader.Cells.Peek(headerRow, c)
            If cell IsNot Nothing AndAlso cell.mValue IsNot Nothing Then Return Convert.ToString(cell.mValue)
            If headerRow <> s.ColumnHeader.RowCount - 1 Then Return ""
            If s.IsBound AndAlso s.Columns.Peek(c)?.DataField <> "" Then Return s.Columns.Peek(c).DataField
            Return If(s.ReferenceStyle = ReferenceStyle.R1C1, CStr(c + 1), ColumnName(c))
        End Function

        Private Sub DrawCell(gr As Graphics, s As SheetView, row As Integer, d As Integer, c As Integer, r As Rectangle)
            Dim st = s.Effective(d, c)
            Dim back = If(st.mBack.IsEmpty, Color.White, st.mBack), fore = If(st.mFore.IsEmpty, Color.Black, st.mFore)
            If s.IsSelected(row, c) AndAlso s.SelectionStyle = SelectionStyles.SelectionColors Then
                back = If(s.SelectionBackColor.IsEmpty, SystemColors.Highlight, s.SelectionBackColor)
                fore = If(s.SelectionForeColor.IsEmpty, SystemColors.HighlightText, s.SelectionForeColor)
            ElseIf st.Locked AndAlso Not s.LockBackColor.IsEmpty Then
                back = s.LockBackColor
            End If
            Using br As New SolidBrush(back) : gr.FillRectangle(br, r) : End Using
            Using p As New Pen(s.GridLineColor)
                If (s.GridLines And GridLines.Vertical) <> 0 Then gr.DrawLine(p, r.Right - 1, r.Top, r.Right - 1, r.Bottom - 1)
                If (s.GridLines And GridLines.Horizontal) <> 0 Then gr.DrawLine(p, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1)
            End Using
            Dim v = s.ValueAt(d, c)
            DrawText(gr, s.DataText(d, c), st.mFont, fore, r, st.mHAlign, st.mVAlign, IsNumeric(v) AndAlso Not TypeOf v Is String)
            Dim cell = s.Cells.Peek(d, c)
            If cell IsNot Nothing AndAlso cell.Border IsNot Nothing Then cell.Border.Draw(gr, r)
            If Focused AndAlso row = s.ActiveRowIndex AndAlso c = s.ActiveColumnIndex Then
                Using p As New Pen(Color.Black, 2) : gr.DrawRectangle(p, r.X + 1, r.Y + 1, r.Width - 2, r.Height - 2) : End Using
            End If
        End Sub

        Private Function TabRects(g As Geo) As List(Of Rectangle)
            Dim list As New List(Of Rectangle), x = g.Strip.X
            For Each sh In Sheets
                Dim w = TextRenderer.MeasureText(If(sh.SheetName, ""), Font).Width + 12
                list.Add(New Rectangle(x, g.Strip.Y, w, g.Strip.Height)) : x += w
            Next
            Return list
        End Function

        Private Sub DrawTabs(gr As Graphics, g As Geo)
            Dim rs = TabRects(g)
            gr.SetClip(New Rectangle(g.Strip.X, g.Strip.Y, CInt(g.Strip.Width * If(TabStripRatio > 0, TabStripRatio, 0.5)), g.Strip.Height))
            gr.FillRectangle(SystemBrushes.Control, g.Strip)
            For i = 0 To rs.Count - 1
                gr.FillRectangle(If(i = mActive, Brushes.White, SystemBrushes.ControlLight), rs(i))
                gr.DrawRectangle(SystemPens.ControlDark, rs(i).X, rs(i).Y, rs(i).Width - 1, rs(i).Height - 1)
                DrawText(gr, Sheets(i).SheetName, Font, Color.Black, rs(i), CellHorizontalAlignment.Center, CellVerticalAlignment.Center, False)
            Next
            gr.ResetClip()
        End Sub

        ' ---- mouse and keys ----

        Private Function CellAt(g As Geo, p As Point, ByRef row As Integer, ByRef col As Integer) As Boolean
            row = -1 : col = -1
            For Each r In g.Rows
                If p.Y >= r(1) AndAlso p.Y < r(1) + r(2) Then row = r(0)
            Next
            For Each c In g.Cols
                If p.X >= c(1) AndAlso p.X < c(1) + c(2) Then col = c(0)
            Next
            Return row >= 0 AndAlso col >= 0
        End Function

        Private Function CellRect(g As Geo, row As Integer, col As Integer) As Rectangle
            Dim r = g.Rows.FirstOrDefault(Function(x) x(0) = row), c = g.Cols.FirstOrDefault(Function(x) x(0) = col)
            Return If(r Is Nothing OrElse c Is Nothing, Rectangle.Empty, New Rectangle(c(1), r(1), c(2), r(2)))
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            EndEdit(True)
            Focus()
            Dim g = Measure(), s = g.Sheet
            mDragCol = -1
            If s Is Nothing Then Return
            If Sheets.Count > 1 AndAlso g.Strip.Contains(e.Location) Then
                Dim rs = TabRects(g)
                For i = 0 To rs.Count - 1
                    If rs(i).Contains(e.Location) Then ActiveSheetIndex = i
                Next
                Return
            End If
            If e.Y < g.Inner.Y + g.GroupH Then
                If s.GroupModel IsNot Nothing Then s.GroupBy(-1) : RaiseEvent Grouped(Me, EventArgs.Empty)
                Return
            End If
            Dim row, col As Integer
            CellAt(g, e.Location, row, col)
            If e.Y < g.Data.Y Then
                mDragCol = col
            ElseIf e.X < g.Data.X Then
                If row >= 0 Then MoveTo(row, Math.Max(0, s.ActiveColumnIndex), ModifierKeys = Keys.Control, True)
            ElseIf row >= 0 AndAlso col >= 0 Then
                If s.DataRowOf(row) < 0 Then
                    Dim grp = s.GroupModel.GetGroup(row)
                    grp.Expanded = Not grp.Expanded
                    Return
                End If
                RaiseEvent CellClick(Me, New CellClickEventArgs(row, col))
                MoveTo(row, col, ModifierKeys = Keys.Control, False)
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            Dim g = Measure(), s = g.Sheet
            If mDragCol >= 0 AndAlso g.GroupH > 0 AndAlso e.Y >= g.Inner.Y AndAlso e.Y < g.Inner.Y + g.GroupH Then
                s.GroupBy(mDragCol)
                RaiseEvent Grouped(Me, EventArgs.Empty)
            End If
            mDragCol = -1
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            Dim g = Measure(), row, col As Integer
            If g.Sheet IsNot Nothing AndAlso CellAt(g, e.Location, row, col) Then BeginEdit(row, col, Nothing)
        End Sub

        Private mTip As ToolTip, mTipRow As Integer = -1, mTipCol As Integer = -1
        ''' <summary>Asks TextTipFetch for the tip of the cell the mouse enters; shows it when a handler sets ShowTip.</summary>
        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim g = Measure(), row, col As Integer
            If g.Sheet Is Nothing OrElse Not CellAt(g, e.Location, row, col) Then row = -1 : col = -1
            If row = mTipRow AndAlso col = mTipCol Then Return
            mTipRow = row : mTipCol = col
            Dim a As New TextTipFetchEventArgs(row, col)
            If row >= 0 Then RaiseEvent TextTipFetch(Me, a)
            If mTip Is Nothing Then mTip = New ToolTip
            mTip.InitialDelay = TextTipDelay
            mTip.SetToolTip(Me, If(a.ShowTip, a.TipText, Nothing))
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If ActiveSheet Is Nothing Then Return
            EndEdit(True)
            ActiveSheet.TopRow = Math.Max(0, ActiveSheet.TopRow - Math.Sign(e.Delta) * 3)
            Invalidate()
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e) : Invalidate()
        End Sub
        Protected Overrides Sub OnLostFocus(e As EventArgs)
            MyBase.OnLostFocus(e) : Invalidate()
        End Sub

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End, Keys.Enter, Keys.F2
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            Dim s = ActiveSheet
            If s Is Nothing Then Return
            Dim r = s.ActiveRowIndex, c = s.ActiveColumnIndex, page = Math.Max(1, Measure().Rows.Count - 1)
            Select Case e.KeyCode
                Case Keys.Up : r -= 1
                Case Keys.Down, Keys.Enter : r += 1
                Case Keys.Left : c -= 1
                Case Keys.Right : c += 1
                Case Keys.PageUp : r -= page
                Case Keys.PageDown : r += page
                Case Keys.Home : c = 0
                Case Keys.End : c = s.ColumnCount - 1
                Case Keys.F2 : BeginEdit(r, c, Nothing) : Return
                Case Else : Return
            End Select
            e.Handled = True
            MoveTo(r, c, False, False)
        End Sub

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If ActiveSheet IsNot Nothing AndAlso Not Char.IsControl(e.KeyChar) Then
                BeginEdit(ActiveSheet.ActiveRowIndex, ActiveSheet.ActiveColumnIndex, e.KeyChar.ToString)
                e.Handled = True
            End If
        End Sub

        ''' <summary>Makes a cell active and selected (its row where the sheet selects rows), as a user does.</summary>
        Private Sub MoveTo(row As Integer, col As Integer, add As Boolean, wholeRow As Boolean)
            Dim s = ActiveSheet
            If s.RowCount = 0 OrElse s.ColumnCount = 0 Then Return
            row = Math.Max(0, Math.Min(row, s.RowCount - 1)) : col = Math.Max(0, Math.Min(col, s.ColumnCount - 1))
            Dim entered = row <> s.ActiveRowIndex OrElse col <> s.ActiveColumnIndex
            s.SetActiveCell(row, col)
            Dim m = s.OperationMode
            wholeRow = wholeRow OrElse s.SelectionUnit = SelectionUnit.Row OrElse m = OperationMode.RowMode OrElse m = OperationMode.SingleSelect OrElse m = OperationMode.MultiSelect OrElse m = OperationMode.ExtendedSelect
            Dim multi = add AndAlso (s.SelectionPolicy = SelectionPolicy.MultiRange OrElse m = OperationMode.MultiSelect OrElse m = OperationMode.ExtendedSelect)
            If Not multi Then s.Models.Selection.Ranges.Clear()
            s.Models.Selection.Ranges.Add(If(wholeRow, New CellRange(row, -1, 1, -1), New CellRange(row, col, 1, 1)))
            ScrollTo(row, col)
            If entered Then RaiseEvent EnterCell(Me, New EnterCellEventArgs)
            RaiseEvent SelectionChanged(Me, New SelectionChangedEventArgs)
            Invalidate()
        End Sub

        Private Sub ScrollTo(row As Integer, col As Integer)
            Dim s = ActiveSheet
            If row < s.TopRow Then s.TopRow = row
            Dim g = Measure()
            While s.TopRow < row AndAlso Not g.Rows.Any(Function(r) r(0) = row AndAlso r(1) + r(2) <= g.Data.Bottom)
                s.TopRow += 1 : g = Measure()
            End While
            If col >= s.FrozenColumnCount Then
                If col < s.LeftColumn Then s.LeftColumn = col
                While s.LeftColumn < col AndAlso Not g.Cols.Any(Function(c) c(0) = col AndAlso c(1) + c(2) <= g.Data.Right)
                    s.LeftColumn += 1 : g = Measure()
                End While
            End If
        End Sub

        ' ---- editing ----

        Private Function CanEdit(s As SheetView, row As Integer, col As Integer) As Boolean
            Dim d = s.DataRowOf(row)
            Return (s.OperationMode = OperationMode.Normal OrElse s.OperationMode = OperationMode.RowMode) AndAlso d >= 0 AndAlso
                col >= 0 AndAlso col < s.ColumnCount AndAlso Not s.Effective(d, col).Locked
        End Function

        ''' <summary>Opens a text box over an unlocked cell, holding text (Nothing: the cell's text).</summary>
        Private Sub BeginEdit(row As Integer, col As Integer, text As String)
            Dim s = ActiveSheet
            If Not CanEdit(s, row, col) Then Return
            ScrollTo(row, col)
            Dim r = CellRect(Measure(), row, col)
            If r.IsEmpty Then Return
            mEditRow = row : mEditCol = col
            mEdit = New TextBox With {.BorderStyle = BorderStyle.None, .Bounds = New Rectangle(r.X + 1, r.Y + 1, r.Width - 2, r.Height - 2),
                                      .Text = If(text, s.GetText(row, col)), .Font = If(s.Effective(s.DataRowOf(row), col).mFont, Font)}
            AddHandler mEdit.KeyDown, Sub(o, k)
                                          If k.KeyCode = Keys.Enter Then EndEdit(True) : Focus() : k.Handled = True
                                          If k.KeyCode = Keys.Escape Then EndEdit(False) : Focus() : k.Handled = True
                                      End Sub
            AddHandler mEdit.LostFocus, Sub() EndEdit(True)
            Controls.Add(mEdit)
            mEdit.Focus()
            mEdit.SelectionStart = mEdit.Text.Length
        End Sub

        Private Sub EndEdit(commit As Boolean)
            Dim t = mEdit
            If t Is Nothing Then Return
            mEdit = Nothing
            Dim s = ActiveSheet
            If commit AndAlso s IsNot Nothing Then s.SetText(s.DataRowOf(mEditRow), mEditCol, t.Text)
            Controls.Remove(t)
            t.Dispose()
            Invalidate()
        End Sub
    End Class
End Namespace

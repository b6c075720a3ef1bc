' Stand-in for FarPoint Spread: a sheet with its cells, rows, columns, headers, styles, binding and selection.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Globalization
Imports System.Windows.Forms
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Namespace FarPoint.Win.Spread
    ''' <summary>Look settings shared by cells, rows, columns and styles; an unset value is Empty/Nothing/General.</summary>
    Public MustInherit Class StyleBase
        ''' <summary>
        ''' Keeps a spreadsheet model in memory and asks the owning control to repaint whenever a
        ''' style, size, value or setting changes, through each object's Touch, then
        ''' SheetView.Touch, then FpSpread.Repaint. Cells are made on first request and stored in a
        ''' dictionary under a key that packs the row above bit 20 with the column. Rows and columns
        ''' grow on demand, and their Add and Remove call back into the sheet to shift cell keys.
        ''' Cells read and write data through ValueAt and SetValueAt, which go to a bound list's
        ''' property descriptors when the column has a DataField. Effective merges styles from the
        ''' cell outward to the sheet default, and GroupModel maps shown rows to data rows while
        ''' rows are grouped.
        ''' </summary>
        Friend Sheet As SheetView
        Friend mBack, mFore As Color
        Friend mFont As Font
        Friend mLocked As Boolean?
        Friend mHAlign As CellHorizontalAlignment
        Friend mVAlign As CellVerticalAlignment
        Friend mCellType As CellTypeBase

        Public Property BackColor As Color
            Get
                Return mBack
            End Get
            Set(value As Color)
                mBack = value : Touch()
            End Set
        End Property
        Public Property ForeColor As Color
            Get
                Return mFore
            End Get
            Set(value As Color)
                mFore = value : Touch()
            End Set
        End Property
        Public Property Font As Font
            Get
                Return mFont
            End Get
            Set(value As Font)
                mFont = value : Touch()
            End Set
        End Property
        Public Property Locked As Boolean
            Get
                Return mLocked.GetValueOrDefault
            End Get
            Set(value As Boolean)
                mLocked = value
            End Set
        End Property
        Public Property HorizontalAlignment As CellHorizontalAlignment
            Get
                Return mHAlign
            End Get
            Set(value As CellHorizontalAlignment)
                mHAlign = value : Touch()
            End Set
        End Property
        Public Property VerticalAlignment As CellVerticalAlignment
            Get
                Return mVAlign
            End Get
            Set(value As CellVerticalAlignment)
                mVAlign = value : Touch()
            End Set
        End Property
        Public Property CellType As CellTypeBase
            Get
                Return mCellType
            End Get
            Set(value As CellTypeBase)
                mCellType = value : Touch()
            End Set
        End Property
        Public Property VisualStyles As VisualStyles

        Friend Sub Touch()
            If Sheet IsNot Nothing Then Sheet.Touch()
        End Sub
    End Class

    Public Class StyleInfo
        Inherits StyleBase
        Public Property NoteIndicatorColor As Color
        ''' <summary>Name of the style this one is based on (kept as a value).</summary>
        Public Property Parent As String
        Public Property Renderer As CellTypeBase
    End Class

    Public Class Cell
        Inherits StyleBase
        Friend Owner As SheetCells
        Friend Row, Column As Integer
        Friend mValue As Object
        Friend mFormula As String
        Private mBorder As ComplexBorder

        Public Property Value As Object
            Get
                Return If(Owner.IsData, Sheet.ValueAt(Row, Column), mValue)
            End Get
            Set(value As Object)
                If Owner.IsData Then Sheet.SetValueAt(Row, Column, value) Else mValue = value : Touch()
            End Set
        End Property
        Public Property Border As ComplexBorder
            Get
                Return mBorder
            End Get
            Set(value As ComplexBorder)
                mBorder = value : Touch()
            End Set
        End Property
        ''' <summary>Number format (a NumberFormatInfo) used with ParseFormatString to show numbers.</summary>
        Public Property ParseFormatInfo As Object
        Public Property ParseFormatString As String = ""
    End Class

    ''' <summary>The cells of a sheet or a header, made when first asked for.</summary>
    Public Class SheetCells
        Friend ReadOnly Store As New Dictionary(Of Long, Cell)
        Friend ReadOnly Sheet As SheetView
        Friend ReadOnly IsData As Boolean

        Friend Sub New(sheet As SheetView, isData As Boolean)
            Me.Sheet = sheet : Me.IsData = isData
        End Sub

        Public Function [Get](row As Integer, column As Integer) As Cell
            Dim c As Cell = Nothing
            If Not Store.TryGetValue(CLng(row) << 20 Or column, c) Then
                c = New Cell With {.Owner = Me, .Sheet = Sheet, .Row = row, .Column = column}
                Store(CLng(row) << 20 Or column) = c
            End If
            Return c
        End Function
        Default Public ReadOnly Property Item(row As Integer, column As Integer) As Cell
            Get
                Return [Get](row, column)
            End Get
        End Property
        Friend Function Peek(row As Integer, column As Integer) As Cell
            Dim c As Cell = Nothing
            Store.TryGetValue(CLng(row) << 20 Or column, c)
            Return c
        End Function

        ''' <summary>Moves cells for an insert (n &gt; 0) or removal (n &lt; 0) of rows or columns at index at.</summary>
        Friend Sub Shift(rows As Boolean, at As Integer, n As Integer)
            Dim all = Store.Values.ToList()
            Store.Clear()
            For Each c In all
                Dim i = If(rows, c.Row, c.Column)
                If i >= at AndAlso n < 0 AndAlso i < at - n Then Continue For
                If i >= at Then
                    If rows Then c.Row += n Else c.Column += n
                End If
                Store(CLng(c.Row) << 20 Or c.Column) = c
            Next
        End Sub
    End Class

    ''' <summary>A row or a column: its size (-1: the default's) and visibility.</summary>
    Public MustInherit Class Band
        Inherits StyleBase
        Friend mSize As Single = -1
        Friend mVisible As Boolean = True
        Public Property Visible As Boolean
            Get
                Return mVisible
            End Get
            Set(value As Boolean)
                mVisible = value : Touch()
            End Set
        End Property
    End Class

    Public Class Row
        Inherits Band
        Public Property Height As Single
            Get
                Return If(mSize < 0, Sheet.Rows.Default.mSize, mSize)
            End Get
            Set(value As Single)
                mSize = value : Touch()
            End Set
        End Property
    End Class

    Public Class Column
        Inherits Band
        Friend mField As String = ""
        Public Property Resizable As Boolean = True
        Public Property AllowAutoSort As Boolean

        Public Property Width As Single
            Get
                Return If(mSize < 0, Sheet.Columns.Default.mSize, mSize)
            End Get
            Set(value As Single)
                mSize = value : Touch()
            End Set
        End Property
        ''' <summary>The text in the last column-header row.</summary>
        Public Property Label As String
            Get
                Return Convert.ToString(Sheet.ColumnHeader.Cells(Math.Max(0, Sheet.ColumnHeader.RowCount - 1), Index).Value)
            End Get
            Set(value As String)
                Sheet.ColumnHeader.Cells(Math.Max(0, Sheet.ColumnHeader.RowCount - 1), Index).Value = value
            End Set
        End Property
        ''' <summary>The field of the data source this column shows.</summary>
        Public Property DataField As String
            Get
                Return mField
            End Get
            Set(value As String)
                mField = If(value, "") : Touch()
            End Set
        End Property
        Private ReadOnly Property Index As Integer
            Get
                Return Sheet.Columns.Items.IndexOf(Me)
            End Get
        End Property
    End Class

    ''' <summary>Rows or columns of a sheet or header; Count is the number shown, items are made when asked for.</summary>
    Public Class Bands(Of T As {Band, New})
        Friend ReadOnly Items As New List(Of T)
        Friend mCount As Integer
        Friend ReadOnly Sheet As SheetView
        Friend ReadOnly Shifted As Action(Of Integer, Integer)
        Public ReadOnly Property [Default] As T

        Friend Sub New(sheet As SheetView, size As Single, count As Integer, shifted As Action(Of Integer, Integer))
            Me.Sheet = sheet : mCount = count : Me.Shifted = shifted
            [Default] = New T With {.Sheet = sheet, .mSize = size}
        End Sub

        Public Property Count As Integer
            Get
                Return If(Sheet.Rows Is Me, Sheet.RowCount, mCount)
            End Get
            Set(value As Integer)
                If Sheet.Rows Is Me AndAlso Sheet.IsBound Then Return
                mCount = Math.Max(0, value)
                If Items.Count > mCount Then Items.RemoveRange(mCount, Items.Count - mCount)
                Sheet.Touch()
            End Set
        End Property
        Public Function [Get](index As Integer) As T
            Grow(index + 1)
            Return Items(index)
        End Function
        Private Sub Grow(n As Integer)
            While Items.Count < n
                Items.Add(New T With {.Sheet = Sheet})
            End While
        End Sub
        Default Public ReadOnly Property Item(index As Integer) As T
            Get
                Return [Get](index)
            End Get
        End Property
        ''' <summary>Inserts count rows or columns before index.</summary>
        Public Sub Add(index As Integer, count As Integer)
            Grow(index)
            For i = 1 To count
                Items.Insert(index, New T With {.Sheet = Sheet})
            Next
            mCount += count
            If Shifted IsNot Nothing Then Shifted(index, count)
            Sheet.Touch()
        End Sub
        ''' <summary>Removes count rows or columns from index; rows of a bound sheet leave its data source too.</summary>
        Public Sub Remove(index As Integer, count As Integer)
            If Sheet.Rows Is Me AndAlso Sheet.IsBound Then Sheet.RemoveDataRows(index, count)
            If index < Items.Count Then Items.RemoveRange(index, Math.Min(count, Items.Count - index))
            mCount = Math.Max(0, mCount - count)
            If Shifted IsNot Nothing Then Shifted(index, -count)
            Sheet.Touch()
        End Sub
        Friend Function Peek(index As Integer) As T
            Return If(index >= 0 AndAlso index < Items.Count, Items(index), Nothing)
        End Function
        ''' <summary>Size in pixels, 0 when hidden.</summary>
        Friend Function SizeOf(index As Integer) As Integer
            Dim b = Peek(index)
            If b Is Nothing Then b = [Default]
            If Not b.mVisible Then Return 0
            Return CInt(If(b.mSize < 0, [Default].mSize, b.mSize))
        End Function
    End Class

    Public Class SheetColumnHeader
        Public ReadOnly Property Cells As SheetCells
        Public ReadOnly Property Rows As Bands(Of Row)
        Public ReadOnly Property DefaultStyle As New StyleInfo
        Public Property Visible As Boolean = True
        Private ReadOnly mSheet As SheetView
        Friend Sub New(sheet As SheetView)
            mSheet = sheet : Cells = New SheetCells(sheet, False) : Rows = New Bands(Of Row)(sheet, 20, 1, Nothing)
            DefaultStyle.Sheet = sheet
        End Sub
        Public ReadOnly Property Columns As Bands(Of Column)
            Get
                Return mSheet.Columns
            End Get
        End Property
        Public Property RowCount As Integer
            Get
                Return Rows.Count
            End Get
            Set(value As Integer)
                Rows.Count = value
            End Set
        End Property
    End Class

    Public Class SheetRowHeader
        Public ReadOnly Property Cells As SheetCells
        Public ReadOnly Property Columns As Bands(Of Column)
        Public ReadOnly Property DefaultStyle As New StyleInfo
        Public Property Visible As Boolean = True
        Private ReadOnly mSheet As SheetView
        Friend Sub New(sheet As SheetView)
            mSheet = sheet : Cells = New SheetCells(sheet, False) : Columns = New Bands(Of Column)(sheet, 35, 1, Nothing)
            DefaultStyle.Sheet = sheet
        End Sub
        Public ReadOnly Property Rows As Bands(Of Row)
            Get
                Return mSheet.Rows
            End Get
        End Property
        Public Property ColumnCount As Integer
            Get
                Return Columns.Count
            End Get
            Set(value As Integer)
                Columns.Count = value
            End Set
        End Property
    End Class

    ''' <summary>Footer rows under the columns (kept, not shown).</summary>
    Public Class SheetColumnFooter
        Public ReadOnly Property Rows As Bands(Of Row)
        Public ReadOnly Property DefaultStyle As New StyleInfo
        Private ReadOnly mSheet As SheetView
        Friend Sub New(sheet As SheetView)
            mSheet = sheet : Rows = New Bands(Of Row)(sheet, 20, 0, Nothing)
        End Sub
        Public ReadOnly Property Columns As Bands(Of Column)
            Get
                Return mSheet.Columns
            End Get
        End Property
    End Class

    Public Class SheetModels
        Private ReadOnly mSheet As SheetView
        Public ReadOnly Property Selection As New SheetSelectionModel
        Friend Sub New(sheet As SheetView)
            mSheet = sheet : Selection.Owner = sheet
        End Sub
        ''' <summary>The sheet's data: a GroupDataModel while rows are grouped, else the cells.</summary>
        Public ReadOnly Property Data As Object
            Get
                Return If(mSheet.GroupModel, CObj(mSheet.Cells))
            End Get
        End Property
    End Class

    Public Class SheetView
        Implements ISupportInitialize
        Friend Owner As FpSpread
        Friend TopRow, LeftColumn As Integer
        Friend GridLines As GridLines = GridLines.Both
        Friend GridLineColor As Color = Color.Silver
        Friend GroupModel As GroupDataModel
        Private mList As IList
        Private mProps As PropertyDescriptorCollection
        Private mSource As Object
        Private mActiveRow, mActiveColumn As Integer
        Private mSkin As SheetSkin

        Public Property Cells As SheetCells
        Public Property Columns As Bands(Of Column)
        Public Property Rows As Bands(Of Row)
        Public Property ColumnHeader As SheetColumnHeader
        Public Property RowHeader As SheetRowHeader
        Public Property ColumnFooter As SheetColumnFooter
        Public Property DefaultStyle As StyleInfo
        Public Property SheetCornerStyle As StyleInfo
        Public Property ColumnFooterSheetCornerStyle As StyleInfo
        Public Property Models As SheetModels
        Public Property GroupBarInfo As GroupBarInfo
        Public Property SheetName As String = "Sheet1"
        Public Property ReferenceStyle As ReferenceStyle
        Public Property OperationMode As OperationMode
        Public Property SelectionPolicy As SelectionPolicy = SelectionPolicy.MultiRange
        Public Property SelectionUnit As SelectionUnit
        Public Property SelectionStyle As SelectionStyles = SelectionStyles.SelectionColors
        Public Property SelectionBackColor As Color
        Public Property SelectionForeColor As Color
        Public Property LockBackColor As Color
        Public Property GrayAreaBackColor As Color
        Public Property VisualStyles As VisualStyles
        Public Property AllowGroup As Boolean
        Public Property GroupBarVisible As Boolean
        Public Property FrozenColumnCount As Integer
        Public Property ShowRowSelector As Boolean

        Public Sub New()
            Reset()
        End Sub

        ''' <summary>Empties the sheet and sets every setting back to its default.</summary>
        Public Sub Reset()
            Cells = New SheetCells(Me, True)
            ColumnHeader = New SheetColumnHeader(Me)
            RowHeader = New SheetRowHeader(Me)
            Columns = New Bands(Of Column)(Me, 60, 500, Sub(i, n)
                                                            Cells.Shift(False, i, n)
                                                            ColumnHeader.Cells.Shift(False, i, n)
                                                        End Sub)
            Rows = New Bands(Of Row)(Me, 20, 500, Sub(i, n)
                                                      Cells.Shift(True, i, n)
                                                      RowHeader.Cells.Shift(True, i, n)
                                                  End Sub)
            ColumnFooter = New SheetColumnFooter(Me)
            DefaultStyle = New StyleInfo With {.Sheet = Me}
            SheetCornerStyle = New StyleInfo With {.Sheet = Me}
            ColumnFooterSheetCornerStyle = New StyleInfo With {.Sheet = Me}
            Models = New SheetModels(Me)
            GroupBarInfo = New GroupBarInfo
            mList = Nothing : mSource = Nothing : GroupModel = Nothing
            mActiveRow = 0 : mActiveColumn = 0 : TopRow = 0 : LeftColumn = 0
            SelectionBackColor = Color.Empty : SelectionForeColor = Color.Empty
            LockBackColor = Color.Empty : GrayAreaBackColor = Color.Empty
            Touch()
        End Sub

        Friend Sub Touch()
            If Owner IsNot Nothing Then Owner.Repaint()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Touch()
        End Sub

        ''' <summary>A skin sets the sheet's colours; Nothing (a missing resource) leaves them.</summary>
        Public Property ActiveSkin As SheetSkin
            Get
                Return mSkin
            End Get
            Set(value As SheetSkin)
                mSkin = value
                If value IsNot Nothing Then value.Apply(Me)
                Touch()
            End Set
        End Property

        Public Property RowCount As Integer
            Get
                If GroupModel IsNot Nothing Then Return GroupModel.Shown.Count
                If mList IsNot Nothing Then Return mList.Count
                Return Rows.mCount
            End Get
            Set(value As Integer)
                Rows.Count = value
            End Set
        End Property
        Public Property ColumnCount As Integer
            Get
                Return Columns.Count
            End Get
            Set(value As Integer)
                Columns.Count = value
            End Set
        End Property

        Public Property ActiveRowIndex As Integer
            Get
                Return mActiveRow
            End Get
            Set(value As Integer)
                mActiveRow = value : Touch()
            End Set
        End Property
        Public Property ActiveColumnIndex As Integer
            Get
                Return mActiveColumn
            End Get
            Set(value As Integer)
                mActiveColumn = value : Touch()
            End Set
        End Property
        Public Sub SetActiveCell(row As Integer, column As Integer)
            mActiveRow = row : mActiveColumn = column : Touch()
        End Sub

        ' ---- data ----

        Friend ReadOnly Property IsBound As Boolean
            Get
                Return mList IsNot Nothing
            End Get
        End Property
        ''' <summary>Rows of data, whether grouped or not.</summary>
        Friend ReadOnly Property DataRowCount As Integer
            Get
                Return If(mList IsNot Nothing, mList.Count, Rows.mCount)
            End Get
        End Property

        ''' <summary>Binds the sheet to a DataTable, DataView, DataSet (its first table) or a list of objects:
        ''' one column per field, one row per item, read and written through. A column shows the field its
        ''' DataField names, under its own label (the field's name when it has none).</summary>
        Public Property DataSource As Object
            Get
                Return mSource
            End Get
            Set(value As Object)
                Dim wasBound = IsBound
                Dim old = TryCast(mList, IBindingList)
                If old IsNot Nothing Then RemoveHandler old.ListChanged, AddressOf ListChanged
                mSource = value : GroupModel = Nothing : mList = Nothing
                If TypeOf value Is DataSet Then value = If(CType(value, DataSet).Tables.Count > 0, CType(value, DataSet).Tables(0), Nothing)
                If value Is Nothing Then
                    If wasBound Then Rows.mCount = 0
                    Touch() : Return
                End If
                mList = If(TypeOf value Is DataTable, New DataView(CType(value, DataTable)), ListBindingHelper.GetList(value))
                mProps = ListBindingHelper.GetListItemProperties(mList)
                Dim bl = TryCast(mList, IBindingList)
                If bl IsNot Nothing Then AddHandler bl.ListChanged, AddressOf ListChanged
                Columns.Count = mProps.Count
                For i = 0 To mProps.Count - 1
                    Columns(i).DataField = mProps(i).Name
                Next
                For Each c In Cells.Store.Values
                    c.mValue = Nothing
                Next
                mActiveRow = 0 : Models.Selection.Ranges.Clear()
                Touch()
            End Set
        End Property

        Friend Sub RemoveDataRows(index As Integer, count As Integer)
            For i = Math.Min(index + count, mList.Count) - 1 To index Step -1
                mList.RemoveAt(i)
            Next
        End Sub

        Private Sub ListChanged(sender As Object, e As ListChangedEventArgs)
            Touch()
        End Sub

        Private Function BoundField(column As Integer) As PropertyDescriptor
            If mList Is Nothing Then Return Nothing
            Dim c = Columns.Peek(column)
            If c Is Nothing OrElse c.mField = "" Then Return Nothing
            Return mProps.Find(c.mField, True)
        End Function

        ''' <summary>Value of a data row (not a shown row) and column.</summary>
        Friend Function ValueAt(row As Integer, column As Integer) As Object
            Dim p = BoundField(column)
            If p IsNot Nothing Then
                If row < 0 OrElse row >= mList.Count Then Return Nothing
                Dim v = p.GetValue(mList(row))
                Return If(TypeOf v Is DBNull, Nothing, v)
            End If
            Dim c = Cells.Peek(row, column)
            Return If(c Is Nothing, Nothing, c.mValue)
        End Function

        Friend Sub SetValueAt(row As Integer, column As Integer, value As Object)
            Dim p = BoundField(column)
            If p Is Nothing Then
                Cells.Get(row, column).mValue = value
            ElseIf row < mList.Count Then
                Dim t = If(Nullable.GetUnderlyingType(p.PropertyType), p.PropertyType)
                Try
                    If value Is Nothing OrElse (TypeOf value Is String AndAlso CStr(value) = "" AndAlso t IsNot GetType(String)) Then
                        p.SetValue(mList(row), If(TypeOf mList(row) Is DataRowView, DBNull.Value, Nothing))
                    Else
                        p.SetValue(mList(row), If(t Is GetType(Object), value, Convert.ChangeType(value, t, CultureInfo.CurrentCulture)))
                    End If
                Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
                End Try
            End If
            Touch()
        End Sub

        ''' <summary>The style values that apply to a data cell: cell, row, column, then the sheet's default.</summary>
        Friend Function Effective(row As Integer, column As Integer) As StyleInfo
            Dim e As New StyleInfo
            For Each s As StyleBase In {Cells.Peek(row, column), Rows.Peek(row), Rows.Default, Columns.Peek(column), Columns.Default, DefaultStyle}
                If s Is Nothing Then Continue For
                If e.mBack.IsEmpty Then e.mBack = s.mBack
                If e.mFore.IsEmpty Then e.mFore = s.mFore
                If e.mFont Is Nothing Then e.mFont = s.mFont
                If Not e.mLocked.HasValue Then e.mLocked = s.mLocked
                If e.mHAlign = CellHorizontalAlignment.General Then e.mHAlign = s.mHAlign
                If e.mVAlign = CellVerticalAlignment.General Then e.mVAlign = s.mVAlign
                If e.mCellType Is Nothing Then e.mCellType = s.mCellType
            Next
            Return e
        End Function

        ''' <summary>The text shown for a data row and column.</summary>
        Friend Function DataText(row As Integer, column As Integer) As String
            Dim v = ValueAt(row, column)
            If v Is Nothing Then Return ""
            Dim c = Cells.Peek(row, column)
            If c IsNot Nothing AndAlso c.ParseFormatString <> "" AndAlso IsNumeric(v) AndAlso Not TypeOf v Is String Then
                Return CDbl(v).ToString(c.ParseFormatString, If(TryCast(c.ParseFormatInfo, IFormatProvider), CultureInfo.CurrentCulture))
            End If
            Dim t = Effective(row, column).mCellType
            Return If(t Is Nothing, Convert.ToString(v), t.Format(v))
        End Function

        ''' <summary>The data row shown at a row (rows differ only while grouped), -1 for a group row.</summary>
        Friend Function DataRowOf(row As Integer) As Integer
            If GroupModel Is Nothing Then Return row
            Return If(row >= 0 AndAlso row < GroupModel.Shown.Count, GroupModel.DataRow(row), -1)
        End Function

        Public Function GetText(row As Integer, column As Integer) As String
            Dim r = DataRowOf(row)
            Return If(r < 0, "", DataText(r, column))
        End Function
        Public Function GetValue(row As Integer, column As Integer) As Object
            Dim r = DataRowOf(row)
            Return If(r < 0, Nothing, ValueAt(r, column))
        End Function
        ''' <summary>Sets a cell from text, read by the cell's type (text stays text when it has none), and computes the formulas again.</summary>
        Public Sub SetText(row As Integer, column As Integer, text As String)
            Dim t = Effective(row, column).mCellType
            SetValueAt(row, column, If(t Is Nothing, text, t.Parse(text)))
            Calculate()
        End Sub

        Public Sub ClearRange(row As Integer, column As Integer, rowCount As Integer, columnCount As Integer, dataOnly As Boolean)
            For r = row To row + rowCount - 1
                For c = column To column + columnCount - 1
                    If dataOnly Then
                        If ValueAt(r, c) IsNot Nothing Then SetValueAt(r, c, Nothing)
                    Else
                        Cells.Store.Remove(CLng(r) << 20 Or c)
                    End If
                Next
            Next
            Touch()
        End Sub

        ''' <summary>Sorts the rows by one column: numbers by value, other values by text.</summary>
        Public Sub SortRows(column As Integer, ascending As Boolean, showIndicator As Boolean)
            Dim view = TryCast(mList, DataView)
            Dim c = Columns.Peek(column)
            If view IsNot Nothing AndAlso c IsNot Nothing AndAlso c.mField <> "" Then
                view.Sort = "[" & c.mField & "]" & If(ascending, " ASC", " DESC")
            ElseIf mList Is Nothing Then
                Dim order = Enumerable.Range(0, RowCount).ToList()
                order.Sort(Function(a, b)
                               Dim x = ValueAt(a, column), y = ValueAt(b, column)
                               Dim k = If(IsNumeric(x) AndAlso IsNumeric(y), CDbl(x).CompareTo(CDbl(y)), String.Compare(Convert.ToString(x), Convert.ToString(y), StringComparison.CurrentCulture))
                               If k = 0 Then k = a.CompareTo(b)
                               Return If(ascending, k, -k)
                           End Function)
                Dim newRow = New Integer(order.Count - 1) {}
                For i = 0 To order.Count - 1
                    newRow(order(i)) = i
                Next
                Dim all = Cells.Store.Values.ToList()
                Cells.Store.Clear()
                For Each x In all
                    If x.Row < newRow.Length Then x.Row = newRow(x.Row)
                    Cells.Store(CLng(x.Row) << 20 Or x.Column) = x
                Next
            End If
            Touch()
        End Sub

        ''' <summary>Shows the rows grouped by a column (Nothing: ungrouped); the owner raises Grouped.</summary>
        Friend Sub GroupBy(column As Integer)
            GroupModel = Nothing
            If column >= 0 Then GroupModel = New GroupDataModel(Me, column, RowCount)
            TopRow = 0 : Models.Selection.Ranges.Clear()
            Touch()
        End Sub

        ' ---- selection ----

        Public Sub ClearSelection()
            Models.Selection.Ranges.Clear() : Touch()
        End Sub
        Public Sub AddSelection(row As Integer, column As Integer, rowCount As Integer, columnCount As Integer)
            Models.Selection.Ranges.Add(New CellRange(row, column, rowCount, columnCount)) : Touch()
        End Sub
        Public Sub RemoveSelection(row As Integer, column As Integer, rowCount As Integer, columnCount As Integer)
            ' This stub ignores column and columnCount and passes only the row span to the
            ' selection model, unlike FarPoint, which removes the given cell range. Unlike the
            ' other selection methods here, it does not call Touch either.
            Models.Selection.RemoveRows(row, rowCount)
        End Sub
        ''' <summary>The index-th selected range, Nothing when there is none.</summary>
        Public Function GetSelection(index As Integer) As CellRange
            Return If(index >= 0 AndAlso index < Models.Selection.Ranges.Count, Models.Selection.Ranges(index), Nothing)
        End Function
        Public Function IsSelected(row As Integer, column As Integer) As Boolean
            Return Models.Selection.Ranges.Any(Function(g) g.Contains(row, column))
        End Function
    End Class

    Public Class SheetViewCollection
        Inherits List(Of SheetView)
        Private ReadOnly mOwner As FpSpread
        Friend Sub New(owner As FpSpread)
            mOwner = owner
        End Sub
        Public Overloads Sub AddRange(sheets As SheetView())
            For Each s In sheets
                s.Owner = mOwner
                Add(s)
            Next
            mOwner.Repaint()
        End Sub
    End Class
End Namespace

' Stand-in for FarPoint Spread: borders, skins, cell types, enums, event args and the sheet models.
Imports System.Drawing
Imports System.Globalization

Namespace FarPoint.Win
    Public Enum VisualStyles
        Auto
        [On]
        Off
    End Enum

    ''' <summary>Line style of one border side; values without a name here draw as a 2 px line.</summary>
    Public Enum ComplexBorderSideStyle
        None = 0
        Thin = 1
        MediumLine = 2
        DashDotDot = 3
        MediumDashDot = 4
        [Double] = 5
        Raised = 6
        RaisedBoldEtched = 7
    End Enum

    Public Class ComplexBorderSide
        Friend ReadOnly Style As ComplexBorderSideStyle
        Friend ReadOnly Color As Color

        Public Sub New(style As ComplexBorderSideStyle)
            Me.New(style, Color.Black)
        End Sub
        Public Sub New(color As Color)
            Me.New(ComplexBorderSideStyle.Thin, color)
        End Sub
        Public Sub New(style As ComplexBorderSideStyle, color As Color)
            Me.Style = style : Me.Color = color
        End Sub

        ''' <summary>Draws the side from a to b.</summary>
        Friend Sub Draw(g As Graphics, a As Point, b As Point)
            If Style = ComplexBorderSideStyle.None Then Return
            Dim w = If(Style = ComplexBorderSideStyle.Thin OrElse Style = ComplexBorderSideStyle.DashDotDot OrElse Style = ComplexBorderSideStyle.Double OrElse Style = ComplexBorderSideStyle.Raised, 1, 2)
            Using p As New Pen(If(Color.IsEmpty, Color.Black, Color), w)
                If Style = ComplexBorderSideStyle.DashDotDot Then p.DashStyle = Drawing2D.DashStyle.DashDotDot
                If Style = ComplexBorderSideStyle.MediumDashDot Then p.DashStyle = Drawing2D.DashStyle.DashDot
                g.DrawLine(p, a, b)
                If Style = ComplexBorderSideStyle.Double Then
                    Dim dx = If(a.Y = b.Y, 0, 2), dy = If(a.Y = b.Y, 2, 0)
                    g.DrawLine(p, a.X + dx, a.Y + dy, b.X + dx, b.Y + dy)
                End If
            End Using
        End Sub
    End Class

    Public Class ComplexBorder
        Friend ReadOnly Sides As ComplexBorderSide()

        Public Sub New(left As ComplexBorderSide, top As ComplexBorderSide, right As ComplexBorderSide, bottom As ComplexBorderSide)
            Sides = {left, top, right, bottom}
        End Sub

        Friend Sub Draw(g As Graphics, r As Rectangle)
            Dim pts = {New Point(r.Left, r.Top), New Point(r.Right - 1, r.Top), New Point(r.Right - 1, r.Bottom - 1), New Point(r.Left, r.Bottom - 1)}
            If Sides(0) IsNot Nothing Then Sides(0).Draw(g, pts(0), pts(3))
            If Sides(1) IsNot Nothing Then Sides(1).Draw(g, pts(0), pts(1))
            If Sides(2) IsNot Nothing Then Sides(2).Draw(g, pts(1), pts(2))
            If Sides(3) IsNot Nothing Then Sides(3).Draw(g, pts(3), pts(2))
        End Sub
    End Class
End Namespace

Namespace FarPoint.Excel
    <Flags> Public Enum ExcelSaveFlags
        SaveCustomColumnHeaders = 1
        SaveAsFiltered = 2
    End Enum
End Namespace

Namespace FarPoint.Win.Spread
    Public Enum ScrollBarPolicy
        AsNeeded
        Always
        Never
    End Enum
    Public Enum OperationMode
        Normal
        [ReadOnly]
        RowMode
        SingleSelect
        MultiSelect
        ExtendedSelect
    End Enum
    ''' <summary>
    ''' Only SelectionColors exists in this stub. The library's enum also has None,
    ''' SelectionRenderer and Both.
    ''' </summary>
    Public Enum SelectionStyles
        SelectionColors = 1
    End Enum
    Public Enum TextTipPolicy
        Off
        FixedFocusOnly
        FloatingFocusOnly
        FloatingFocusOff
        FloatingFade
    End Enum
    <Flags> Public Enum GridLines
        None = 0
        Horizontal = 1
        Vertical = 2
        Both = 3
    End Enum
    Public Enum CellHorizontalAlignment
        General
        Left
        Center
        Right
    End Enum
    Public Enum CellVerticalAlignment
        General
        Top
        Center
        Bottom
    End Enum
    ''' <summary>
    ''' Only None exists here. The library's enum also offers Cells, Rows, Columns and Sheet for
    ''' choosing which blocks the user may select.
    ''' </summary>
    Public Enum SelectionBlockOptions
        None
    End Enum
    Public Enum VerticalPosition
        Top
        ''' <summary>
        ''' Only Top and Center exist in this stub. The library's VerticalPosition also has Bottom
        ''' and Nearest.
        ''' </summary>
        Center
    End Enum
    Public Enum TabStripButtonPolicy
        ShowAsNeeded
    End Enum

    ''' <summary>The look of a sheet: colours applied to the sheet's styles when the skin is set.</summary>
    Public Class SheetSkin
        Friend ReadOnly Name As String
        Friend ReadOnly Colors As Color()
        Friend ReadOnly Lines As GridLines

        ''' <summary>colors: gray area, cell back, cell fore, grid line, header back, header fore,
        ''' selection back, selection fore, then four more kept as given.</summary>
        Public Sub New(name As String, backColor As Color, cellBackColor As Color, cellForeColor As Color, gridLineColor As Color, gridLines As GridLines,
                       headerBackColor As Color, headerForeColor As Color, selectionBackColor As Color, selectionForeColor As Color,
                       c1 As Color, c2 As Color, c3 As Color, c4 As Color,
                       b1 As Boolean, b2 As Boolean, b3 As Boolean, b4 As Boolean, b5 As Boolean, b6 As Boolean, b7 As Boolean, b8 As Boolean,
                       s1 As String, s2 As String, s3 As String, s4 As String, s5 As String)
            Me.Name = name
            Colors = {backColor, cellBackColor, cellForeColor, gridLineColor, headerBackColor, headerForeColor, selectionBackColor, selectionForeColor, c1, c2, c3, c4}
            Lines = gridLines
        End Sub

        Friend Sub Apply(s As SheetView)
            If Not Colors(0).IsEmpty Then s.GrayAreaBackColor = Colors(0)
            If Not Colors(1).IsEmpty Then s.DefaultStyle.BackColor = Colors(1)
            If Not Colors(2).IsEmpty Then s.DefaultStyle.ForeColor = Colors(2)
            If Not Colors(3).IsEmpty Then s.GridLineColor = Colors(3)
            s.GridLines = Lines
            For Each h In {s.ColumnHeader.DefaultStyle, s.RowHeader.DefaultStyle, s.SheetCornerStyle}
                If Not Colors(4).IsEmpty Then h.BackColor = Colors(4)
                If Not Colors(5).IsEmpty Then h.ForeColor = Colors(5)
            Next
            If Not Colors(6).IsEmpty Then s.SelectionBackColor = Colors(6)
            If Not Colors(7).IsEmpty Then s.SelectionForeColor = Colors(7)
        End Sub
    End Class

    ''' <summary>
    ''' Only Simple1 and Professional2 exist here. The library's DefaultSkins offers many more
    ''' predefined skins.
    ''' </summary>
    Public NotInheritable Class DefaultSkins
        Private Sub New()
        End Sub
        Public Shared ReadOnly Property Simple1 As SheetSkin
            Get
                Return New SheetSkin("Simple1", SystemColors.ControlDark, Color.White, Color.Black, Color.Silver, GridLines.Both,
                    SystemColors.Control, Color.Black, SystemColors.Highlight, SystemColors.HighlightText, Color.Empty, Color.Empty, Color.Empty, Color.Empty,
                    False, False, False, False, False, False, False, False, "", "", "", "", "")
            End Get
        End Property
        Public Shared ReadOnly Property Professional2 As SheetSkin
            Get
                Return New SheetSkin("Professional2", SystemColors.ControlDark, Color.White, Color.Black, Color.FromArgb(208, 215, 229), GridLines.Both,
                    Color.FromArgb(221, 231, 245), Color.Black, Color.FromArgb(169, 196, 233), Color.Black, Color.Empty, Color.Empty, Color.Empty, Color.Empty,
                    False, False, False, False, False, False, False, False, "", "", "", "", "")
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Carries only the row and column in this stub. The library's CellClickEventArgs also gives
    ''' the mouse button, the click position and whether a row or column header was clicked.
    ''' </summary>
    Public Class CellClickEventArgs
        Inherits EventArgs
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
        Public Sub New(row As Integer, column As Integer)
            Me.Row = row : Me.Column = column
        End Sub
    End Class

    ''' <summary>
    ''' Empty in this stub. The library's EnterCellEventArgs reports the row and column of the cell
    ''' being entered.
    ''' </summary>
    Public Class EnterCellEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>
    ''' Empty in this stub. The library's SelectionChangedEventArgs carries the range whose
    ''' selection changed.
    ''' </summary>
    Public Class SelectionChangedEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>Asks a handler for the tip text of one cell.</summary>
    Public Class TextTipFetchEventArgs
        Inherits EventArgs
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
        Public Property TipText As String
        Public Property ShowTip As Boolean
        Public Property WrapText As Boolean
        Public Sub New(row As Integer, column As Integer)
            Me.Row = row : Me.Column = column
        End Sub
    End Class

    Public Class GroupBarInfo
        Public Property Visible As Boolean = True
    End Class

    Public Class SheetTabStrip
        Public Property ButtonPolicy As TabStripButtonPolicy
    End Class
End Namespace

Namespace FarPoint.Win.Spread.CellType
    ''' <summary>How a cell shows its value and reads typed text.</summary>
    Public MustInherit Class CellTypeBase
        Friend MustOverride Function Format(value As Object) As String
        Friend MustOverride Function Parse(text As String) As Object
    End Class

    Public Class TextCellType
        Inherits CellTypeBase
        Friend Overrides Function Format(value As Object) As String
            Return Convert.ToString(value)
        End Function
        Friend Overrides Function Parse(text As String) As Object
            Return text
        End Function
    End Class

    ''' <summary>Shows numbers with FormatString and NumberFormat; typed numbers are stored as Double.</summary>
    Public Class GeneralCellType
        Inherits CellTypeBase
        Public Property FormatString As String = ""
        Public Property NumberFormat As NumberFormatInfo

        Friend Overrides Function Format(value As Object) As String
            If IsNumeric(value) AndAlso Not TypeOf value Is String AndAlso FormatString <> "" Then
                Return CDbl(value).ToString(FormatString, If(NumberFormat, NumberFormatInfo.CurrentInfo))
            End If
            Return Convert.ToString(value)
        End Function
        Friend Overrides Function Parse(text As String) As Object
            Dim d As Double
            If Double.TryParse(text, NumberStyles.Any, If(NumberFormat, NumberFormatInfo.CurrentInfo), d) Then Return d
            Return text
        End Function
    End Class
End Namespace

Namespace FarPoint.Win.Spread.Model
    Public Enum ReferenceStyle
        A1
        R1C1
    End Enum
    Public Enum SelectionPolicy
        [Single]
        MultiRange
    End Enum
    Public Enum SelectionUnit
        Cell
        Row
    End Enum

    ''' <summary>A block of cells; Row or Column -1 means every row or column.</summary>
    Public Class CellRange
        Public ReadOnly Property Row As Integer
        ''' <summary>
        ''' Column, RowCount and ColumnCount are Friend fields in this stub, whereas the library
        ''' exposes all four as public read-only properties. As a result, code outside this assembly
        ''' can read only Row.
        ''' </summary>
        Friend ReadOnly Column, RowCount, ColumnCount As Integer
        Public Sub New(row As Integer, column As Integer, rowCount As Integer, columnCount As Integer)
            Me.Row = row : Me.Column = column : Me.RowCount = rowCount : Me.ColumnCount = columnCount
        End Sub
        Friend Function Contains(r As Integer, c As Integer) As Boolean
            Return (Row < 0 OrElse (r >= Row AndAlso r < Row + RowCount)) AndAlso (Column < 0 OrElse (c >= Column AndAlso c < Column + ColumnCount))
        End Function
    End Class

    ''' <summary>The selected ranges of a sheet.</summary>
    Public Class SheetSelectionModel
        Friend ReadOnly Ranges As New List(Of CellRange)
        Friend Owner As SheetView

        Public Sub SetSelection(row As Integer, column As Integer, rowCount As Integer, columnCount As Integer)
            Ranges.Clear()
            Ranges.Add(New CellRange(row, column, rowCount, columnCount))
            Owner.Touch()
        End Sub

        ''' <summary>Takes rows row..row+rowCount-1 out of every range.</summary>
        Friend Sub RemoveRows(row As Integer, rowCount As Integer)
            For i = Ranges.Count - 1 To 0 Step -1
                Dim g = Ranges(i)
                If g.Row < 0 OrElse g.Row >= row + rowCount OrElse g.Row + g.RowCount <= row Then Continue For
                Ranges.RemoveAt(i)
                If g.Row < row Then Ranges.Add(New CellRange(g.Row, g.Column, row - g.Row, g.ColumnCount))
                If g.Row + g.RowCount > row + rowCount Then Ranges.Add(New CellRange(row + rowCount, g.Column, g.Row + g.RowCount - row - rowCount, g.ColumnCount))
            Next
            Owner.Touch()
        End Sub
    End Class

    ''' <summary>A group of rows sharing one value in the grouped column.</summary>
    Public Class Group
        Friend Text As String
        Friend ReadOnly Rows As New List(Of Integer)
        Friend Model As GroupDataModel
        Private mExpanded As Boolean = True
        Public Property Expanded As Boolean
            Get
                Return mExpanded
            End Get
            Set(value As Boolean)
                mExpanded = value
                Model.Flatten()
            End Set
        End Property
    End Class

    ''' <summary>The rows of a sheet grouped by one column: group header rows, each followed by its rows while expanded.</summary>
    Public Class GroupDataModel
        Friend ReadOnly Column As Integer
        Friend ReadOnly Groups As New List(Of Group)
        Friend ReadOnly Shown As New List(Of Object)
        Private ReadOnly mSheet As SheetView

        Friend Sub New(sheet As SheetView, column As Integer, dataRows As Integer)
            mSheet = sheet : Me.Column = column
            Dim byKey As New Dictionary(Of String, Group)
            For r = 0 To dataRows - 1
                Dim k = sheet.DataText(r, column)
                If Not byKey.ContainsKey(k) Then
                    byKey(k) = New Group With {.Text = k, .Model = Me}
                    Groups.Add(byKey(k))
                End If
                byKey(k).Rows.Add(r)
            Next
            Groups.Sort(Function(a, b) String.Compare(a.Text, b.Text, StringComparison.CurrentCulture))
            Flatten()
        End Sub

        Friend Sub Flatten()
            Shown.Clear()
            For Each g In Groups
                Shown.Add(g)
                If g.Expanded Then
                    For Each r In g.Rows
                        Shown.Add(r)
                    Next
                End If
            Next
            mSheet.Touch()
        End Sub

        ''' <summary>True when the row shows a group header; False past the last row.</summary>
        Public Function IsGroup(row As Integer) As Boolean
            Return row >= 0 AndAlso row < Shown.Count AndAlso TypeOf Shown(row) Is Group
        End Function
        Public Function GetGroup(row As Integer) As Group
            Return If(IsGroup(row), CType(Shown(row), Group), Nothing)
        End Function
        ''' <summary>The data row shown at a row, -1 for a group row.</summary>
        Friend Function DataRow(row As Integer) As Integer
            Return If(TypeOf Shown(row) Is Integer, CInt(Shown(row)), -1)
        End Function
    End Class
End Namespace

' Stands in for the SkySof.Excel workbook helper: opens a workbook template kept as SpreadsheetML
' 2003 XML (which Excel and LibreOffice open), clears and writes cells of one of its sheets and saves
' the workbook as SpreadsheetML under the name given. No spreadsheet program is needed.
Imports System.Globalization
Imports System.IO
Imports System.Xml.Linq

Namespace SkySof

    Public Class Excel
        ''' <summary>Columns (A = 1) of the pattern export sheet, as the designers use them.</summary>
        Public Enum ColType
            colDate = 3
            Drums = 3
            colText = 7
            Menu = 7
            colNum1 = 8
            Bin = 8
            colNum2 = 9
            ItemNumber = 9
            colNum0 = 10
            TotalGallons = 10
        End Enum

        Private Shared ReadOnly Ss As XNamespace = "urn:schemas-microsoft-com:office:spreadsheet"
        Private mBook As XDocument
        Private mTable As XElement
        ''' <summary>The cells of the open sheet by row, then column.</summary>
        Private ReadOnly mRows As New SortedDictionary(Of Integer, SortedDictionary(Of Integer, XElement))

        ''' <summary>
        ''' Opens sheet sheetName of the SpreadsheetML workbook fileName. Nothing is shown (visible),
        ''' the file itself is only written by SaveWorkbook to the same name (readOnly), and a
        ''' SpreadsheetML file has no password to open (password, writePassword).
        ''' </summary>
        Public Sub OpenWorkbook(owner As Object, fileName As String, sheetName As String, visible As Boolean, password As String, writePassword As String, [readOnly] As Boolean)
            Using s As Stream = File.OpenRead(fileName)
                mBook = XDocument.Load(s)
            End Using
            If mBook.Root.Name <> Ss + "Workbook" Then Throw New InvalidDataException(fileName & " is not a SpreadsheetML workbook.")
            Dim sheet As XElement = mBook.Root.Elements(Ss + "Worksheet").FirstOrDefault(Function(w) CStr(w.Attribute(Ss + "Name")) = sheetName)
            If sheet Is Nothing Then Throw New ArgumentException(fileName & " has no sheet " & sheetName, NameOf(sheetName))
            mTable = sheet.Element(Ss + "Table")
            If mTable Is Nothing Then
                mTable = New XElement(Ss + "Table")
                sheet.AddFirst(mTable)
            End If
            mRows.Clear()
            Dim r As Integer = 0
            For Each row As XElement In mTable.Elements(Ss + "Row")
                r = If(CType(row.Attribute(Ss + "Index"), Integer?), r + 1)
                Dim c As Integer = 0
                For Each cell As XElement In row.Elements(Ss + "Cell")
                    c = If(CType(cell.Attribute(Ss + "Index"), Integer?), c + 1)
                    RowCells(r)(c) = cell
                    c += If(CType(cell.Attribute(Ss + "MergeAcross"), Integer?), 0)
                Next
                r += If(CType(row.Attribute(Ss + "Span"), Integer?), 0)
            Next
        End Sub

        Private Function RowCells(row As Integer) As SortedDictionary(Of Integer, XElement)
            Dim cells As SortedDictionary(Of Integer, XElement) = Nothing
            If Not mRows.TryGetValue(row, cells) Then
                cells = New SortedDictionary(Of Integer, XElement)()
                mRows(row) = cells
            End If
            Return cells
        End Function

        ''' <summary>Empties the cells of an A1 range such as "B11:E25" or "G1"; their style stays.</summary>
        Public Sub ClearCells(range As String)
            Dim ends As String() = range.Split(":"c)
            Dim a As Point = ParseA1(ends(0)), b As Point = ParseA1(ends(ends.Length - 1))
            For Each row As KeyValuePair(Of Integer, SortedDictionary(Of Integer, XElement)) In mRows
                If row.Key < Math.Min(a.Row, b.Row) OrElse row.Key > Math.Max(a.Row, b.Row) Then Continue For
                For Each col As Integer In row.Value.Keys.ToList()
                    If col < Math.Min(a.Col, b.Col) OrElse col > Math.Max(a.Col, b.Col) Then Continue For
                    Dim cell As XElement = row.Value(col)
                    cell.Elements(Ss + "Data").Remove()
                    cell.SetAttributeValue(Ss + "Formula", Nothing)
                    If cell.Attribute(Ss + "StyleID") Is Nothing Then row.Value.Remove(col)
                Next
            Next
        End Sub

        Private Structure Point
            Public Row As Integer
            Public Col As Integer
        End Structure

        Private Shared Function ParseA1(ref As String) As Point
            Dim p As New Point()
            For Each ch As Char In ref.Trim().Replace("$", "").ToUpperInvariant()
                If Char.IsLetter(ch) Then
                    p.Col = p.Col * 26 + (AscW(ch) - AscW("A"c) + 1)
                ElseIf Char.IsDigit(ch) Then
                    p.Row = p.Row * 10 + (AscW(ch) - AscW("0"c))
                Else
                    Throw New ArgumentException("Not a cell reference: " & ref)
                End If
            Next
            If p.Row = 0 OrElse p.Col = 0 Then Throw New ArgumentException("Not a cell reference: " & ref)
            Return p
        End Function

        ''' <summary>
        ''' Writes value into the cell at row and column (both from 1): numbers, and text that reads as
        ''' a number in the current culture, as numbers; anything else as text.
        ''' </summary>
        Public Sub SingleLineTextToExcel(value As Object, row As Integer, column As Integer)
            If row < 1 OrElse column < 1 Then Throw New ArgumentOutOfRangeException(If(row < 1, NameOf(row), NameOf(column)))
            Dim cells As SortedDictionary(Of Integer, XElement) = RowCells(row)
            Dim cell As XElement = Nothing
            If Not cells.TryGetValue(column, cell) Then
                cell = New XElement(Ss + "Cell")
                cells(column) = cell
            End If
            cell.Elements(Ss + "Data").Remove()
            cell.SetAttributeValue(Ss + "Formula", Nothing)
            Dim number As Double
            Dim isNumber As Boolean = If(TypeOf value Is String,
                Double.TryParse(CStr(value), NumberStyles.Float, CultureInfo.CurrentCulture, number),
                value IsNot Nothing AndAlso TypeOf value Is IConvertible AndAlso Not TypeOf value Is Boolean AndAlso Not TypeOf value Is Char AndAlso
                Double.TryParse(Convert.ToString(value, CultureInfo.InvariantCulture), NumberStyles.Float, CultureInfo.InvariantCulture, number))
            cell.Add(New XElement(Ss + "Data", New XAttribute(Ss + "Type", If(isNumber, "Number", "String")),
                If(isNumber, number.ToString("R", CultureInfo.InvariantCulture), Convert.ToString(value, CultureInfo.CurrentCulture))))
        End Sub

        ''' <summary>Saves the workbook as SpreadsheetML to fileName. Passwords cannot be given to such a file.</summary>
        Public Sub SaveWorkbook(fileName As String, password As String, writePassword As String)
            If Not String.IsNullOrEmpty(password) OrElse Not String.IsNullOrEmpty(writePassword) Then
                Throw New NotSupportedException("A SpreadsheetML workbook cannot be saved with a password.")
            End If
            mTable.Elements(Ss + "Row").Remove()
            mTable.SetAttributeValue(Ss + "ExpandedRowCount", Nothing)
            mTable.SetAttributeValue(Ss + "ExpandedColumnCount", Nothing)
            For Each row As KeyValuePair(Of Integer, SortedDictionary(Of Integer, XElement)) In mRows
                If row.Value.Count = 0 Then Continue For
                Dim rowElement As New XElement(Ss + "Row", New XAttribute(Ss + "Index", row.Key))
                For Each cell As KeyValuePair(Of Integer, XElement) In row.Value
                    If cell.Value.Parent IsNot Nothing Then cell.Value.Remove()
                    cell.Value.SetAttributeValue(Ss + "Index", cell.Key)
                    rowElement.Add(cell.Value)
                Next
                mTable.Add(rowElement)
            Next
            ' Declared last, the default namespace is the one written, so elements come unprefixed as Excel writes them.
            mBook.Root.Attribute("xmlns")?.Remove()
            mBook.Root.Add(New XAttribute("xmlns", Ss.NamespaceName))
            If Not mBook.Nodes().OfType(Of XProcessingInstruction)().Any(Function(pi) pi.Target = "mso-application") Then
                mBook.AddFirst(New XProcessingInstruction("mso-application", "progid=""Excel.Sheet"""))
            End If
            Dim folder As String = Path.GetDirectoryName(fileName)
            If Not String.IsNullOrEmpty(folder) Then Directory.CreateDirectory(folder)
            Using s As Stream = File.Create(fileName)
                mBook.Save(s)
            End Using
        End Sub
    End Class

End Namespace

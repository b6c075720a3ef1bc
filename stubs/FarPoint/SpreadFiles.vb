' Stand-in for FarPoint Spread: FpSpread files - Save/Open (own XML format), SaveExcel (SpreadsheetML 2003), OpenExcel (that or .xlsx).
Imports System.Globalization
Imports System.IO
Imports System.IO.Compression
Imports System.Xml.Linq
Imports FarPoint.Excel

Namespace FarPoint.Win.Spread
    Partial Public Class FpSpread
        Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
        Private Shared ReadOnly SS As XNamespace = "urn:schemas-microsoft-com:office:spreadsheet"

        ''' <summary>Writes every sheet's size, column widths and labels and cell values (with colours and locks unless dataOnly).</summary>
        Public Sub Save(fileName As String, dataOnly As Boolean)
            Dim root As New XElement("Spread")
            For Each s In Sheets
                Dim x As New XElement("Sheet", New XAttribute("Name", If(s.SheetName, "")), New XAttribute("Rows", s.DataRowCount), New XAttribute("Columns", s.ColumnCount))
                For c = 0 To s.ColumnCount - 1
                    x.Add(New XElement("Column", New XAttribute("Index", c), New XAttribute("Width", s.Columns.SizeOf(c)), New XAttribute("Label", If(s.ColumnHeader.Cells.Peek(s.ColumnHeader.RowCount - 1, c)?.mValue, ""))))
                Next
                For r = 0 To s.DataRowCount - 1
                    For c = 0 To s.ColumnCount - 1
                        Dim v = s.ValueAt(r, c), cell = s.Cells.Peek(r, c)
                        Dim e As New XElement("Cell", New XAttribute("Row", r), New XAttribute("Column", c))
                        If v IsNot Nothing Then e.Add(New XAttribute("Type", Type.GetTypeCode(v.GetType()).ToString), Convert.ToString(v, Inv))
                        If Not dataOnly AndAlso cell IsNot Nothing Then
                            If Not cell.mBack.IsEmpty Then e.Add(New XAttribute("Back", cell.mBack.ToArgb))
                            If Not cell.mFore.IsEmpty Then e.Add(New XAttribute("Fore", cell.mFore.ToArgb))
                            If cell.mLocked.HasValue Then e.Add(New XAttribute("Locked", cell.mLocked.Value))
                        End If
                        If e.HasAttributes AndAlso e.Attributes.Count > 2 Then x.Add(e)
                    Next
                Next
                root.Add(x)
            Next
            root.Save(fileName)
        End Sub

        ''' <summary>Reads a file written by Save into the sheets (unbinding them).</summary>
        Public Sub Open(fileName As String)
            Dim i = 0
            For Each x In XDocument.Load(fileName).Root.Elements("Sheet")
                Dim s = PrepareSheet(i, CStr(x.@Name), CInt(x.@Rows), CInt(x.@Columns))
                For Each c In x.Elements("Column")
                    s.Columns(CInt(c.@Index)).Width = CSng(Single.Parse(c.@Width, Inv))
                    If c.@Label <> "" Then s.Columns(CInt(c.@Index)).Label = c.@Label
                Next
                For Each e In x.Elements("Cell")
                    Dim r = CInt(e.@Row), c = CInt(e.@Column)
                    If e.@Type IsNot Nothing Then
                        Dim t = CType([Enum].Parse(GetType(TypeCode), e.@Type), TypeCode)
                        s.SetValueAt(r, c, If(t = TypeCode.Object, e.Value, Convert.ChangeType(e.Value, t, Inv)))
                    End If
                    If e.@Back IsNot Nothing Then s.Cells(r, c).BackColor = Drawing.Color.FromArgb(CInt(e.@Back))
                    If e.@Fore IsNot Nothing Then s.Cells(r, c).ForeColor = Drawing.Color.FromArgb(CInt(e.@Fore))
                    If e.@Locked IsNot Nothing Then s.Cells(r, c).Locked = CBool(e.@Locked)
                Next
                i += 1
            Next
            Invalidate()
        End Sub

        ''' <summary>The index-th sheet (made when missing), unbound, its values cleared and sized.</summary>
        Private Function PrepareSheet(index As Integer, name As String, rows As Integer, columns As Integer) As SheetView
            While Sheets.Count <= index
                Sheets.AddRange({New SheetView})
            End While
            Dim s = Sheets(index)
            s.DataSource = Nothing
            s.GroupBy(-1)
            For Each c In s.Cells.Store.Values
                c.mValue = Nothing : c.mFormula = Nothing
            Next
            If name <> "" Then s.SheetName = name
            s.RowCount = rows : s.ColumnCount = columns
            Return s
        End Function

        ''' <summary>Writes the sheets as a SpreadsheetML 2003 workbook; with SaveCustomColumnHeaders the column labels come first.</summary>
        Public Sub SaveExcel(fileName As String, flags As ExcelSaveFlags)
            ' The library's SaveExcel writes a binary Excel workbook. This stub writes a
            ' SpreadsheetML 2003 XML file instead, holding only column widths, the optional header
            ' row and each cell's value, so cell styles and formulas are not exported.
            Dim book As New XElement(SS + "Workbook", New XAttribute(XNamespace.Xmlns + "ss", SS.NamespaceName))
            For Each s In Sheets
                Dim table As New XElement(SS + "Table")
                For c = 0 To s.ColumnCount - 1
                    table.Add(New XElement(SS + "Column", New XAttribute(SS + "Width", s.Columns.SizeOf(c))))
                Next
                ' Only SaveCustomColumnHeaders is checked. SaveAsFiltered, which in the library
                ' limits the output to the rows the filter leaves, is ignored here, and every data
                ' row is written.
                If (flags And ExcelSaveFlags.SaveCustomColumnHeaders) <> 0 Then
                    table.Add(New XElement(SS + "Row", Enumerable.Range(0, s.ColumnCount).Select(Function(c) ExcelCell(HeaderText(s, s.ColumnHeader.RowCount - 1, c)))))
                End If
                For r = 0 To s.DataRowCount - 1
                    Dim row = r
                    table.Add(New XElement(SS + "Row", Enumerable.Range(0, s.ColumnCount).Select(Function(c) ExcelCell(s.ValueAt(row, c)))))
                Next
                book.Add(New XElement(SS + "Worksheet", New XAttribute(SS + "Name", If(s.SheetName, "Sheet")), table))
            Next
            Dim doc As New XDocument(New XDeclaration("1.0", "utf-8", Nothing), New XProcessingInstruction("mso-application", "progid=""Excel.Sheet"""), book)
            doc.Save(fileName)
        End Sub

        Private Shared Function ExcelCell(v As Object) As XElement
            If v Is Nothing Then Return New XElement(SS + "Cell")
            Dim t = "String", text = Convert.ToString(v, Inv)
            Select Case Type.GetTypeCode(v.GetType())
                Case TypeCode.Double, TypeCode.Single, TypeCode.Decimal, TypeCode.Int16, TypeCode.Int32, TypeCode.Int64, TypeCode.Byte, TypeCode.UInt16, TypeCode.UInt32
                    t = "Number"
                Case TypeCode.Boolean
                    t = "Boolean" : text = If(CBool(v), "1", "0")
                Case TypeCode.DateTime
                    t = "DateTime" : text = CDate(v).ToString("yyyy-MM-ddTHH:mm:ss", Inv)
            End Select
            Return New XElement(SS + "Cell", New XElement(SS + "Data", New XAttribute(SS + "Type", t), text))
        End Function

        ''' <summary>Reads a workbook (.xlsx, or SpreadsheetML as SaveExcel writes) into the sheets: values, and the formulas of an .xlsx (computed by the sheet).</summary>
        Public Sub OpenExcel(fileName As String)
            Dim books As List(Of KeyValuePair(Of String, List(Of Tuple(Of Integer, Integer, Object))))
            Dim head = New Byte(1) {}
            Using f = File.OpenRead(fileName)
                f.Read(head, 0, 2)
            End Using
            ' The library's OpenExcel also reads binary .xls workbooks. Here any file that does
            ' not start with the zip signature "PK" is loaded as SpreadsheetML XML, so a binary
            ' .xls makes XDocument.Load throw instead of opening.
            books = If(head(0) = AscW("P"c) AndAlso head(1) = AscW("K"c), ReadXlsx(fileName), ReadSpreadsheetML(fileName))
            For i = 0 To books.Count - 1
                Dim cells = books(i).Value
                Dim s = PrepareSheet(i, books(i).Key, If(cells.Count = 0, 0, cells.Max(Function(t) t.Item1) + 1), If(cells.Count = 0, 0, cells.Max(Function(t) t.Item2) + 1))
                For Each t In cells
                    If TypeOf t.Item3 Is XElement Then s.Cells(t.Item1, t.Item2).mFormula = DirectCast(t.Item3, XElement).Value Else s.SetValueAt(t.Item1, t.Item2, t.Item3)
                Next
                s.Calculate()
            Next
            Invalidate()
        End Sub

        Private Shared Function ReadSpreadsheetML(fileName As String) As List(Of KeyValuePair(Of String, List(Of Tuple(Of Integer, Integer, Object))))
            Dim result As New List(Of KeyValuePair(Of String, List(Of Tuple(Of Integer, Integer, Object))))
            For Each ws In XDocument.Load(fileName).Root.Elements(SS + "Worksheet")
                Dim cells As New List(Of Tuple(Of Integer, Integer, Object)), r = -1
                For Each row In ws.Elements(SS + "Table").Elements(SS + "Row")
                    r = If(row.Attribute(SS + "Index") Is Nothing, r + 1, CInt(row.Attribute(SS + "Index").Value) - 1)
                    Dim c = -1
                    For Each cell In row.Elements(SS + "Cell")
                        c = If(cell.Attribute(SS + "Index") Is Nothing, c + 1, CInt(cell.Attribute(SS + "Index").Value) - 1)
                        Dim d = cell.Element(SS + "Data")
                        If d Is Nothing Then Continue For
                        Dim t = CStr(d.Attribute(SS + "Type"))
                        Dim v As Object = If(t = "Number", CObj(Double.Parse(d.Value, Inv)), If(t = "Boolean", CObj(d.Value = "1"), If(t = "DateTime", CObj(Date.Parse(d.Value, Inv)), d.Value)))
                        cells.Add(Tuple.Create(r, c, v))
                    Next
                Next
                result.Add(New KeyValuePair(Of String, List(Of Tuple(Of Integer, Integer, Object)))(CStr(ws.Attribute(SS + "Name")), cells))
            Next
            Return result
        End Function

        Private Shared Function ReadXlsx(fileName As String) As List(Of KeyValuePair(Of String, List(Of Tuple(Of Integer, Integer, Object))))
            Dim ns As XNamespace = "http://schemas.openxmlformats.org/spreadsheetml/2006/main"
            Dim rn As XNamespace = "http://schemas.openxmlformats.org/officeDocument/2006/relationships"
            Dim pr As XNamespace = "http://schemas.openxmlformats.org/package/2006/relationships"
            Dim result As New List(Of KeyValuePair(Of String, List(Of Tuple(Of Integer, Integer, Object))))
            Using z As New ZipArchive(File.OpenRead(fileName), ZipArchiveMode.Read)
                Dim load = Function(name As String) As XDocument
                               Dim en = z.GetEntry(name)
                               If en Is Nothing Then Return Nothing
                               Using st = en.Open()
                                   Return XDocument.Load(st)
                               End Using
                           End Function
                Dim sst = load("xl/sharedStrings.xml")
                Dim strings = If(sst Is Nothing, New List(Of String), sst.Root.Elements(ns + "si").Select(Function(si) String.Concat(si.Descendants(ns + "t").Select(Function(t) t.Value))).ToList())
                Dim rels = load("xl/_rels/workbook.xml.rels").Root.Elements(pr + "Relationship").ToDictionary(Function(x) CStr(x.@Id), Function(x) CStr(x.@Target))
                For Each sh In load("xl/workbook.xml").Root.Element(ns + "sheets").Elements(ns + "sheet")
                    Dim target = rels(CStr(sh.Attribute(rn + "id")))
                    Dim doc = load(If(target.StartsWith("/"), target.Substring(1), "xl/" & target))
                    Dim cells As New List(Of Tuple(Of Integer, Integer, Object)), r = -1
                    For Each row In doc.Root.Descendants(ns + "row")
                        r = If(row.@r Is Nothing, r + 1, CInt(row.@r) - 1)
                        Dim c = -1
                        For Each cell In row.Elements(ns + "c")
                            c += 1
                            If cell.@r IsNot Nothing Then
                                c = 0
                                For Each ch In cell.@r.TakeWhile(Function(x) Char.IsLetter(x))
                                    c = c * 26 + AscW(Char.ToUpperInvariant(ch)) - AscW("A"c) + 1
                                Next
                                c -= 1
                            End If
                            Dim v = CStr(cell.Element(ns + "v")), t = CStr(cell.@t)
                            Dim value As Object = Nothing
                            If cell.Element(ns + "f") IsNot Nothing Then
                                ' A formula: OpenExcel keeps its element's text for the sheet to compute.
                                value = cell.Element(ns + "f")
                            ElseIf t = "inlineStr" Then
                                value = String.Concat(cell.Descendants(ns + "t").Select(Function(x) x.Value))
                            ElseIf v Is Nothing Then
                                Continue For
                            ElseIf t = "s" Then
                                value = strings(CInt(v))
                            ElseIf t = "b" Then
                                value = v = "1"
                            ElseIf t = "str" OrElse t = "e" Then
                                value = v
                            Else
                                value = Double.Parse(v, Inv)
                            End If
                            cells.Add(Tuple.Create(r, c, value))
                        Next
                    Next
                    result.Add(New KeyValuePair(Of String, List(Of Tuple(Of Integer, Integer, Object)))(CStr(sh.@name), cells))
                Next
            End Using
            Return result
        End Function
    End Class
End Namespace

' Holds a list of lane tape readings and moves them between memory, data tables and XML files in
' one of two reading layouts chosen by TapeSampleSize: 39 board values named R1–R19, C20 and
' L19–L1 when the size is 0 or less, or RE-1 to RE-n when it is above zero. SaveFile rebuilds the
' shared DataSet through MakeWorkTable and writes it with DataSet.WriteXml. WriteXML instead
' writes z:row attributes to temp.xml beside the assembly and splices them after the lines of
' schema.xml. ReadXML accepts either shape and replaces the list only when every row converts.
' GetDataTable builds a separate typed table, while TestAndAdjustDates rewrites date strings in
' the DataSet table the latest SaveFile left, so it needs SaveFile to have run first. The
' remaining members are lookups over the list by lane, distance and ID, plus the nested LMReading
' class whose fields start at -1 or empty strings.
Imports Microsoft.VisualBasic.FileIO
Imports System.Globalization
Imports TALMERA.KOSI
Imports System.IO
Imports System.Xml
Imports System.Reflection

Namespace Jalmeria
''' <summary>
''' A CollectionBase list whose entries are LMReading objects, read back through Item by index; one
''' TapeSampleSize value decides the reading columns in every save, load and table method, so a file
''' reads back only with the size it was written with.
''' </summary>
Public Class LMReadings
    Inherits CollectionBase

    ''' <summary>
    ''' Work DataSet that MakeWorkTable empties and rebuilds on every SaveFile; it keeps the last
    ''' saved rows afterwards, and TestAndAdjustDates edits those rows in place.
    ''' </summary>
    Private ds As New DataSet
    ''' <summary>
    ''' Layout selector: 0 or less picks the 39 board columns, 1 to 390 picks RE-1 through RE-n,
    ''' bounded by the 0..390 NewReads array in LMReading; a larger value makes the row loops index
    ''' past that array, which the file methods turn into False and GetDataTable throws.
    ''' </summary>
    Private mSize As Integer = 0

#Region "Constructors"

    ''' <summary>
    ''' Leaves the size at 0, the 39-board layout.
    ''' </summary>
    Public Sub New()

        MyBase.New()

    End Sub

    ''' <summary>
    ''' Same effect as setting TapeSampleSize right after construction.
    ''' </summary>
    Public Sub New(ByVal size As Integer)

        MyBase.New()
        mSize = size

    End Sub

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Casts the stored entry back to LMReading; an index outside 0..Count-1 throws from the
    ''' underlying list.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As LMReading
        Get
            Return CType(List.Item(index), LMReading)
        End Get
    End Property

    ''' <summary>Gets/Sets the sample size.</summary>
    Public Property TapeSampleSize() As Integer
        Get
            Return mSize
        End Get
        Set(ByVal Value As Integer)
            ' Nothing is checked or rebuilt here: the new size takes effect at the next save, load
            ' or table call, and each reading keeps whatever its other array holds.
            mSize = Value
        End Set
    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Appends a reading in its default state (Id -1, all reads -1); NewID is not applied.
    ''' </summary>
    Public Overloads Sub Add()

        List.Add(New LMReading)

    End Sub

    ''' <summary>
    ''' Stores the object itself, so later changes made to it show through Item.
    ''' </summary>
    Public Overloads Sub Add(ByVal reading As LMReading)

        List.Add(reading)

    End Sub
    ''' <summary>
    ''' List.Remove deletes the first entry equal to the object at Index; LMReading does not
    ''' override Equals, so that is the first slot holding the same instance, which differs from
    ''' Index only when one instance was added twice.
    ''' </summary>
    Public Sub RemoveTape(ByVal Index As Integer)
        List.Remove(Item(Index))
    End Sub

    ''' <summary>
    ''' Fills ds with one row per reading in list order and writes it to FilePath, each row a Data
    ''' element with one child element per column, the shape ReadXML falls back to when it finds no
    ''' z:row elements.
    ''' </summary>
    Public Function SaveFile(ByVal FilePath As String) As Boolean

        Dim dr As DataRow
        Dim i As Integer
        Dim j As Integer

        Try

            ' Must come first: it empties ds and recreates the Data table with columns for the
            ' current mSize, so every column named below exists.
            Call MakeWorkTable()

            For i = 0 To List.Count - 1

                dr = ds.Tables("Data").NewRow

                ' Id is Long but the column is Int32, so an Id beyond the Int32 range throws here
                ' and the save returns False.
                dr("ID") = Item(i).Id
                dr("CenterName") = Item(i).CenterName
                ' Text put into an Int32 or Single column is converted by the DataRow, e.g. "5"
                ' becomes 5; text that does not convert throws and the save returns False.
                dr("LaneNumber") = Item(i).LaneNumber.ToString
                ' The date is stored as text in the current culture's short date pattern, e.g.
                ' 25/03/2024 under a day-first culture; TestAndAdjustDates later works on these
                ' strings.
                dr("TapeDate") = Item(i).TapeDate.ToShortDateString
                dr("TapeTime") = Item(i).TapeTime
                dr("LastName") = Item(i).LastName
                dr("FirstName") = Item(i).FirstName
                dr("Distance") = Item(i).Distance.ToString
                dr("LaneUsage") = Item(i).LaneUsage.ToString
                dr("Memo") = Item(i).Memo

                ' Only the layout the columns were built for is filled; the other reading array of
                ' each LMReading is not saved.
                If mSize > 0 Then
                    For j = 1 To mSize
                        ' RE-j takes NewReads(j) for j = 1..mSize, e.g. mSize 5 writes RE-1 to
                        ' RE-5; NewReads(0) is never saved.
                        dr("RE-" & j) = Item(i).NewReads(j)
                    Next j
                Else
                    For j = 1 To 19
                        ' Boards 1–19 go to R1–R19 and board 20 to C20.
                        dr("R" & j) = Item(i).Reads(j).ToString
                    Next j
                    dr("C20") = Item(i).Reads(20).ToString
                    For j = 1 To 19
                        ' & binds looser than -, so the name is "L" & (20 - j): j = 1 gives L19
                        ' from board 21 and j = 19 gives L1 from board 39.
                        dr("L" & 20 - j) = Item(i).Reads(20 + j)
                    Next j

                End If

                dr("PatternID") = Item(i).PatternId
                dr("PatternName") = Item(i).PatternName
                dr("EmptyTape") = Item(i).EmptyTape
                dr("CCV") = Item(i).CCV
                dr("ZeroReading") = Item(i).ZeroReading
                dr("TapesAdded") = Item(i).TapeAdded
                dr("AvgUnits") = Item(i).AvgUnits
                dr("Certification") = Item(i).Certification
                dr("Sanction") = Item(i).Sanction
                dr("ByPass") = Item(i).ByPass
                dr("Detail") = Item(i).Detail

                dr("EmptyTapeSlot1") = Item(i).EmptyTapeSlot1
                dr("EmptyTapeSlot2") = Item(i).EmptyTapeSlot2
                dr("EmptyTapeSlot3") = Item(i).EmptyTapeSlot3
                dr("EmptyTapeSlot4") = Item(i).EmptyTapeSlot4
                dr("EmptyTapeSlot5") = Item(i).EmptyTapeSlot5

                ' Calibration and warm-up dates are saved as the stored strings, with no culture
                ' formatting as TapeDate gets.
                dr("LastCalibrationDate") = Item(i).LastCalibrationDate
                dr("LastWarmupDate") = Item(i).LastWarmupDate

                dr("UserModified") = Item(i).UserModified
                dr("User2Board") = Item(i).User2Board
                dr("UserZeroReading") = Item(i).UserZeroReading

                dr("ReadMode") = Item(i).ReadMode
                dr("Version") = Item(i).Version
                ' The column name starts with a digit, so DataSet.WriteXml writes it as the
                ' element _x0032_Board, which ReadXML maps back to Board2.
                dr("2Board") = Item(i).Board2

                dr("PatternDistance") = Item(i).PatternDistance

                'add row to table
                ds.Tables("Data").Rows.Add(dr)

            Next

            ' Overwrites FilePath; the rows stay in ds after the write.
            ds.WriteXml(FilePath)

            Return True
        Catch ex As Exception
            ' Every failure becomes False with no message, whether it is a bad path or an
            ' overflow. Rows added before the failure stay in ds until the next MakeWorkTable
            ' clears it.
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Gives ds a single Data table of 35 fixed columns plus the reading columns: 39 (R1–R19, C20,
    ''' L19–L1) when mSize is 0 or less, else mSize RE- columns, e.g. 74 columns in all for the
    ''' board layout.
    ''' </summary>
    Private Sub MakeWorkTable()

        Dim j As Integer

        ' The table is dropped and built again on each save, so its columns follow TapeSampleSize
        ' as it is now.
        ds.Tables.Clear()
        If ds.Tables.Count = 0 Then

            'create table
            ds.Tables.Add("Data")
            With ds.Tables("Data")
                .Columns.Add("ID", GetType(System.Int32))
                .Columns.Add("CenterName", GetType(System.String))
                .Columns.Add("LaneNumber", GetType(System.Int32))
                ' TapeDate and TapeTime are text columns here, unlike GetDataTable where TapeDate
                ' is DateTime; TestAndAdjustDates reads TapeDate back as a string.
                .Columns.Add("TapeDate", GetType(System.String))
                .Columns.Add("TapeTime", GetType(System.String))
                .Columns.Add("LastName", GetType(System.String))
                .Columns.Add("FirstName", GetType(System.String))
                .Columns.Add("Distance", GetType(System.Int32))
                .Columns.Add("LaneUsage", GetType(System.Int32))
                .Columns.Add("Memo", GetType(System.String))

                If mSize > 0 Then
                    Dim i As Integer
                    For i = 1 To mSize
                        ' Names and order must match SaveFile's assignments; renaming a column
                        ' here alone makes the row assignment throw and the save return False.
                        .Columns.Add("RE-" & i, GetType(System.Single))
                    Next i
                Else
                    For j = 1 To 19
                        .Columns.Add("R" & j, GetType(System.Single))
                    Next j
                    .Columns.Add("C20", GetType(System.Single))
                    For j = 1 To 19
                        .Columns.Add("L" & 20 - j, GetType(System.Single))
                    Next j
                End If

                .Columns.Add("PatternID", GetType(System.Int32))
                .Columns.Add("PatternName", GetType(System.String))
                .Columns.Add("EmptyTape", GetType(System.String))
                .Columns.Add("CCV", GetType(System.String))
                .Columns.Add("ZeroReading", GetType(System.String))
                .Columns.Add("TapesAdded", GetType(System.Int32))
                .Columns.Add("AvgUnits", GetType(System.Single))
                .Columns.Add("Certification", GetType(System.String))
                .Columns.Add("Sanction", GetType(System.String))
                .Columns.Add("ByPass", GetType(System.Int32))
                .Columns.Add("Detail", GetType(System.String))

                .Columns.Add("EmptyTapeSlot1", GetType(System.String))
                .Columns.Add("EmptyTapeSlot2", GetType(System.String))
                .Columns.Add("EmptyTapeSlot3", GetType(System.String))
                .Columns.Add("EmptyTapeSlot4", GetType(System.String))
                .Columns.Add("EmptyTapeSlot5", GetType(System.String))

                .Columns.Add("LastCalibrationDate", GetType(System.String))
                .Columns.Add("LastWarmupDate", GetType(System.String))

                .Columns.Add("UserModified", GetType(System.String))
                .Columns.Add("User2Board", GetType(System.String))
                .Columns.Add("UserZeroReading", GetType(System.String))

                .Columns.Add("ReadMode", GetType(System.String))
                .Columns.Add("Version", GetType(System.String))
                .Columns.Add("2Board", GetType(System.String))

                .Columns.Add("PatternDistance", GetType(System.Int32))

            End With
        End If

    End Sub

    ''' <summary>
    ''' Writes each reading as a z:row element with one attribute per field under rs:data into
    ''' temp.xml in the assembly folder, then builds the file at path from the lines of schema.xml
    ''' in that folder, the lines of temp.xml after its declaration, and a closing &lt;/xml&gt;
    ''' line. An exception inside the Try shows its message in a box and returns False.
    ''' </summary>
    Public Function WriteXML(ByVal path As String) As Boolean

        Dim i, j As Integer
        Dim writer, schema As StreamReader
        Dim charwriter As StreamWriter
        Dim line As String
        Dim xmlwriter As XmlTextWriter
        ' Folder of the running assembly with a trailing backslash; temp.xml there is overwritten
        ' on each call and schema.xml must already exist there.
        Dim sFilePath As String = System.IO.Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location) & "\"
        ' Created before the Try, so a failure opening path reaches the caller instead of the
        ' message box; the file is created or emptied at this point.
        charwriter = New StreamWriter(path)

        Try

            'create XmlTextWriter
            xmlwriter = New XmlTextWriter(sFilePath & "temp.xml", System.Text.Encoding.UTF8)

            ' Indented output puts the declaration on a line of its own, which the single ReadLine
            ' below relies on to drop it.
            xmlwriter.Formatting = Formatting.Indented
            xmlwriter.Indentation = 2
            xmlwriter.QuoteChar = ControlChars.Quote

            'start Xml document
            xmlwriter.WriteStartDocument(True)

            'get the root element
            xmlwriter.WriteStartElement("rs:data")

            For i = 0 To List.Count - 1
                xmlwriter.WriteStartElement("z:row")
                xmlwriter.WriteAttributeString("ID", Item(i).Id.ToString)
                xmlwriter.WriteAttributeString("CenterName", Item(i).CenterName)
                xmlwriter.WriteAttributeString("LaneNumber", Item(i).LaneNumber.ToString)
                ' The "s" sortable format, e.g. 2024-03-25T00:00:00, does not depend on the
                ' culture and is what ReadXML's invariant Date.Parse reads back.
                xmlwriter.WriteAttributeString("TapeDate", Item(i).TapeDate.ToString("s"))
                xmlwriter.WriteAttributeString("TapeTime", Item(i).TapeTime.ToString)
                xmlwriter.WriteAttributeString("LastName", Item(i).LastName)
                xmlwriter.WriteAttributeString("FirstName", Item(i).FirstName)
                xmlwriter.WriteAttributeString("Distance", Item(i).Distance.ToString)
                xmlwriter.WriteAttributeString("LaneUsage", Item(i).LaneUsage.ToString)
                xmlwriter.WriteAttributeString("Memo", Item(i).Memo)

                ' Same choice and names as SaveFile, so ReadXML accepts this file only under the
                ' same TapeSampleSize.
                If mSize > 0 Then
                    For j = 1 To mSize
                        xmlwriter.WriteAttributeString("RE-" & j, Item(i).NewReads(j).ToString)
                    Next j
                Else
                    For j = 1 To 19
                        xmlwriter.WriteAttributeString("R" & j, Item(i).Reads(j).ToString)
                    Next j
                    xmlwriter.WriteAttributeString("C20", Item(i).Reads(20).ToString)
                    For j = 1 To 19
                        ' Same board mapping as SaveFile: L19 holds board 21, down to L1 holding
                        ' board 39.
                        xmlwriter.WriteAttributeString("L" & 20 - j, Item(i).Reads(20 + j).ToString)
                    Next j
                End If

                xmlwriter.WriteAttributeString("PatternID", Item(i).PatternId.ToString)
                xmlwriter.WriteAttributeString("PatternName", Item(i).PatternName)
                xmlwriter.WriteAttributeString("EmptyTape", Item(i).EmptyTape)
                xmlwriter.WriteAttributeString("CCV", Item(i).CCV)
                xmlwriter.WriteAttributeString("ZeroReading", Item(i).ZeroReading)
                xmlwriter.WriteAttributeString("TapesAdded", Item(i).TapeAdded.ToString)
                ' Numbers are written in the current culture's format, and ReadXML's CSng and CInt
                ' convert them back under the current culture too.
                xmlwriter.WriteAttributeString("AvgUnits", Item(i).AvgUnits.ToString)
                xmlwriter.WriteAttributeString("Certification", Item(i).Certification)
                xmlwriter.WriteAttributeString("Sanction", Item(i).Sanction)
                xmlwriter.WriteAttributeString("ByPass", Item(i).ByPass.ToString)
                xmlwriter.WriteAttributeString("Detail", Item(i).Detail)

                xmlwriter.WriteAttributeString("EmptyTapeSlot1", Item(i).EmptyTapeSlot1)
                xmlwriter.WriteAttributeString("EmptyTapeSlot2", Item(i).EmptyTapeSlot2)
                xmlwriter.WriteAttributeString("EmptyTapeSlot3", Item(i).EmptyTapeSlot3)
                xmlwriter.WriteAttributeString("EmptyTapeSlot4", Item(i).EmptyTapeSlot4)
                xmlwriter.WriteAttributeString("EmptyTapeSlot5", Item(i).EmptyTapeSlot5)
                xmlwriter.WriteAttributeString("LastCalibrationDate", Item(i).LastCalibrationDate)
                xmlwriter.WriteAttributeString("LastWarmupDate", Item(i).LastWarmupDate)
                xmlwriter.WriteAttributeString("UserModified", Item(i).UserModified)
                xmlwriter.WriteAttributeString("User2Board", Item(i).User2Board)
                xmlwriter.WriteAttributeString("UserZeroReading", Item(i).UserZeroReading)

                xmlwriter.WriteAttributeString("ReadMode", Item(i).ReadMode)
                xmlwriter.WriteAttributeString("Version", Item(i).Version)
                ' Named Board2 here but 2Board in SaveFile's table; ReadXML reads a Board2
                ' attribute in both cases.
                xmlwriter.WriteAttributeString("Board2", Item(i).Board2)
                xmlwriter.WriteAttributeString("PatternDistance", Item(i).PatternDistance.ToString)

                xmlwriter.WriteEndElement()
            Next

            ' Closes the open rs:data element before the writer is closed.
            xmlwriter.WriteEndDocument()
            'close xmlwriter
            xmlwriter.Close()

            ' temp.xml is read back as text; the output is assembled line by line, not as one XML
            ' tree.
            writer = New StreamReader(sFilePath & "temp.xml")
            schema = New StreamReader(sFilePath & "schema.xml")

            ' Schema lines go first, unchanged.
            Do While schema.Peek <> -1
                'read in each line of the shema
                line = schema.ReadLine()
                charwriter.WriteLine(line)
            Loop
            ' Skips the first line of temp.xml, the declaration from WriteStartDocument, so it
            ' does not land after the schema lines; an empty file skips nothing.
            If writer.Peek <> -1 Then
                writer.ReadLine()
            End If
            Do While writer.Peek <> -1
                'read line from temp xml
                charwriter.WriteLine(writer.ReadLine())
            Loop

            ' Written as literal text after the last temp.xml line; temp.xml itself has no element
            ' named xml.
            charwriter.WriteLine("</xml>") 'close the xml manually

            writer.Close()
            charwriter.Close()

            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Reads the z:row elements of a file written by WriteXML, or the Data elements of one saved by
    ''' Extract Tapes, replacing the readings held. Returns False, keeping them, when the file cannot
    ''' be read, has no rows or its rows are not in the layout TapeSampleSize selects (RE-1… or R1…).
    ''' </summary>
    Public Function ReadXML(ByVal path As String) As Boolean

        Dim doc As New XmlDocument
        Dim reads As New ArrayList
        Dim reading As LMReading
        Dim j As Integer

        Try
            ' The prefixes are read as plain names, so a file whose head does not declare them
            ' still loads.
            Using reader As New XmlTextReader(path)
                reader.Namespaces = False
                doc.Load(reader)
            End Using
            ' With namespaces off the full name z:row matches as plain text.
            Dim rows As XmlNodeList = doc.GetElementsByTagName("z:row")
            ' A file the Extract Tapes form saved holds a Data element a tape with a child element a
            ' field (2Board as _x0032_Board); its fields are read as the attributes of a z:row.
            If rows.Count = 0 Then
                rows = doc.GetElementsByTagName("Data")
                For Each row As XmlElement In rows
                    For Each field As XmlElement In row.SelectNodes("*")
                        ' Each child becomes an attribute of its Data element, e.g.
                        ' <Distance>40</Distance> becomes Distance="40", so the loop below reads
                        ' both formats through GetAttribute alone.
                        row.SetAttribute(If(field.Name = "_x0032_Board", "Board2", field.Name), field.InnerText)
                    Next
                Next
            End If
            ' Only the first row is checked: a later row missing an attribute gives "" from
            ' GetAttribute, which CInt, CLng and CSng reject, ending the load with False, while a
            ' missing string field just becomes empty.
            If rows.Count = 0 OrElse Not CType(rows(0), XmlElement).HasAttribute(If(mSize > 0, "RE-1", "R1")) Then Return False

            For Each row As XmlElement In rows
                reading = New LMReading
                With reading
                    ' A non-numeric ID throws and the load returns False.
                    .Id = CLng(row.GetAttribute("ID"))
                    .CenterName = row.GetAttribute("CenterName")
                    .LaneNumber = CInt(row.GetAttribute("LaneNumber"))
                    .TapeDate = Date.Parse(row.GetAttribute("TapeDate"), CultureInfo.InvariantCulture)
                    .TapeTime = row.GetAttribute("TapeTime")
                    .LastName = row.GetAttribute("LastName")
                    .FirstName = row.GetAttribute("FirstName")
                    .Distance = CInt(row.GetAttribute("Distance"))
                    .LaneUsage = CInt(row.GetAttribute("LaneUsage"))
                    .Memo = row.GetAttribute("Memo")

                    If mSize > 0 Then
                        For j = 1 To mSize
                            ' Every RE-1..RE-mSize attribute must be present and numeric; RE-
                            ' attributes beyond mSize are ignored.
                            .NewReads(j) = CSng(row.GetAttribute("RE-" & j))
                        Next j
                    Else
                        ' The same board mapping as WriteXML: R1–R19 are boards 1–19, C20 is 20 and
                        ' L19–L1 are boards 21–39.
                        For j = 1 To 19
                            .Reads(j) = CSng(row.GetAttribute("R" & j))
                            .Reads(20 + j) = CSng(row.GetAttribute("L" & 20 - j))
                        Next j
                        .Reads(20) = CSng(row.GetAttribute("C20"))
                    End If

                    ' PatternId's setter narrows to Integer, so a value beyond the Int32 range
                    ' throws and the load returns False.
                    .PatternId = CLng(row.GetAttribute("PatternID"))
                    .PatternName = row.GetAttribute("PatternName")
                    .EmptyTape = row.GetAttribute("EmptyTape")
                    .CCV = row.GetAttribute("CCV")
                    .ZeroReading = row.GetAttribute("ZeroReading")
                    .TapeAdded = CInt(row.GetAttribute("TapesAdded"))
                    .AvgUnits = CSng(row.GetAttribute("AvgUnits"))
                    .Certification = row.GetAttribute("Certification")
                    .Sanction = row.GetAttribute("Sanction")
                    .ByPass = CInt(row.GetAttribute("ByPass"))
                    .Detail = row.GetAttribute("Detail")

                    .EmptyTapeSlot1 = row.GetAttribute("EmptyTapeSlot1")
                    .EmptyTapeSlot2 = row.GetAttribute("EmptyTapeSlot2")
                    .EmptyTapeSlot3 = row.GetAttribute("EmptyTapeSlot3")
                    .EmptyTapeSlot4 = row.GetAttribute("EmptyTapeSlot4")
                    .EmptyTapeSlot5 = row.GetAttribute("EmptyTapeSlot5")
                    .LastCalibrationDate = row.GetAttribute("LastCalibrationDate")
                    .LastWarmupDate = row.GetAttribute("LastWarmupDate")
                    .UserModified = row.GetAttribute("UserModified")
                    .User2Board = row.GetAttribute("User2Board")
                    .UserZeroReading = row.GetAttribute("UserZeroReading")

                    .ReadMode = row.GetAttribute("ReadMode")
                    .Version = row.GetAttribute("Version")
                    .Board2 = row.GetAttribute("Board2")
                    .PatternDistance = CInt(row.GetAttribute("PatternDistance"))
                End With
                ' Readings collect in a separate list before the held ones are touched.
                reads.Add(reading)
            Next

            ' The held list is cleared only after every row has converted, so an exception
            ' anywhere above leaves it as it was.
            List.Clear()
            For Each reading In reads
                List.Add(reading)
            Next
            Return True
        Catch ex As Exception
            ' A missing file, bad XML or a value that does not convert all mean the file is not in
            ' this format.
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns a new Reads table, not tied to ds, with the same columns as MakeWorkTable except
    ''' that TapeDate is DateTime, one row per reading in list order with values assigned without
    ''' text conversion; there is no handler, so an Id beyond the Int32 range or an mSize above 390
    ''' throws to the caller.
    ''' </summary>
    Public Function GetDataTable() As DataTable

        Dim dt As DataTable
        Dim dr As DataRow
        Dim i As Integer
        Dim j As Integer

        'create table
        dt = New DataTable("Reads")

        With dt
            .Columns.Add("ID", GetType(System.Int32))
            .Columns.Add("CenterName", GetType(System.String))
            .Columns.Add("LaneNumber", GetType(System.Int32))
            ' DateTime here, where the SaveFile table holds the date as text.
            .Columns.Add("TapeDate", GetType(System.DateTime))
            .Columns.Add("TapeTime", GetType(System.String))
            .Columns.Add("LastName", GetType(System.String))
            .Columns.Add("FirstName", GetType(System.String))
            .Columns.Add("Distance", GetType(System.Int32))
            .Columns.Add("LaneUsage", GetType(System.Int32))
            .Columns.Add("Memo", GetType(System.String))

            If mSize > 0 Then
                Dim i2 As Integer
                For i2 = 1 To mSize
                    .Columns.Add("RE-" & i2, GetType(System.Single))
                Next i2
            Else
                For j = 1 To 19
                    .Columns.Add("R" & j, GetType(System.Single))
                Next j
                .Columns.Add("C20", GetType(System.Single))
                For j = 1 To 19
                    .Columns.Add("L" & 20 - j, GetType(System.Single))
                Next j
            End If

            .Columns.Add("PatternID", GetType(System.Int32))
            .Columns.Add("PatternName", GetType(System.String))
            .Columns.Add("EmptyTape", GetType(System.String))
            .Columns.Add("CCV", GetType(System.String))
            .Columns.Add("ZeroReading", GetType(System.String))
            .Columns.Add("TapesAdded", GetType(System.Int32))
            .Columns.Add("AvgUnits", GetType(System.Single))
            .Columns.Add("Certification", GetType(System.String))
            .Columns.Add("Sanction", GetType(System.String))
            .Columns.Add("ByPass", GetType(System.Int32))
            .Columns.Add("Detail", GetType(System.String))

            .Columns.Add("EmptyTapeSlot1", GetType(System.String))
            .Columns.Add("EmptyTapeSlot2", GetType(System.String))
            .Columns.Add("EmptyTapeSlot3", GetType(System.String))
            .Columns.Add("EmptyTapeSlot4", GetType(System.String))
            .Columns.Add("EmptyTapeSlot5", GetType(System.String))

            .Columns.Add("LastCalibrationDate", GetType(System.String))
            .Columns.Add("LastWarmupDate", GetType(System.String))

            .Columns.Add("UserModified", GetType(System.String))
            .Columns.Add("User2Board", GetType(System.String))
            .Columns.Add("UserZeroReading", GetType(System.String))

            .Columns.Add("ReadMode", GetType(System.String))
            .Columns.Add("Version", GetType(System.String))
            .Columns.Add("2Board", GetType(System.String))

            .Columns.Add("PatternDistance", GetType(System.Int32))

        End With

        For i = 0 To List.Count - 1

            dr = dt.NewRow

            dr("ID") = Item(i).Id
            dr("CenterName") = Item(i).CenterName
            dr("LaneNumber") = Item(i).LaneNumber
            dr("TapeDate") = Item(i).TapeDate
            dr("TapeTime") = Item(i).TapeTime
            dr("LastName") = Item(i).LastName
            dr("FirstName") = Item(i).FirstName
            dr("Distance") = Item(i).Distance
            dr("LaneUsage") = Item(i).LaneUsage
            dr("Memo") = Item(i).Memo

            If mSize > 0 Then
                For j = 1 To mSize
                    dr("RE-" & j) = Item(i).NewReads(j)
                Next j
            Else
                For j = 1 To 19
                    dr("R" & j) = Item(i).Reads(j)
                Next j
                dr("C20") = Item(i).Reads(20)
                ' The same mapping counted from the other side: j = 21 fills L19 and j = 39 fills
                ' L1, as SaveFile does.
                For j = 21 To 39
                    dr("L" & 40 - j) = Item(i).Reads(j)
                Next j
            End If

            dr("PatternID") = Item(i).PatternId
            dr("PatternName") = Item(i).PatternName
            dr("EmptyTape") = Item(i).EmptyTape
            dr("CCV") = Item(i).CCV
            dr("ZeroReading") = Item(i).ZeroReading
            dr("TapesAdded") = Item(i).TapeAdded
            dr("AvgUnits") = Item(i).AvgUnits
            dr("Certification") = Item(i).Certification
            dr("Sanction") = Item(i).Sanction
            dr("ByPass") = Item(i).ByPass
            dr("Detail") = Item(i).Detail

            dr("EmptyTapeSlot1") = Item(i).EmptyTapeSlot1
            dr("EmptyTapeSlot2") = Item(i).EmptyTapeSlot2
            dr("EmptyTapeSlot3") = Item(i).EmptyTapeSlot3
            dr("EmptyTapeSlot4") = Item(i).EmptyTapeSlot4
            dr("EmptyTapeSlot5") = Item(i).EmptyTapeSlot5

            dr("LastCalibrationDate") = Item(i).LastCalibrationDate
            dr("LastWarmupDate") = Item(i).LastWarmupDate

            dr("UserModified") = Item(i).UserModified
            dr("User2Board") = Item(i).User2Board
            dr("UserZeroReading") = Item(i).UserZeroReading

            dr("ReadMode") = Item(i).ReadMode
            dr("Version") = Item(i).Version
            dr("2Board") = Item(i).Board2

            dr("PatternDistance") = Item(i).PatternDistance

            'add row to table
            dt.Rows.Add(dr)

        Next

        Return dt

    End Function

    ''' <summary>
    ''' For each row of the Data table the last SaveFile left in ds, splits the TapeDate string into
    ''' three numeric fields and reorders them for the current culture's short date pattern when a
    ''' field shows the order differs. Only ds changes; the LMReading objects and any file already
    ''' written stay as they were. Called before any SaveFile, ds has no Data table and the first
    ''' line throws.
    ''' </summary>
    Public Sub TestAndAdjustDates()

        Dim rowCount As Integer = ds.Tables("Data").Rows.Count

        Dim badDate As String
        Dim days, months, years As String
        Dim index As Integer

        'set up delimiters
        'date format
        Dim dateSeparator As String = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DateSeparator
        Dim dateFormat As String = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
        Dim pos1 As Integer = dateFormat.IndexOf(dateSeparator)
        ' Only this first letter decides the cases below: M for a pattern such as M/d/yyyy, D for
        ' dd/MM/yyyy, Y for yyyy-MM-dd.
        Dim dayMonthYear1 As String = dateFormat.Substring(0, 1).ToUpper
        Dim segment2 As String = dateFormat.Substring(pos1 + 1)
        Dim pos2 As Integer = segment2.IndexOf(dateSeparator)
        Dim dayMonthYear2 As String = segment2.Substring(0, 1).ToUpper
        Dim dayMonthYear3 As String = segment2.Substring(pos2 + 1, 1).ToUpper

        If rowCount > 0 Then

            ' Rows that match none of the cases keep their date, e.g. 03/04/2024 in a day-first
            ' culture, where no field shows the order.
            For index = 0 To rowCount - 1

                Dim month2 As Boolean = False   'reset flag

                'get the date from the file
                badDate = ds.Tables(0).Rows(index)("TapeDate")

                'test for a delimiter
                For i As Integer = 0 To badDate.Length - 1
                    ' The first non-digit becomes the separator, e.g. "-" for 2024-03-25; it
                    ' replaces the culture's separator for this and later rows, and any rewritten
                    ' date keeps the row's own separator.
                    If Not IsNumeric(badDate.Substring(i, 1)) Then
                        dateSeparator = badDate.Substring(i, 1)
                        Exit For
                    End If
                Next i

                'parse the date from the file
                pos1 = badDate.IndexOf(dateSeparator)
                ' The fields are named days, months, years by position only: first, second, third.
                ' A string without two separators makes Substring throw, and with no handler here
                ' the exception reaches the caller.
                days = badDate.Substring(0, pos1)
                badDate = badDate.Substring(pos1 + 1)
                pos2 = badDate.IndexOf(dateSeparator)
                months = badDate.Substring(0, pos2)
                years = badDate.Substring(pos2 + 1)

                ' A first field above 31 can only be a year, so month2 marks a year-first string
                ' such as 2024/25/03.
                If CInt(days) > 31 Then month2 = True

                'check and fix
                If dayMonthYear1 = "D" And CInt(months) > 12 And Not month2 Then
                    ' Day-first culture, first field not a year and the second above 12, so the
                    ' string is month-first: the first two fields swap, e.g. 03/25/2024 becomes
                    ' 25/03/2024.
                    ds.Tables(0).Rows(index)("TapeDate") = months & dateSeparator _
                                                            & days & dateSeparator _
                                                            & years

                ElseIf dayMonthYear1 = "M" And CInt(days) > 12 And Not month2 Then
                    ' Month-first culture with a first field from 13 to 31, so the string is
                    ' day-first: 25/03/2024 becomes 03/25/2024.
                    ds.Tables(0).Rows(index)("TapeDate") = months & dateSeparator _
                                                            & days & dateSeparator _
                                                            & years

                ElseIf dayMonthYear1 = "D" And CInt(months) > 12 And month2 Then
                    ' For a year-first string in a day-first culture with the second field above
                    ' 12, that field is the day: written as second, third, first (day, month, year).
                    ds.Tables(0).Rows(index)("TapeDate") = months & dateSeparator _
                                                            & years & dateSeparator _
                                                            & days

                ElseIf dayMonthYear1 = "M" And CInt(months) > 12 And month2 Then
                    ' For a year-first string in a month-first culture with the second field above
                    ' 12, the fields are written as third, second, first (month, day, year).
                    ds.Tables(0).Rows(index)("TapeDate") = years & dateSeparator _
                                                            & months & dateSeparator _
                                                            & days

                ElseIf dayMonthYear1 = "Y" AndAlso Not month2 Then
                    ' Year-first culture, a second field above 12 means the string is month-first,
                    ' so 03/25/2024 becomes 2024/03/25.
                    If CInt(months) > 12 Then
                        ds.Tables(0).Rows(index)("TapeDate") = years & dateSeparator _
                                                                & days & dateSeparator _
                                                                & months
                    Else
                        ' Otherwise the string is taken as day-first: 25/03/2024 becomes
                        ' 2024/03/25 and an ambiguous 03/04/2024 becomes 2024/04/03.
                        ds.Tables(0).Rows(index)("TapeDate") = years & dateSeparator _
                                                                & months & dateSeparator _
                                                                & days
                    End If
                End If

            Next index

        End If

    End Sub

    ''' <summary>Finds the matching reading index.</summary>
    Public Function IndexOf(ByVal distance As Integer, ByVal lane As Integer) As Integer

        Dim i As Integer

        For i = 0 To List.Count - 1
            ' First reading in list order on that lane at that distance, or -1 when none matches.
            If Item(i).Distance = distance And Item(i).LaneNumber = lane Then
                Return i
            End If
        Next

        Return -1

    End Function

    ''' <summary>Finds the matching reading index.</summary>
    Public Function IndexOfID(ByVal ID As Integer) As Integer

        Dim i As Integer

        For i = 0 To List.Count - 1
            ' The Integer ID is compared with the Long Id; the first match wins, so with duplicate
            ' Ids the later ones are never returned.
            If Item(i).Id = ID Then
                Return i
            End If
        Next

        Return -1

    End Function

    ''' <summary>
    ''' One above the largest Id held, or 1 when the list is empty or every Id is 0 or below (new
    ''' readings start at -1); e.g. Ids 3, 7 and -1 give 8. Gaps left by removals are not reused,
    ''' and an Id beyond the Int32 range makes CInt throw.
    ''' </summary>
    Public Function NewID() As Integer

        Dim ID As Integer = 0
        Dim i As Integer

        For i = 0 To List.Count - 1
            If Item(i).Id > ID Then
                ID = CInt(Item(i).Id)
            End If
        Next i

        Return ID + 1

    End Function

    ''' <summary>Returns array of lanes.</summary>
    Public Function GetLanes() As Integer()

        Dim i As Integer
        Dim j As Integer
        ' Nothing for an empty list; otherwise the distinct lane numbers in first-seen order, e.g.
        ' readings on lanes 2, 1, 2, 3 give {2, 1, 3}.
        Dim lanes(0) As Integer
        Dim flag As Boolean

        'success or failure
        If List.Count = 0 Then Return Nothing

        'initialize
        lanes(0) = Item(0).LaneNumber
        ' The array is seeded with the first reading's lane, so at i = 0 that lane is found
        ' already present.
        For i = 0 To List.Count - 1
            flag = False
            For j = 0 To lanes.GetUpperBound(0)
                If lanes(j) = Item(i).LaneNumber Then
                    flag = True
                    Exit For
                End If
            Next j
            If flag = False Then
                ' Grows the array by one slot for each lane not yet seen.
                ReDim Preserve lanes(lanes.GetUpperBound(0) + 1)
                lanes(lanes.GetUpperBound(0)) = Item(i).LaneNumber
            End If
        Next i

        'return array
        Return lanes

    End Function

    ''' <summary>Returns array of distances.</summary>
    Public Function GetDistances(ByVal lane As Integer) As Integer()

        Dim i As Integer
        Dim j As Integer
        ' -1 in slot 0 stands for none found yet; distances for the lane come back distinct in
        ' first-seen order, e.g. 10, 40, 10 give {10, 40}.
        Dim distances() As Integer = {-1}
        Dim flag As Boolean

        'success or failure
        If List.Count = 0 Then Return Nothing

        'initialize
        For i = 0 To List.Count - 1
            If lane = Item(i).LaneNumber Then

                'check for duplicates
                flag = False
                For j = 0 To distances.GetUpperBound(0)
                    ' A reading whose Distance is -1, the LMReading default, matches the marker
                    ' and so is never added.
                    If distances(j) = Item(i).Distance Then
                        flag = True
                        Exit For
                    End If
                Next j

                If flag = False Then

                    'increase array
                    If distances(0) = -1 Then
                        ' The first distance found overwrites the marker instead of growing the
                        ' array.
                        distances(0) = Item(i).Distance
                    Else
                        ReDim Preserve distances(distances.GetUpperBound(0) + 1)
                        distances(distances.GetUpperBound(0)) = Item(i).Distance
                    End If

                End If

            End If
        Next i

        'catch an empty array
        If distances(0) = -1 Then
            ' No reading on the lane, or only -1 distances, gives Nothing, the same as an empty
            ' list, so callers must check for Nothing.
            Return Nothing
        Else
            Return distances
        End If

    End Function

#End Region

#Region "LMReading Class"

    ''' <summary>
    ''' One tape: identifying fields, board values in Reads (boards 1–39 at indices 1..39) or a
    ''' sample run in NewReads (indices 1..390), and string fields carried through the file formats
    ''' unchanged.
    ''' </summary>
    Public Class LMReading

#Region "Member Variables"

        Dim mId As Long
        Dim mCenterName As String
        Dim mPatternName As String
        Dim mLaneNumber As Integer
        Dim mTapeDate As Date
        Dim mTapeTime As String
        Dim mLastName As String
        Dim mFirstName As String
        Dim mDistance As Integer
        Dim mLaneUsage As Integer
        Dim mMemo As String
        ''' <summary>
        ''' The list's save, load and MaxRead code uses indices 1 to 39; index 0 is only set to -1
        ''' in New.
        ''' </summary>
        Dim mReads(39) As Single
        ''' <summary>
        ''' Indices 1..390 hold RE-1..RE-390.
        ''' </summary>
        Dim mNewReads(390) As Single
        Dim mAvgUnits As Single
        Dim mByPass As Integer
        Dim mPatternID As Integer
        Dim mEmptyTape As String
        Dim mCCV As String
        Dim mZeroReading As String
        Dim mTapesAdded As Integer
        Dim mCertification As String
        Dim mSanction As String
        Dim mDetail As String
        Dim mEmptyTapeSlot1 As String
        Dim mEmptyTapeSlot2 As String
        Dim mEmptyTapeSlot3 As String
        Dim mEmptyTapeSlot4 As String
        Dim mEmptyTapeSlot5 As String
        Dim mLastCalibrationDate As String
        Dim mLastWarmupDate As String
        Dim mUserModified As String
        Dim mUser2Board As String
        Dim mUserZeroReading As String
        Dim mReadMode As String
        Dim mVersion As String
        Dim m2Board As String
        Dim mPatternDistance As Integer
#End Region

        ''' <summary>
        ''' Every read starts at -1, the same floor MaxRead uses, so a reading with no values set
        ''' reports -1.
        ''' </summary>
        Public Sub New()

            Dim i As Integer
            For i = 0 To 39
                mReads(i) = -1
            Next
            For i = 0 To 390
                mNewReads(i) = -1
            Next

            ' Set through the property; the other fields are set directly.
            Id = -1
            mPatternName = ""
            mCenterName = ""
            mLastName = ""
            mFirstName = ""
            mMemo = ""
            ' All three fields are 01, so the parse does not depend on the culture's field order.
            mTapeDate = CDate("01/01/01")
            mTapeTime = "12:00 AM"
            mDistance = -1
            mLaneUsage = -1
            mPatternID = -1
            mEmptyTape = ""
            mCCV = ""
            mZeroReading = ""
            ' TapesAdded and PatternDistance start at 0 where most numbers start at -1; LaneNumber
            ' is not set and stays 0.
            mTapesAdded = 0
            mAvgUnits = -1
            mCertification = ""
            mSanction = ""
            mByPass = -1
            mDetail = ""
            mEmptyTapeSlot1 = ""
            mEmptyTapeSlot2 = ""
            mEmptyTapeSlot3 = ""
            mEmptyTapeSlot4 = ""
            mEmptyTapeSlot5 = ""
            mLastCalibrationDate = ""
            mLastWarmupDate = ""
            mUserModified = ""
            mUser2Board = ""
            mUserZeroReading = ""
            mReadMode = ""
            mVersion = ""
            m2Board = ""
            mPatternDistance = 0
        End Sub

#Region "Public Properties"

        Public Property Id() As Long
            Get
                Return mId
            End Get
            Set(ByVal Value As Long)
                mId = Value
            End Set
        End Property

        Public Property PatternId() As Long
            Get
                Return mPatternID
            End Get
            Set(ByVal Value As Long)
                ' Narrowed with CInt, so a Long outside the Int32 range throws OverflowException
                ' on set.
                mPatternID = CInt(Value)
            End Set
        End Property

        Public Property CenterName() As String
            Get
                Return mCenterName
            End Get
            Set(ByVal Value As String)
                mCenterName = Value
            End Set
        End Property

        Public Property PatternName() As String
            Get
                Return mPatternName
            End Get
            Set(ByVal Value As String)
                mPatternName = Value
            End Set
        End Property

        Public Property LaneNumber() As Integer
            Get
                Return mLaneNumber
            End Get
            Set(ByVal Value As Integer)
                mLaneNumber = Value
            End Set
        End Property

        Public Property TapeDate() As Date
            Get
                Return mTapeDate
            End Get
            Set(ByVal Value As Date)
                mTapeDate = Value
            End Set
        End Property

        Public Property TapeTime() As String
            Get
                Return mTapeTime
            End Get
            Set(ByVal Value As String)
                mTapeTime = Value
            End Set
        End Property

        Public Property LastName() As String
            Get
                Return mLastName
            End Get

            Set(ByVal Value As String)
                mLastName = Value
            End Set
        End Property

        Public Property FirstName() As String
            Get
                Return mFirstName
            End Get

            Set(ByVal Value As String)
                mFirstName = Value
            End Set
        End Property

        Public Property Distance() As Integer
            Get
                Return mDistance
            End Get

            Set(ByVal Value As Integer)
                mDistance = Value
            End Set
        End Property

        Public Property LaneUsage() As Integer
            Get
                Return mLaneUsage
            End Get

            Set(ByVal Value As Integer)
                mLaneUsage = Value
            End Set
        End Property

        Public Property Memo() As String
            Get
                Return mMemo
            End Get
            Set(ByVal Value As String)
                mMemo = Value
            End Set
        End Property

        ''' <summary>
        ''' Default property: reading(b) is the same as reading.Reads(b); b outside 0..39 throws
        ''' IndexOutOfRangeException.
        ''' </summary>
        Default Public Property Reads(ByVal board As Integer) As Single
            Get
                Return mReads(board)
            End Get
            Set(ByVal Value As Single)
                mReads(board) = Value
            End Set
        End Property

        ''' <summary>
        ''' Valid indices are 0..390; the list class uses 1..TapeSampleSize.
        ''' </summary>
        Public Property NewReads(ByVal read As Integer) As Single
            Get
                Return mNewReads(read)
            End Get
            Set(ByVal Value As Single)
                mNewReads(read) = Value
            End Set
        End Property

        Public Property AvgUnits() As Single
            Get
                Return mAvgUnits
            End Get
            Set(ByVal Value As Single)
                mAvgUnits = Value
            End Set
        End Property

        Public Property ByPass() As Integer
            Get
                Return mByPass
            End Get
            Set(ByVal Value As Integer)
                mByPass = Value
            End Set
        End Property

        Public Property EmptyTape() As String
            Get
                Return mEmptyTape
            End Get
            Set(ByVal Value As String)
                mEmptyTape = Value
            End Set
        End Property

        Public Property CCV() As String
            Get
                Return mCCV
            End Get
            Set(ByVal Value As String)
                mCCV = Value
            End Set
        End Property

        Public Property ZeroReading() As String
            Get
                Return mZeroReading
            End Get
            Set(ByVal Value As String)
                mZeroReading = Value
            End Set
        End Property

        ''' <summary>
        ''' Saved under the TapesAdded column and attribute.
        ''' </summary>
        Public Property TapeAdded() As Integer
            Get
                Return mTapesAdded
            End Get
            Set(ByVal Value As Integer)
                mTapesAdded = Value
            End Set
        End Property

        Public Property Certification() As String
            Get
                Return mCertification
            End Get
            Set(ByVal Value As String)
                mCertification = Value
            End Set
        End Property

        Public Property Sanction() As String
            Get
                Return mSanction
            End Get
            Set(ByVal Value As String)
                mSanction = Value
            End Set
        End Property

        Public Property Detail() As String
            Get
                Return mDetail
            End Get
            Set(ByVal Value As String)
                mDetail = Value
            End Set
        End Property

        Public Property EmptyTapeSlot1() As String
            Get
                Return mEmptyTapeSlot1
            End Get
            Set(ByVal Value As String)
                mEmptyTapeSlot1 = Value
            End Set
        End Property

        Public Property EmptyTapeSlot2() As String
            Get
                Return mEmptyTapeSlot2
            End Get
            Set(ByVal Value As String)
                mEmptyTapeSlot2 = Value
            End Set
        End Property

        Public Property EmptyTapeSlot3() As String
            Get
                Return mEmptyTapeSlot3
            End Get
            Set(ByVal Value As String)
                mEmptyTapeSlot3 = Value
            End Set
        End Property

        Public Property EmptyTapeSlot4() As String
            Get
                Return mEmptyTapeSlot4
            End Get
            Set(ByVal Value As String)
                mEmptyTapeSlot4 = Value
            End Set
        End Property

        Public Property EmptyTapeSlot5() As String
            Get
                Return mEmptyTapeSlot5
            End Get
            Set(ByVal Value As String)
                mEmptyTapeSlot5 = Value
            End Set
        End Property

        Public Property LastCalibrationDate() As String
            Get
                Return mLastCalibrationDate
            End Get
            Set(ByVal Value As String)
                mLastCalibrationDate = Value
            End Set
        End Property

        Public Property LastWarmupDate() As String
            Get
                Return mLastWarmupDate
            End Get
            Set(ByVal Value As String)
                mLastWarmupDate = Value
            End Set
        End Property

        Public Property UserModified() As String
            Get
                Return mUserModified
            End Get
            Set(ByVal Value As String)
                mUserModified = Value
            End Set
        End Property

        Public Property User2Board() As String
            Get
                Return mUser2Board
            End Get
            Set(ByVal Value As String)
                mUser2Board = Value
            End Set
        End Property

        Public Property UserZeroReading() As String
            Get
                Return mUserZeroReading
            End Get
            Set(ByVal Value As String)
                mUserZeroReading = Value
            End Set
        End Property

        Public Property ReadMode() As String
            Get
                Return mReadMode
            End Get
            Set(ByVal Value As String)
                mReadMode = Value
            End Set
        End Property

        Public Property Version() As String
            Get
                Return mVersion
            End Get
            Set(ByVal Value As String)
                mVersion = Value
            End Set
        End Property

        ''' <summary>
        ''' Saved as column 2Board by SaveFile and GetDataTable and as attribute Board2 by WriteXML.
        ''' </summary>
        Public Property Board2() As String
            Get
                Return m2Board
            End Get
            Set(ByVal Value As String)
                m2Board = Value
            End Set
        End Property

        Public Property PatternDistance() As Integer
            Get
                Return mPatternDistance
            End Get
            Set(ByVal Value As Integer)
                mPatternDistance = Value
            End Set
        End Property

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Largest of boards 1–39, ignoring index 0 and NewReads; starting from -1, so boards all
        ''' at -1 or below give -1, and reads 3.5, -1, 7.2 give 7.2.
        ''' </summary>
        Public Function MaxRead() As Single

            Dim maxVal As Single = -1
            Dim iLoop As Integer

            'find max pin drop
            For iLoop = 1 To 39 ' boards 1 to 39
                If mReads(iLoop) > maxVal Then maxVal = mReads(iLoop)
            Next iLoop

            'return value
            Return maxVal

        End Function

#End Region

    End Class

#End Region

End Class
End Namespace

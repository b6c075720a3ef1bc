' Loads a user's lane tapes from an XML file or a Jet database into the grid, appends a chosen
' pattern tape below them, scales the user's readings to the pattern and rates how closely each
' zone of each tape matches. The grid is the shared store: rows 0 to TapesToCompareCount - 1 hold
' the user's tapes and later rows hold the pattern, with column 7 the distance that pairs a user
' row with a pattern row. Calls must come in order: an Open menu item fills the grid and marks the
' lowest-distance row, a combo choice appends the pattern and marks its matching row, and the
' Compare button converts, charts and rates. Results land in grdCompare and the two charts, after
' which the grid itself is emptied.
Imports System.Threading
Imports FarPoint.Win.Spread
Imports C1.Win.C1Chart
Imports TALMERA.Jalmeria
Imports System.Collections.Generic
Imports System.IO
Imports System.Data.OleDb
Public Class CompareTapes

    ''' <summary>
    ''' Reader whose ReadXML reports success as a Boolean and whose GetDataTable hands back the
    ''' loaded rows; both XML open paths reuse this one instance.
    ''' </summary>
    Private mReads As New LMReadings
    Private IsXML As Boolean = False
    ''' <summary>
    ''' Set True only once a database file has loaded; OpenXMLFile(path) leaves it alone, so a
    ''' pattern chosen after a database load keeps it True and ConvertUnits takes its TapeArea
    ''' branch.
    ''' </summary>
    Private IsMDB As Boolean = False
    ''' <summary>
    ''' Accumulates every table opened since the last ClearGrid: the first load assigns it, later
    ''' loads Merge into it, and the grid is refilled from the whole table each time.
    ''' </summary>
    Private dtTapeTable As DataTable
    Private mFirstSelect As Boolean = True
    ''' <summary>
    ''' Row index of the last user tape, set by ConvertUnits and read by AnalyzeTapes; rows after it
    ''' are treated as pattern rows.
    ''' </summary>
    Private j2 As Integer
    ''' <summary>
    ''' Row of the user's lowest-distance tape, set by TestDistance.
    ''' </summary>
    Private LowDistIndex As Integer
    ''' <summary>
    ''' Pattern row whose distance equals that of LowDistIndex, set by TestJalmeriaDistance.
    ''' </summary>
    Private HighDistIndex As Integer
    Private IsConverted As Boolean = False
    Private ds As New DataSet
    ''' <summary>
    ''' Set together with mUnitVal by SetToNanoliters; SetupChart reads both to choose the 4000
    ''' scale.
    ''' </summary>
    Private mCalTape As Boolean = False
    Private mUnitVal As Boolean = True
    ''' <summary>
    ''' Full paths of the listed pattern files, each held at the same index as its entry in
    ''' cboPelreLia.
    ''' </summary>
    Private Patterns(1499) As String
    ''' <summary>
    ''' Resized in the Load handler to the number of lines in PelreLia.txt.
    ''' </summary>
    Private PelreLia(1499) As String
    ''' <summary>
    ''' Shared counter: the Load handler uses it to fill PelreLia, then each listing method resets
    ''' it and uses it as the next free slot in Patterns.
    ''' </summary>
    Private index As Integer = 0
    Private PatternCnt As Integer = 0

    ''' <summary>
    ''' Number of rows the user's own tapes occupy; rows from this index onward are pattern rows,
    ''' which ChartJalmeria and SetToNanoliters rely on.
    ''' </summary>
    Private TapesToCompareCount As Integer = 0
    ''' <summary>
    ''' Column 7 text of the user's tapes, used by ChartJalmeria to pick which pattern rows to
    ''' chart.
    ''' </summary>
    Private TapesToCompareDistance As New ArrayList
    ''' <summary>
    ''' A pattern's tape file (the designers' Tape Graphs), charted as the pattern when the form loads.
    ''' </summary>
    Public TapePath As String = ""

    Delegate Sub DataGridSetter(ByVal SpreadGrid As FarPoint.Win.Spread.FpSpread, ByVal dt As System.Data.DataTable)

    ''' <summary>
    ''' Me.Invoke runs common.FillGrid on the thread that owns the form's handle, so the grid can be
    ''' refilled from another thread; called from the UI thread it runs directly.
    ''' </summary>
    Private Sub SetDatagrid(ByVal g As FarPoint.Win.Spread.FpSpread, ByVal dt As System.Data.DataTable)
        Me.Invoke(New DataGridSetter(AddressOf common.FillGrid), g, dt)
    End Sub

    ''' <summary>
    ''' Shows a file dialog, loads the chosen XML tape into dtTapeTable and the grid, and remembers
    ''' its folder for the next dialog. Cancelling leaves FileName empty, so nothing changes apart
    ''' from the two flags set first.
    ''' </summary>
    Private Sub OpenXMLFile()
        Dim doc As New OpenFileDialog
        IsXML = True
        IsMDB = False
        doc.Filter = "XML Files|*.xml|All Files|*.*"
        doc.InitialDirectory = My.Settings.InitialDirectory
        doc.ShowDialog()

        If Not doc.FileName = "" Then
            If mReads.ReadXML(doc.FileName) Then
                If dtTapeTable Is Nothing Then
                    dtTapeTable = mReads.GetDataTable()
                Else
                    Dim dt As DataTable
                    dt = mReads.GetDataTable
                    dtTapeTable.Merge(dt)

                End If

                ' apppath & tape name
                Dim tapepath As String = common.AppPath + "Tapes\" + doc.FileName + ".xml"
                'chop off path remaining tape name
                Dim i As Integer = tapepath.LastIndexOfAny({"\"c, "/"c}) + 1
                ' The name is built by appending .xml to the full chosen path, cutting after the
                ' last separator and dropping four characters, so choosing a file named lane5.xml
                ' labels lane5.xml with its extension kept.
                Dim l As Integer = tapepath.LastIndexOf(".") + 1
                'Chop off extension
                Dim ext As String = tapepath.Substring(l)
                Dim TapeName As String = tapepath.Substring(i)
                TapeName = TapeName.Substring(0, TapeName.Length - 4)
                lblYourTape.Text = TapeName
                SetDatagrid(grd, dtTapeTable)

                ' LastIndexOfAny finds the final separator, so k is the chosen file's folder,
                ' saved as the next initial directory.
                Dim k1 As Integer = doc.FileName.LastIndexOfAny({"\"c, "/"c})
                Dim k As String = doc.FileName.Substring(0, k1)
                My.Settings.InitialDirectory = k
                My.Settings.Save()
            Else
                ' A False from ReadXML is reported as a format mismatch, and the grid is left as
                ' it was.
                common.doBalloon(MLString.ml_string(1503, "The file you are tying to open is of a different format") & vbCr & _
                                MLString.ml_string(1504, "from what is set in the settings screen"), 10)
            End If
        End If

    End Sub


    ''' <summary>
    ''' Loads the XML tape at FilePath into dtTapeTable and the grid without a dialog, labels
    ''' lblFileName, then re-reads the unit flags through SetToNanoliters(0). Returns False when
    ''' ReadXML fails or anything throws (after a message box); an empty path loads nothing but
    ''' still returns True.
    ''' </summary>
    Private Function OpenXMLFile(ByVal FilePath As String) As Boolean
        IsXML = True
        Dim i As Integer
        Dim l As Integer
        Dim tapepath As String
        Dim TapeName As String
        Dim ext As String


        Try
            If Not FilePath = "" Then
                If mReads.ReadXML(FilePath) Then

                    If dtTapeTable Is Nothing Then
                        dtTapeTable = mReads.GetDataTable()
                    Else
                        Dim dt As DataTable
                        dt = mReads.GetDataTable
                        dtTapeTable.Merge(dt)
                    End If

                    ' apppath & tape name
                    tapepath = FilePath

                    'chop off path remaining tape name
                    i = tapepath.LastIndexOfAny({"\"c, "/"c}) + 1
                    ' Here the name comes from FilePath itself, so dropping four characters
                    ' removes its own extension: a path ending in Std Units.xml labels Std Units.
                    l = tapepath.LastIndexOf(".") + 1
                    'Chop off extension
                    ext = tapepath.Substring(l)
                    TapeName = tapepath.Substring(i)
                    TapeName = TapeName.Substring(0, TapeName.Length - 4)
                    lblFileName.Text = TapeName
                    SetDatagrid(grd, dtTapeTable)
                Else
                    Return False
                End If
            End If
            ' Runs after the merge so the row it reads exists: with no user tapes loaded
            ' (TapesToCompareCount 0) it reads row 0, otherwise the first row after the user's
            ' tapes.
            SetToNanoliters(0)
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Lets the user pick a Jet database, checks it with IsValidDB, then builds one Reads row per
    ''' Header row from the Header and [Tape Data] tables, merges them into dtTapeTable and refills
    ''' the grid. Cancelling jumps to CloseMDB, which only resets the cursor.
    ''' </summary>
    Private Sub OpenMDBFile()
        Dim doc As OpenFileDialog
        Dim FilePath As String
        IsXML = False
        With OpenFile
            .InitialDirectory = My.Settings.InitialDirectory
            .Filter = "MDB Files (*.mdb)|*.mdb"
            .Title = "Open Database File"
            If .ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
                GoTo CloseMDB
            End If
            FilePath = .FileName
        End With

        'save the initial directory
        Dim k1 As Integer = FilePath.LastIndexOfAny({"\"c, "/"c})
        ' The folder is saved before validation, so even a rejected file sets the next initial
        ' directory.
        Dim k As String = FilePath.Substring(0, k1)
        My.Settings.InitialDirectory = k
        My.Settings.Save()

        If Not FilePath = "" Then
            doc = Nothing
            ' The reads below rely on Fill, which opens a closed connection and closes it again
            ' when done, so no explicit Open or Close is needed.
            If IsValidDB(FilePath) Then
                Dim selectCmd1 As New OleDbCommand
                selectCmd1.CommandType = CommandType.Text
                Dim con1 As New OleDbConnection
                selectCmd1.CommandText = "SELECT * FROM Header"
                con1.ConnectionString = "PROVIDER=Microsoft.Jet.OLEDB.4.0;Data Source=" & FilePath & ";"
                selectCmd1.Connection = con1

                Dim da1 As New OleDbDataAdapter
                da1.SelectCommand = selectCmd1
                Dim dsReads As New DataSet
                da1.Fill(dsReads)

                'Now Get the Jalmeria Readings, which will be stored in Tape Data Table
                Dim selectCmd2 As New OleDbCommand
                selectCmd2.CommandType = CommandType.Text
                Dim con2 As New OleDbConnection
                selectCmd2.CommandText = "SELECT * FROM [Tape Data]"
                con2.ConnectionString = "PROVIDER=Microsoft.Jet.OLEDB.4.0;Data Source=" & FilePath & ";"
                selectCmd2.Connection = con1

                Dim da2 As New OleDbDataAdapter
                da2.SelectCommand = selectCmd2
                Dim dsReadings As New DataSet
                da2.Fill(dsReadings)


                'Now lets put it all together
                Dim FinalTable As New dsTapes
                Dim dr As DataRow
                Dim i As Integer
                Dim res As Integer
                Dim kIndex As Integer


                ' Header row i is paired with [Tape Data] row i purely by position, so both tables
                ' must list tapes in the same order, and [Tape Data] needs at least as many rows
                ' or Rows(i) throws.
                For i = 0 To dsReads.Tables(0).Rows.Count - 1
                    Dim j As Integer

                    dr = FinalTable.Tables("Reads").NewRow
                    dr("ID") = dsReads.Tables(0).Rows(i).Item(0)
                    dr("CenterName") = dsReads.Tables(0).Rows(i).Item(1)
                    dr("LaneNUmber") = CInt(dsReads.Tables(0).Rows(i).Item(2))
                    dr("TapeDate") = dsReads.Tables(0).Rows(i).Item(3)
                    dr("Distance") = CInt(dsReads.Tables(0).Rows(i).Item(7))
                    dr("LaneUsage") = CInt(dsReads.Tables(0).Rows(i).Item(8))
                    dr("Memo") = dsReads.Tables(0).Rows(i).Item(9)
                    For j = 1 To 19
                        dr("R" & j) = dsReadings.Tables(0).Rows(i).Item(j)
                    Next
                    ' After the loop j is 20, so reading column 20 becomes C20 and res holds 20.
                    dr("C20") = dsReadings.Tables(0).Rows(i).Item(j)
                    res = j
                    kIndex = 0
                    ' Columns 21 to 39 fill the L fields in reverse: j 19 with kIndex 1 reads
                    ' column 21 into L19, and j 1 with kIndex 19 reads column 39 into L1.
                    For j = 19 To 1 Step -1
                        kIndex = kIndex + 1
                        dr("L" & j) = dsReadings.Tables(0).Rows(i).Item(kIndex + res)
                    Next
                    FinalTable.Tables(0).Rows.Add(dr)
                Next
                If dtTapeTable Is Nothing Then
                    dtTapeTable = FinalTable.Tables("Reads")
                Else
                    Dim dt As DataTable
                    dt = FinalTable.Tables("Reads")
                    dtTapeTable.Merge(dt)
                End If
                SetDatagrid(grd, dtTapeTable)
                ' Set only after the grid holds the database rows; ConvertUnits reads it to decide
                ' how column 52 is converted.
                IsMDB = True
            Else
                MsgBox("This is not a valid Lane Monitor File")
            End If
        End If
        Exit Sub
' Reached only on Cancel; the success path leaves by the Exit Sub above.
CloseMDB:
        Me.Cursor = Cursors.Arrow
    End Sub
    ''' <summary>
    ''' Treats the file as valid only when its Version table exists and the first column of its
    ''' first row reads CLMWIN. A missing table, an empty table or a file the provider cannot open
    ''' all throw inside the Try and give False.
    ''' </summary>
    Private Function IsValidDB(ByVal strDB As String) As Boolean
        Dim selectCmd1 As New OleDbCommand
        Dim da1 As OleDbDataAdapter
        Dim dsReads As DataSet
        Dim con1 As OleDbConnection


        Try
            selectCmd1.CommandType = CommandType.Text
            con1 = New OleDbConnection
            selectCmd1.CommandText = "SELECT * FROM Version"
            con1.ConnectionString = "PROVIDER=Microsoft.Jet.OLEDB.4.0;Data Source=" & strDB & ";"
            selectCmd1.Connection = con1

            da1 = New OleDbDataAdapter
            da1.SelectCommand = selectCmd1
            dsReads = New DataSet
            da1.Fill(dsReads)
            If CStr(dsReads.Tables(0).Rows(0).Item(0)) = "CLMWIN" Then
                con1.Close()
                Return True
            Else
                con1.Close()
                Return False
            End If
        Catch ee As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Row r of the pattern tape appended after the user's tapes tells its unit: a centre reading
    ''' (column 29) above the 250 a units tape reaches, the test TestDistance uses, means nanoliters.
    ''' The flags and the chart scale (0 to 4000 for nanoliters, 0 to 140 for units) follow it.
    ''' </summary>
    Private Sub SetToNanoliters(ByVal r As Integer)
        ' With TapesToCompareCount 3 and r 0 the test reads grid row 3, the first row after the
        ' user's tapes; when the grid has no such row the flags and scale keep their earlier
        ' values.
        If TapesToCompareCount + r >= grd.Sheets(0).RowCount Then Exit Sub
        mUnitVal = CDbl(grd.Sheets(0).Cells(TapesToCompareCount + r, 29).Value) <= 250
        mCalTape = Not mUnitVal
        ChangeScale(If(mUnitVal, 140, 4000))
    End Sub

    ''' <summary>
    ''' Scales the user's tapes to the pattern, then charts and rates them. The user's
    ''' lowest-distance row and the first later row at the same distance give the factor, the mean
    ''' of columns 27 to 31 in the pattern row over that in the user row; rows 0 to j2 are
    ''' multiplied by it, rows are re-selected for display, and FillTapeArray and AnalyzeTapes run
    ''' on the result.
    ''' </summary>
    Private Sub ConvertUnits()
        Dim i, k As Integer
        Dim Sum1, Sum2, TapeArea As Double
        Dim vti As Integer

        Dim cnt As Integer = 0


        ' User not selected a tape from list
        cnt = grd.Sheets(0).RowCount
        If cnt = 0 Then
            MessageBox.Show(MLString.ml_string(1505, "No tapes have been selected yet. Please follow the instructions and start again."), _
                    MLString.ml_string(1506, "No Tapes Selected"))

            Exit Sub
        End If

        ' user missed the Kegepattern selection
        If cnt < 35 Then
            ' Fewer than 35 rows is taken to mean no pattern has been appended below the user's
            ' tapes.
            MessageBox.Show(MLString.ml_string(1507, "A Jalmeria Pattern has not been selected from the list. Please follow the instructions and start again."), _
                    MLString.ml_string(1508, "No Jalmeria Pattern Selected"))

            Exit Sub
        End If

        'j2 is this index of the next low distance, starting point
        j2 = 0
        i = 0

        Dim LowDist As Integer = CInt(grd.Sheets(0).Cells(LowDistIndex, 7).Value)
        i = LowDistIndex
        ' Scans downward from the row TestDistance marked. Each row whose distance is 1 moves j2
        ' to the row just above it, so j2 ends one row before the last distance-1 row met before
        ' the match, which splits user tapes from pattern; if none is met, j2 stays 0. The scan
        ' stops at the first row whose distance equals LowDist.
        For j1 As Integer = i + 1 To grd.Sheets(0).RowCount - 1
            If CInt(grd.Sheets(0).Cells(j1, 7).Value) = 1 Then
                j2 = j1 - 1
            End If

            If CInt(grd.Sheets(0).Cells(j1, 7).Value) = LowDist Then
                For k = 27 To 31
                    Sum1 = Sum1 + CDbl(grd.Sheets(0).Cells(i, k).Value)
                    Sum2 = Sum2 + CDbl(grd.Sheets(0).Cells(j1, k).Value)
                Next


                If IsMDB Then
                    ' For a database load the matching pattern row's column 52 is kept and later
                    ' copied into every user row.
                    TapeArea = CDbl(grd.Sheets(0).Cells(j1, 52).Value)
                End If
                ' Both sums are averaged over columns 27 to 31. For example, a user average of 20
                ' and a pattern average of 40 give a factor Sum2 / Sum1 of 2. If no matching row
                ' is found, or the user average is zero, no factor can be worked out, so the
                ' comparison stops with a message.
                Sum1 = Sum1 / 5
                Sum2 = Sum2 / 5
                Exit For
            End If

        Next

        If Sum1 = 0 Then
            MessageBox.Show("The selected pattern has no usable tape at the distance of your lowest tape.")
            Exit Sub
        End If

        ' Every reading column 11 to 47 of each user row is multiplied by the factor, and a result
        ' above 200 is stored as CInt rounds it: with a factor of 2, 120.6 becomes 241.2 and is
        ' kept as 241, while 60.3 stays 120.6.
        For i = 0 To j2
            For k = 11 To 47

                grd.Sheets(0).Cells(i, k).Value = CDbl(grd.Sheets(0).Cells(i, k).Value) * (Sum2 / Sum1)
                If CInt(grd.Sheets(0).Cells(i, k).Value) > 200 Then
                    grd.Sheets(0).Cells(i, k).Value = CInt(grd.Sheets(0).Cells(i, k).Value)
                End If

            Next
            If IsMDB = False Then
                ' For XML tapes columns 52 and 51 are scaled by a tenth of the factor, rounded to
                ' 2 and 1 places, and column 55 by the full factor as an integer: a factor of 2
                ' turns 15 in column 52 into 3.
                grd.Sheets(0).Cells(i, 52).Value = Math.Round(CDbl(grd.Sheets(0).Cells(i, 52).Value) * (Sum2 / Sum1 / 10), 2)
                grd.Sheets(0).Cells(i, 51).Value = Math.Round(CDbl(grd.Sheets(0).Cells(i, 51).Value) * (Sum2 / Sum1 / 10), 1)
                grd.Sheets(0).Cells(i, 55).Value = CInt(CDbl(grd.Sheets(0).Cells(i, 55).Value) * (Sum2 / Sum1))
            Else
                grd.Sheets(0).Cells(i, 52).Value = TapeArea
            End If
        Next

        ' The user's low row and its pattern partner are selected anew, then every user row from
        ' column 1, and each pattern row sharing a user row's distance, join the selection.
        grd.Sheets(0).RemoveSelection(LowDistIndex, 0, 1, grd.Sheets(0).ColumnCount)
        grd.Sheets(0).AddSelection(LowDistIndex, 0, 1, grd.Sheets(0).ColumnCount)
        grd.Sheets(0).RemoveSelection(HighDistIndex, 0, 1, grd.Sheets(0).ColumnCount)
        grd.Sheets(0).AddSelection(HighDistIndex, 0, 1, grd.Sheets(0).ColumnCount)

        IsConverted = True
        grd.Sheets(0).AddSelection(0, 1, j2 + 1, grd.Sheets(0).ColumnCount)

        For i = 0 To j2
            vti = CInt(grd.Sheets(0).Cells(i, 7).Value)

            For k = j2 + 1 To grd.Sheets(0).RowCount - 1
                If CInt(grd.Sheets(0).Cells(k, 7).Value) = vti Then
                    grd.Sheets(0).AddSelection(k, 1, 1, grd.Sheets(0).ColumnCount)
                End If
            Next
        Next

        ' Charting runs on the converted values, and AnalyzeTapes needs j2 as set above.
        FillTapeArray()
        AnalyzeTapes()

    End Sub


    ''' <summary>
    ''' Charts the user's rows on CompareChart and the matching pattern rows on
    ''' CompareChartJalmeria.
    ''' </summary>
    Private Sub FillTapeArray()
        Chart2D39(grd, CompareChart)
        ChartJalmeria(grd, CompareChartJalmeria)
    End Sub


    ''' <summary>
    ''' Empties the grid, the accumulated table, the distance list and both labels so the next load
    ''' starts a fresh comparison; TapesToCompareCount is left as it was and is reset by the Open
    ''' handlers.
    ''' </summary>
    Private Sub ClearGrid()
        ds.Tables.Clear()
        dtTapeTable = Nothing
        TapesToCompareDistance.Clear()
        lblFileName.Text = ""
        lblYourTape.Text = ""

        grd.Sheets(0).ClearRange(0, 0, grd.Sheets(0).RowCount, grd.Sheets(0).ColumnCount, False)

        grd.Sheets(0).Rows.Remove(0, grd.Sheets(0).RowCount)
    End Sub
    ''' <summary>
    ''' Empties only the grid and ds, leaving dtTapeTable, TapesToCompareDistance, the labels, the
    ''' charts and grdCompare as they are.
    ''' </summary>
    Private Sub ClearGridAfterCompare()
        ds.Tables.Clear()

        grd.Sheets(0).ClearRange(0, 0, grd.Sheets(0).RowCount, grd.Sheets(0).ColumnCount, False)

        grd.Sheets(0).Rows.Remove(0, grd.Sheets(0).RowCount)
    End Sub

    ''' <summary>
    ''' Sets the Y axis of both comparison charts to run from 0 to ScaleMax.
    ''' </summary>
    Private Sub ChangeScale(ByVal ScaleMax As Integer)
        For Each c As C1.Win.C1Chart.C1Chart In {CompareChart, CompareChartJalmeria}
            c.ChartArea.AxisY.Min = 0
            c.ChartArea.AxisY.Max = ScaleMax
        Next
    End Sub

    ''' <summary>
    ''' Rates each user row 0 to j2 against the first pattern row after j2 with the same distance,
    ''' in eight zones of about five reading columns. For each zone it sums both rows over the
    ''' columns where both readings are above -1, divides the difference by the larger sum (the
    ''' smaller of the two ratios), and writes Good, Fair or Poor with a colour into one grdCompare
    ''' row.
    ''' </summary>
    Private Sub AnalyzeTapes()
        Dim Sum1(1), Sum2(1), Sum3(1), Sum4(1), Sum5(1), Sum6(1), Sum7(1), Sum8(1) As Double
        Dim Ratio(1) As Double

        Dim jalmeria As Double
        Dim vti As Integer
        ' Results are rebuilt from nothing on each run, one row per user tape.
        grdCompare.Sheets(0).Rows.Count = 0
        For i As Integer = 0 To j2

            If j2 > -1 Then
                grdCompare.Sheets(0).Rows.Add(i, 1)
            End If
            vti = CInt(grd.Sheets(0).Cells(i, 7).Value)
            Sum4(0) = 0
            Sum5(0) = 0
            Sum6(0) = 0
            Sum7(0) = 0
            Sum1(0) = 0
            Sum2(0) = 0
            Sum3(0) = 0
            Sum8(0) = 0
            Sum4(1) = 0
            Sum5(1) = 0
            Sum6(1) = 0
            Sum7(1) = 0
            Sum1(1) = 0
            Sum2(1) = 0
            Sum3(1) = 0
            Sum8(1) = 0
            ' Only the first pattern row at the same distance is used; if none exists every sum
            ' stays 0.
            For k As Integer = j2 + 1 To grd.Sheets(0).RowCount - 1
                If CInt(grd.Sheets(0).Cells(k, 7).Value) = vti Then
                    For j As Integer = 10 To 48
                        ' A value of -1 in either row leaves that column out of both sums, so a
                        ' column missing from one tape is not counted on either side.
                        If CInt(grd.Sheets(0).Cells(i, j).Value) > -1 And _
                            CInt(grd.Sheets(0).Cells(k, j).Value) > -1 Then
                            ' Grid columns map to zones as 10-14 Sum8, 15-19 Sum3, 20-24 Sum2,
                            ' 25-29 Sum1, 29-33 Sum7, 34-38 Sum6, 39-43 Sum5 and 44-48 Sum4.
                            Select Case j
                                Case Is < 15
                                    Sum8(0) = Sum8(0) + CDbl(grd.Sheets(0).Cells(i, j).Value)
                                    Sum8(1) = Sum8(1) + CDbl(grd.Sheets(0).Cells(k, j).Value)
                                Case 15 To 19
                                    Sum3(0) = Sum3(0) + CDbl(grd.Sheets(0).Cells(i, j).Value)
                                    Sum3(1) = Sum3(1) + CDbl(grd.Sheets(0).Cells(k, j).Value)
                                Case 20 To 24
                                    Sum2(0) = Sum2(0) + CDbl(grd.Sheets(0).Cells(i, j).Value)
                                    Sum2(1) = Sum2(1) + CDbl(grd.Sheets(0).Cells(k, j).Value)
                                Case 25 To 29
                                    Sum1(0) = Sum1(0) + CDbl(grd.Sheets(0).Cells(i, j).Value)
                                    Sum1(1) = Sum1(1) + CDbl(grd.Sheets(0).Cells(k, j).Value)
                                    If j = 29 Then
                                        Sum7(0) = Sum7(0) + CDbl(grd.Sheets(0).Cells(i, j).Value)
                                        Sum7(1) = Sum7(1) + CDbl(grd.Sheets(0).Cells(k, j).Value)
                                    End If
                                ' Column 29 matches the case above, which also adds it to Sum7, so
                                ' this zone covers columns 29 to 33.
                                Case 29 To 33
                                    Sum7(0) = Sum7(0) + CDbl(grd.Sheets(0).Cells(i, j).Value)
                                    Sum7(1) = Sum7(1) + CDbl(grd.Sheets(0).Cells(k, j).Value)
                                Case 34 To 38
                                    Sum6(0) = Sum6(0) + CDbl(grd.Sheets(0).Cells(i, j).Value)
                                    Sum6(1) = Sum6(1) + CDbl(grd.Sheets(0).Cells(k, j).Value)
                                Case 39 To 43
                                    Sum5(0) = Sum5(0) + CDbl(grd.Sheets(0).Cells(i, j).Value)
                                    Sum5(1) = Sum5(1) + CDbl(grd.Sheets(0).Cells(k, j).Value)
                                Case Is >= 44
                                    Sum4(0) = Sum4(0) + CDbl(grd.Sheets(0).Cells(i, j).Value)
                                    Sum4(1) = Sum4(1) + CDbl(grd.Sheets(0).Cells(k, j).Value)
                            End Select
                        End If
                    Next

                    Exit For
                End If
            Next

            ' Dividing by each sum and keeping the smaller ratio divides by the larger sum: user
            ' 100 and pattern 80 give 20/100 = 0.2 and 20/80 = 0.25, so 0.2, which rates Fair. The
            ' sums are Doubles, so a zero sum yields Infinity and one empty side rates Poor
            ' through the other ratio of 1, while both empty give NaN, which matches no case and
            ' leaves the cell blank.
            Ratio(0) = Math.Abs((Sum4(0) - Sum4(1))) / Sum4(0)
            jalmeria = Ratio(0)
            Ratio(1) = Math.Abs((Sum4(0) - Sum4(1))) / Sum4(1)
            If Ratio(1) < jalmeria Then
                jalmeria = Ratio(1)
            End If
            ' compare values for low path
            Select Case jalmeria
                ' Below 0.15 is Good; 0.15 up to and including 0.3 is Fair, because that case is
                ' tested first; only above 0.3 is Poor.
                Case Is < 0.15
                    grdCompare.Sheets(0).Cells(i, 0).Value = MLString.ml_string(109, "Good")
                    grdCompare.Sheets(0).Cells(i, 0).BackColor = Color.LimeGreen
                Case 0.15 To 0.3
                    grdCompare.Sheets(0).Cells(i, 0).Value = MLString.ml_string(108, "Fair")
                    grdCompare.Sheets(0).Cells(i, 0).BackColor = Color.Yellow
                Case Is >= 0.3
                    grdCompare.Sheets(0).Cells(i, 0).Value = MLString.ml_string(107, "Poor")
                    grdCompare.Sheets(0).Cells(i, 0).BackColor = Color.Red
            End Select

            ' Result columns 0 to 7 take Sum4, Sum5, Sum6, Sum7, Sum1, Sum2, Sum3 and Sum8 in
            ' turn, so grid columns 44-48 appear first as L 1-5 and columns 10-14 last as R 5-1.
            grdCompare.Sheets(0).ColumnHeader.Cells(0, 0).Value = "L 1-5"

            Ratio(0) = Math.Abs((Sum5(0) - Sum5(1))) / Sum5(0)
            jalmeria = Ratio(0)
            Ratio(1) = Math.Abs((Sum5(0) - Sum5(1))) / Sum5(1)
            If Ratio(1) < jalmeria Then
                jalmeria = Ratio(1)
            End If
            Select Case jalmeria
                Case Is < 0.15
                    grdCompare.Sheets(0).Cells(i, 1).Value = MLString.ml_string(109, "Good")
                    grdCompare.Sheets(0).Cells(i, 1).BackColor = Color.LimeGreen
                Case 0.15 To 0.3
                    grdCompare.Sheets(0).Cells(i, 1).Value = MLString.ml_string(108, "Fair")
                    grdCompare.Sheets(0).Cells(i, 1).BackColor = Color.Yellow
                Case Is >= 0.3
                    grdCompare.Sheets(0).Cells(i, 1).Value = MLString.ml_string(107, "Poor")
                    grdCompare.Sheets(0).Cells(i, 1).BackColor = Color.Red
            End Select

            grdCompare.Sheets(0).ColumnHeader.Cells(0, 1).Value = "L 6-10"
            Ratio(0) = Math.Abs((Sum6(0) - Sum6(1))) / Sum6(0)
            jalmeria = Ratio(0)
            Ratio(1) = Math.Abs((Sum6(0) - Sum6(1))) / Sum6(1)
            If Ratio(1) < jalmeria Then
                jalmeria = Ratio(1)
            End If
            Select Case jalmeria
                Case Is < 0.15
                    grdCompare.Sheets(0).Cells(i, 2).Value = MLString.ml_string(109, "Good")
                    grdCompare.Sheets(0).Cells(i, 2).BackColor = Color.LimeGreen
                Case 0.15 To 0.3
                    grdCompare.Sheets(0).Cells(i, 2).Value = MLString.ml_string(108, "Fair")
                    grdCompare.Sheets(0).Cells(i, 2).BackColor = Color.Yellow
                Case Is >= 0.3
                    grdCompare.Sheets(0).Cells(i, 2).Value = MLString.ml_string(107, "Poor")
                    grdCompare.Sheets(0).Cells(i, 2).BackColor = Color.Red
            End Select

            grdCompare.Sheets(0).ColumnHeader.Cells(0, 2).Value = "L 11-15"

            Ratio(0) = Math.Abs((Sum7(0) - Sum7(1))) / Sum7(0)
            jalmeria = Ratio(0)
            Ratio(1) = Math.Abs((Sum7(0) - Sum7(1))) / Sum7(1)
            If Ratio(1) < jalmeria Then
                jalmeria = Ratio(1)
            End If
            Select Case jalmeria
                Case Is < 0.15
                    grdCompare.Sheets(0).Cells(i, 3).Value = MLString.ml_string(109, "Good")
                    grdCompare.Sheets(0).Cells(i, 3).BackColor = Color.LimeGreen
                Case 0.15 To 0.3
                    grdCompare.Sheets(0).Cells(i, 3).Value = MLString.ml_string(108, "Fair")
                    grdCompare.Sheets(0).Cells(i, 3).BackColor = Color.Yellow
                Case Is >= 0.3
                    grdCompare.Sheets(0).Cells(i, 3).Value = MLString.ml_string(107, "Poor")
                    grdCompare.Sheets(0).Cells(i, 3).BackColor = Color.Red
            End Select
            grdCompare.Sheets(0).ColumnHeader.Cells(0, 3).Value = "L 16-20"
            'right Side of Tape
            Ratio(0) = Math.Abs((Sum1(0) - Sum1(1))) / Sum1(0)
            jalmeria = Ratio(0)
            Ratio(1) = Math.Abs((Sum1(0) - Sum1(1))) / Sum1(1)
            If Ratio(1) < jalmeria Then
                jalmeria = Ratio(1)
            End If
            Select Case jalmeria
                Case Is < 0.15
                    grdCompare.Sheets(0).Cells(i, 4).Value = MLString.ml_string(109, "Good")
                    grdCompare.Sheets(0).Cells(i, 4).BackColor = Color.LimeGreen
                Case 0.15 To 0.3
                    grdCompare.Sheets(0).Cells(i, 4).Value = MLString.ml_string(108, "Fair")
                    grdCompare.Sheets(0).Cells(i, 4).BackColor = Color.Yellow
                Case Is >= 0.3
                    grdCompare.Sheets(0).Cells(i, 4).Value = MLString.ml_string(107, "Poor")
                    grdCompare.Sheets(0).Cells(i, 4).BackColor = Color.Red
            End Select
            grdCompare.Sheets(0).ColumnHeader.Cells(0, 4).Value = "R 20-16"

            Ratio(0) = Math.Abs((Sum2(0) - Sum2(1))) / Sum2(0)
            jalmeria = Ratio(0)
            Ratio(1) = Math.Abs((Sum2(0) - Sum2(1))) / Sum2(1)
            If Ratio(1) < jalmeria Then
                jalmeria = Ratio(1)
            End If
            Select Case jalmeria
                Case Is < 0.15
                    grdCompare.Sheets(0).Cells(i, 5).Value = MLString.ml_string(109, "Good")
                    grdCompare.Sheets(0).Cells(i, 5).BackColor = Color.LimeGreen
                Case 0.15 To 0.3
                    grdCompare.Sheets(0).Cells(i, 5).Value = MLString.ml_string(108, "Fair")
                    grdCompare.Sheets(0).Cells(i, 5).BackColor = Color.Yellow
                Case Is >= 0.3
                    grdCompare.Sheets(0).Cells(i, 5).Value = MLString.ml_string(107, "Poor")
                    grdCompare.Sheets(0).Cells(i, 5).BackColor = Color.Red
            End Select

            grdCompare.Sheets(0).ColumnHeader.Cells(0, 5).Value = "R 15-11"

            Ratio(0) = Math.Abs((Sum3(0) - Sum3(1))) / Sum3(0)
            jalmeria = Ratio(0)
            Ratio(1) = Math.Abs((Sum3(0) - Sum3(1))) / Sum3(1)
            If Ratio(1) < jalmeria Then
                jalmeria = Ratio(1)
            End If
            Select Case jalmeria
                Case Is < 0.15
                    grdCompare.Sheets(0).Cells(i, 6).Value = MLString.ml_string(109, "Good")
                    grdCompare.Sheets(0).Cells(i, 6).BackColor = Color.LimeGreen
                Case 0.15 To 0.3
                    grdCompare.Sheets(0).Cells(i, 6).Value = MLString.ml_string(108, "Fair")
                    grdCompare.Sheets(0).Cells(i, 6).BackColor = Color.Yellow
                Case Is >= 0.3
                    grdCompare.Sheets(0).Cells(i, 6).Value = MLString.ml_string(107, "Poor")
                    grdCompare.Sheets(0).Cells(i, 6).BackColor = Color.Red
            End Select

            grdCompare.Sheets(0).ColumnHeader.Cells(0, 6).Value = "R 10-6"


            Ratio(0) = Math.Abs((Sum8(0) - Sum8(1))) / Sum8(0)
            jalmeria = Ratio(0)
            Ratio(1) = Math.Abs((Sum8(0) - Sum8(1))) / Sum8(1)
            If Ratio(1) < jalmeria Then
                jalmeria = Ratio(1)
            End If
            Select Case jalmeria
                Case Is < 0.15
                    grdCompare.Sheets(0).Cells(i, 7).Value = MLString.ml_string(109, "Good")
                    grdCompare.Sheets(0).Cells(i, 7).BackColor = Color.LimeGreen
                Case 0.15 To 0.3
                    grdCompare.Sheets(0).Cells(i, 7).Value = MLString.ml_string(108, "Fair")
                    grdCompare.Sheets(0).Cells(i, 7).BackColor = Color.Yellow
                Case Is >= 0.3
                    grdCompare.Sheets(0).Cells(i, 7).Value = MLString.ml_string(107, "Poor")
                    grdCompare.Sheets(0).Cells(i, 7).BackColor = Color.Red
            End Select

            grdCompare.Sheets(0).ColumnHeader.Cells(0, 7).Value = "R 5-1"
            grdCompare.Sheets(0).RowHeader.Cells(i, 0).Value = vti & " ft"
        Next
        ' 20 per result row plus one more for the header: three user tapes (j2 2) give 80.
        grdCompare.Height = 20 * (j2 + 2)

    End Sub
    ''' <summary>
    ''' Leaves the chart with one placeholder series at (0, 0) with no symbol or label, which is why
    ''' the chart methods write their series from index 1.
    ''' </summary>
    Private Sub ClearChart(ByVal c As C1.Win.C1Chart.C1Chart)

        Dim data As ChartData
        data = c.ChartGroups(0).ChartData
        data.SeriesList.RemoveAll()
        data.SeriesList.AddNewSeries()

        data.SeriesList(0).X.Add(0)
        data.SeriesList(0).Y.Add(0)
        data.SeriesList(0).SymbolStyle.Shape = C1.Win.C1Chart.SymbolShapeEnum.None
        data.SeriesList(0).Label = Nothing

    End Sub

    ''' <summary>
    ''' Sets both axes and the X labels. Reading columns are plotted at X 1 to 39, and the labels
    ''' count up 1, 2, 4 ... 20 and then down 18, 16 ... 2, 1, so position 30 reads 10 and 39 reads
    ''' 1, mirroring the two halves.
    ''' </summary>
    Private Sub SetupChart(ByVal c As C1.Win.C1Chart.C1Chart)
        'set Yaxis
        c.ChartArea.Axes("Y").Min = 0
        c.ChartArea.Axes("Y").Max = 140


        'set Xaxis
        c.ChartArea.Axes("X").Min = 0
        c.ChartArea.Axes("X").Max = 40
        c.ChartArea.Axes("X").Thickness = 1

        'turn off footnotes
        c.Footer.Text = "  "


        ' Only a tape SetToNanoliters found to be in nanoliters lifts the scale to 4000;
        ' ChangeScale sets both charts, and the next line repeats it for c.
        If mCalTape = True And mUnitVal = False Then
            ChangeScale(4000)
            c.ChartArea.AxisY.Max = 4000

        End If


        With c.ChartArea.Axes("X")
            .AnnoMethod = AnnotationMethodEnum.ValueLabels
            With .ValueLabels
                .Add(1, 1)
                For i As Integer = 2 To 20 Step 2
                    .Add(i, i)
                Next
                For i As Integer = 22 To 38 Step 2
                    .Add(i, 40 - i)
                Next
                .Add(39, 1)
            End With
        End With

    End Sub

    ''' <summary>
    ''' Starts a fresh comparison: clears the grid, loads the user's XML tapes, rejects a load with
    ''' a repeated distance, then marks the low row and records the user rows before enabling the
    ''' pattern list.
    ''' </summary>
    Private Sub mnuOpenXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpenXML.Click
        ClearGrid()
        OpenXMLFile()

        Dim TestArray(grd.Sheets(0).Rows.Count - 1) As String
        For i As Integer = 0 To grd.Sheets(0).Rows.Count - 1
            TestArray(i) = grd.Sheets(0).GetText(i, 7)
        Next
        ' Distances are compared as the grid's text, so two cells reading 10 clash, but equal
        ' numbers written differently would not.
        If HasDuplicateValues(TestArray) Then
            common.doBalloon(MLString.ml_string(1509, "Pattern cannot have duplicate Distances to get an accurrate Comparison!"), 4)
            ClearGrid()
            Exit Sub
        Else
            ' TestDistance can itself clear the grid for a tape above 250, in which case the count
            ' below becomes 0.
            TestDistance()
            ' The count and distances are taken before any pattern is appended. ChartJalmeria treats
            ' every row from this count onward as pattern data.
            TapesToCompareCount = grd.Sheets(0).Rows.Count
            For i As Integer = 0 To grd.Sheets(0).Rows.Count - 1
                TapesToCompareDistance.Add(grd.Sheets(0).GetText(i, 7))
            Next
            cboPelreLia.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Same steps as the XML menu handler, with the tapes coming from a database file.
    ''' </summary>
    Private Sub mnuOpenMDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpenMDB.Click
        ClearGrid()
        OpenMDBFile()

        Dim TestArray(grd.Sheets(0).Rows.Count - 1) As String
        For i As Integer = 0 To grd.Sheets(0).Rows.Count - 1
            TestArray(i) = grd.Sheets(0).GetText(i, 7)
        Next
        If HasDuplicateValues(TestArray) Then
            common.doBalloon(MLString.ml_string(1509, "Pattern cannot have duplicate Distances to get an accurrate Comparison!"), 4)
            ClearGrid()
            Exit Sub
        Else
            TestDistance()
            TapesToCompareCount = grd.Sheets(0).Rows.Count
            For i As Integer = 0 To grd.Sheets(0).Rows.Count - 1
                TapesToCompareDistance.Add(grd.Sheets(0).GetText(i, 7))
            Next
            cboPelreLia.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Returns True at the first value already seen, using a Hashtable keyed by the values; an
    ''' empty array gives False. Values are matched by Equals, so strings compare by content.
    ''' </summary>
    Public Function HasDuplicateValues(ByVal arr As Array) As Boolean
        Dim ht As New Hashtable(arr.Length * 2)
        Dim i As Integer
        Dim o As Object
        For i = 0 To arr.Length - 1
            o = arr.GetValue(i)
            If ht.Contains(o) Then
                Return True
            Else
                ht.Add(o, Nothing)
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Rejects the load if any row's column 29 is above 250, then finds the row with the smallest
    ''' distance under 60 and stores it as LowDistIndex. Distances 40, 10 and 25 pick row 1; if none
    ''' is under 60, k stays 0 and row 0 is chosen. After a rejection the grid is cleared and
    ''' LowDistIndex keeps its earlier value.
    ''' </summary>
    Private Sub TestDistance()
        Dim kf As Integer = 60
        Dim k As Integer

        For i As Integer = 0 To grd.Sheets(0).RowCount - 1
            If CInt(grd.Sheets(0).Cells(i, 29).Value) > 250 Then
                MessageBox.Show(MLString.ml_string(1510, "This file has already been converted.") & _
                    vbCr & MLString.ml_string(1511, "Press 'OK' to choose another file"))
                Call ClearGrid()
                Exit Sub
            End If

            If CInt(grd.Sheets(0).Cells(i, 7).Value) < kf Then
                kf = CInt(grd.Sheets(0).Cells(i, 7).Value)
                k = i
            End If
        Next

        ' The selection marks the low-distance row, and TestJalmeriaDistance later finds that row by
        ' looking for the selection.
        grd.Sheets(0).AddSelection(k, 0, 1, grd.Sheets(0).ColumnCount - 1)

        LowDistIndex = k
    End Sub
    ''' <summary>
    ''' Runs after a pattern is appended: refuses when row 0's column 29 is above 250, then takes
    ''' the first selected row, finds the first later row with the same distance, selects it and
    ''' stores it as HighDistIndex. With no selected row, k and kf stay 0, so it looks for a later
    ''' row at distance 0.
    ''' </summary>
    Private Sub TestJalmeriaDistance()
        Dim kf As Integer
        Dim k As Integer

        If CInt(grd.Sheets(0).Cells(0, 29).Value) > 250 Then
            MessageBox.Show(MLString.ml_string(1512, "You must choose a units pattern first.") & vbCr & _
                             MLString.ml_string(1511, "Press 'OK' to choose another file"))
            Call ClearGrid()
            Exit Sub
        End If

        For i As Integer = 0 To grd.Sheets(0).RowCount - 1

            If grd.Sheets(0).IsSelected(i, 0) Then
                k = i
                kf = CInt(grd.Sheets(0).Cells(i, 7).Value)
                Exit For
            End If

        Next

        For i As Integer = k + 1 To grd.Sheets(0).RowCount - 1

            If CInt(grd.Sheets(0).Cells(i, 7).Value) = kf Then
                grd.Sheets(0).AddSelection(i, 0, 1, grd.Sheets(0).ColumnCount - 1)
                HighDistIndex = i
                Exit For
            End If

        Next

        ' Both charts end at 0 to 4000 here, whatever SetToNanoliters chose just before.
        ChangeScale(4000)


    End Sub
    ''' <summary>
    ''' Loads the pattern name list, fills the combo, prepares both charts and, when TapePath is
    ''' set, charts that tape on CompareChartJalmeria before the user opens their own files.
    ''' </summary>
    Private Sub CompareTapes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim fi As New StreamReader(common.AppPath & "PelreLia.txt")
        Dim line As String

        ' The file is read twice: once to count lines for sizing PelreLia, then again to fill it.
        Do
            line = fi.ReadLine
            If line Is Nothing Then Exit Do
            PatternCnt += 1
        Loop While line IsNot Nothing
        fi.Close()
        ReDim PelreLia(PatternCnt - 1)
        fi = New StreamReader(common.AppPath & "PelreLia.txt")
        '
        ' we need to strip the extention off of the files for comparison
        '
        Do
            line = fi.ReadLine
            If line Is Nothing Then Exit Do
            ' Each line loses its last three characters; the remainder must equal a pattern file's
            ' full name, extension included, to be listed. A line shorter than three characters
            ' makes Substring throw.
            PelreLia(index) = line.Substring(0, line.Length - 3)
            index += 1
        Loop While line IsNot Nothing

        fi.Close()

        'Patterns
        ListPatterns("Tapes", "xml")
        ' ListPatternsUnits runs second and clears the combo and index again, so the combo and
        ' Patterns end up holding only the files it adds.
        ListPatternsUnits("Tapes", "xml")


        Dim c As C1.Win.C1Chart.C1Chart

        CompareChart.ChartArea.AxisY.Max = 140
        CompareChartJalmeria.ChartArea.AxisY.Max = 140

        For i As Integer = 0 To 1
            c = CompareChart
            If i = 0 Then c = CompareChart
            If i = 1 Then c = CompareChartJalmeria
            'Setupcharta
            SetupChart(c)

            ClearChart(c)
        Next

        ' TapesToCompareCount is still 0 here, so ChartJalmeria charts every loaded row whose
        ' distance is in the list just built.
        If TapePath <> "" AndAlso OpenXMLFile(TapePath) Then
            For i As Integer = 0 To grd.Sheets(0).Rows.Count - 1
                If Not TapesToCompareDistance.Contains(grd.Sheets(0).GetText(i, 7)) Then TapesToCompareDistance.Add(grd.Sheets(0).GetText(i, 7))
            Next
            ChartJalmeria(grd, CompareChartJalmeria)
            ' The user's own tapes, opened next, start a new table and distance list.
            TapesToCompareDistance.Clear()
            dtTapeTable = Nothing
        End If
    End Sub


    ''' <summary>
    ''' Adds to the combo each .xml file in the folder whose five characters before the dot are not
    ''' Units and whose full name appears in PelreLia, storing its path at the same index in
    ''' Patterns. The extension test is case-sensitive, so .XML files are skipped.
    ''' </summary>
    Private Sub ListPatterns(ByVal Folder As String, ByVal Extension As String)
        Dim fname As String
        Dim i, p As Integer
        Dim TapeName As String

        cboPelreLia.Items.Clear()
        index = 0
        i = 0

        For Each fname In System.IO.Directory.GetFiles(common.AppPath + Folder)

            p = fname.LastIndexOfAny({"\"c, "/"c}) + 1
            Dim s As Integer = fname.LastIndexOf(".") + 1
            'Chop off extension
            If fname.Substring(s) = Extension And _
               fname.Substring(s - 6, 5) <> "Units" Then
                'Chop off extension
                TapeName = fname.Substring(p)
                ' PelreLia.GetLength(i) with i 0 is the array's length, so every listed name is
                ' checked; a name listed twice adds the file twice.
                For ii As Integer = 0 To PelreLia.GetLength(i) - 1
                    If PelreLia(ii) = TapeName Then
                        Patterns(index) = fname

                        cboPelreLia.Items.Add(TapeName)
                        index += 1
                    End If
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Lists only the Units variants: a file qualifies when the five characters before its dot read
    ''' Units and its name equals a PelreLia entry with " Units" inserted before the last four
    ''' characters.
    ''' </summary>
    Private Sub ListPatternsUnits(ByVal Folder As String, ByVal Extension As String)
        Dim fname As String
        Dim i, p As Integer
        Dim TapeName As String

        cboPelreLia.Items.Clear()
        index = 0
        i = 0

        For Each fname In System.IO.Directory.GetFiles(common.AppPath + Folder)

            p = fname.LastIndexOfAny({"\"c, "/"c}) + 1
            Dim s As Integer = fname.LastIndexOf(".") + 1
            'Chop off extension
            If fname.Substring(s) = Extension And _
                fname.Substring(s - 6, 5) = "Units" Then
                'Chop off extension
                TapeName = fname.Substring(p)

                For ii As Integer = 0 To PelreLia.GetLength(i) - 1

                    ' For example the entry Std.xml becomes Std Units.xml, which matches a file of
                    ' that name.
                    If PelreLia(ii).Insert((PelreLia(ii).Length - 4), " Units") = TapeName Then
                        Patterns(index) = fname

                        cboPelreLia.Items.Add(TapeName)
                        index += 1
                    End If

                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' These steps run whether or not ConvertUnits finished, so after any of its messages the grid
    ''' is empty and the combo and button stay disabled until a file is opened and a pattern chosen
    ''' again.
    ''' </summary>
    Private Sub btnCompare_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCompare.Click
        ConvertUnits()
        cboPelreLia.Enabled = False
        btnCompare.Enabled = False
        ClearGridAfterCompare()
    End Sub

    Private Sub cboPelreLia_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPelreLia.SelectedIndexChanged
        ' The pattern file is appended below the user's tapes before TestJalmeriaDistance looks for
        ' the matching pattern row. The Patterns index lines up with the combo index because both
        ' are filled together.
        If Not OpenXMLFile(Patterns(cboPelreLia.SelectedIndex)) Then Exit Sub
        TestJalmeriaDistance()
        ' Compare becomes available only after a pattern loads; a failed load exits above and
        ' leaves the button as it was.
        btnCompare.Enabled = True


    End Sub


    '++++++++++++++++++++++++++++++++
    'TO CHART
    '++++++++++++++++++++++++++++++++
    Private Sub Chart2D39(ByVal g As FarPoint.Win.Spread.FpSpread, ByVal c As C1.Win.C1Chart.C1Chart)
        ' XData(n) holds 40 - n and YData(40 - jj) takes grid column jj + 9, so column 10 is
        ' plotted at X 1 and column 48 at X 39; the two end points at X 0 and X 40 stay -1.
        Dim XData(40) As Integer
        Dim YData(40) As Decimal
        Dim j As Integer = grd.Sheets(0).Columns.Count - 1
        Dim k As Integer = 40


        For i As Integer = 0 To k
            YData(i) = -1
        Next

        j = 40
        For i As Integer = 0 To j
            XData(j - i) = i

        Next

        ' Any failure, such as text that CDec cannot read, ends the loop and shows a message. The
        ' chart keeps the series added so far.
        Try
            ' The single pass sets c to CompareChart, so this method draws on that chart whatever
            ' is passed in, and charts rows 0 to TapesToCompareCount - 1, one series per row
            ' labelled with column 50 and the distance.
            For p As Integer = 2 To 2
                If p = 2 Then c = CompareChart
                ClearChart(c)
                For i As Integer = 0 To TapesToCompareCount - 1
                    For jj As Integer = 1 To k - 1
                        YData(k - jj) = CDec(g.Sheets(0).GetText(i, jj + 9))

                    Next


                    Dim data As ChartData
                    data = c.ChartGroups(0).ChartData
                    data.SeriesList.AddNewSeries()

                    ' Series i + 1, because index 0 is the placeholder ClearChart leaves.
                    data.SeriesList(i + 1).X.CopyDataIn(XData)
                    data.SeriesList(i + 1).Y.CopyDataIn(YData)
                    data.SeriesList(i + 1).Label = g.Sheets(0).GetText(i, 50) & " " & _
                            g.Sheets(0).GetText(i, 7) & " Ft"
                    data.SeriesList(i + 1).SymbolStyle.Shape = C1.Win.C1Chart.SymbolShapeEnum.None

                Next 'i
            Next 'p
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Charts the pattern rows from TapesToCompareCount to the end of the grid whose column 7
    ''' equals any distance in TapesToCompareDistance, one series each, on CompareChartJalmeria; the
    ''' X and Y layout matches Chart2D39.
    ''' </summary>
    Private Sub ChartJalmeria(ByVal g As FarPoint.Win.Spread.FpSpread, ByVal c As C1.Win.C1Chart.C1Chart)
        Dim XData(40) As Integer
        Dim YData(40) As Decimal
        Dim j As Integer = grd.Sheets(0).Columns.Count - 1
        Dim k As Integer = 40

        Dim ctr As Integer = 0

        For i As Integer = 0 To k
            YData(i) = -1
        Next

        j = 40
        For i As Integer = 0 To j
            XData(j - i) = i

        Next

        Try
            For p As Integer = 2 To 2
                ctr = 0
                If p = 2 Then c = CompareChartJalmeria
                ClearChart(c)
                With g.Sheets(0)
                    For i As Integer = TapesToCompareCount To .Rows.Count - 1
                        For a As Integer = 0 To TapesToCompareDistance.Count - 1
                            ' CInt on both sides compares numbers, so text that does not convert
                            ' throws and ends charting at the Catch with a message.
                            If CInt(.GetText(i, 7)) = CInt(TapesToCompareDistance(a)) Then

                                For jj As Integer = 1 To k - 1
                                    YData(k - jj) = CDec(g.Sheets(0).GetText(i, jj + 9))

                                Next


                                Dim data As ChartData
                                data = c.ChartGroups(0).ChartData
                                data.SeriesList.AddNewSeries()

                                ' ctr counts only charted rows, so the series stay contiguous from
                                ' index 1 after the placeholder.
                                data.SeriesList(ctr + 1).X.CopyDataIn(XData)
                                data.SeriesList(ctr + 1).Y.CopyDataIn(YData)
                                data.SeriesList(ctr + 1).Label = g.Sheets(0).GetText(i, 50) & " " & _
                                        g.Sheets(0).GetText(i, 7) & " Ft"
                                data.SeriesList(ctr + 1).SymbolStyle.Shape = C1.Win.C1Chart.SymbolShapeEnum.None
                                ctr = ctr + 1

                            End If
                        Next
                    Next 'i
                End With
            Next 'p
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

End Class

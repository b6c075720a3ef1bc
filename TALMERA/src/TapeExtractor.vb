' Loads lane tape readings into one growing table, dtTapeTable, shown in grd. XML files are read
' through Jalmeria.LMReadings and Access MDB databases through OLE DB. Every selection change in
' grd rebuilds the Tapes table in ds from the selected rows and shows it in grdList, and the save
' button writes every grdList row to an XML file. The grids and tables share one 74-column layout:
' ten header columns (0–9), R1–R19 (10–28), C20 (29), L19 down to L1 (30–48), then 25 detail
' columns (49–73). Column positions, not names, tie the grids to the tables, so any change to that
' order must be made in all of them.
Imports FarPoint.Win.Spread
Imports FarPoint.Win
Imports System.IO
Imports System.Data.OleDb

Public Class TapeExtractor
    ''' <summary>
    ''' Holds only the Tapes table that AddTapes rebuilds; SaveFile declares its own local DataSet
    ''' with the same name.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' ReadXML must return True before GetDataTable is taken from this reader.
    ''' </summary>
    Dim mReads As New Jalmeria.LMReadings
    Dim IsXML As Boolean = False
    Dim IsMDB As Boolean = False
    ''' <summary>
    ''' Stays Nothing until the first successful open; later opens merge into it, and clearing the
    ''' grid empties its rows without discarding the table.
    ''' </summary>
    Dim dtTapeTable As DataTable
    Dim SelectedTapeCount As Integer = -1

    ''' <summary>
    ''' Hands the grid and table to common.FillDataGrid through Control.Invoke, so that call runs on
    ''' the form's UI thread with them as its two arguments.
    ''' </summary>
    Private Sub SetDatagrid(ByVal g As FarPoint.Win.Spread.FpSpread, ByVal dt As DataTable)

        Dim o(1) As Object
        o(0) = g
        o(1) = dt

        Invoke(common.FillDataGrid, o)

    End Sub
    ''' <summary>
    ''' Rebuilds the Tapes table from scratch on every call, copying each selected row of grd cell
    ''' by cell, then shows the result in grdList.
    ''' </summary>
    Private Sub AddTapes()

        Dim ReadValue As Decimal = 0.0
        Dim index As Integer
        Dim r As Integer
        Dim x As Integer

        ' Clearing first means the table holds only the current selection, and Tables(0) at the
        ' end is this Tapes table.
        ds.Tables.Clear()
        ds.Tables.Add("Tapes")

        Dim dt As DataTable = ds.Tables("Tapes")

        dt.Columns.Add("ID", GetType(Int32))
        dt.Columns.Add("CenterName", GetType(String))
        dt.Columns.Add("LaneNumber", GetType(Int32))
        dt.Columns.Add("TapeDate", GetType(String))
        dt.Columns.Add("TapeTime", GetType(String))
        dt.Columns.Add("LastName", GetType(String))
        dt.Columns.Add("FirstName", GetType(String))
        dt.Columns.Add("Distance", GetType(Int32))
        dt.Columns.Add("LaneUsage", GetType(Int32))
        dt.Columns.Add("Memo", GetType(String))
        ' Adding the columns in this order fixes their ordinals to match the grid, so the loops
        ' below map grid column to table column by arithmetic.
        For i As Integer = 1 To 19
            dt.Columns.Add("R" & i, GetType(Single))
        Next
        dt.Columns.Add("C20", GetType(Single))
        For i As Integer = 19 To 1 Step -1
            dt.Columns.Add("L" & i, GetType(Single))
        Next
        dt.Columns.Add("PatternID", GetType(String))
        dt.Columns.Add("PatternName", GetType(String))
        dt.Columns.Add("EmptyTape", GetType(String))
        dt.Columns.Add("CCV", GetType(String))
        dt.Columns.Add("ZeroReading", GetType(String))
        dt.Columns.Add("TapesAdded", GetType(String))
        dt.Columns.Add("AvgUnits", GetType(String))
        dt.Columns.Add("Certification", GetType(String))
        dt.Columns.Add("Sanction", GetType(String))
        dt.Columns.Add("ByPass", GetType(String))
        dt.Columns.Add("Detail", GetType(String))
        dt.Columns.Add("EmptyTapeSlot1", GetType(String))
        dt.Columns.Add("EmptyTapeSlot2", GetType(String))
        dt.Columns.Add("EmptyTapeSlot3", GetType(String))
        dt.Columns.Add("EmptyTapeSlot4", GetType(String))
        dt.Columns.Add("EmptyTapeSlot5", GetType(String))
        dt.Columns.Add("LastCalibrationDate", GetType(String))
        dt.Columns.Add("LastWarmupDate", GetType(String))
        dt.Columns.Add("UserModified", GetType(String))
        dt.Columns.Add("User2Board", GetType(String))
        dt.Columns.Add("UserZeroReading", GetType(String))
        dt.Columns.Add("ReadMode", GetType(String))
        dt.Columns.Add("Version", GetType(String))
        dt.Columns.Add("2Board", GetType(String))
        dt.Columns.Add("PatternDistance", GetType(Int32))

        ' Only the local reference is dropped; the table stays in ds.
        dt = Nothing


        For i As Integer = 0 To grd.Sheets(0).RowCount - 1

            ' A row counts as selected when its first cell is in the selection.
            If grd.Sheets(0).IsSelected(i, 0) Then
                Dim dr As DataRow

                dr = ds.Tables("Tapes").NewRow

                'ID()
                dr("ID") = grd.Sheets(0).GetText(i, 0)
                dr("CenterName") = grd.Sheets(0).GetText(i, 1)
                ' CType throws on empty or non-numeric text, so lane number, distance and every
                ' reading cell must hold a number for the copy to succeed.
                dr("LaneNumber") = CType(grd.Sheets(0).GetText(i, 2), Integer)
                dr("TapeDate") = grd.Sheets(0).GetText(i, 3)
                dr("TapeTime") = grd.Sheets(0).GetText(i, 4)
                dr("LastName") = grd.Sheets(0).GetText(i, 5)
                dr("FirstName") = grd.Sheets(0).GetText(i, 6)
                dr("Distance") = CType(grd.Sheets(0).GetText(i, 7), Integer)
                dr("LaneUsage") = grd.Sheets(0).GetText(i, 8)
                dr("Memo") = grd.Sheets(0).GetText(i, 9)

                ' Reads grid columns 10–28 into R1–R19; when the loop finishes x is 20, which the
                ' next two lines rely on.
                For x = 1 To 19
                    ReadValue = CType(grd.Sheets(0).GetText(i, x + 9), Decimal)
                    dr("R" & x) = ReadValue
                Next

                ' With x at 20, C20 comes from column 29 and index becomes 29.
                dr("C20") = CType(grd.Sheets(0).GetText(i, x + 9), Decimal)
                index = x + 9  'set the cursor for the left readings

                r = 0
                ' r counts up while x counts down: r=1 reads column 30 into L19, and r=19 reads
                ' column 48 into L1.
                For x = 19 To 1 Step -1
                    r += 1
                    ReadValue = CType(grd.Sheets(0).GetText(i, r + index), Decimal)
                    dr("L" & x) = ReadValue
                Next

                dr("PatternID") = grd.Sheets(0).GetText(i, 49)
                dr("PatternName") = grd.Sheets(0).GetText(i, 50)
                dr("EmptyTape") = grd.Sheets(0).GetText(i, 51)
                dr("CCV") = grd.Sheets(0).GetText(i, 52)
                dr("ZeroReading") = grd.Sheets(0).GetText(i, 53)
                dr("TapesAdded") = grd.Sheets(0).GetText(i, 54)
                dr("AvgUnits") = grd.Sheets(0).GetText(i, 55)
                dr("Certification") = grd.Sheets(0).GetText(i, 56)
                dr("Sanction") = grd.Sheets(0).GetText(i, 57)
                dr("ByPass") = grd.Sheets(0).GetText(i, 58)
                dr("Detail") = grd.Sheets(0).GetText(i, 59)
                dr("EmptyTapeSlot1") = grd.Sheets(0).GetText(i, 60)
                dr("EmptyTapeSlot2") = grd.Sheets(0).GetText(i, 61)
                dr("EmptyTapeSlot3") = grd.Sheets(0).GetText(i, 62)
                dr("EmptyTapeSlot4") = grd.Sheets(0).GetText(i, 63)
                dr("EmptyTapeSlot5") = grd.Sheets(0).GetText(i, 64)
                dr("LastCalibrationDate") = grd.Sheets(0).GetText(i, 65)
                dr("LastWarmupDate") = grd.Sheets(0).GetText(i, 66)
                dr("UserModified") = grd.Sheets(0).GetText(i, 67)
                dr("User2Board") = grd.Sheets(0).GetText(i, 68)
                dr("UserZeroReading") = grd.Sheets(0).GetText(i, 69)
                dr("ReadMode") = grd.Sheets(0).GetText(i, 70)
                dr("Version") = grd.Sheets(0).GetText(i, 71)
                dr("2Board") = grd.Sheets(0).GetText(i, 72)
                ' An empty pattern distance is stored as 0 rather than left for the Int32 column
                ' to reject.
                If grd.Sheets(0).GetText(i, 73) = "" Then
                    dr("PatternDistance") = 0
                Else
                    dr("PatternDistance") = grd.Sheets(0).GetText(i, 73)
                End If

                ds.Tables("Tapes").Rows.Add(dr)


            End If
        Next

        ' Tables(0) is the Tapes table just built, since the table list was cleared before it was
        ' added.
        SetDatagrid(grdList, ds.Tables(0))
    End Sub
    ''' <summary>
    ''' Lets the user pick an XML tape file, merges its rows into dtTapeTable, shows the name in
    ''' lblFileName and refreshes grd.
    ''' </summary>
    Private Sub OpenXMLFile()
        Dim ofd As New OpenFileDialog
        Dim LastBS As Integer
        Dim LastDot As Integer
        Dim Extension As String
        Dim FileName As String
        Dim Path As String
        Dim NewTable As DataTable
        Dim SlashIndex As Integer
        Dim FilePath As String

        IsXML = True
        ofd.Filter = "XML Files|*.xml|All Files|*.*"
        ofd.InitialDirectory = My.Settings.InitialDirectory

        ' The dialog result isn't checked; a cancelled fresh dialog leaves FileName empty, which
        ' the next test catches.
        ofd.ShowDialog()

        If ofd.FileName <> "" Then


            ' When ReadXML fails nothing is loaded and the user is told the format differs from
            ' the settings.
            If mReads.ReadXML(ofd.FileName) Then
                If dtTapeTable Is Nothing Then
                    dtTapeTable = mReads.GetDataTable
                Else
                    NewTable = mReads.GetDataTable()
                    ' Merge adds the new file's rows to the existing table, so rows from earlier
                    ' files stay visible.
                    dtTapeTable.Merge(NewTable)
                End If
                ' Example: for "C:\T\lane5.xml" the text after the last slash is "lane5.xml.xml",
                ' and dropping four characters leaves "lane5.xml" for the label.
                Path = common.AppPath() & "Tapes\" & ofd.FileName & ".xml"
                LastBS = Path.LastIndexOfAny({"\"c, "/"c}) + 1
                LastDot = Path.LastIndexOf(".") + 1
                Extension = Path.Substring(LastDot)
                FileName = Path.Substring(LastBS)
                FileName = FileName.Substring(0, FileName.Length - 4)
                lblFileName.Text = FileName
                SetDatagrid(grd, dtTapeTable)
                ' Remembers the chosen file's folder so the next dialog opens there.
                SlashIndex = ofd.FileName.LastIndexOfAny({"\"c, "/"c})
                FilePath = ofd.FileName.Substring(0, SlashIndex)
                My.Settings.InitialDirectory = FilePath
                My.Settings.Save()
                ' Adds a column at index 73 when the data has only 73, so AddTapes can always read
                ' PatternDistance from column 73.
                If grd.Sheets(0).Columns.Count = 73 Then 'set for future
                    grd.Sheets(0).Columns.Add(73, 1)
                End If

            Else
                common.doBalloon("The file you are tying to open is of a different format" _
                    & vbCr & "from what is set in the settings screen", 10)

            End If


        End If

    End Sub
    ''' <summary>
    ''' Lets the user pick an MDB file, checks it with IsValidDB, then builds one Reads row per
    ''' Header row, taking that row's readings from the Tape Data row at the same position. The new
    ''' rows are merged into dtTapeTable and grd is refreshed.
    ''' </summary>
    Private Sub OpenMDBFile()
        Dim DBPath As String
        Dim index1 As Integer
        Dim Filepath As String
        Dim LeftIndex As Integer = 0
        Dim x As Integer

        IsXML = False
        With OpenFile
            .InitialDirectory = My.Settings.InitialDirectory
            .Filter = "MDB Files (*.mdb)|*.mdb"
            .Title = "Open Database File"
            ' On cancel DBPath stays Nothing, and Nothing <> "" is False in VB string comparison,
            ' so the rest of the method is skipped.
            If .ShowDialog <> System.Windows.Forms.DialogResult.Cancel Then
                'Save the file path where we are opening the file FROM
                DBPath = .FileName
                index1 = DBPath.LastIndexOfAny({"\"c, "/"c})
                Filepath = DBPath.Substring(0, index1)

                My.Settings.InitialDirectory = Filepath
                My.Settings.Save()
            End If
        End With
        If DBPath <> "" Then
            'Use the standard function to check if its a proper databasse
            If IsValidDB(DBPath) Then

                'Start doing the file manipulation
                Dim VComm As New OleDbCommand
                VComm.CommandType = CommandType.Text
                Dim VConn As New OleDbConnection
                VComm.CommandText = "SELECT * FROM Header"
                VConn.ConnectionString = "PROVIDER=Microsoft.Jet.OLEDB.4.0;Data Source=" & DBPath & ";"

                VComm.Connection = VConn
                Dim VDA As New OleDbDataAdapter

                VDA.SelectCommand = VComm
                Dim VDS As New DataSet
                ' Fill opens and closes the connection itself.
                VDA.Fill(VDS)

                Dim RComm As New OleDbCommand
                RComm.CommandType = CommandType.Text
                Dim RConn As New OleDbConnection
                ' Tape Data rows are paired with Header rows by position, so the table needs at
                ' least as many rows as Header, in the same order.
                RComm.CommandText = "SELECT * FROM [Tape Data]"
                RConn.ConnectionString = "PROVIDER=Microsoft.Jet.OLEDB.4.0;Data Source=" & DBPath & ";"

                RComm.Connection = VConn
                Dim RDA As New OleDbDataAdapter

                RDA.SelectCommand = RComm
                Dim RDS As New DataSet
                RDA.Fill(RDS)


                Dim dsReads As New dsTapes

                For i As Integer = 0 To VDS.Tables(0).Rows.Count - 1

                    Dim Tdr As DataRow
                    Tdr = dsReads.Tables("Reads").NewRow

                    ' Header fields are taken by position; columns 4 to 6 are not copied, and CInt
                    ' throws if lane, distance or usage is null.
                    Tdr("ID") = VDS.Tables(0).Rows(i)(0)
                    Tdr("CenterName") = VDS.Tables(0).Rows(i)(1)
                    Tdr("LaneNUmber") = CInt(VDS.Tables(0).Rows(i)(2))
                    Tdr("TapeDate") = VDS.Tables(0).Rows(i)(3)
                    Tdr("Distance") = CInt(VDS.Tables(0).Rows(i)(7))
                    Tdr("LaneUsage") = CInt(VDS.Tables(0).Rows(i)(8))
                    Tdr("Memo") = VDS.Tables(0).Rows(i)(9)

                    ' Tape Data column 0 is skipped: R1–R19 come from columns 1–19, and x ends at
                    ' 20, so C20 comes from column 20.
                    For x = 1 To 19
                        Tdr("R" & x) = RDS.Tables(0).Rows(i)(x)
                    Next

                    Tdr("C20") = RDS.Tables(0).Rows(i)(x)
                    LeftIndex = x
                    Dim index As Integer = 0
                    ' LeftIndex is 20, so L19 comes from column 21 and L1 from column 39.
                    For x = 19 To 1 Step -1
                        index += 1
                        Tdr("L" & x) = RDS.Tables(0).Rows(i)(index + LeftIndex)
                    Next

                    ' The row was created from Reads but is added to Tables(0), so that must be
                    ' the same table.
                    dsReads.Tables(0).Rows.Add(Tdr)

                Next

                If dtTapeTable Is Nothing Then
                    dtTapeTable = dsReads.Tables("Reads")
                Else
                    Dim NewTable As DataTable
                    NewTable = dsReads.Tables("Reads")
                    dtTapeTable.Merge(NewTable)
                End If

                SetDatagrid(grd, dtTapeTable)

                IsMDB = True

                ' Same width fix as for XML files, so column 73 exists for AddTapes.
                If grd.Sheets(0).Columns.Count = 73 Then 'set for future
                    grd.Sheets(0).Columns.Add(73, 1)
                End If


            Else
                MsgBox("This is not a valid Lane Monitor File")

            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes every row of grdList to FilePath as XML in the 74-column layout. Returns False if any
    ''' step throws. Here PatternID, TapesAdded and ByPass are Integer and AvgUnits Single, so those
    ''' cells are converted on assignment.
    ''' </summary>
    Private Function SaveFile(ByVal FilePath As String) As Boolean
        Try
            Dim ds As New DataSet
            ds.Tables.Add("Data")
            Dim dt As DataTable = ds.Tables("Data")

            dt.Columns.Add("ID", GetType(Int32))
            dt.Columns.Add("CenterName", GetType(String))
            dt.Columns.Add("LaneNumber", GetType(Integer))
            dt.Columns.Add("TapeDate", GetType(String))
            dt.Columns.Add("TapeTime", GetType(String))
            dt.Columns.Add("LastName", GetType(String))
            dt.Columns.Add("FirstName", GetType(String))
            dt.Columns.Add("Distance", GetType(Integer))
            dt.Columns.Add("LaneUsage", GetType(Integer))
            dt.Columns.Add("Memo", GetType(String))
            Dim PatternExists As Integer = 0
            If PatternExists = 0 Then
                For i As Integer = 1 To 19
                    dt.Columns.Add("R" & i, GetType(Single))
                Next
                dt.Columns.Add("C20", GetType(Single))
                For i As Integer = 19 To 1 Step -1
                    dt.Columns.Add("L" & i, GetType(Single))
                Next
            Else
                For i As Integer = 1 To PatternExists
                    dt.Columns.Add("RE-" & i, GetType(Single))
                Next
            End If
            dt.Columns.Add("PatternID", GetType(Integer))
            dt.Columns.Add("PatternName", GetType(String))
            dt.Columns.Add("EmptyTape", GetType(String))
            dt.Columns.Add("CCV", GetType(String))
            dt.Columns.Add("ZeroReading", GetType(String))
            dt.Columns.Add("TapesAdded", GetType(Integer))
            dt.Columns.Add("AvgUnits", GetType(Single))
            dt.Columns.Add("Certification", GetType(String))
            dt.Columns.Add("Sanction", GetType(String))
            dt.Columns.Add("ByPass", GetType(Integer))
            dt.Columns.Add("Detail", GetType(String))
            dt.Columns.Add("EmptyTapeSlot1", GetType(String))
            dt.Columns.Add("EmptyTapeSlot2", GetType(String))
            dt.Columns.Add("EmptyTapeSlot3", GetType(String))
            dt.Columns.Add("EmptyTapeSlot4", GetType(String))
            dt.Columns.Add("EmptyTapeSlot5", GetType(String))
            dt.Columns.Add("LastCalibrationDate", GetType(String))
            dt.Columns.Add("LastWarmupDate", GetType(String))
            dt.Columns.Add("UserModified", GetType(String))
            dt.Columns.Add("User2Board", GetType(String))
            dt.Columns.Add("UserZeroReading", GetType(String))
            dt.Columns.Add("ReadMode", GetType(String))
            dt.Columns.Add("Version", GetType(String))
            dt.Columns.Add("2Board", GetType(String))
            dt.Columns.Add("PatternDistance", GetType(Int32))

            dt = Nothing


            For i As Integer = 0 To grdList.Sheets(0).RowCount - 1

                Dim dr As DataRow

                dr = ds.Tables("Data").NewRow

                'ID()
                dr("ID") = grdList.Sheets(0).GetText(i, 0)
                dr("CenterName") = grdList.Sheets(0).GetText(i, 1)
                dr("LaneNumber") = grdList.Sheets(0).GetText(i, 2)
                dr("TapeDate") = grdList.Sheets(0).GetText(i, 3)
                dr("TapeTime") = grdList.Sheets(0).GetText(i, 4)
                dr("LastName") = grdList.Sheets(0).GetText(i, 5)
                dr("FirstName") = grdList.Sheets(0).GetText(i, 6)
                dr("Distance") = grdList.Sheets(0).GetText(i, 7)
                dr("LaneUsage") = grdList.Sheets(0).GetText(i, 8)
                dr("Memo") = grdList.Sheets(0).GetText(i, 9)

                Dim p As Integer = 0
                Dim z As Integer = 49
                If p > 0 Then
                    For x As Integer = 1 To p
                        dr("RE-" & x) = grdList.Sheets(0).GetText(i, x + 9)
                    Next
                Else
                    For x As Integer = 1 To 19
                        dr("R" & x) = grdList.Sheets(0).GetText(i, x + 9)
                    Next
                    dr("C20") = grdList.Sheets(0).GetText(i, 29)
                    For x As Integer = 1 To 19
                        ' The & operator binds after the subtraction, so x=1 writes L19 from
                        ' column 30 and x=19 writes L1 from column 48.
                        dr("L" & 20 - x) = grdList.Sheets(0).GetText(i, 20 + x + 9)
                    Next
                End If


                ' Detail columns 49–73 are copied by ordinal, which works because both layouts put
                ' PatternID at 49. A value a column can't take becomes DBNull for that cell only,
                ' instead of failing the save.
                For x As Integer = 0 To 24
                    Try
                        dr(z + x) = grdList.Sheets(0).GetValue(i, z + x)
                    Catch ex As Exception
                        dr(z + x) = DBNull.Value

                    End Try
                Next

                ds.Tables("Data").Rows.Add(dr)

            Next

            ' WriteXml with no mode writes the data without a schema, so the column types aren't
            ' stored in the file.
            ds.WriteXml(FilePath)

            SaveFile = True

        Catch ex As Exception
            SaveFile = False
        End Try


    End Function
    ''' <summary>
    ''' Accepts the database only if the first column of the first row of its Version table reads
    ''' "CLMWIN". A missing or empty table, or a file that can't be opened, throws and gives False.
    ''' </summary>
    Function IsValidDB(ByVal strDB As String) As Boolean
        'This functions just looks for the version in the database
        Try
            Dim VComm As New OleDbCommand
            VComm.CommandType = CommandType.Text
            Dim VConn As New OleDbConnection
            VComm.CommandText = "SELECT * FROM Version"
            VConn.ConnectionString = "PROVIDER=Microsoft.Jet.OLEDB.4.0;Data Source=" & strDB & ";"

            VComm.Connection = VConn
            Dim VDA As New OleDbDataAdapter

            VDA.SelectCommand = VComm
            Dim VDS As New DataSet
            VDA.Fill(VDS)
            If CStr(VDS.Tables(0).Rows(0)(0)) = "CLMWIN" Then
                VConn.Close()
                Return True
            Else
                VConn.Close()
                Return False
            End If
        Catch ex1 As System.Exception

            Return False
        End Try
    End Function
    ''' <summary>
    ''' Binds the set to grdList and sets widths. Columns 0 and 4 (ID and TapeTime in the Tapes
    ''' layout) are hidden, and reading columns 10–48 are narrow.
    ''' </summary>
    Private Sub FillGrid(ByVal g As FarPoint.Win.Spread.FpSpread, ByVal dset As DataSet)
        grdList.Sheets(0).DataSource = Nothing
        grdList.Sheets(0).DataSource = dset
        With grdList.Sheets(0)
            .Columns(0).Width = 0
            .Columns(1).Width = 100
            .Columns(2).Width = 40
            .Columns(3).Width = 60
            .Columns(4).Width = 0
            .Columns(6).Width = 50
            .Columns(7).Width = 40
            .Columns(8).Width = 40
            .Columns(9).Width = 250
            For i As Integer = 10 To 48
                .Columns(i).Width = 35
            Next
        End With
    End Sub

    Private Sub mnuOpenXML_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOpenXML.Click
        OpenXMLFile()
    End Sub

    Private Sub mnuOpenMDB_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOpenMDB.Click
        OpenMDBFile()
    End Sub

    ''' <summary>
    ''' Each change in the selection rebuilds grdList from the whole current selection.
    ''' </summary>
    Private Sub grd_SelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles grd.SelectionChanged
        AddTapes()
    End Sub

    ''' <summary>
    ''' Clears only the selection and the list; the loaded tapes in dtTapeTable and grd remain.
    ''' </summary>
    Private Sub mnuClearSelections_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuClearSElections.Click

        grd.Sheets(0).ClearSelection()
        grdList.Sheets(0).DataSource = Nothing
        grdList.Sheets(0).Rows.Count = 0
    End Sub

    ''' <summary>
    ''' grd gets rows only after a load has set dtTapeTable, so this guard keeps Clear from running
    ''' on Nothing. Clear keeps the table, and later opens merge into it.
    ''' </summary>
    Private Sub mnuClearSelectionGrid_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuClearSelectionGrid.Click
        If grd.Sheets(0).Rows.Count <> 0 Then
            grd.Sheets(0).DataSource = Nothing
            grdList.Sheets(0).DataSource = Nothing
            dtTapeTable.Clear()
            grdList.Sheets(0).Rows.Count = 0
            grd.Sheets(0).Rows.Count = 0
        End If
    End Sub

    ''' <summary>
    ''' Does nothing while grdList is empty. A name that doesn't end in exactly ".xml" gets ".xml"
    ''' appended, so "run.XML" is saved as "run.XML.xml".
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If grdList.Sheets(0).Rows.Count <> 0 Then
            Dim ret As Boolean
            Dim fileName As String = ""
            Dim Sfd As New SaveFileDialog
            Sfd.Filter = "XML Files|*.xml|All Files|*.*"
            Sfd.InitialDirectory = common.AppPath() & "Data"
            If Sfd.ShowDialog <> Windows.Forms.DialogResult.Cancel Then

                If Sfd.FileName <> "" Then
                    If Sfd.FileName.Substring(Sfd.FileName.Length - 4) = ".xml" Then
                        ret = SaveFile(Sfd.FileName)
                        fileName = Sfd.FileName

                    Else
                        ret = SaveFile(Sfd.FileName & ".xml")
                        fileName = Sfd.FileName & ".xml"
                    End If
                    If ret Then
                        common.doBalloon("File Saved: " & vbCr & fileName, 5)
                    Else
                        common.doBalloon("Error while trying to save file", 4)
                    End If
                End If



            End If

        End If
    End Sub

    ''' <summary>
    ''' grd starts with no rows, so nothing can be selected before a file is opened.
    ''' </summary>
    Private Sub TapeExtractor_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        grd.Sheets(0).Rows.Count = 0
    End Sub
End Class

' Lets the user view and edit, for each weekday, six lane-machine program slots with their start
' and end lanes, and moves that schedule between a grid, a per-day XML cache file and the PLC's DM
' memory. A read starts at cmdRead and runs as a chain through the mPLC events: DM 304 is checked
' against the lane count in settings, then the day's six program numbers and twelve start/end
' lanes are read, and each completion triggers the next read. Sending runs the same way: cmdSend
' validates the grid, packs it into arrPrograms and arrStartEndLanes, and writes the program
' block, then AfterWriteDone writes the lane block. mDay, r, ds and the two arrays are shared
' between the UI handlers and the PLC callbacks, so callbacks reach controls through Invoke. A
' blank lane cell travels to and from the PLC as the value 200.
Imports System.IO
Imports System.ComponentModel
Imports System.Threading

Public Class SevenDayPlanner
    ''' <summary>
    ''' Holds the single AutoPS table built by Data and filled by the read chain; it is set to
    ''' Nothing when a read finishes, so every read must begin with cmdRead, which rebuilds it.
    ''' </summary>
    Dim ds As DataSet
    ''' <summary>
    ''' Grid row last selected in grd_SelectionChanged; the three combo-box handlers write into this
    ''' row.
    ''' </summary>
    Dim r As Integer
    ''' <summary>
    ''' Lane count from My.Settings.Lanes; it bounds the lane combo lists and is the last lane
    ''' ValidateSettings fills to.
    ''' </summary>
    Dim LanesSetInKOSI As Integer
    ''' <summary>
    ''' Lane count the PLC reports at DM 304, kept only to show it when it differs from
    ''' LanesSetInKOSI.
    ''' </summary>
    Dim LanesSetInPLC As Integer
    ''' <summary>
    ''' True while ValidateSettings rewrites cells, so grd_SelectionChanged leaves r and the combos
    ''' alone.
    ''' </summary>
    Dim IsValidating As Boolean = False
    ''' <summary>
    ''' Six program numbers, one per slot in grid row order AM1, AM2, AM3, PM1, PM2, PM3, written as
    ''' one DM block.
    ''' </summary>
    Dim arrPrograms(5) As Integer
    ''' <summary>
    ''' Twelve lane values laid out as start, end per row: index 2 × row is the start and 2 × row +
    ''' 1 the end, the same layout ReadAndPostStartEndLanes unpacks.
    ''' </summary>
    Dim arrStartEndLanes(11) As Integer
    ''' <summary>
    ''' Set by mPLC_ReadDone for the DM 304 read and tested in mPLC_AfterReadDone, which stops the
    ''' read chain when it is False.
    ''' </summary>
    Dim LaneCountMatches As Boolean
    Private WithEvents mPLC As PLCTC
    Dim mCheckMachine As Boolean
    Dim mPassword As Boolean
    Dim mCurrentMemory As Integer
    Dim mRead As Boolean
    Dim PortNumber As Integer
    ''' <summary>
    ''' Index of the chosen weekday, 0 for Monday to 6 for Sunday; it selects both the DM addresses
    ''' and the cache file name.
    ''' </summary>
    Dim mDay As Integer = 0
    Dim mSetGridDatasource As delSetGridDatasource = AddressOf SetGridDatasource
    Dim mMachine As Machine
    Dim mModel As MachineAndModel
    Dim mSaveGrid As delSaveGrid = AddressOf SaveGrid
    Private Sub SaveGrid()

        ' The file name ends in the day index, so Thursday is saved as AppPath() followed by
        ' "3.xml".
        grd.Save(AppPath() & mDay & ".xml", False)

    End Sub
    Private Sub SetButtonStates(ByVal C As Control, ByVal Enable As Boolean)

        ' Called from the PLC event handlers, so the control change is marshalled onto the form's
        ' thread.
        Me.Invoke(SetButtonState, C, Enable)

    End Sub
    Private Sub UpdateLabelText(ByVal L As Label, ByVal msg As String)

        Me.Invoke(SetLabelText, L, msg)

    End Sub
    Friend Overridable Sub LoadPLC()

        ' The old instance is dropped and a new PLCTC is built on PortNumber, which must already
        ' be set, as frmAutoPS_Load does. If Open throws, only a balloon is shown and mPLC stays
        ' assigned but unopened.
        mPLC = Nothing
        mPLC = New PLCTC(PortNumber)

        Try
            mPLC.Open()

        Catch ex As Exception
            doBalloon(ml_string(1490, "Connection Failed, Check Settings and Try Again"), 3)
        End Try

    End Sub
    Private Sub frmAutoPS_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            ' Both this handler and frmAutoPS_Closing release the PLC; whichever runs second finds
            ' mPLC Nothing and the empty Catch absorbs the resulting exception.
            mPLC.Close()
            mPLC.Dispose()
            mPLC = Nothing

        Catch ex As Exception

        End Try
        Thread.Sleep(250)
    End Sub
    Private Sub frmAutoPS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        lblLanes.Text = ml_string(1582, "Lanes Set in KOSI = ") & My.Settings.Lanes
        mCheckMachine = False
        mPassword = False
        mRead = False
        PortNumber = CType(My.Settings.Comm, Integer)
        ' LoadPLC uses the PortNumber assigned on the line above.
        LoadPLC()
        LanesSetInKOSI = CInt(My.Settings.Lanes)
        ' LoadCombos builds the lane lists from LanesSetInKOSI, so this call must stay after that
        ' assignment.
        LoadCombos()
        mMachine = Jalmeria.Machines.GetMachine(CInt(My.Settings.MT))
        mModel = CType(CInt(My.Settings.MT), MachineAndModel)

    End Sub
    Private Sub LoadCombos()

        With cboWeekdays.Items
            .Add(ml_string(25, "Monday"))
            .Add(ml_string(26, "Tuesday"))
            .Add(ml_string(27, "Wednesday"))
            .Add(ml_string(28, "Thursday"))
            .Add(ml_string(29, "Friday"))
            .Add(ml_string(30, "Saturday"))
            .Add(ml_string(31, "Sunday"))
        End With

        'Add list box start options
        Dim i As Integer
        ' Each list begins with an empty entry, so choosing it writes an empty cell.
        Dim ok As String = ""

        cboStart.Items.Add(ok)
        cboEnd.Items.Add(ok)
        cboProgram.Items.Add(ok)

        ' Start lanes are the odd numbers and end lanes the even numbers up to the lane count:
        ' with 8 lanes, starts are 1, 3, 5, 7 and ends 2, 4, 6, 8. With 9 lanes, lane 9 appears
        ' only as a start.
        For i = 1 To LanesSetInKOSI Step 2
            cboStart.Items.Add(i)
        Next

        'Add list box end options
        For i = 2 To LanesSetInKOSI Step 2
            cboEnd.Items.Add(i)
        Next

        'Add list box program options
        For i = 1 To 30
            cboProgram.Items.Add(i)
        Next

    End Sub
    Private Sub Data()

        ' Start and End are String columns, which lets ReadAndPostStartEndLanes store an empty
        ' string in place of 200; Program is an Integer column.
        ds = New DataSet

        With ds.Tables.Add("AutoPS")
            .Columns.Add("Time", GetType(String))
            .Columns.Add("Program", GetType(Integer))
            .Columns.Add("Start", GetType(String))
            .Columns.Add("End", GetType(String))
        End With

    End Sub
    Private Sub cmdRead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRead.Click

        Data()

        ' The lane count at DM 304 is read first; mPLC_AfterReadDone starts every later read.
        ReadDM("0304", 1)


    End Sub
    Protected Sub mPLC_AfterReadDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone

        ' Initial is compared as a converted string, so the case labels below must stay in step
        ' with the addresses passed to ReadDM.
        Initial = DMAddress(Initial)

        ' This relies on mPLC_ReadDone having already handled the same block and set
        ' LaneCountMatches. On a mismatch the chain ends here with a message and nothing more is
        ' read.
        If LaneCountMatches = False Then
            UpdateLabelText(lblLanes, lblLanes.Text & ml_string(1584, " Lanes Set in Lane Machine =  ") & LanesSetInPLC)
            doBalloon(ml_string(1494, "The Lane count in [Center Information] and what is in the Lane Machine must match"), 3)
            Exit Sub
        End If

        ' Each day follows the same three steps: after 304 comes the six-word program block at
        ' 1251 + 6 × mDay, then the twelve-word lane block at 1061 + 12 × mDay. For Wednesday,
        ' mDay 2, that is 1263 and then 1085.
        Select Case mDay

            Case 0
                Select Case Initial
                    Case "304"
                        ReadDM("1251", 6)
                    Case "1251"
                        ReadDM("1061", 12)
                    ' Any other address ends the chain. After the lane block, this is where Send
                    ' becomes usable, and ds is dropped so the next read has to start from
                    ' cmdRead.
                    Case Else
                        doBalloon(ml_string(841, "Read Successful"), 4)
                        SetButtonStates(cmdSend, True)
                        ds = Nothing
                End Select
            Case 1
                Select Case Initial
                    Case "304"
                        ReadDM("1257", 6)
                    Case "1257"
                        ReadDM("1073", 12)
                    Case Else
                        doBalloon(ml_string(841, "Read Successful"), 4)
                        SetButtonStates(cmdSend, True)
                        ds = Nothing
                End Select
            Case 2
                Select Case Initial
                    Case "304"
                        ReadDM("1263", 6)
                    Case "1263"
                        ReadDM("1085", 12)
                    Case Else
                        doBalloon(ml_string(841, "Read Successful"), 4)
                        SetButtonStates(cmdSend, True)
                        ds = Nothing
                End Select
            Case 3
                Select Case Initial
                    Case "304"
                        ReadDM("1269", 6)
                    Case "1269"
                        ReadDM("1097", 12)
                    Case Else
                        doBalloon(ml_string(841, "Read Successful"), 4)
                        SetButtonStates(cmdSend, True)
                        ds = Nothing
                End Select
            Case 4
                Select Case Initial
                    Case "304"
                        ReadDM("1275", 6)
                    Case "1275"
                        ReadDM("1109", 12)
                    Case Else
                        doBalloon(ml_string(841, "Read Successful"), 4)
                        SetButtonStates(cmdSend, True)
                        ds = Nothing
                End Select
            Case 5
                Select Case Initial
                    Case "304"
                        ReadDM("1281", 6)
                    Case "1281"
                        ReadDM("1121", 12)
                    Case Else
                        doBalloon(ml_string(841, "Read Successful"), 4)
                        SetButtonStates(cmdSend, True)
                        ds = Nothing
                End Select
            Case 6
                Select Case Initial
                    Case "304"
                        ReadDM("1287", 6)
                    Case "1287"
                        ReadDM("1133", 12)
                    Case Else
                        doBalloon(ml_string(841, "Read Successful"), 4)
                        SetButtonStates(cmdSend, True)
                        ds = Nothing
                End Select
        End Select

    End Sub
    Protected Sub mPLC_ReadDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal stringValue() As String) Handles mPLC.ReadDone

        ' Each block is posted into ds by its converted address. The lane check on 304 has to
        ' happen here because mPLC_AfterReadDone tests LaneCountMatches for the same block.
        Initial = DMAddress(Initial)
        Select Case mDay

            Case 0
                Select Case Initial

                    Case "304"
                        ' values(0) is the lane count stored in the PLC. A difference from the
                        ' settings value makes mPLC_AfterReadDone stop the chain.
                        If LanesSetInKOSI <> values(0) Then

                            LanesSetInPLC = values(0)
                            LaneCountMatches = False
                            Exit Sub
                        Else
                            LaneCountMatches = True
                        End If

                    ' The program block must arrive before the lane block, because
                    ' ReadAndPostPrograms creates the six rows that ReadAndPostStartEndLanes
                    ' fills.
                    Case "1251"
                        ReadAndPostPrograms(values)

                    Case "1061"

                        ReadAndPostStartEndLanes(values)

                End Select
            Case 1
                Select Case Initial
                    Case "304"

                        If LanesSetInKOSI <> values(0) Then

                            LanesSetInPLC = values(0)
                            LaneCountMatches = False
                            Exit Sub
                        Else
                            LaneCountMatches = True
                        End If

                    Case "1257"
                        ReadAndPostPrograms(values)


                    Case "1073"

                        ReadAndPostStartEndLanes(values)

                End Select
            Case 2
                Select Case Initial
                    Case "304"

                        If LanesSetInKOSI <> values(0) Then

                            LanesSetInPLC = values(0)
                            LaneCountMatches = False
                            Exit Sub
                        Else
                            LaneCountMatches = True
                        End If

                    Case "1263"
                        ReadAndPostPrograms(values)


                    Case "1085"
                        ReadAndPostStartEndLanes(values)
                End Select
            Case 3
                Select Case Initial
                    Case "304"

                        If LanesSetInKOSI <> values(0) Then

                            LanesSetInPLC = values(0)
                            LaneCountMatches = False
                            Exit Sub
                        Else
                            LaneCountMatches = True
                        End If

                    Case "1269"
                        ReadAndPostPrograms(values)


                    Case "1097"
                        ReadAndPostStartEndLanes(values)
                End Select
            Case 4
                Select Case Initial
                    Case "304"

                        If LanesSetInKOSI <> values(0) Then

                            LanesSetInPLC = values(0)
                            LaneCountMatches = False
                            Exit Sub
                        Else
                            LaneCountMatches = True
                        End If

                    Case "1275"
                        ReadAndPostPrograms(values)


                    Case "1109"
                        ReadAndPostStartEndLanes(values)
                End Select
            Case 5
                Select Case Initial
                    Case "304"

                        If LanesSetInKOSI <> values(0) Then

                            LanesSetInPLC = values(0)
                            LaneCountMatches = False
                            Exit Sub
                        Else
                            LaneCountMatches = True
                        End If

                    Case "1281"
                        ReadAndPostPrograms(values)


                    Case "1121"
                        ReadAndPostStartEndLanes(values)
                End Select
            Case 6
                Select Case Initial
                    Case "304"

                        If LanesSetInKOSI <> values(0) Then

                            LanesSetInPLC = values(0)
                            LaneCountMatches = False
                            Exit Sub
                        Else
                            LaneCountMatches = True
                        End If

                    Case "1287"
                        ReadAndPostPrograms(values)


                    Case "1133"
                        ReadAndPostStartEndLanes(values)
                End Select
        End Select

    End Sub

    ''' <summary>
    ''' Expects the six rows made by ReadAndPostPrograms and at least twelve values in start, end
    ''' pairs per row; a missing row or value throws here.
    ''' </summary>
    Private Sub ReadAndPostStartEndLanes(ByVal values() As Integer)

        ds.Tables("AutoPS").Rows(0).Item(2) = values(0)
        ds.Tables("AutoPS").Rows(0).Item(3) = values(1)
        ds.Tables("AutoPS").Rows(1).Item(2) = values(2)
        ds.Tables("AutoPS").Rows(1).Item(3) = values(3)
        ds.Tables("AutoPS").Rows(2).Item(2) = values(4)
        ds.Tables("AutoPS").Rows(2).Item(3) = values(5)
        ds.Tables("AutoPS").Rows(3).Item(2) = values(6)
        ds.Tables("AutoPS").Rows(3).Item(3) = values(7)
        ds.Tables("AutoPS").Rows(4).Item(2) = values(8)
        ds.Tables("AutoPS").Rows(4).Item(3) = values(9)
        ds.Tables("AutoPS").Rows(5).Item(2) = values(10)
        ds.Tables("AutoPS").Rows(5).Item(3) = values(11)

        ' 200 marks an unused lane and is shown as an empty cell. For example, values(2) = 5 and
        ' values(3) = 200 give row AM2 a start of 5 and a blank end.
        For i As Integer = 0 To 5

            If CType(ds.Tables("AutoPS").Rows(i).Item(2), Integer) = 200 Then
                ds.Tables("AutoPS").Rows(i).Item(2) = ""

            End If

            If CType(ds.Tables("AutoPS").Rows(i).Item(3), Integer) = 200 Then
                ds.Tables("AutoPS").Rows(i).Item(3) = ""

            End If

        Next

        ' These run through Invoke on the form's thread, since this code is reached from an mPLC
        ' event. The grid shows the read before it is saved.
        Me.Invoke(mSetGridDatasource)
        Me.Invoke(mSaveGrid)

    End Sub
    Private Delegate Sub delSaveGrid()
    Private Sub SetGridDatasource()

        ' Binding replaces whatever the grid showed before, including a cache file opened when the
        ' day was chosen; the widths are then set on the bound sheet.
        grd.DataSource = ds.Tables("AutoPS")
        Dim sheet As FarPoint.Win.Spread.SheetView = grd.Sheets(0)
        sheet.Columns(0).Width = 50
        sheet.Columns(1).Width = 80
        sheet.Columns(2).Width = 100
        sheet.Columns(3).Width = 100
        lblRead.Text = ml_string(896, "Current Read for ") & cboWeekdays.Text

    End Sub
    Private Delegate Sub delSetGridDatasource()
    ''' <summary>
    ''' Earlier rows are removed first, so a read yields six rows: AM1 to AM3 from values(0) to
    ''' values(2), and PM1 to PM3 from values(3) to values(5). Start 1 and End 4 are placeholders
    ''' that the lane block read overwrites. With fewer than six values, the empty Catch keeps the
    ''' rows added so far.
    ''' </summary>
    Private Sub ReadAndPostPrograms(ByVal values() As Integer)

        Dim nr As DataRow
        ds.Clear() 'wipe the dataset .. it contains old values
        Try
            For i As Integer = 1 To 3
                nr = ds.Tables("AutoPS").NewRow

                nr("Time") = "AM" & i
                nr("Program") = values(i - 1).ToString
                nr("Start") = 1
                nr("End") = 4
                ds.Tables("AutoPS").Rows.Add(nr)
            Next

            For i As Integer = 4 To 6
                nr = ds.Tables("AutoPS").NewRow

                ' i runs from 4 to 6, so i − 3 names PM1 to PM3 while i − 1 still indexes
                ' values(3) to values(5).
                nr("Time") = "PM" & i - 3
                nr("Program") = values(i - 1).ToString
                nr("Start") = 1
                nr("End") = 4
                ds.Tables("AutoPS").Rows.Add(nr)
            Next

        Catch ex As Exception

        End Try

    End Sub
    Protected Overridable Sub ClosePLC()
        Try
            mPLC.Close()
            mPLC.Dispose()
            mPLC = Nothing
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Every DM block goes through ReadDM and WriteDM, and every reported start address through
    ''' DMAddress, so SevenDayCP1L and frm7DayPlanner can run this planner over their PLC classes.
    ''' PLCTC reports a TC machine's address in hex: "0130" is DM 304.
    ''' </summary>
    Protected Overridable Function DMAddress(ByVal Initial As String) As String
        Return HexToInteger(Initial).ToString
    End Function
    Protected Overridable Sub ReadDM(ByVal Initial As String, ByVal Length As Integer)
        mPLC.Read(PLCTC.MemoryType.DM, Initial, Length)
    End Sub
    Protected Overridable Sub WriteDM(ByVal Initial As String, ByVal Length As Integer, ByVal Values() As Integer)
        mPLC.Write(PLCTC.MemoryType.DM, Initial, Length, Values)
    End Sub
    Private Sub frmAutoPS_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ClosePLC()

    End Sub
    Private Sub cboProgram_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProgram.SelectedIndexChanged

        Try
            ' Writes into row r, the last row selected in the grid.
            grd.Sheets(0).SetText(r, 1, cboProgram.Text)
        Catch ex As Exception

        End Try

    End Sub
    Private Sub cboStart_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboStart.SelectedIndexChanged

        Try
            ' Rows 0 and 3, AM1 and PM1, always start at lane 1 whatever is chosen; the other rows
            ' take the selected start.
            Select Case r
                Case 0
                    grd.Sheets(0).SetText(r, 2, CStr(1))
                Case 3
                    grd.Sheets(0).SetText(r, 2, CStr(1))
                Case Else
                    grd.Sheets(0).SetText(r, 2, cboStart.Text)
            End Select
        Catch ex As Exception

        End Try

    End Sub
    Private Sub cboEnd_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEnd.SelectedIndexChanged

        Try
            ' Changing an end lane re-runs ValidateSettings, so the later slots' lanes are
            ' recomputed at once.
            grd.Sheets(0).SetText(r, 3, cboEnd.Text)
            ValidateSettings()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Turns an empty cell into 0 so blanks can be compared as numbers; any other non-numeric text
    ''' makes CType throw.
    ''' </summary>
    Private Function ReturnInteger(ByVal value As String) As Integer

        If value = "" Then
            Return 0
        Else
            Return CType(value, Integer)
        End If

    End Function
    Private Sub ValidateSettings()

        ' Chains the slots within each half day so they cover the lanes in order. Each slot after
        ' the first starts one lane past the previous end, and the third slot takes the remaining
        ' lanes up to LanesSetInKOSI or is cleared. Rows 0 to 2 are the morning and rows 3 to 5
        ' the afternoon.
        IsValidating = True
        Dim Program1Start As Integer
        Dim Program1End As Integer
        Dim Program2Start As Integer
        Dim Program2End As Integer
        Dim Program3Start As Integer
        Dim Program3End As Integer
        Dim Program4Start As Integer
        Dim Program4End As Integer
        Dim Program5Start As Integer
        Dim Program5End As Integer
        Dim Program6Start As Integer
        Dim Program6End As Integer



        'Morning Schedule

        For i As Integer = 1 To 2
            ' The body runs twice because the first pass reads the cells before rewriting them,
            ' and the second pass sees those writes. With 8 lanes, an AM1 end of 2 and a blank
            ' AM2: pass one sets the AM2 start to 3 and, with the AM2 start and end both 0, clears
            ' AM3. Pass two sees start 3 and end 0, so it sets the AM2 end to 8 and clears AM3.
            Program1Start = ReturnInteger(grd.Sheets(0).GetText(0, 2))
            Program2Start = ReturnInteger(grd.Sheets(0).GetText(1, 2))
            Program3Start = ReturnInteger(grd.Sheets(0).GetText(2, 2))
            Program4Start = ReturnInteger(grd.Sheets(0).GetText(3, 2))
            Program5Start = ReturnInteger(grd.Sheets(0).GetText(4, 2))
            Program6Start = ReturnInteger(grd.Sheets(0).GetText(5, 2))

            Program1End = ReturnInteger(grd.Sheets(0).GetText(0, 3))
            Program2End = ReturnInteger(grd.Sheets(0).GetText(1, 3))
            Program3End = ReturnInteger(grd.Sheets(0).GetText(2, 3))
            Program4End = ReturnInteger(grd.Sheets(0).GetText(3, 3))
            Program5End = ReturnInteger(grd.Sheets(0).GetText(4, 3))
            Program6End = ReturnInteger(grd.Sheets(0).GetText(5, 3))




            ' If AM1 ends short of the last lane, AM2 starts one lane later. If AM1 ends on the
            ' last lane, nothing is left for AM2 and AM3, so both are cleared.
            If Program1End <> LanesSetInKOSI Then
                grd.Sheets(0).SetText(1, 2, CStr(Program1End + 1))
            ElseIf Program1End = LanesSetInKOSI Then
                grd.Sheets(0).SetText(1, 2, "")
                grd.Sheets(0).SetText(1, 3, "")
                grd.Sheets(0).SetText(2, 2, "")
                grd.Sheets(0).SetText(2, 3, "")


            End If

            ' The first matching branch wins. An AM2 end below its start is extended to the last
            ' lane and AM3 is cleared. An AM2 end on the last lane also clears AM3. Otherwise AM3
            ' runs from the next lane to the last; with 10 lanes, AM2 set to 3–6 gives AM3 7–10.
            If Program2End < Program2Start Then
                grd.Sheets(0).SetText(1, 3, CStr(LanesSetInKOSI))
                grd.Sheets(0).SetText(2, 2, "")
                grd.Sheets(0).SetText(2, 3, "")

            ElseIf Program2End = LanesSetInKOSI Then
                grd.Sheets(0).SetText(2, 2, "")
                grd.Sheets(0).SetText(2, 3, "")

            ElseIf Program2End > Program2Start And Program2End <> LanesSetInKOSI Then

                grd.Sheets(0).SetText(2, 2, CStr(Program2End + 1))
                grd.Sheets(0).SetText(2, 3, CStr(LanesSetInKOSI))

            ElseIf Program2End = Program2Start Then

                grd.Sheets(0).SetText(2, 2, "")
                grd.Sheets(0).SetText(2, 3, "")

            End If


            'Afternoon Schedule
            If Program4End <> LanesSetInKOSI Then
                ' PM1 follows the AM1 rule: its end sets the start of PM2, or clears PM2 and PM3
                ' when it reaches the last lane.
                grd.Sheets(0).SetText(4, 2, CStr(Program4End + 1))
            ElseIf Program4End = LanesSetInKOSI Then
                grd.Sheets(0).SetText(4, 2, "")
                grd.Sheets(0).SetText(4, 3, "")
                grd.Sheets(0).SetText(5, 2, "")
                grd.Sheets(0).SetText(5, 3, "")


            End If

            ' PM2 follows the AM2 rules, except that an end equal to its start is tested before an
            ' end on the last lane; both of those outcomes clear PM3.
            If Program5End < Program5Start Then
                grd.Sheets(0).SetText(4, 3, CStr(LanesSetInKOSI))
                grd.Sheets(0).SetText(5, 2, "")
                grd.Sheets(0).SetText(5, 3, "")
            ElseIf Program5End = Program5Start Then
                grd.Sheets(0).SetText(5, 2, "")
                grd.Sheets(0).SetText(5, 3, "")
            ElseIf Program5End = LanesSetInKOSI Then
                grd.Sheets(0).SetText(5, 2, "")
                grd.Sheets(0).SetText(5, 3, "")
            ElseIf Program5End > Program5Start And Program5End <> LanesSetInKOSI Then
                grd.Sheets(0).SetText(5, 2, CStr(Program5End + 1))
                grd.Sheets(0).SetText(5, 3, CStr(LanesSetInKOSI))
            End If
        Next

        IsValidating = False
    End Sub
    Private Sub cboWeekDays_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboWeekdays.SelectedIndexChanged


        ' Choosing a day allows a read but disables Send until a read of that day completes in
        ' mPLC_AfterReadDone.
        cmdRead.Enabled = True
        cmdSend.Enabled = False

        cboProgram.Enabled = True
        cboStart.Enabled = True
        cboEnd.Enabled = True


        ' mDay changes only here, and the PLC callbacks choose addresses from it, so the day must
        ' not change while a read or write chain is running.
        mDay = cboWeekdays.SelectedIndex
        lblDay.Text = cboWeekdays.Text

        ' Shows the grid last saved for this day by SaveGrid after a read or write. If setting the
        ' column widths fails, the cache file is deleted and the grid is unbound.
        If IO.File.Exists(AppPath() & mDay & ".xml") Then
            grd.Open(AppPath() & mDay & ".xml")

            Try
                Dim sheet As FarPoint.Win.Spread.SheetView = grd.Sheets(0)
                sheet.Columns(0).Width = 50
                sheet.Columns(1).Width = 80
                sheet.Columns(2).Width = 100
                sheet.Columns(3).Width = 100
            Catch ex As Exception

                IO.File.Delete(AppPath() & mDay & ".xml")
                lblRead.Text = ml_string(1585, "No Data has been Downloaded")
                grd.Sheets(0).DataSource = Nothing

                Exit Sub
            End Try
            lblRead.Text = ml_string(1586, "Previous Data For ") & cboWeekdays.Text
        Else
            lblRead.Text = ml_string(1585, "No Data has been Downloaded")
            grd.Sheets(0).DataSource = Nothing
        End If



    End Sub
    Private Sub cmdSend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSend.Click

        ' Validation runs first so the packed arrays hold the recomputed lanes.
        ValidateSettings()
        GetProgramsFromGrid()
        GetStartEndLaneValues()

        ' Only the program block is written here, at 1251 + 6 × day; mPLC_AfterWriteDone follows
        ' it with the lane block. SelectedIndex equals mDay, which the callback uses. With no day
        ' chosen (index −1), nothing is written.
        Select Case cboWeekdays.SelectedIndex

            Case 0
                WriteDM("1251", 6, arrPrograms)
            Case 1
                WriteDM("1257", 6, arrPrograms)
            Case 2
                WriteDM("1263", 6, arrPrograms)
            Case 3
                WriteDM("1269", 6, arrPrograms)
            Case 4
                WriteDM("1275", 6, arrPrograms)
            Case 5
                WriteDM("1281", 6, arrPrograms)
            Case 6
                WriteDM("1287", 6, arrPrograms)
        End Select

    End Sub
    Private Sub GetProgramsFromGrid()

        ' Each filled program cell is read back through CInt. A blank cell keeps the default.
        For i As Integer = 0 To 5
            arrPrograms(i) = 1
        Next

        For i As Integer = 0 To 5
            If grd.Sheets(0).GetText(i, 1) <> "" Then
                ' Text that is not a number makes CInt throw before any block is written.
                arrPrograms(i) = CInt(grd.Sheets(0).GetText(i, 1))
            End If
        Next

    End Sub
    Private Sub GetStartEndLaneValues()
        Dim j As Integer = 0
        Dim K As Integer

        ' Starts from column 2 go to the even indices 0 to 10 and ends from column 3 to the odd
        ' indices 1 to 11. Blank cells become 200, which ReadAndPostStartEndLanes turns back into
        ' blanks on a later read.
        For K = 0 To 11 Step 2
            If grd.Sheets(0).GetText(j, 2) = "" Then
                arrStartEndLanes(K) = 200
            Else
                arrStartEndLanes(K) = CInt(grd.Sheets(0).GetText(j, 2))
            End If
            j = j + 1
        Next

        j = 0

        ' K takes the values 1, 3, … 11; the bound of 12 is never reached by the step.
        For K = 1 To 12 Step 2

            If grd.Sheets(0).GetText(j, 3) = "" Then
                arrStartEndLanes(K) = 200
            Else
                arrStartEndLanes(K) = CInt(grd.Sheets(0).GetText(j, 3))
            End If
            j = j + 1
        Next

    End Sub
    Protected Sub mPLC_AfterWriteDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone


        ' Each write's completion triggers the next step. After the program block, the twelve lane
        ' values go to 1061 + 12 × mDay; after that block, the download is reported as complete.
        Initial = DMAddress(Initial)

        Console.WriteLine(Initial)

        Select Case mDay
            Case 0
                Select Case Initial

                    Case "1251"

                        WriteDM("1061", 12, arrStartEndLanes)
                    Case "1061"
                        doBalloon(ml_string(1474, "Download Complete!"), 3)

                End Select
            Case 1
                Select Case Initial
                    Case "1257"
                        WriteDM("1073", 12, arrStartEndLanes)

                    Case "1073"
                        doBalloon(ml_string(1474, "Download Complete!"), 3)
                End Select
            Case 2
                Select Case Initial
                    Case "1263"
                        WriteDM("1085", 12, arrStartEndLanes)

                    Case "1085"
                        doBalloon(ml_string(1474, "Download Complete!"), 3)
                End Select
            Case 3
                Select Case Initial
                    Case "1269"
                        WriteDM("1097", 12, arrStartEndLanes)

                    Case "1097"
                        doBalloon(ml_string(1474, "Download Complete!"), 3)
                End Select
            Case 4
                Select Case Initial
                    Case "1275"
                        WriteDM("1109", 12, arrStartEndLanes)

                    Case "1109"
                        doBalloon(ml_string(1474, "Download Complete!"), 3)

                End Select
            Case 5
                Select Case Initial
                    Case "1281"
                        WriteDM("1121", 12, arrStartEndLanes)
                    Case "1121"
                        doBalloon(ml_string(1474, "Download Complete!"), 3)
                End Select
            Case 6
                Select Case Initial

                    Case "1287"
                        WriteDM("1133", 12, arrStartEndLanes)
                    Case "1133"
                        doBalloon(ml_string(1474, "Download Complete!"), 3)
                End Select
        End Select
        ' Runs after every completed write, so each send saves the cache file twice, once after
        ' each block.
        Me.Invoke(mSaveGrid)
    End Sub

    Private Sub grd_SelectionChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.SelectionChangedEventArgs) Handles grd.SelectionChanged

        ' While ValidateSettings is running, this handler returns early so r stays on the user's
        ' row.
        If IsValidating = True Then
            Exit Sub
        End If
        ' r is set before the combos are filled, because setting their Text can raise their
        ' SelectedIndexChanged handlers, which then write into the newly selected row.
        r = grd.Sheets(0).ActiveRowIndex


        lblTime.Text = grd.Sheets(0).GetText(r, 0)
        cboProgram.Text = grd.Sheets(0).GetText(r, 1)
        cboStart.Text = grd.Sheets(0).GetText(r, 2)
        cboEnd.Text = grd.Sheets(0).GetText(r, 3)

    End Sub

End Class

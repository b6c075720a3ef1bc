''' <summary>
''' Lets an operator read, edit and send a per-weekday schedule of six time slots (AM1 to AM3, PM1
''' to PM3) to a PLC, where each slot holds a program number and a start and end lane. Choosing a
''' day sets mDay and loads that day's saved grid file. cmdRead then starts a chain of PLC reads in
''' which each AfterReadDone event issues the next read: a one-word lane count, then six program
''' words, then twelve start/end lane words. ReadDone fills the shared DataSet ds from each result,
''' and the chain stops early if the PLC lane count differs from My.Settings.Lanes. cmdSend runs the
''' reverse chain: it validates the grid, packs arrPrograms and arrStartEndLanes, writes the
''' programs, and AfterWriteDone then writes the lanes. For day d the program block starts at DM
''' 3001 + 6·d and the lane block at DM 3061 + 12·d, so day 2 uses 3013 and 3085.
''' </summary>
Public Class frmAutoPS
    Dim ds As DataSet


#Region "Class Variables"

    ''' <summary>
    ''' Lane count from My.Settings.Lanes. It bounds the lane combos and is the total that
    ''' ValidateSettings fills rows up to. It must also equal the count read from the PLC for a read
    ''' chain to continue.
    ''' </summary>
    Dim LanesSetInKOSI As Integer
    ''' <summary>
    ''' True only while ValidateSettings runs, so grd_SelectionChanged does not reload r and the
    ''' combos from cells that are being rewritten.
    ''' </summary>
    Dim IsValidating As Boolean = False

    ''' <summary>
    ''' Six elements (0 to 5), one program per grid row, written as the day's program block.
    ''' </summary>
    Dim arrPrograms(5) As Integer
    ''' <summary>
    ''' Twelve elements (0 to 11) holding start/end pairs: row k's start is at index 2k and its end
    ''' at 2k+1.
    ''' </summary>
    Dim arrStartEndLanes(11) As Integer

    ''' <summary>
    ''' Set by mPLC_ReadDone after the lane-count read and checked by mPLC_AfterReadDone before the
    ''' chain goes on.
    ''' </summary>
    Dim LaneCountMatches As Boolean
#End Region

    WithEvents mPLC As PLC


#Region "Checks"

    Dim mCheckMachine As Boolean
    Dim mPassword As Boolean

#End Region

    Dim mCurrentMemory As Integer
    Dim mRead As Boolean
    Dim PortNumber As Integer

    Private Delegate Sub delSetGridDatasource()
    ''' <summary>
    ''' Held as delegates so PLC event handlers can run SetGridDatasource and SaveGrid on the UI
    ''' thread through Me.Invoke.
    ''' </summary>
    Private mSetGridDatasource As New delSetGridDatasource(AddressOf SetGridDatasource)
    Private Delegate Sub delSaveGrid()


    Private mSaveGrid As New delSaveGrid(AddressOf SaveGrid)

    ''' <summary>
    ''' Weekday index from cboWeekdays, 0 for the first entry. It picks both the PLC addresses and
    ''' the grid file name.
    ''' </summary>
    Dim mDay As Integer = 0

    Dim mMachine As Machine
    Dim mModel As MachineAndModel


    ''' <summary>
    ''' Me.Invoke runs on the UI thread and waits until it finishes, so PLC event handlers can
    ''' change controls through it.
    ''' </summary>
    Private Sub SetButtonStates(ByVal C As Control, ByVal Enable As Boolean)
        Me.Invoke(SetButtonState, C, Enable)
    End Sub

    Private Sub SaveGrid()
        ' One file per day; for example, day 3 is saved as AppPath() & "3.xml", and
        ' cboWeekDays_SelectedIndexChanged reopens it.
        grd.Save(AppPath() & mDay & ".xml", False)
    End Sub

    Private Sub UpdateLabelText(ByVal L As Label, ByVal msg As String)
        Me.Invoke(SetLabelText, L, msg)
    End Sub
    ''' <summary>
    ''' Replaces any current PLC with a new one for PortNumber, which must already be set. If Open
    ''' throws, a balloon is shown and mPLC stays as the unopened instance.
    ''' </summary>
    Friend Sub LoadPLC()
        mPLC = Nothing
        mPLC = New PLC(PortNumber, 4000)
        Try
            mPLC.Open()
        Catch ex As Exception
            doBalloon(ml_string(1490, "Connection Failed, Check Settings and Try Again"), 3)
        End Try
    End Sub

    Private Sub frmAutoPS_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Threading.Thread.Sleep(250)

    End Sub

    Private Sub frmAutoPS_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        lblLanes.Text = ml_string(1582, "Lanes Set in KOSI = ") & My.Settings.Lanes
        mCheckMachine = False
        mPassword = False
        mRead = False
        ' Order matters here: PortNumber must be set before LoadPLC, and LanesSetInKOSI before
        ' LoadCombos, which builds the lane lists from it.
        PortNumber = My.Settings.Comm
        LoadPLC()
        LanesSetInKOSI = My.Settings.Lanes
        LoadCombos()
        mMachine = Jalmeria.Machines.GetMachine(My.Settings.MT)
        ' mModel decides which DM address cmdRead reads the lane count from.
        mModel = My.Settings.MT


    End Sub
    ''' <summary>
    ''' Each of the lane and program combos gets a blank first entry so that a cell can be cleared.
    ''' Start lanes are odd and end lanes even, because each range spans whole pairs.
    ''' </summary>
    Private Sub LoadCombos()
        With Me.cboWeekdays.Items
            .Add(ml_string(25, "Monday"))
            .Add(ml_string(26, "Tuesday"))
            .Add(ml_string(27, "Wednesday"))
            .Add(ml_string(28, "Thursday"))
            .Add(ml_string(29, "Friday"))
            .Add(ml_string(30, "Saturday"))
            .Add(ml_string(31, "Sunday"))
        End With
        Dim i As Integer
        Dim j As String = ""

        Me.cboStart.Items.Add(j)
        Me.cboEnd.Items.Add(j)
        Me.cboProgram.Items.Add(j)
        ' With 12 lanes, starts are 1, 3, …, 11 and ends are 2, 4, …, 12; programs run from 1 to
        ' 7.
        For i = 1 To LanesSetInKOSI Step 2
            Me.cboStart.Items.Add(i)
        Next
        For i = 2 To LanesSetInKOSI Step 2
            Me.cboEnd.Items.Add(i)
        Next
        For i = 1 To 7
            Me.cboProgram.Items.Add(i)
        Next
    End Sub

    ''' <summary>
    ''' Builds a fresh DataSet for each read. The column order Time, Program, Start, End is what the
    ''' index-based code relies on: column 2 is start and column 3 is end, both in Item(2)/Item(3)
    ''' and in grd.Sheets(0) cell access.
    ''' </summary>
    Private Sub Data()
        ds = New DataSet
        Dim firstDT As DataTable = ds.Tables.Add("AutoPS")

        firstDT.Columns.Add("Time", GetType(String))
        firstDT.Columns.Add("Program", GetType(Integer))
        firstDT.Columns.Add("Start", GetType(String))
        firstDT.Columns.Add("End", GetType(String))

    End Sub

    ''' <summary>
    ''' Only the first read is started here; mPLC_AfterReadDone issues each following read as the
    ''' previous one finishes. The lane-count word sits at a different DM address for
    ''' PhoenixSModelB2007.
    ''' </summary>
    Private Sub cmdRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRead.Click
        Data()


        Select Case mModel
            Case MachineAndModel.PhoenixSModelB2007
                mPLC.Read(PLC.MemoryType.DM, "0078", 1)

            Case Else
                mPLC.Read(PLC.MemoryType.DM, "4808", 1)


        End Select

    End Sub


    Dim LanesSetInPLC As Integer

    ''' <summary>
    ''' Runs after each read in the chain and picks the next step from the day and the address just
    ''' read: lane count, then 6 program words, then 12 lane words, then done. On a lane mismatch
    ''' both counts are shown and the chain stops, leaving cmdSend disabled.
    ''' </summary>
    Private Sub mPLC_AfterReadDone(ByVal type As TALMERA.PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone

        ' Uses LaneCountMatches as last set by mPLC_ReadDone.
        If LaneCountMatches = False Then
            UpdateLabelText(lblLanes, ml_string(1583, "Lanes Set In KOSI = ") & LanesSetInKOSI & ml_string(1584, " Lanes Set in Lane Machine =  ") & LanesSetInPLC)
            doBalloon(ml_string(1494, "The Lane count in [Center Information] and what is in the Lane Machine must match"), 3)
            Exit Sub
        End If

        Select Case mDay
            Case 0
                Select Case Initial
                    Case "4808", "0078"
                        ' For day 0 the program block is at 3001 and the lane block at 3061; each
                        ' later day adds 6 and 12 to these addresses.
                        mPLC.Read(PLC.MemoryType.DM, "3001", 6)
                    Case "3001"
                        mPLC.Read(PLC.MemoryType.DM, "3061", 12)
                    Case Else
                        ' Any other address here is the lane block, so the day's read is complete.
                        ' The grid stays bound to the table it was given, and the next read builds
                        ' a new ds through Data().
                        doBalloon(ml_string(841, "Read Successful"), 4)
                        SetButtonStates(Me.cmdSend, True)
                        ds = Nothing
                End Select

            Case 1
                Select Case Initial
                    Case "4808", "0078"
                        mPLC.Read(PLC.MemoryType.DM, "3007", 6)
                    Case "3007"
                        mPLC.Read(PLC.MemoryType.DM, "3073", 12)
                    Case Else
                        doBalloon(ml_string(841, "Read Successful"), 4)
                        SetButtonStates(Me.cmdSend, True)
                        ds = Nothing
                End Select

            Case 2
                Select Case Initial
                    Case "4808", "0078"
                        mPLC.Read(PLC.MemoryType.DM, "3013", 6)
                    Case "3013"
                        mPLC.Read(PLC.MemoryType.DM, "3085", 12)
                    Case Else
                        doBalloon(ml_string(841, "Read Successful"), 4)
                        SetButtonStates(Me.cmdSend, True)
                        ds = Nothing
                End Select

            Case 3
                Select Case Initial
                    Case "4808", "0078"
                        mPLC.Read(PLC.MemoryType.DM, "3019", 6)
                    Case "3019"
                        mPLC.Read(PLC.MemoryType.DM, "3097", 12)
                    Case Else
                        doBalloon(ml_string(841, "Read Successful"), 4)
                        SetButtonStates(Me.cmdSend, True)
                        ds = Nothing
                End Select

            Case 4
                Select Case Initial
                    Case "4808", "0078"
                        mPLC.Read(PLC.MemoryType.DM, "3025", 6)
                    Case "3025"
                        mPLC.Read(PLC.MemoryType.DM, "3109", 12)
                    Case Else
                        doBalloon(ml_string(841, "Read Successful"), 4)
                        SetButtonStates(Me.cmdSend, True)
                        ds = Nothing
                End Select

            Case 5
                Select Case Initial
                    Case "4808", "0078"
                        mPLC.Read(PLC.MemoryType.DM, "3031", 6)
                    Case "3031"
                        mPLC.Read(PLC.MemoryType.DM, "3121", 12)
                    Case Else
                        doBalloon(ml_string(841, "Read Successful"), 4)
                        SetButtonStates(Me.cmdSend, True)
                        ds = Nothing
                End Select
            Case 6
                Select Case Initial
                    Case "4808", "0078"
                        mPLC.Read(PLC.MemoryType.DM, "3037", 6)
                    Case "3037"
                        mPLC.Read(PLC.MemoryType.DM, "3133", 12)
                    Case Else
                        doBalloon(ml_string(841, "Read Successful"), 4)
                        SetButtonStates(Me.cmdSend, True)
                        ds = Nothing
                End Select


        End Select


    End Sub
    ''' <summary>
    ''' Handles the data from each read in the chain, choosing the step by day and start address.
    ''' The lane word passes if it equals LanesSetInKOSI as either the plain or the BCD value; only
    ''' when both differ is it a mismatch, and the BCD value is kept for the message.
    ''' </summary>
    Private Sub mPLC_ReadDone(ByVal type As TALMERA.PLC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal valuesBCD() As Integer, ByVal stringValue As String) Handles mPLC.ReadDone
        Select Case mDay
            Case 0
                Select Case Initial
                    Case "4808", "0078"

                        If LanesSetInKOSI <> values(0) And LanesSetInKOSI <> valuesBCD(0) Then
                            LanesSetInPLC = valuesBCD(0)
                            LaneCountMatches = False
                            Exit Sub
                        Else
                            LaneCountMatches = True
                        End If

                    Case "3001"

                        ' The program read comes first in the chain because ReadAndPostPrograms
                        ' creates the six rows that ReadAndPostStartEndLanes later fills.
                        ReadAndPostPrograms(values)

                    Case "3061"

                        ReadAndPostStartEndLanes(values)

                End Select


            Case 1
                Select Case Initial
                    Case "4808", "0078"

                        If LanesSetInKOSI <> values(0) And LanesSetInKOSI <> valuesBCD(0) Then
                            LanesSetInPLC = valuesBCD(0)
                            LaneCountMatches = False
                            Exit Sub
                        Else
                            LaneCountMatches = True
                        End If

                    Case "3007"

                        ReadAndPostPrograms(values)

                    Case "3073"

                        ReadAndPostStartEndLanes(values)

                End Select

            Case 2
                Select Case Initial
                    Case "4808", "0078"

                        If LanesSetInKOSI <> values(0) And LanesSetInKOSI <> valuesBCD(0) Then
                            LanesSetInPLC = valuesBCD(0)
                            LaneCountMatches = False
                            Exit Sub
                        Else
                            LaneCountMatches = True
                        End If

                    Case "3013"

                        ReadAndPostPrograms(values)

                    Case "3085"

                        ReadAndPostStartEndLanes(values)

                End Select

            Case 3
                Select Case Initial
                    Case "4808", "0078"

                        If LanesSetInKOSI <> values(0) And LanesSetInKOSI <> valuesBCD(0) Then
                            LanesSetInPLC = valuesBCD(0)
                            LaneCountMatches = False
                            Exit Sub
                        Else
                            LaneCountMatches = True
                        End If

                    Case "3019"

                        ReadAndPostPrograms(values)

                    Case "3097"

                        ReadAndPostStartEndLanes(values)

                End Select
            Case 4
                Select Case Initial
                    Case "4808", "0078"

                        If LanesSetInKOSI <> values(0) And LanesSetInKOSI <> valuesBCD(0) Then
                            LanesSetInPLC = valuesBCD(0)
                            LaneCountMatches = False
                            Exit Sub
                        Else
                            LaneCountMatches = True
                        End If

                    Case "3025"

                        ReadAndPostPrograms(values)

                    Case "3109"

                        ReadAndPostStartEndLanes(values)

                End Select
            Case 5
                Select Case Initial
                    Case "4808", "0078"

                        If LanesSetInKOSI <> values(0) And LanesSetInKOSI <> valuesBCD(0) Then
                            LanesSetInPLC = valuesBCD(0)
                            LaneCountMatches = False
                            Exit Sub
                        Else
                            LaneCountMatches = True
                        End If

                    Case "3031"

                        ReadAndPostPrograms(values)

                    Case "3121"

                        ReadAndPostStartEndLanes(values)

                End Select
            Case 6
                Select Case Initial
                    Case "4808", "0078"

                        If LanesSetInKOSI <> values(0) And LanesSetInKOSI <> valuesBCD(0) Then
                            LanesSetInPLC = valuesBCD(0)
                            LaneCountMatches = False
                            Exit Sub
                        Else
                            LaneCountMatches = True
                        End If

                    Case "3037"

                        ReadAndPostPrograms(values)

                    Case "3133"

                        ReadAndPostStartEndLanes(values)

                End Select
        End Select

    End Sub
    ''' <summary>
    ''' Copies twelve words into the six rows in pairs: values(2k) is row k's start and values(2k+1)
    ''' is its end. It needs the six rows that ReadAndPostPrograms made for the same read.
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


        ' A stored 200 is shown as an empty cell, and GetStartEndLaneValues turns an empty cell
        ' back into 200 when sending, so blank slots round-trip. CInt parses the string cell, for
        ' example "200" gives 200.
        For i As Integer = 0 To 5
            If CInt(ds.Tables("AutoPS").Rows(i).Item(2)) = 200 Then
                ds.Tables("AutoPS").Rows(i).Item(2) = ""
            End If

            If CInt(ds.Tables("AutoPS").Rows(i).Item(3)) = 200 Then
                ds.Tables("AutoPS").Rows(i).Item(3) = ""
            End If


        Next i

        ' Invoke runs both on the UI thread, whichever thread raised the PLC event; the grid shows the read before it is saved.
        Me.Invoke(mSetGridDatasource)
        Me.Invoke(mSaveGrid)

    End Sub
    ''' <summary>
    ''' Must run on the UI thread, so it is called through Invoke. Column widths are set again after
    ''' each bind, and the label names the day that was read.
    ''' </summary>
    Private Sub SetGridDatasource()
        grd.DataSource = ds.Tables("AutoPS")

        With grd.Sheets(0)
            .Columns(0).Width = 50
            .Columns(1).Width = 80
            .Columns(2).Width = 100
            .Columns(3).Width = 100
        End With
        lblRead.Text = ml_string(896, "Current Read for ") & cboWeekdays.Text
    End Sub
    ''' <summary>
    ''' Adds AM1 to AM3 from values(0) to values(2) and PM1 to PM3 from values(3) to values(5).
    ''' Start 1 and End 4 are placeholders that the lane read overwrites. The program strings are
    ''' converted to the Integer column when they are assigned.
    ''' </summary>
    Private Sub ReadAndPostPrograms(ByVal values() As Integer)
        ' Removes rows from any earlier read but keeps the columns.
        ds.Clear()
        Dim newRow As DataRow
        Try
            For i As Integer = 1 To 3
                newRow = ds.Tables("AutoPS").NewRow
                newRow.Item("Time") = "AM" & i
                newRow.Item("Program") = values(i - 1).ToString
                newRow.Item("Start") = 1
                newRow.Item("End") = 4
                ds.Tables("AutoPS").Rows.Add(newRow)

            Next i

            For i As Integer = 4 To 6
                newRow = ds.Tables("AutoPS").NewRow
                newRow.Item("Time") = "PM" & i - 3
                newRow.Item("Program") = values(i - 1).ToString
                newRow.Item("Start") = 1
                newRow.Item("End") = 4
                ds.Tables("AutoPS").Rows.Add(newRow)

            Next i

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Errors from Close or Dispose, including mPLC being Nothing, are ignored so that closing the
    ''' form goes on.
    ''' </summary>
    Private Sub ClosePLC()
        Try
            mPLC.Close()
            mPLC.Dispose()
            mPLC = Nothing
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmAutoPS_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ClosePLC()
    End Sub

    ''' <summary>
    ''' Grid row the user last made active, set in grd_SelectionChanged; the combo handlers write
    ''' into this row.
    ''' </summary>
    Dim r As Integer

    Private Sub cboProgram_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboProgram.SelectedIndexChanged
        Try
            ' Writes the chosen program into column 1 of row r; any error is ignored.
            grd.Sheets(0).SetText(r, 1, Me.cboProgram.Text)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cboStart_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStart.SelectedIndexChanged
        Try
            ' Rows 0 and 3 open the AM and PM blocks, so any start chosen for them is written as
            ' lane 1.
            Select Case r
                Case 0
                    grd.Sheets(0).SetText(r, 2, 1)
                Case 3

                    grd.Sheets(0).SetText(r, 2, 1)
                Case Else
                    grd.Sheets(0).SetText(r, 2, Me.cboStart.Text)
            End Select

        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Only a change of end lane re-runs ValidateSettings, because the next row's start is derived
    ''' from this end.
    ''' </summary>
    Private Sub cboEnd_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboEnd.SelectedIndexChanged
        Try
            grd.Sheets(0).SetText(r, 3, Me.cboEnd.Text)
            ValidateSettings()


        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' A blank cell gives 0, so an empty end compares as lane 0. Any other text must convert to
    ''' Integer, or CInt throws.
    ''' </summary>
    Private Function ReturnInteger(ByVal value As String) As Integer
        If value = "" Then
            Return 0
        Else
            Return CInt(value)
        End If
    End Function

    ''' <summary>
    ''' Chains the rows within each block (AM rows 0–2, PM rows 3–5): each next row starts one lane
    ''' after the previous end, and the last row of a block runs to LanesSetInKOSI. For example,
    ''' with 12 lanes, row 0 ending at 4 makes row 1 start at 5, and row 1 ending at 8 makes row 2
    ''' run from 9 to 12. A row ending at 12 blanks the rows after it in its block. The ends of rows
    ''' 0 and 3 are never changed here.
    ''' </summary>
    Private Sub ValidateSettings()

        IsValidating = True
        Dim p1s As Integer
        Dim p2s As Integer
        Dim p3s As Integer
        Dim p4s As Integer
        Dim p5s As Integer
        Dim p6s As Integer

        Dim p1e As Integer
        Dim p2e As Integer
        Dim p3e As Integer
        Dim p4e As Integer
        Dim p5e As Integer
        Dim p6e As Integer

        ' Runs the pass twice so that cells written in the first pass, such as row 1's start, are
        ' read back and used in the second.
        For i As Integer = 1 To 2

            p1s = ReturnInteger(grd.Sheets(0).GetText(0, 2))
            p2s = ReturnInteger(grd.Sheets(0).GetText(1, 2))
            p3s = ReturnInteger(grd.Sheets(0).GetText(2, 2))
            p4s = ReturnInteger(grd.Sheets(0).GetText(3, 2))
            p5s = ReturnInteger(grd.Sheets(0).GetText(4, 2))
            p6s = ReturnInteger(grd.Sheets(0).GetText(5, 2))


            p1e = ReturnInteger(grd.Sheets(0).GetText(0, 3))
            p2e = ReturnInteger(grd.Sheets(0).GetText(1, 3))
            p3e = ReturnInteger(grd.Sheets(0).GetText(2, 3))
            p4e = ReturnInteger(grd.Sheets(0).GetText(3, 3))
            p5e = ReturnInteger(grd.Sheets(0).GetText(4, 3))
            p6e = ReturnInteger(grd.Sheets(0).GetText(5, 3))



            ' An empty row-0 end reads as 0, so row 1's start becomes 1.
            If p1e <> LanesSetInKOSI Then
                grd.Sheets(0).SetText(1, 2, p1e + 1)
            ElseIf p1e = LanesSetInKOSI Then
                grd.Sheets(0).SetText(1, 2, "")
                grd.Sheets(0).SetText(1, 3, "")

                grd.Sheets(0).SetText(2, 2, "")
                grd.Sheets(0).SetText(2, 3, "")
            End If

            ' An end before its start is reset to the lane count and row 2 is cleared; for
            ' example, start 5 and end 3 with 12 lanes become 5 to 12, with row 2 blank.
            If p2e < p2s Then
                grd.Sheets(0).SetText(1, 3, LanesSetInKOSI)
                grd.Sheets(0).SetText(2, 2, "")
                grd.Sheets(0).SetText(2, 3, "")
            ElseIf p2e = LanesSetInKOSI Then
                grd.Sheets(0).SetText(2, 2, "")
                grd.Sheets(0).SetText(2, 3, "")
            ElseIf p2e > p2s And p2e <> LanesSetInKOSI Then
                grd.Sheets(0).SetText(2, 2, p2e + 1)
                grd.Sheets(0).SetText(2, 3, LanesSetInKOSI)
            ElseIf p2e = p2s Then
                grd.Sheets(0).SetText(2, 2, "")
                grd.Sheets(0).SetText(2, 3, "")
            End If


            ' Rows 3 to 5 follow the same rules as rows 0 to 2.
            If p4e <> LanesSetInKOSI Then
                grd.Sheets(0).SetText(4, 2, p4e + 1)
            ElseIf p4e = LanesSetInKOSI Then
                grd.Sheets(0).SetText(4, 2, "")
                grd.Sheets(0).SetText(4, 3, "")

                grd.Sheets(0).SetText(5, 2, "")
                grd.Sheets(0).SetText(5, 3, "")
            End If

            If p5e < p5s Then
                grd.Sheets(0).SetText(4, 3, LanesSetInKOSI)
                grd.Sheets(0).SetText(5, 2, "")
                grd.Sheets(0).SetText(5, 3, "")
            ElseIf p5e = p5s Then
                grd.Sheets(0).SetText(5, 2, "")
                grd.Sheets(0).SetText(5, 3, "")
            ElseIf p5e = LanesSetInKOSI Then
                grd.Sheets(0).SetText(5, 2, "")
                grd.Sheets(0).SetText(5, 3, "")
            ElseIf p5e > p5s And p5e <> LanesSetInKOSI Then
                grd.Sheets(0).SetText(5, 2, p5e + 1)
                grd.Sheets(0).SetText(5, 3, LanesSetInKOSI)
            End If

        Next i

        IsValidating = False
    End Sub
    Private Sub grd_CellClick(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles grd.CellClick

    End Sub
    ''' <summary>
    ''' Picking a day enables reading and editing and disables sending until a read succeeds. A
    ''' saved file for the day is opened if it exists; if setting the column widths after Open
    ''' throws, the file is deleted and the grid is emptied.
    ''' </summary>
    Private Sub cboWeekDays_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboWeekdays.SelectedIndexChanged
        cmdRead.Enabled = True
        cmdSend.Enabled = False
        cboProgram.Enabled = True
        cboStart.Enabled = True
        cboEnd.Enabled = True
        mDay = Me.cboWeekdays.SelectedIndex
        lblDay.Text = cboWeekdays.Text

        If System.IO.File.Exists(AppPath() & mDay & ".xml") Then
            grd.Open(AppPath() & mDay & ".xml")
            Try
                With grd.Sheets(0)
                    .Columns(0).Width = 50
                    .Columns(1).Width = 80
                    .Columns(2).Width = 100
                    .Columns(3).Width = 100
                End With
            Catch ex As Exception
                System.IO.File.Delete(AppPath() & mDay & ".xml")
                lblRead.Text = ml_string(1585, "No Data has been Downloaded")
                grd.Sheets(0).DataSource = Nothing
                Exit Sub
            End Try
            lblRead.Text = ml_string(1586, "Previous Data For ") & cboWeekdays.Text
        Else
            lblRead.Text = ml_string(1585, "No Data has been Downloaded")
            grd.Sheets(0).DataSource = Nothing
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Only the program block is written here; mPLC_AfterWriteDone writes the lane block once this
    ''' write finishes. The address comes from cboWeekdays.SelectedIndex, which equals the mDay that
    ''' mPLC_AfterWriteDone uses, because both are set in cboWeekDays_SelectedIndexChanged. With no
    ''' day selected (-1), no case matches and nothing is written.
    ''' </summary>
    Private Sub cmdSend_Click(sender As System.Object, e As System.EventArgs) Handles cmdSend.Click


        ' Validation runs first so that the arrays are built from the chained start/end values.
        ValidateSettings()

        GetProgramsFromGrid()
        GetStartEndLaneValues()

        Select Case cboWeekdays.SelectedIndex

            Case 0
                mPLC.Write(PLC.MemoryType.DM, "3001", arrPrograms)

            Case 1
                mPLC.Write(PLC.MemoryType.DM, "3007", arrPrograms)

            Case 2
                mPLC.Write(PLC.MemoryType.DM, "3013", arrPrograms)

            Case 3
                mPLC.Write(PLC.MemoryType.DM, "3019", arrPrograms)

            Case 4
                mPLC.Write(PLC.MemoryType.DM, "3025", arrPrograms)

            Case 5
                mPLC.Write(PLC.MemoryType.DM, "3031", arrPrograms)

            Case 6
                mPLC.Write(PLC.MemoryType.DM, "3037", arrPrograms)

        End Select


    End Sub
    ''' <summary>
    ''' Blank cells default to program 1; any other text is converted implicitly to Integer.
    ''' </summary>
    Private Sub GetProgramsFromGrid()
        For i As Integer = 0 To 5
            arrPrograms(i) = 1
        Next i

        For i As Integer = 0 To 5
            If grd.Sheets(0).GetText(i, 1) <> "" Then
                arrPrograms(i) = grd.Sheets(0).GetText(i, 1)
            End If
        Next i


    End Sub
    ''' <summary>
    ''' Interleaves each row's lanes: row j's start goes to index 2j and its end to 2j+1. For
    ''' example, row 2 running from 9 to 12 gives arrStartEndLanes(4) = 9 and arrStartEndLanes(5) =
    ''' 12. Empty cells become 200, matching what ReadAndPostStartEndLanes blanks on read.
    ''' </summary>
    Private Sub GetStartEndLaneValues()
        Dim j As Integer = 0

        For i As Integer = 0 To 11 Step 2
            If grd.Sheets(0).GetText(j, 2) = "" Then
                arrStartEndLanes(i) = 200
            Else
                arrStartEndLanes(i) = grd.Sheets(0).GetText(j, 2)
            End If
            j = j + 1
        Next i

        j = 0

        ' i takes 1, 3, …, 11 here; Step 2 stops before 13, so the last index written is 11.
        For i As Integer = 1 To 12 Step 2

            If grd.Sheets(0).GetText(j, 3) = "" Then
                arrStartEndLanes(i) = 200
            Else
                arrStartEndLanes(i) = grd.Sheets(0).GetText(j, 3)
            End If
            j = j + 1
        Next i

    End Sub
    ''' <summary>
    ''' Second half of the send chain: once the day's program block is written, the lane block is
    ''' written at its day offset, and completion is reported after that second write.
    ''' </summary>
    Private Sub mPLC_AfterWriteDone(ByVal type As TALMERA.PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone
        Select Case mDay
            Case 0
                Select Case Initial
                    Case "3001"
                        mPLC.Write(PLC.MemoryType.DM, "3061", arrStartEndLanes)

                    Case "3061"
                        doBalloon(ml_string(1474, "Download Complete!"), 3)

                End Select

            Case 1
                Select Case Initial
                    Case "3007"
                        mPLC.Write(PLC.MemoryType.DM, "3073", arrStartEndLanes)

                    Case "3073"
                        doBalloon(ml_string(1474, "Download Complete!"), 3)
                End Select

            Case 2
                Select Case Initial
                    Case "3013"

                        mPLC.Write(PLC.MemoryType.DM, "3085", arrStartEndLanes)

                    Case "3085"
                        doBalloon(ml_string(1474, "Download Complete!"), 3)
                End Select

            Case 3
                Select Case Initial
                    Case "3019"

                        mPLC.Write(PLC.MemoryType.DM, "3097", arrStartEndLanes)

                    Case "3097"
                        doBalloon(ml_string(1474, "Download Complete!"), 3)

                End Select

            Case 4
                Select Case Initial
                    Case "3025"

                        mPLC.Write(PLC.MemoryType.DM, "3109", arrStartEndLanes)

                    Case "3109"
                        doBalloon(ml_string(1474, "Download Complete!"), 3)
                End Select

            Case 5
                Select Case Initial
                    Case "3031"
                        mPLC.Write(PLC.MemoryType.DM, "3121", arrStartEndLanes)
                    Case "3121"
                        doBalloon(ml_string(1474, "Download Complete!"), 3)
                End Select

            Case 6
                Select Case Initial
                    Case "3037"

                        mPLC.Write(PLC.MemoryType.DM, "3133", arrStartEndLanes)

                    Case "3133"
                        doBalloon(ml_string(1474, "Download Complete!"), 3)
                End Select
        End Select

        ' Runs after both writes, so the grid file is saved twice per send.
        Me.Invoke(mSaveGrid)

    End Sub
    Private Sub grd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grd.Click

    End Sub

    ''' <summary>
    ''' Copies the active row into the label and combos, so the combo handlers edit the same row.
    ''' Setting a combo's Text can raise its SelectedIndexChanged handler, which writes the value
    ''' back to row r; setting cboEnd this way also runs ValidateSettings.
    ''' </summary>
    Private Sub grd_SelectionChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.SelectionChangedEventArgs) Handles grd.SelectionChanged
        If IsValidating = False Then
            r = grd.Sheets(0).ActiveRowIndex
            lblTime.Text = grd.Sheets(0).GetText(r, 0)
            cboProgram.Text = grd.Sheets(0).GetText(r, 1)
            cboStart.Text = grd.Sheets(0).GetText(r, 2)
            cboEnd.Text = grd.Sheets(0).GetText(r, 3)
        End If
    End Sub
End Class

' Reads and writes a Kustodian lane machine's settings over a PLC link and shows them in a
' spreadsheet grid, one row per setting. The grid's layout and DM addresses come from an XML file
' picked by the machine model in settings. Read and Send both start by reading DM 0073 and then
' 0585 to confirm the machine's identity and exact model, and only then walk the rows. They do
' this one request at a time: each PLC completion event issues the next read or write and advances
' DMIndex. GridValue and DMValue are the shared per-row buffers, and mAction tells the event
' handlers which walk is running.
Imports System.Threading
Imports System.IO
Imports System.Data

Public Class SSKUST
    ''' <summary>
    ''' Serial port number taken from saved settings and passed to the PLC constructor in LoadPLC.
    ''' </summary>
    Dim PortNumber As Integer = My.Settings.Comm
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below receive the PLC's read and write completion
    ''' and error events.
    ''' </summary>
    Dim WithEvents mPLC As PLC
    ''' <summary>
    ''' Becomes True when DM 0073 returns one of the accepted identity strings. Only the Load
    ''' handler sets it back to False, so once a check has passed it stays True for later clicks.
    ''' </summary>
    Dim mCheckMachine As Boolean
    ''' <summary>
    ''' Result of the latest DM 0585 model check. It is True only when the returned code matches the
    ''' model chosen in settings.
    ''' </summary>
    Dim mPassword As Boolean
    Dim mCurrentMemory As Integer
    Dim mRead As Boolean
    Dim mMachine As MachineAndModel
    Dim ds As New DataSet
    ''' <summary>
    ''' Parallel per-row buffers: GridValue holds the setting values from grid column 3, and DMValue
    ''' holds the DM addresses from grid column 1, at the same index. The Load handler resizes both
    ''' to the row count for the model.
    ''' </summary>
    Dim GridValue(21) As String
    Dim DMValue(21) As String
    ''' <summary>
    ''' Set by grd_CellClick and used by the combo handlers to know which grid row the combo box
    ''' edits.
    ''' </summary>
    Dim r As Integer     'rowindex
    ''' <summary>
    ''' Cursor into GridValue/DMValue for the current read or write walk. Each completion event
    ''' advances it by one before the next request.
    ''' </summary>
    Dim DMIndex As Integer = 0
    ''' <summary>
    ''' Tells the shared PLC event handlers whether a Read or a Send walk started the current
    ''' sequence, so they re-enable the right button and choose read or write after the model check.
    ''' </summary>
    Dim mAction As CurrentAction

    Private Enum CurrentAction
        Reading
        Writing
        None
    End Enum
    ''' <summary>
    ''' Builds a fresh PLC connection on PortNumber and opens it. If Open throws, a balloon is shown
    ''' and Read is disabled, so no read sequence can start on an unopened link.
    ''' </summary>
    Friend Sub LoadPLC()


        mPLC = Nothing



        mPLC = New PLC(PortNumber, 4000)

        Try
            mPLC.Open()

        Catch ex As Exception
            doBalloon(ml_string(1490, "Connection Failed, Check Settings and Try Again"), 5)
            btnRead.Enabled = False

        End Try
    End Sub

    ''' <summary>
    ''' Closes and disposes the PLC connection when the form shuts. Any exception is swallowed,
    ''' including the case where mPLC is already Nothing, so closing never fails. A 250 ms pause
    ''' follows.
    ''' </summary>
    Private Sub SSKUST_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            mPLC.Close()
            mPLC.Dispose()
            mPLC = Nothing


        Catch ex As Exception

        End Try

        Thread.Sleep(250)

    End Sub

    ''' <summary>
    ''' Picks the row layout and XML definition file for the configured model, binds that table to
    ''' the grid, resets the check flags, and then opens the PLC connection.
    ''' </summary>
    Private Sub SSKUST_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' The stored setting is cast straight to MachineAndModel. A value that matches no Case
        ' below leaves the arrays at their declared size of 22 and loads no XML table.
        mMachine = CType(My.Settings.MT, MachineAndModel)

        mAction = CurrentAction.None

        Dim dsMkCtl As New DataSet
        ' ReDim n gives n + 1 elements. So 7P/7R and 9A have 22 rows, 8K/8L/8R have 23, 9D has 20,
        ' and 9E–9H have 18, and every later loop runs over GridValue.Length.
        Select Case mMachine
            Case MachineAndModel.Kustodian7P, MachineAndModel.Kustodian7R
                ReDim GridValue(21)
                ReDim DMValue(21)
                dsMkCtl.ReadXml(AppPath() & "dsSSKUST7P7R.xml")
            Case MachineAndModel.Kustodian8L, MachineAndModel.Kustodian8K, MachineAndModel.Kustodian8R
                ReDim GridValue(22)
                ReDim DMValue(22)
                dsMkCtl.ReadXml(AppPath() & "dsSSKUST8K8L8R.xml")
            Case MachineAndModel.Kustodian9A
                ReDim GridValue(21)
                ReDim DMValue(21)
                dsMkCtl.ReadXml(AppPath() & "dsSSKUST9A.xml")
            Case MachineAndModel.Kustodian9D
                ReDim GridValue(19)
                ReDim DMValue(19)
                dsMkCtl.ReadXml(AppPath() & "dsSSKUST9D.xml")
            Case MachineAndModel.Kustodian9E, MachineAndModel.Kustodian9F, MachineAndModel.Kustodian9G, MachineAndModel.Kustodian9H
                ReDim GridValue(17)
                ReDim DMValue(17)
                dsMkCtl.ReadXml(AppPath() & "dsSSKUST9E.xml")
        End Select


        ' Starts every value empty, so no stale numbers remain before the first read.
        For i = 0 To GridValue.Length - 1
            GridValue(i) = ""
        Next


        ' Column 0 is the setting label, column 1 holds the DM address at zero width, column 2 is
        ' hidden, and column 3 is the editable value. The read, send and print loops all use these
        ' fixed column indexes.
        With grd.Sheets(0)
            .DataSource = Nothing
            .DataSource = dsMkCtl.Tables(0)
            .Columns(0).Width = 375
            .Columns(1).Width = 0
            .Columns(3).Width = 50
            .Columns(2).Visible = False

        End With

        mCheckMachine = False
        mPassword = False
        mRead = False

        Call LoadPLC()

    End Sub

    ''' <summary>
    ''' Passes the control and the enable flag to the SetButtonState delegate through the form's
    ''' Invoke. The call therefore runs on the form's UI thread, whichever thread raised the PLC
    ''' event.
    ''' </summary>
    Private Sub SetButtonStates(ByVal C As Control, ByVal Enable As Boolean)
        Dim args(1) As Object
        args(0) = C
        args(1) = Enable
        Invoke(SetButtonState, args)
    End Sub

    ''' <summary>
    ''' Drives the Send walk: every completed write sends the next row's value to its DM address
    ''' until DMIndex passes the last row. Each value in GridValue must convert with CInt.
    ''' </summary>
    Private Sub mPLC_AfterWriteDone(ByVal type As TALMERA.PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone


        Dim SendValues(0) As Integer

        Select Case Initial
            ' When the completed write reports Initial "0347", the next row is written without the
            ' end-of-rows test that the other case applies.
            Case "0347"
                SendValues(0) = CInt(GridValue(DMIndex))
                Dim DM As String = DMValue(DMIndex)
                mPLC.Write(PLC.MemoryType.DM, DM, SendValues)
                DMIndex += 1
            Case Else
                ' Example for a 9E (18 rows): the walk starts by writing row 0, and DMIndex
                ' becomes 1. After row 17 is written, DMIndex is 18, which is greater than 17, so
                ' the done balloon shows and Send is re-enabled.
                If DMIndex > GridValue.GetLength(0) - 1 Then
                    doBalloon(ml_resource(1474), 4)
                    SetButtonStates(btnSend, True)
                    Exit Sub
                Else
                    SendValues(0) = CInt(GridValue(DMIndex))
                    Dim DM As String = DMValue(DMIndex)
                    Console.WriteLine(DM & "  " & SendValues(0))
                    mPLC.Write(PLC.MemoryType.DM, DM, SendValues)
                    DMIndex += 1
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Runs the check-then-walk state machine for both Read and Send. It relies on ReadDone having
    ''' already set mCheckMachine or mPassword, or stored the value, for the same address before it
    ''' decides the next step.
    ''' </summary>
    Private Sub mPLC_AfterReadDone(ByVal type As TALMERA.PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone

        ' The identity read did not match, so the sequence stops here and the button of the
        ' current action is re-enabled.
        If mCheckMachine = False Then
            MessageBox.Show(ml_string(1675, "This is not a Kustodian Lane Machine"))
            If mAction = CurrentAction.Reading Then SetButtonStates(btnRead, True) Else SetButtonStates(btnSend, True)
        Else
            Select Case Initial
                ' Identity accepted; next read the model code at DM 0585.
                Case "0073"
                    mPLC.Read(PLC.MemoryType.DM, "0585", 1)
                Case "0585"
                    ' A model mismatch ends the sequence before any setting is read or written.
                    If mPassword = False Then
                        doBalloon(ml_string(1674, "This is not the correct Lane Machine"), -1)
                        If mAction = CurrentAction.Reading Then SetButtonStates(btnRead, True) Else SetButtonStates(btnSend, True)
                    Else
                        ' A Read walk starts at DMIndex -1 (set in btnRead_Click), so this
                        ' increment makes the first address read DMValue(0).
                        If mAction = CurrentAction.Reading Then
                            DMIndex += 1
                            mPLC.Read(PLC.MemoryType.DM, DMValue(DMIndex), 1)
                        Else
                            ' A Send walk writes the first editable row directly. Rows the combo
                            ' loaders hide (0–2 for this group, 0 for 9D, none for 9E–9H) are
                            ' never written. DMIndex is then set to the following row for
                            ' mPLC_AfterWriteDone to continue.
                            Select Case mMachine
                                Case MachineAndModel.Kustodian7P, MachineAndModel.Kustodian8L, MachineAndModel.Kustodian8K, MachineAndModel.Kustodian7R, MachineAndModel.Kustodian8R, MachineAndModel.Kustodian9A
                                    Dim SendValues(0) As Integer
                                    SendValues(0) = CInt(GridValue(3))
                                    mPLC.Write(PLC.MemoryType.DM, DMValue(3), SendValues)
                                    DMIndex = 4
                                Case MachineAndModel.Kustodian9D
                                    Dim SendValues(0) As Integer
                                    SendValues(0) = CInt(GridValue(1))
                                    mPLC.Write(PLC.MemoryType.DM, DMValue(1), SendValues)
                                    DMIndex = 2
                                Case MachineAndModel.Kustodian9E, MachineAndModel.Kustodian9F, MachineAndModel.Kustodian9G, MachineAndModel.Kustodian9H
                                    Dim SendValues(0) As Integer
                                    SendValues(0) = CInt(GridValue(0))
                                    mPLC.Write(PLC.MemoryType.DM, DMValue(0), SendValues)
                                    DMIndex = 1
                            End Select

                        End If

                    End If

                Case Else

                    ' Each data read moves to the next row. Example for a 9D (20 rows): after row
                    ' 19 is stored, DMIndex becomes 20, which is greater than 19, so the walk ends
                    ' after 20 data reads plus the two check reads.
                    DMIndex += 1
                    If DMIndex > GridValue.Length - 1 Then
                        doBalloon(ml_resource(841), 4)
                        mRead = True
                        SetButtonStates(btnSend, True)
                        SetButtonStates(btnPrint, True)
                        SetButtonStates(btnRead, True)
                        ' The grid is updated through its own Invoke, so SetGridValuesAfterRead
                        ' runs on the grid's thread.
                        grd.Invoke(SetGridValuesAfterReadSub)

                    Else
                        'read next DM
                        mPLC.Read(PLC.MemoryType.DM, DMValue(DMIndex), 1)
                    End If

            End Select
        End If


    End Sub

    ''' <summary>
    ''' Stores what each read returned: it sets mCheckMachine for DM 0073, sets mPassword for DM
    ''' 0585, and for any other address puts the first word into GridValue at the current DMIndex.
    ''' </summary>
    Private Sub mPLC_ReadDone(ByVal type As TALMERA.PLC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal valuesBCD() As Integer, ByVal stringValue As String) Handles mPLC.ReadDone

        Select Case Initial
            Case "0073"
                ' Only these three two-character strings count as a Kustodian. For any other
                ' string the sub exits and mCheckMachine keeps its previous value.
                If stringValue = "KU" Or stringValue = "ST" Or stringValue = " K" Then
                    mCheckMachine = True
                Else
                    Exit Sub
                End If

            Case "0585"
                ' The two-character code read from the machine must equal the code of the model
                ' chosen in settings, for example 8K only when the setting is Kustodian8K.
                If (mMachine = MachineAndModel.Kustodian7P And stringValue = "7P") Or (mMachine = MachineAndModel.Kustodian7R And stringValue = "7R") Or (mMachine = MachineAndModel.Kustodian8K And stringValue = "8K") Or (mMachine = MachineAndModel.Kustodian8L And stringValue = "8L") Or (mMachine = MachineAndModel.Kustodian8R And stringValue = "8R") Or (mMachine = MachineAndModel.Kustodian9A And stringValue = "9A") Or (mMachine = MachineAndModel.Kustodian9D And stringValue = "9D") Or (mMachine = MachineAndModel.Kustodian9E And stringValue = "9E") Or (mMachine = MachineAndModel.Kustodian9F And stringValue = "9F") Or (mMachine = MachineAndModel.Kustodian9G And stringValue = "9G") Or (mMachine = MachineAndModel.Kustodian9H And stringValue = "9H") Then
                    mPassword = True
                Else
                    mPassword = False

                End If
            Case Else
                'store values
                Console.WriteLine(DMValue(DMIndex) & "  " & values(0))
                ' Only the first returned word is kept, since every data read asks for one word.
                ' It is stored as text so it can go straight into grid column 3.
                GridValue(DMIndex) = values(0)


        End Select

    End Sub

    ''' <summary>
    ''' A timed-out read at any stage, whether a check or a data row, stops the sequence and
    ''' re-enables the button of the current action.
    ''' </summary>
    Private Sub mPLC_ReadError(ByVal type As TALMERA.PLC.MemoryType, ByVal Initial As String) Handles mPLC.ReadError

        doBalloon(ml_string(1472, "Read Timed Out"), 3)
        If mAction = CurrentAction.Reading Then SetButtonStates(btnRead, True) Else SetButtonStates(btnSend, True)

    End Sub

    ''' <summary>
    ''' A timed-out write stops the Send walk and re-enables Send only.
    ''' </summary>
    Private Sub mPLC_WriteError(ByVal type As TALMERA.PLC.MemoryType, ByVal Initial As String) Handles mPLC.WriteError

        doBalloon(ml_string(1473, "Write Timed Out"), 3)
        SetButtonStates(btnSend, True)

    End Sub
    ''' <summary>
    ''' Delegate used with grd.Invoke so the grid is filled from GridValue on the grid's thread
    ''' after a full read.
    ''' </summary>
    Private Delegate Sub delSetGridValuesAfterRead()
    Private SetGridValuesAfterReadSub As New delSetGridValuesAfterRead(AddressOf SetGridValuesAfterRead)

    ''' <summary>
    ''' Starts a Read: it disables the button until a completion or error event re-enables it,
    ''' resets the cursor and loads the DM addresses from the grid. It then begins with the identity
    ''' read at DM 0073.
    ''' </summary>
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click

        btnRead.Enabled = False
        DMIndex = -1
        mAction = CurrentAction.Reading

        ' Only the addresses are copied here; GridValue is filled by ReadDone as each row arrives.
        For i = 0 To GridValue.Length - 1
            DMValue(i) = grd.Sheets(0).GetText(i, 1)
        Next

        mPLC.Read(PLC.MemoryType.DM, "0073", 1)

    End Sub

    ''' <summary>
    ''' Starts a Send: it captures both the values in column 3 and the addresses in column 1 for
    ''' every row, then runs the same identity and model checks as Read before any write. DMIndex is
    ''' set later by the model branch in mPLC_AfterReadDone.
    ''' </summary>
    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click

        btnSend.Enabled = False

        For i = 0 To GridValue.Length - 1
            GridValue(i) = grd.Sheets(0).GetText(i, 3)
            DMValue(i) = grd.Sheets(0).GetText(i, 1)
        Next


        mAction = CurrentAction.Writing

        mPLC.Read(PLC.MemoryType.DM, "0073", 1)

    End Sub

    ''' <summary>
    ''' Copies each buffered value back into grid column 3, row by row in the same order as
    ''' GridValue.
    ''' </summary>
    Private Sub SetGridValuesAfterRead()
        For i = 0 To GridValue.Length - 1
            grd.Sheets(0).SetText(i, 3, GridValue(i))
        Next
    End Sub

    ''' <summary>
    ''' Writes one "label = value" line per grid row to a text file in the application folder,
    ''' overwriting any earlier copy, and then opens it with Process.Start.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click


        Dim PrintFileName = "KustodianSettings.txt"

        Dim sw As StreamWriter
        sw = New StreamWriter(AppPath() & PrintFileName)

        For i = 0 To grd.Sheets(0).Rows.Count - 1
            sw.WriteLine(grd.Sheets(0).GetText(i, 0) & " = " & grd.Sheets(0).GetText(i, 3))
        Next
        ' The writer is closed before Process.Start so that all lines are flushed to the file
        ' before it is opened.
        sw.Close()

        Process.Start(AppPath() & PrintFileName)
    End Sub

    ''' <summary>
    ''' Fills column 3 from the default-settings text file for the model, one line per grid row in
    ''' row order. The files are grouped the same way as the XML layouts in the Load handler.
    ''' </summary>
    Private Sub btnDisplayDefaultSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplayDefaultSettings.Click
        Dim DefaultFileName = ""

        Select Case mMachine
            Case MachineAndModel.Kustodian7P, MachineAndModel.Kustodian7R
                DefaultFileName = "DefaultKustodianSettings7R7P.txt"
            Case MachineAndModel.Kustodian8L, MachineAndModel.Kustodian8K, MachineAndModel.Kustodian8R
                DefaultFileName = "DefaultKustodianSettings8K8L8R.txt"
            Case MachineAndModel.Kustodian9A
                DefaultFileName = "DefaultKustodianSettings9A.txt"
            Case MachineAndModel.Kustodian9D
                DefaultFileName = "DefaultKustodianSettings9D.txt"
            Case MachineAndModel.Kustodian9E, MachineAndModel.Kustodian9F, MachineAndModel.Kustodian9G, MachineAndModel.Kustodian9H
                DefaultFileName = "DefaultKustodianSettings9E.txt"
        End Select

        ' A missing file throws when the reader is created, which shows the message and leaves the
        ' grid and buttons unchanged. A file with fewer lines than rows gives Nothing from
        ' ReadLine for the remaining rows.
        Try
            Dim sr As StreamReader
            sr = New StreamReader(AppPath() & DefaultFileName)
            For i = 0 To grd.Sheets(0).Rows.Count - 1
                grd.Sheets(0).SetText(i, 3, sr.ReadLine)
            Next
            sr.Close()

            ' Send and Print are enabled only after a successful load of defaults, or after a full
            ' read in mPLC_AfterReadDone.
            btnSend.Enabled = True
            btnPrint.Enabled = True

        Catch ex As Exception

            MsgBox(ml_string(1676, "Cannot find Default File"))

        End Try


    End Sub

    ''' <summary>
    ''' Writes the combo choice back into column 3 of the selected row r. Row lists mirror the rows
    ''' the loaders below make editable, and the on/off row stores 1 for ON and 2 for OFF instead of
    ''' the text.
    ''' </summary>
    Private Sub cboValue_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboValue.SelectedIndexChanged

        Select Case mMachine
            Case MachineAndModel.Kustodian7P, MachineAndModel.Kustodian8L, MachineAndModel.Kustodian8K, MachineAndModel.Kustodian7R, MachineAndModel.Kustodian8R, MachineAndModel.Kustodian9A
                Select Case r
                    ' Rows 0–2 are absent for this group, so choosing a value never changes them.
                    Case 3, 4, 5, 6, 7, 8, 9, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22  'values
                        grd.Sheets(0).SetText(r, 3, cboValue.Text)

                    Case 10  'On-Off
                        If cboValue.Text = "ON" Then
                            grd.Sheets(0).SetText(r, 3, 1)
                        ElseIf cboValue.Text = "OFF" Then
                            grd.Sheets(0).SetText(r, 3, 2)
                        End If

                End Select
            Case MachineAndModel.Kustodian9D

                Select Case r
                    Case 1, 2, 3, 4, 5, 6, 7, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19 'values
                        grd.Sheets(0).SetText(r, 3, cboValue.Text)

                    Case 8  'On-Off
                        If cboValue.Text = "ON" Then
                            grd.Sheets(0).SetText(r, 3, 1)
                        ElseIf cboValue.Text = "OFF" Then
                            grd.Sheets(0).SetText(r, 3, 2)
                        End If

                End Select

            Case MachineAndModel.Kustodian9E, MachineAndModel.Kustodian9F, MachineAndModel.Kustodian9G, MachineAndModel.Kustodian9H
                Select Case r
                    Case 0, 1, 2, 3, 4, 5, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17  'values
                        grd.Sheets(0).SetText(r, 3, cboValue.Text)

                    Case 6  'On-Off
                        If cboValue.Text = "ON" Then
                            grd.Sheets(0).SetText(r, 3, 1)
                        ElseIf cboValue.Text = "OFF" Then
                            grd.Sheets(0).SetText(r, 3, 2)
                        End If

                End Select
        End Select

    End Sub

    ''' <summary>
    ''' Records the clicked row in r, labels the combo box with that row's setting name, and opens
    ''' the model's value list only when the row already holds a value, so empty rows (before any
    ''' read or defaults load) show no list.
    ''' </summary>
    Private Sub grd_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles grd.CellClick

        r = e.Row

        lblProperty.Text = "Select Value for: " & grd.Sheets(0).GetText(r, 0)

        If grd.Sheets(0).GetText(r, 3) <> "" Then
            Select Case mMachine
                Case MachineAndModel.Kustodian7P, MachineAndModel.Kustodian8L, MachineAndModel.Kustodian8K, MachineAndModel.Kustodian7R, MachineAndModel.Kustodian8R, MachineAndModel.Kustodian9A
                    Call LoadCombosAndReturnValues7P7R8K8L8R9A(r)
                Case MachineAndModel.Kustodian9D
                    Call LoadCombosAndReturnValues9D(r)
                Case MachineAndModel.Kustodian9E, MachineAndModel.Kustodian9F, MachineAndModel.Kustodian9G, MachineAndModel.Kustodian9H
                    Call LoadCombosAndReturnValues9E(r)
            End Select
        End If
    End Sub


    ''' <summary>
    ''' Fills cboValue with the allowed range for the clicked row for 7P, 7R, 8K, 8L, 8R and 9A,
    ''' then preselects the row's current value. RowIndex picks the case, while the value is read
    ''' using the field r, which grd_CellClick sets to the same row.
    ''' </summary>
    Private Sub LoadCombosAndReturnValues7P7R8K8L8R9A(ByVal RowIndex As Integer)

        Select Case RowIndex
            ' Rows 0–2 only hide the combo box, so these rows cannot be edited and are also
            ' skipped by the Send walk.
            Case 0

                cboValue.Visible = False
                Me.lblProperty.Text = Me.lblProperty.Text

            Case 1

                cboValue.Visible = False
                Me.lblProperty.Text = Me.lblProperty.Text
            Case 2

                cboValue.Visible = False
                Me.lblProperty.Text = Me.lblProperty.Text
            Case 3

                cboValue.Items.Clear()
                cboValue.Visible = True
                ' Each numeric row lists every integer in its range, inclusive; for example, 1 To
                ' 61 adds 61 entries.
                For a = 1 To 61
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 4

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 1 To 61
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 5

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 60 To 300
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 6

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 100 To 200
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 7

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 2 To 15
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 8

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 10 To 45
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 9

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 10 To 56
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 10

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 1 To 2
                    If a = 1 Then
                        cboValue.Items.Add("ON")
                    Else
                        cboValue.Items.Add("OFF")
                    End If

                    ' The stored value must convert with CInt: 1 shows ON and any other number
                    ' shows OFF.
                    If CInt(grd.Sheets(0).GetText(r, 3)) = 1 Then
                        cboValue.Text = "ON"
                    Else
                        cboValue.Text = "OFF"

                    End If

                Next
                'though the machine value is ON-1/OFF-2, we will be loading the combobox with ON/OFF text for end user

            Case 11

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 30 To 120
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 12

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 4 To 10
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 13

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 30 To 35
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 14

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 8 To 12
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 15

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 8 To 30
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 16

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 4 To 7
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 17

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 0 To 70
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 18

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 10 To 60
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 19

                cboValue.Items.Clear()
                cboValue.Visible = True
                ' Row 19 is the only row whose range depends on the model within this group: 1–6
                ' for 9A, 3–9 for the others.
                Select Case mMachine
                    Case MachineAndModel.Kustodian9A
                        For a = 1 To 6
                            cboValue.Items.Add(a)
                        Next
                    Case Else
                        For a = 3 To 9
                            cboValue.Items.Add(a)
                        Next
                End Select
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 20

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 1 To 6
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 21

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 1 To 6
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 22

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 1 To 6
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)


        End Select
    End Sub

    ''' <summary>
    ''' Same scheme for the 9D layout, shifted up two rows: only row 0 is read-only, and row 8 is
    ''' the ON/OFF setting.
    ''' </summary>
    Private Sub LoadCombosAndReturnValues9D(ByVal RowIndex As Integer)

        Select Case RowIndex
            Case 0

                cboValue.Visible = False
                Me.lblProperty.Text = Me.lblProperty.Text


            Case 1

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 1 To 61
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 2

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 1 To 61
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 3

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 60 To 300
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 4

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 100 To 200
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 5

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 2 To 15
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 6

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 10 To 45
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 7

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 10 To 56
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 8

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 1 To 2
                    If a = 1 Then
                        cboValue.Items.Add("ON")
                    Else
                        cboValue.Items.Add("OFF")
                    End If

                    If CInt(grd.Sheets(0).GetText(r, 3)) = 1 Then
                        cboValue.Text = "ON"
                    Else
                        cboValue.Text = "OFF"

                    End If

                Next
                'though the machine value is ON-1/OFF-2, we will be loading the combobox with ON/OFF text for end user

            Case 9

                cboValue.Items.Clear()
                cboValue.Visible = True
                ' This row allows 30–70, where the matching row in the 7P group allows 30–120.
                For a = 30 To 70
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 10

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 4 To 10
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 11

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 30 To 35
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 12

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 8 To 12
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 13

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 8 To 30
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 14

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 4 To 7
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 15

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 0 To 70
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 16

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 10 To 60
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 17

                cboValue.Items.Clear()
                cboValue.Visible = True

                For a = 1 To 6
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 18

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 1 To 6
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)


            Case 19

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 1 To 6
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)

        End Select

    End Sub

    ''' <summary>
    ''' Same scheme for 9E–9H: every row from 0 to 17 is editable, row 2 allows 20–50, and row 6 is
    ''' the ON/OFF setting.
    ''' </summary>
    Private Sub LoadCombosAndReturnValues9E(ByVal RowIndex As Integer)

        Select Case RowIndex

            Case 0

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 1 To 61
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 1

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 1 To 61
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 2

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 20 To 50
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 3

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 2 To 15
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 4

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 10 To 45
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 5

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 10 To 56
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 6

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 1 To 2
                    If a = 1 Then
                        cboValue.Items.Add("ON")
                    Else
                        cboValue.Items.Add("OFF")
                    End If

                    ' As in the other loaders, a stored 1 shows ON and anything else shows OFF;
                    ' the text must convert with CInt.
                    If CInt(grd.Sheets(0).GetText(r, 3)) = 1 Then
                        cboValue.Text = "ON"
                    Else
                        cboValue.Text = "OFF"

                    End If

                Next
                'though the machine value is ON-1/OFF-2, we will be loading the combobox with ON/OFF text for end user

            Case 7

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 30 To 70
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 8

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 4 To 10
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 9

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 30 To 35
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 10

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 8 To 12
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 11

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 8 To 30
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 12

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 4 To 7
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 13

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 0 To 70
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 14

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 10 To 60
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 15

                cboValue.Items.Clear()
                cboValue.Visible = True

                For a = 1 To 6
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 16

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 1 To 6
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)


            Case 17

                cboValue.Items.Clear()
                cboValue.Visible = True
                For a = 1 To 6
                    cboValue.Items.Add(a)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)

        End Select

    End Sub

End Class

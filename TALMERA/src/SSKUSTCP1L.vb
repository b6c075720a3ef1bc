' Reads and writes a list of DM settings on a PLC reached through PLCTC on the port in
' My.Settings.Comm, and shows them in the grid: column 0 holds the label, column 1 the DM address
' and column 3 the value. Read and Send both start the same check chain. A read of "0073" must
' return a machine tag, then a read of "0585" must match the model in My.Settings.MT, before any
' setting moves. After that, each PLCTC completion event issues the next read or write, with
' DMIndex as the shared cursor into DMValue and GridValue. Clicking a row fills cboValue with the
' allowed values for that row, and picking one writes it back into column 3.
Imports System.Threading

Public Class SSKUSTCP1L

    ''' <summary>
    ''' Evaluated when the form object is built, so a non-numeric Comm setting fails at
    ''' construction, not in LoadPLC.
    ''' </summary>
    Private PortNumber As Integer = CInt(My.Settings.Comm)

    ''' <summary>
    ''' Set True in mPLC_ReadDone when "0073" returns a known tag. Only SSKUST_Load sets it False,
    ''' so once a check passes it stays True for later reads and sends.
    ''' </summary>
    Private mCheckMachine As Boolean
    ''' <summary>
    ''' Rewritten on every "0585" read. It is True only for the 9K model with "9K" or the 9L model
    ''' with "9L", and False in every other case.
    ''' </summary>
    Private mPassword As Boolean
    Private mCurrentMemory As Integer
    ''' <summary>
    ''' Set True once a full read has filled GridValue. Reset only at load.
    ''' </summary>
    Private mRead As Boolean

    Private mMachine As MachineAndModel
    Private ds As New DataSet
    ''' <summary>
    ''' GridValue holds the value text per row and DMValue the DM address text per row, with the
    ''' same index in both. Their 22 slots are replaced by 18 in SSKUST_Load for the models it
    ''' handles.
    ''' </summary>
    Private GridValue(21) As String
    Private DMValue(21) As String
    ''' <summary>
    ''' Row of the last grid click. The combo handlers write back to this row.
    ''' </summary>
    Dim r As Integer
    ''' <summary>
    ''' Cursor shared by the read and write chains. A read starts it at -1 and a write at 0, and
    ''' each completion handler moves it forward.
    ''' </summary>
    Dim DMIndex As Integer = 0
    ''' <summary>
    ''' Passed to grd.Invoke so the grid is filled on the form's thread after a read chain ends.
    ''' </summary>
    Dim SetGridValuesAfterReadSub As New delSetGridValuesAfterRead(AddressOf SetGridValuesAfterRead)
    ''' <summary>
    ''' Decides which button a failure re-enables and whether the "0585" step goes on to read or to
    ''' write.
    ''' </summary>
    Dim mAction As CurrentAction
    ''' <summary>
    ''' WithEvents ties the mPLC_* handlers to whichever PLCTC instance is assigned here, including
    ''' the new one LoadPLC creates.
    ''' </summary>
    Private WithEvents mPLC As PLCTC

    ''' <summary>
    ''' Builds a fresh PLCTC on PortNumber and opens it. If Open throws, a balloon appears and Read
    ''' is disabled, but mPLC still holds the unopened instance.
    ''' </summary>
    Friend Sub LoadPLC()
        mPLC = Nothing
        mPLC = New PLCTC(PortNumber)
        Try
            mPLC.Open()
        Catch ex As Exception
            doBalloon(MLString.ml_string(1490, "Connection Failed, Check Settings and Try Again"), 5)
            btnRead.Enabled = False
        End Try

    End Sub

    ''' <summary>
    ''' Close and Dispose errors are swallowed so the form can close even if the port never opened.
    ''' </summary>
    Private Sub SSKUST_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            mPLC.Close()
            mPLC.Dispose()
            mPLC = Nothing
        Catch ex As Exception

        End Try

        ' Blocks the UI thread for 250 ms before the close completes.
        Thread.Sleep(250)
    End Sub

    ''' <summary>
    ''' The 9D, 9E, 9K and 9L models get a layout here: 18 settings whose names and DM addresses come
    ''' from dsSSKUST9E.xml.
    ''' </summary>
    Private Sub SSKUST_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The model decides the row layout, the combo ranges and the defaults file, so it is read
        ' before anything else.
        mMachine = CType(My.Settings.MT, MachineAndModel)
        mAction = CurrentAction.None

        ' Local DataSet shadows the field ds. The grid binds to this local copy.
        Dim ds As New DataSet

        Select Case mMachine
            Case MachineAndModel.Kustodian9D, MachineAndModel.Kustodian9E, MachineAndModel.Kustodian9K, MachineAndModel.Kustodian9L
                ' ReDim without Preserve gives fresh 18-slot arrays (indices 0 to 17), one per row
                ' of the layout.
                ReDim GridValue(17)
                ReDim DMValue(17)
                ds.ReadXml(AppPath() & "dsSSKUST9E.xml")
        End Select

        ' Fills every value slot with "" so later CStr/CInt calls see text rather than Nothing.
        For i = 0 To GridValue.Length - 1
            GridValue(i) = ""
        Next

        ' Rebinding the source to Nothing first clears any previous binding before the table is
        ' attached.
        With grd.Sheets(0)
            .DataSource = Nothing
            .DataSource = ds.Tables(0)
            .Columns(0).Width = 375
            ' Zero width hides the address column while it stays readable through GetText in the
            ' button handlers.
            .Columns(1).Width = 0
            .Columns(3).Width = 50

            ' Column 3 is the only visible editable value column, and it is the one that reads and
            ' writes go through.
            .Columns(2).Visible = False
        End With


        mCheckMachine = False
        mPassword = False
        mRead = False

        ' The connection is opened last, after the arrays and grid exist, because PLC events index
        ' into both.
        LoadPLC()

    End Sub

    ''' <summary>
    ''' Packs the control and flag into an object array so Invoke can pass them to the
    ''' SetButtonState delegate on the form's thread, whatever thread raised the PLC event.
    ''' </summary>
    Private Sub SetButtonStates(ByVal C As Control, ByVal Enable As Boolean)
        Dim al(1) As Object
        al(0) = C : al(1) = Enable
        Invoke(SetButtonState, al)
    End Sub

    ''' <summary>
    ''' Write chain. When one write completes, this handler writes the entry at DMIndex and
    ''' advances. Example with 18 rows: the "0585" step writes index 0 and sets DMIndex to 1.
    ''' Completions then write 1 through 17. After index 17, DMIndex is 18, which is greater than
    ''' 17, so the next completion ends the chain.
    ''' </summary>
    Private Sub mPLC_AfterWriteDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone

        Dim al(0) As Integer
        Select Case Initial

            ' For this completion address, the entry at DMIndex is written and DMIndex advances,
            ' with no end-of-list test in this branch.
            Case "0347" 'Load DMMemory Location


                ' CInt throws on empty or non-numeric text, so every value cell must hold a number
                ' before Send.
                al(0) = CInt(GridValue(DMIndex))
                Dim i = DMValue(DMIndex)
                mPLC.Write(PLCTC.MemoryType.DM, i, 1, al)
                DMIndex += 1

            ' For any other completion address, the end test runs first.
            Case Else
                ' GetLength(0) equals Length for these one-dimensional arrays. Once DMIndex passes
                ' the last index, nothing more is sent and Send is re-enabled.
                If DMIndex > GridValue.GetLength(0) - 1 Then
                    doBalloon(MLString.ml_resource(1474), 4)
                    SetButtonStates(btnSend, True)
                    Return
                End If
                al(0) = CInt(GridValue(DMIndex))
                Dim i = DMValue(DMIndex)
                Console.WriteLine(i & "  " & al(0))
                mPLC.Write(PLCTC.MemoryType.DM, i, 1, al)
                DMIndex += 1

        End Select

    End Sub

    ''' <summary>
    ''' Drives both check steps and the read chain. It relies on mPLC_ReadDone for the same read
    ''' having already set mCheckMachine, mPassword or the GridValue slot before this runs.
    ''' </summary>
    Private Sub mPLC_AfterReadDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone

        ' Every completion passes this test first. If the tag check failed, the chain stops and
        ' the button for the current action is re-enabled.
        If Not mCheckMachine Then
            MessageBox.Show(MLString.ml_string(1675, "This is not a Kustodian Lane Machine"))
            If mAction = CurrentAction.Reading Then
                SetButtonStates(btnRead, True)
            Else
                SetButtonStates(btnSend, True)
            End If
            Exit Sub
        End If

        Select Case Initial

            ' Tag check passed, so the model check read is issued next.
            Case "0073" 'Load Station Configuration Settings
                mPLC.Read(PLCTC.MemoryType.DM, "0585", 1)

            ' A model mismatch stops both reading and sending here.
            Case "0585" 'Load Station Configuration Settings
                If Not mPassword Then

                    doBalloon(MLString.ml_string(1674, "This is not the correct Lane Machine"), -1)

                    If mAction = CurrentAction.Reading Then
                        SetButtonStates(btnRead, True)
                    Else
                        SetButtonStates(btnSend, True)
                    End If
                    Exit Sub

                End If

                ' Reading moves DMIndex from -1 to 0 and requests the first address. Writing sends
                ' row 0 directly instead.
                Select Case mAction
                    Case CurrentAction.Reading
                        DMIndex += 1
                        mPLC.Read(PLCTC.MemoryType.DM, DMValue(DMIndex), 1)

                    Case Else
                        Select Case mMachine
                            Case MachineAndModel.Kustodian9D, MachineAndModel.Kustodian9E, MachineAndModel.Kustodian9K, MachineAndModel.Kustodian9L
                                Dim al(0) As Integer
                                al(0) = CInt(GridValue(0))
                                mPLC.Write(PLCTC.MemoryType.DM, DMValue(0), 1, al)
                                ' Row 0 has been sent, so the write chain in mPLC_AfterWriteDone
                                ' starts from row 1.
                                DMIndex = 1
                        End Select

                End Select

            ' Any other completion address counts as one grid row. An address in column 1 equal to
            ' "0073" or "0585" would be routed to the check branches instead.
            Case Else

                DMIndex += 1
                ' Example with 18 rows: after the read of index 17 completes, DMIndex becomes 18,
                ' which is greater than 17. The chain ends and the buttons are re-enabled.
                If DMIndex > GridValue.Length - 1 Then
                    doBalloon(MLString.ml_resource(841), 4)
                    mRead = True
                    SetButtonStates(btnSend, True)
                    SetButtonStates(btnPrint, True)
                    SetButtonStates(btnRead, True)
                    ' The grid is updated through Invoke so the SetText calls run on the form's
                    ' thread.
                    grd.Invoke(SetGridValuesAfterReadSub)

                    Exit Sub
                End If

                mPLC.Read(PLCTC.MemoryType.DM, DMValue(DMIndex), 1)



        End Select

    End Sub

    ''' <summary>
    ''' Stores what a read returned. Only the tag and model checks look at stringValue, and grid
    ''' rows use values(0).
    ''' </summary>
    Private Sub mPLC_ReadDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal stringValue() As String) Handles mPLC.ReadDone

        Select Case Initial

            Case "0073" 'Station Configuration Settings

                ' Any one of three tags passes. Nothing here sets mCheckMachine False on a
                ' mismatch.
                If stringValue(0) = "KU" Or stringValue(0) = "ST" Or stringValue(0) = " K" Then
                    mCheckMachine = True
                    Exit Sub
                End If

            ' Only the 9K and 9L models can pass. The 9D and 9E models fall through to False.
            Case "0585" 'Station Configuration Settings

                If mMachine = MachineAndModel.Kustodian9K And stringValue(0) = "9K" Then
                    mPassword = True
                    Exit Sub
                End If
                If mMachine = MachineAndModel.Kustodian9L And stringValue(0) = "9L" Then
                    mPassword = True
                    Exit Sub
                End If

                mPassword = False
                Exit Sub

            ' DMIndex still points at the row just read, because mPLC_AfterReadDone advances it
            ' only after this runs.
            Case Else

                Console.WriteLine(DMValue(DMIndex) & "  " & values(0))
                ' Kept as text so SetGridValuesAfterRead can copy it straight into column 3.
                GridValue(DMIndex) = CStr(values(0))

        End Select

    End Sub

    ''' <summary>
    ''' A timed-out read ends the current chain and re-enables the button for mAction.
    ''' </summary>
    Private Sub mPLC_ReadError(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.ReadError
        doBalloon(MLString.ml_string(1472, "Read Timed Out"), 3)
        If mAction = CurrentAction.Reading Then
            SetButtonStates(btnRead, True)
        Else
            SetButtonStates(btnSend, True)
        End If
    End Sub

    ''' <summary>
    ''' Only the write chain issues writes, so Send is the button restored.
    ''' </summary>
    Private Sub mPLC_WriteError(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.WriteError
        doBalloon(MLString.ml_string(1473, "Write Timed Out"), 3)
        SetButtonStates(btnSend, True)
    End Sub

    ''' <summary>
    ''' Read is disabled until the chain ends or fails, which keeps a second chain from sharing
    ''' DMIndex.
    ''' </summary>
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        btnRead.Enabled = False
        ' Starts at -1 because the "0585" step increments DMIndex before the first address read.
        DMIndex = -1
        mAction = CurrentAction.Reading
        For index As Integer = 0 To GridValue.Length - 1

            ' Addresses are taken from hidden column 1 at click time, one per array slot.
            DMValue(index) = grd.Sheets(0).GetText(index, 1)
        Next
        ' The tag read starts the chain. All further reads follow from the completion events.
        mPLC.Read(PLCTC.MemoryType.DM, "0073", 1)


    End Sub

    ''' <summary>
    ''' Takes both values and addresses from the grid before the checks run, so edits made during
    ''' the chain are not sent.
    ''' </summary>
    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        btnSend.Enabled = False
        For index As Integer = 0 To GridValue.Length - 1
            GridValue(index) = grd.Sheets(0).GetText(index, 3)
            DMValue(index) = grd.Sheets(0).GetText(index, 1)
        Next

        mAction = CurrentAction.Writing
        ' Writing also passes the tag and model checks before anything is written.
        mPLC.Read(PLCTC.MemoryType.DM, "0073", 1)

    End Sub

    ''' <summary>
    ''' Signature matching SetGridValuesAfterRead so it can be wrapped for grd.Invoke.
    ''' </summary>
    Private Delegate Sub delSetGridValuesAfterRead()

    ''' <summary>
    ''' Copies each read value into column 3, row for row, once the read chain is complete.
    ''' </summary>
    Private Sub SetGridValuesAfterRead()
        For index As Integer = 0 To GridValue.Length - 1
            grd.Sheets(0).SetText(index, 3, GridValue(index))
        Next
    End Sub

    ''' <summary>
    ''' Overwrites KustodianSettings.txt in the application folder with one "label = value" line per
    ''' grid row, then opens it with the program associated with .txt files.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click


        Dim fname As String = "KustodianSettings.txt"
        Dim sw As New IO.StreamWriter(AppPath() & fname)

        For index As Integer = 0 To grd.Sheets(0).Rows.Count - 1

            sw.WriteLine(grd.Sheets(0).GetText(index, 0) & " = " & grd.Sheets(0).GetText(index, 3))
        Next


        sw.Close()
        Process.Start(AppPath() & fname)
    End Sub

    ''' <summary>
    ''' Loads default values from a model-specific text file, one line per grid row in row order.
    ''' Lines past the row count are ignored.
    ''' </summary>
    Private Sub btnDisplayDefaultSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplayDefaultSettings.Click

        Dim fname As String = ""

        Select Case mMachine
            Case MachineAndModel.Kustodian9D, MachineAndModel.Kustodian9E, MachineAndModel.Kustodian9K, MachineAndModel.Kustodian9L

                fname = "DefaultKustodianSettings9E.txt"
        End Select

        Try
            ' Any failure, including a missing file, ends in the single message below, and Send
            ' and Print stay as they were.
            Dim sr As New IO.StreamReader(AppPath() & fname)
            For index As Integer = 0 To grd.Sheets(0).Rows.Count - 1
                ' At end of file ReadLine returns Nothing for the remaining rows.
                grd.Sheets(0).SetText(index, 3, sr.ReadLine)
            Next
            sr.Close()
            ' Send and Print are enabled only after every row has been filled.
            btnSend.Enabled = True
            btnPrint.Enabled = True
        Catch ex As Exception
            MsgBox(MLString.ml_string(1676, "Cannot find Default File"))
        End Try

    End Sub
    ''' <summary>
    ''' Writes the chosen combo value into column 3 of row r. Row 6 is the ON/OFF setting: ON is
    ''' stored as 1 and OFF as 2, and any other text leaves the cell unchanged.
    ''' </summary>
    Private Sub cboValue_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboValue.SelectedIndexChanged
        Select Case mMachine
            Case MachineAndModel.Kustodian9D, MachineAndModel.Kustodian9E, MachineAndModel.Kustodian9K, MachineAndModel.Kustodian9L
                Select Case r
                    Case 0, 1, 2, 3, 4, 5, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17
                        grd.Sheets(0).SetText(r, 3, cboValue.Text)
                    Case 6

                        If cboValue.Text = "ON" Then
                            grd.Sheets(0).SetText(r, 3, CStr(1))
                        ElseIf cboValue.Text = "OFF" Then
                            grd.Sheets(0).SetText(r, 3, CStr(2))
                        End If
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Records the row, labels it and fills the combo. Rows with an empty value cell leave the
    ''' combo as it was, which also keeps CInt in the ON/OFF row from seeing "".
    ''' </summary>
    Private Sub grd_CellClick(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles grd.CellClick
        r = e.Row
        lblProperty.Text = "Select Value for: " & grd.Sheets(0).GetText(r, 0)
        If Not grd.Sheets(0).GetText(r, 3) = "" Then
            Select Case mMachine
                Case MachineAndModel.Kustodian9D, MachineAndModel.Kustodian9E, MachineAndModel.Kustodian9K, MachineAndModel.Kustodian9L
                    LoadCombosAndReturnValues9E(r)
                    Exit Sub
            End Select

        End If
    End Sub

    ''' <summary>
    ''' Combo layout for 23 rows (0 to 22). Rows 0 to 2 hide the combo, row 10 is ON/OFF, and row 19
    ''' offers 1 to 6 for Kustodian9A and 3 to 9 for other models. The current value is read from
    ''' row r, not RowIndex.
    ''' </summary>
    Private Sub LoadCombosAndReturnValues7P7R8K8L8R9A(ByVal RowIndex As Integer)
        Select Case RowIndex
            Case 0
                cboValue.Visible = False
                ' Assigns the label its own text, so the label does not change.
                lblProperty.Text = lblProperty.Text
            Case 1
                cboValue.Visible = False
                lblProperty.Text = lblProperty.Text
            Case 2
                cboValue.Visible = False
                lblProperty.Text = lblProperty.Text
            Case 3
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 1 To 61
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)


            Case 4
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 1 To 61
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 5
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 60 To 300
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 6
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 100 To 200
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 7
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 2 To 15
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 8
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 10 To 45
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 9
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 10 To 56
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 10
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 1 To 2
                    If index = 1 Then
                        cboValue.Items.Add("ON")
                    Else
                        cboValue.Items.Add("OFF")
                    End If
                    ' A cell value of 1 shows ON, and any other number shows OFF.
                    If CInt(grd.Sheets(0).GetText(r, 3)) = 1 Then
                        cboValue.Text = "ON"
                    Else
                        cboValue.Text = "OFF"
                    End If
                Next

            Case 11
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 30 To 120
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 12
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 4 To 10
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 13
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 30 To 35
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 14
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 8 To 12
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 15
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 8 To 30
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 16
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 4 To 7
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 17
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 0 To 70
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 18
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 10 To 60
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 19
                cboValue.Items.Clear()
                cboValue.Visible = True
                Select Case mMachine
                    Case MachineAndModel.Kustodian9A
                        For index As Integer = 1 To 6
                            cboValue.Items.Add(index)
                        Next
                    Case Else
                        For index As Integer = 3 To 9
                            cboValue.Items.Add(index)
                        Next
                End Select
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 20
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 1 To 6
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 21
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 1 To 6
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 22
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 1 To 6
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
        End Select


    End Sub
    ''' <summary>
    ''' Combo layout for 20 rows (0 to 19). Row 0 hides the combo and row 8 is ON/OFF. Values come
    ''' from row r.
    ''' </summary>
    Private Sub LoadCombosAndReturnValues9D(ByVal RowIndex As Integer)

        Select Case RowIndex

            Case 0
                cboValue.Visible = False
                lblProperty.Text = lblProperty.Text

            Case 1
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 1 To 61
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)


            Case 2
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 1 To 61
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 3
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 60 To 300
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 4
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 100 To 200
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 5
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 2 To 15
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)


            Case 6
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 10 To 45
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 7
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 10 To 56
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            ' ON/OFF row: a stored 1 shows ON, and any other number shows OFF.
            Case 8

                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 1 To 2
                    If index = 1 Then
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
            Case 9
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 30 To 70
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 10
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 4 To 10
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 11
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 30 To 35
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 12
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 8 To 12
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)


            Case 13
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 8 To 30
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 14
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 4 To 7
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 15
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 0 To 70
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 16
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 10 To 60
                    cboValue.Items.Add(index)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 17
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 1 To 6
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 18
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 1 To 6
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 19
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 1 To 6
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
        End Select

    End Sub

    ''' <summary>
    ''' Combo layout used for the 9D, 9E, 9K and 9L models, one case for each of the 18 rows (0 to
    ''' 17). Each numeric row lists a closed range; for example, row 2 lists 20 to 50, which is 31
    ''' items. The current cell text is then put into the combo.
    ''' </summary>
    Private Sub LoadCombosAndReturnValues9E(ByVal RowIndex As Integer)

        Select Case RowIndex

            Case 0
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 1 To 61
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)


            Case 1
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 1 To 61
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)


            Case 2
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 20 To 50
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 3
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 2 To 15
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 4
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 10 To 45
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 5
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 10 To 56
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)


            ' ON/OFF row, matching the row 6 mapping in cboValue_SelectedIndexChanged. A stored 1
            ' shows ON, and 2 or any other number shows OFF.
            Case 6
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 1 To 2
                    If index = 1 Then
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

            Case 7
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 30 To 70
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)


            Case 8
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 4 To 10
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)


            Case 9
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 30 To 35
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)


            Case 10
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 8 To 12
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)


            Case 11
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 8 To 30
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)


            Case 12
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 4 To 7
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 13
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 0 To 70
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 14
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 10 To 60
                    cboValue.Items.Add(index)
                Next

                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 15
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 1 To 6
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 16
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 1 To 6
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 17
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index As Integer = 1 To 6
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
        End Select


    End Sub

    ''' <summary>
    ''' Set in SSKUST_Load and by the Read and Send buttons. Read by the "0585" step and the error
    ''' handlers.
    ''' </summary>
    Private Enum CurrentAction
        Reading
        Writing
        None
    End Enum

End Class

' Edits a table of numbered machine settings in a spread grid and moves the values to and from a
' PLC's DM memory, one address at a time. On load the grid is filled from a model-specific XML
' file, with each row's label resolved from a resource number and a hidden column holding that
' row's DM address. Read and Send both begin by reading address 0094, which must hold "KW", and
' then 0585, which must hold the model number. Only after both checks pass do the PLC event
' handlers step DMIndex through the rows, each completed read or write issuing the next one.
' Handlers reach the grid, buttons and progress bar through Invoke, and mAction keeps a second
' sequence from starting until EndSequence or the last step returns it to None. Clicking a row
' fills a combo box with that row's allowed values, and changing the Stop on Approach row shifts
' four other timing rows by the same amount.
Imports KOSIComm
Imports System.ComponentModel
Imports System.Threading
Imports FarPoint.Win.Spread

''' <summary>
''' Form whose fields carry the state of one read or write sequence between PLC event handlers; the
''' sequence is driven entirely by events, so no method loops over the rows itself.
''' </summary>
Public Class SSKWalkerC

    ''' <summary>
    ''' Which sequence is in progress. Both button handlers refuse to start while this is not None,
    ''' and EndSequence uses it to decide which button to re-enable.
    ''' </summary>
    Private Enum CurrentAction
        Reading
        Writing
        None
    End Enum
    ''' <summary>
    ''' Model chosen in settings at load; it picks the XML layout, the default-settings file, the
    ''' combo ranges, the expected PIN at 0585 and which row is Stop on Approach.
    ''' </summary>
    Dim mMachine As MachineAndModel
    ''' <summary>
    ''' WithEvents lets the Handles clauses below bind the PLC's read and write events; when LoadPLC
    ''' assigns a new object, the bindings move to it.
    ''' </summary>
    Dim WithEvents mPLC As PLC 'define the form object with the PLC event sink
    ''' <summary>
    ''' Port handed to the PLC constructor in LoadPLC; read once when the form is created.
    ''' </summary>
    Dim PortNumber As Integer = My.Settings.Comm
    ''' <summary>
    ''' Set by ReadDone for address 0094 when the trimmed text is "KW"; AfterReadDone aborts any
    ''' step of a sequence while this is False.
    ''' </summary>
    Dim mCheckMachine As Boolean 'check machine type in GDU PB/SS
    ''' <summary>
    ''' Set by ReadDone for address 0585 when the text matches the model number; tested once, when
    ''' the 0585 read completes.
    ''' </summary>
    Dim mPassword As Boolean 'Control to allow to connect to properly MT
    Dim mCurrentMemory As Integer
    ''' <summary>
    ''' Becomes True only after every row has been read.
    ''' </summary>
    Dim mRead As Boolean
    Dim ds As New DataSet
    ''' <summary>
    ''' GridValue and DMValue are parallel: index i holds the value and the DM address of grid row
    ''' i. Load resizes both to the model's row count, and that length is what ends the read and
    ''' write sequences.
    ''' </summary>
    Dim GridValue(22) As String 'define number of values
    Dim DMValue(22) As String
    ''' <summary>
    ''' Row last clicked in the grid; cboValue_SelectedIndexChanged writes the chosen value into
    ''' this row.
    ''' </summary>
    Dim r As Integer 'for combo box
    ''' <summary>
    ''' CurStopOnApproach is the baseline Stop on Approach value against which a new choice is
    ''' measured; it comes from a completed read, a loaded default file, or the last accepted
    ''' change.
    ''' </summary>
    Dim CurStopOnApproach As Integer = 0
    Dim NewStopOnApproach As Integer = 0
    ''' <summary>
    ''' Delegate for SetStopOnApproachAdditions so that a grid cell can be set through Invoke.
    ''' </summary>
    Public Delegate Sub delGridItem(ByVal r As Integer, ByVal Val As Integer)
    Public SetGridItem As New delGridItem(AddressOf SetStopOnApproachAdditions)
    ''' <summary>
    ''' Runs SetGridValuesAfterRead on the grid's thread when the last data read completes.
    ''' </summary>
    Private SetGridValuesAfterReadSub As New delSetGridValuesAfterRead(AddressOf SetGridValuesAfterRead)
    ''' <summary>
    ''' Position in GridValue/DMValue of the address being read or written. Both buttons set it to
    ''' -1; a read sequence increments it before each data read, while a write sequence sets it to 1
    ''' after writing row 0 and increments it after each further write.
    ''' </summary>
    Dim DMIndex As Integer = 0 'DM memory address 
    Dim mAction As CurrentAction
    ''' <summary>
    ''' Count of completed steps shown on LevelBar1; reset to 0 whenever the bar is hidden.
    ''' </summary>
    Dim BarIndex As Integer = 0
    ''' <summary>
    ''' Bar updates come from PLC event handlers, so they go through this delegate and Invoke,
    ''' carrying the step count and a visibility flag.
    ''' </summary>
    Private SetLevelBar As New delLevelBar(AddressOf IndexLevelBar)
    Private Delegate Sub delLevelBar(ByVal value As Integer, ByVal State As Boolean)

    ''' <summary>
    ''' Shows value on the bar when State is True. With State False the bar and BarIndex both go
    ''' back to 0 and the bar is hidden, which is how every finished or aborted sequence clears it.
    ''' </summary>
    Private Sub IndexLevelBar(ByVal value As Integer, ByVal State As Boolean)
        LevelBar1.Value = value
        LevelBar1.Visible = State
        If State = False Then
            LevelBar1.Value = 0 'reset the BarIndex
            BarIndex = 0
            LevelBar1.Visible = False
        End If
    End Sub

    Private Delegate Sub delSetGridValuesAfterRead()
    ''' <summary>
    ''' Enables or disables a button on the form's thread through the shared common.SetButtonState
    ''' delegate, so PLC event handlers can call it.
    ''' </summary>
    Private Sub SetButtonStates(ByVal C As Control, ByVal Enable As Boolean)
        Me.Invoke(common.SetButtonState, C, Enable)
    End Sub

    Private Sub SetNewGridItemsStopOnApproach(ByVal g As DataGrid, ByVal r As Integer, ByVal Val As Integer)
        Me.Invoke(SetGridItem, g, r, Val)
    End Sub

    ''' <summary>
    ''' Writes Val shifted by the pending Stop on Approach change into column 1 of row r. For
    ''' example Val 100, NewStopOnApproach 260 and CurStopOnApproach 250 give "110".
    ''' </summary>
    Private Sub SetStopOnApproachAdditions(ByVal r As Integer, ByVal Val As Integer)
        grd.Sheets(0).SetText(r, 1, CStr(Val + NewStopOnApproach - CurStopOnApproach))
    End Sub

    ''' <summary>
    ''' Picks the settings layout for the model, binds it to the grid, translates the row labels and
    ''' opens the PLC.
    ''' </summary>
    Private Sub SystemSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mMachine = My.Settings.MT
        mAction = CurrentAction.None
        Dim ds = New DataSet
        ' Each model has its own XML file; ZTR40 has one row fewer, so its arrays hold 22 entries
        ' (0 to 21) instead of 23. Models 42 to 47 share one file and one row layout.
        Select Case mMachine
            Case MachineAndModel.KustodianWalkerZTR39
                ReDim GridValue(22)
                ReDim DMValue(22)
                ds.ReadXml(common.AppPath & "dsSSW39.xml")     '<<== Place your UserForm Settings file here
            Case MachineAndModel.KustodianWalkerZTR40
                ReDim GridValue(21)
                ReDim DMValue(21)
                ds.ReadXml(common.AppPath & "dsSSW40.xml")     '<<== Place your UserForm Settings file here
            Case MachineAndModel.KustodianWalkerZTR41
                ReDim GridValue(22)
                ReDim DMValue(22)
                ds.ReadXml(common.AppPath & "dsSSW41.xml")     '<<== Place your UserForm Settings file here
            Case MachineAndModel.KustodianWalkerZTR42, MachineAndModel.KustodianWalkerZTR43, MachineAndModel.KustodianWalkerZTR44, MachineAndModel.KustodianWalkerZTR45, MachineAndModel.KustodianWalkerZTR46, MachineAndModel.KustodianWalkerZTR47
                ReDim GridValue(22)
                ReDim DMValue(22)
                ds.ReadXml(common.AppPath & "dsSSW424344.xml")     '<<== Place your UserForm Settings file here
        End Select
        For j As Integer = 0 To GridValue.Length - 1
            GridValue(j) = "" 'set all values = "" to run macro
        Next
        'Fill the grid with Settings
        With grd.Sheets(0)
            ' Column 0 is the label, column 1 (width 0) holds the DM address that Read and Send
            ' copy into DMValue, column 2 (invisible) holds the resource number used below, and
            ' column 3 is the value being edited.
            .DataSource = Nothing
            .DataSource = ds.Tables(0)
            .Columns(0).Width = 375
            .Columns(1).Width = 0
            .Columns(3).Width = 50
            .Columns(2).Visible = False

            ' Hiding row 13 only affects display; the row is still part of every read, write and
            ' print loop.
            If mMachine = MachineAndModel.KustodianWalkerZTR47 Then
                grd.ActiveSheet.Rows(13).Visible = False 'Disable the [2nd Fertilizer Run]
            End If
        End With
        ' No machine or PIN check has passed yet, and no read has completed.
        mCheckMachine = False
        mPassword = False
        mRead = False
        Try
            Dim num As Integer
            Dim txt_resource As String
            ' Column 2 holds a resource number whose translated text replaces the label in column
            ' 0. A non-numeric entry stops the loop at that row and shows the error, leaving later
            ' labels untranslated.
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                num = CInt(ds.Tables(0).Rows(i).Item(2))
                txt_resource = MLString.ml_resource(num)
                ds.Tables(0).Rows(i).Item(0) = txt_resource
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' If the port cannot be opened, LoadPLC disables Read but the form stays open.
        LoadPLC() 'start PLC communication
    End Sub

    ''' <summary>
    ''' Shuts the PLC down when the form closes; any error from Close or Dispose is swallowed so it
    ''' does not escape the Closing handler, and the thread then pauses 250 ms.
    ''' </summary>
    Private Sub SystemSettings_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'we are ending saving the settings in the machine file
        Try
            mPLC.Close()
            mPLC.Dispose()
            mPLC = Nothing
        Catch ex As Exception
            'ignore
        End Try
        Thread.Sleep(250)
    End Sub

    ''' <summary>
    ''' Replaces any previous PLC object with a new one on PortNumber and opens it; on failure a
    ''' balloon is shown and the Read button is disabled.
    ''' </summary>
    Friend Sub LoadPLC()
        mPLC = Nothing
        mPLC = New PLC(PortNumber, 4000)
        Try
            mPLC.Open()
        Catch ex As Exception
            common.doBalloon(MLString.ml_string(1490, "Connection Failed, Check Settings and Try Again"), 5)
            btnRead.Enabled = False
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Drives the write sequence: each completed write triggers the next until every row is sent.
    ''' Example with 23 rows: row 0 is written from AfterReadDone with DMIndex set to 1, then this
    ''' handler writes rows 1 to 22; after row 22 DMIndex is 23, which exceeds TotalSize 22, so the
    ''' next call reports success, re-enables Send and Read, returns to idle and hides the bar.
    ''' </summary>
    Private Sub mPLC_AfterWriteDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone
        Dim Value(0) As Integer
        Dim TotalSize As Integer = 0
        Dim pp(1) As Object 'create an array of parameters to be passed to the delegates(ProgressBarType and value)
        TotalSize = GridValue.Length - 1
        If DMIndex > TotalSize Then
            common.doBalloon(MLString.ml_resource(1474), 4) 'Write Successful
            SetButtonStates(btnSend, True)
            SetButtonStates(btnRead, True)
            mAction = CurrentAction.None
            BarIndex = 0
            pp(0) = BarIndex
            pp(1) = False
            LevelBar1.Invoke(SetLevelBar, pp)
            Exit Sub
        End If
        ' The grid text is converted to Integer on assignment, so a cell that is empty or not a
        ' number raises an exception here.
        Value(0) = GridValue(DMIndex)
        Dim DMA As String = DMValue(DMIndex)
        mPLC.Write(PLC.MemoryType.DM, DMA, Value)
        ' DMIndex advances only after the write is issued, so it points at the next row when this
        ' handler runs again.
        DMIndex += 1
        BarIndex += 1
        pp(0) = BarIndex
        pp(1) = True
        LevelBar1.Invoke(SetLevelBar, pp)
    End Sub

    ''' <summary>
    ''' Drives the read side of both sequences in a fixed order: 0094 (machine check), then 0585
    ''' (PIN check), then either the data reads or the first write. ReadDone must already have
    ''' stored the value for the current DMIndex before this handler advances it.
    ''' </summary>
    Private Sub mPLC_AfterReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone
        ' mCheckMachine is set by the 0094 read, so a failed machine check ends the sequence at
        ' its first step.
        If mCheckMachine <> True Then
            common.doBalloon(MLString.ml_string(1674, "This is not the correct Lane Machine"))
            EndSequence()
            Exit Sub
        End If
        ' Initial is the address the completed read started at, which is how this handler tells
        ' the two check reads from data reads.
        If Initial = "0094" Then
            'we are reading the testmode
            mPLC.Read(PLC.MemoryType.DM, "0585", 1)
        ElseIf Initial = "0585" Then
            ' The PIN is checked only here; after it passes, later steps test only mCheckMachine.
            If mPassword <> True Then
                common.doBalloon(MLString.ml_string(1674, "This is not the correct Lane Machine"))
                EndSequence()
                Exit Sub
            End If
            ' DMIndex is -1 at this point, so the increment makes the first data read row 0.
            If mAction = CurrentAction.Reading Then
                DMIndex += 1
                mPLC.Read(PLC.MemoryType.DM, DMValue(DMIndex), 1)
            Else
                'we are reading the PIN, as per the testmode
                'its ok to go one write a value
                Dim Value(0) As Integer
                ' Writing starts from row 0 here; AfterWriteDone continues from row 1.
                Value(0) = GridValue(0)
                Dim DMA As String = DMValue(0)
                mPLC.Write(PLC.MemoryType.DM, DMA, Value)
                DMIndex = 1 'start at the second value
            End If
        Else
            ' Reached after each data read. Example with 23 rows: after row 22 is read DMIndex
            ' becomes 23, which passes the last index 22, so the read ends and the values are
            ' shown in the grid.
            DMIndex += 1
            If DMIndex > GridValue.Length - 1 Then
                common.doBalloon(MLString.ml_resource(841), 4) 'all Data read from unit in Bold Red Text
                mRead = True
                mAction = CurrentAction.None
                SetButtonStates(btnSend, True)
                SetButtonStates(btnPrint, True)
                SetButtonStates(btnRead, True)
                ' The grid is filled only once, after the last read, from the values ReadDone
                ' stored in GridValue.
                Me.grd.Invoke(SetGridValuesAfterReadSub) 'write into grid after last read
                Exit Sub
            Else
                mPLC.Read(PLC.MemoryType.DM, DMValue(DMIndex), 1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores the result of each read. For 0094 and 0585 it sets the check flags that AfterReadDone
    ''' tests; for any other address it stores values(0) at the current DMIndex. Every read, check
    ''' or data, advances the progress bar by one.
    ''' </summary>
    Private Sub mPLC_ReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal valuesBCD() As Integer, ByVal stringValue As String) Handles mPLC.ReadDone
        Select Case Initial
            Case "0094"
                'we are triggering the reading of the testmode
                Select Case mMachine
                    Case MachineAndModel.KustodianWalkerZTR39
                        If Trim(stringValue) = "KW" Then
                            mCheckMachine = True
                        Else
                            mCheckMachine = False
                        End If
                    Case MachineAndModel.KustodianWalkerZTR40
                        If Trim(stringValue) = "KW" Then
                            mCheckMachine = True
                        Else
                            mCheckMachine = False
                        End If
                    Case MachineAndModel.KustodianWalkerZTR41
                        If Trim(stringValue) = "KW" Then
                            mCheckMachine = True
                        Else
                            mCheckMachine = False
                        End If
                    Case MachineAndModel.KustodianWalkerZTR42, MachineAndModel.KustodianWalkerZTR43, MachineAndModel.KustodianWalkerZTR44, MachineAndModel.KustodianWalkerZTR45, MachineAndModel.KustodianWalkerZTR46, MachineAndModel.KustodianWalkerZTR47
                        If Trim(stringValue) = "KW" Then
                            mCheckMachine = True
                        Else
                            mCheckMachine = False
                        End If
                End Select
            Case "0585"
                'we are reading the PIN, as per the testmode
                Select Case mMachine
                    Case MachineAndModel.KustodianWalkerZTR39
                        If stringValue = "39" Then
                            mPassword = True
                        Else
                            mPassword = False
                        End If
                    Case MachineAndModel.KustodianWalkerZTR40
                        If stringValue = "40" Then
                            mPassword = True
                        Else
                            mPassword = False
                        End If
                    Case MachineAndModel.KustodianWalkerZTR41
                        If stringValue = "41" Then
                            mPassword = True
                        Else
                            mPassword = False
                        End If
                    Case MachineAndModel.KustodianWalkerZTR42, MachineAndModel.KustodianWalkerZTR43, MachineAndModel.KustodianWalkerZTR44, MachineAndModel.KustodianWalkerZTR45, MachineAndModel.KustodianWalkerZTR46, MachineAndModel.KustodianWalkerZTR47
                        If stringValue = "42" Or stringValue = "43" Or stringValue = "44" Or stringValue = "45" Or stringValue = "46" Or stringValue = "47" Then
                            mPassword = True
                        Else
                            mPassword = False
                        End If
                End Select
            Case Else
                ' Data read: values(0) goes into the row being read and is converted to String by
                ' the assignment.
                GridValue(DMIndex) = values(0)
        End Select
        '
        'progress bar
        BarIndex += 1
        ' The bar count includes the two check reads, so a full 23-row read advances it 25 times.
        Dim pp(1) As Object 'create an array of parameters to be passed to the delegates(ProgressBarType and value)
        pp(0) = BarIndex
        pp(1) = True
        LevelBar1.Invoke(SetLevelBar, pp)
    End Sub

    ''' <summary>
    ''' Shows a message through common.RunMsg on the form's thread.
    ''' </summary>
    Private Sub SetandRunMessageBox(ByVal ID As Integer, ByVal txt As String)
        Me.Invoke(common.RunMsg, ID, txt)
    End Sub

    ''' <summary>
    ''' Ends an aborted sequence: the button for the current action is re-enabled, mAction returns
    ''' to None so either button can start again, and the bar is reset and hidden.
    ''' </summary>
    Private Sub EndSequence()
        If mAction = CurrentAction.Writing Then
            SetButtonStates(btnSend, True)
        Else
            SetButtonStates(btnRead, True)
        End If
        mAction = CurrentAction.None
        LevelBar1.Invoke(SetLevelBar, New Object() {0, False})
    End Sub

    ''' <summary>
    ''' No further read is issued from here; the sequence ends and its button comes back.
    ''' </summary>
    Private Sub mPLC_ReadError(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.ReadError
        common.doBalloon(MLString.ml_string(1472, "Read Timed Out"), 3)
        EndSequence()
    End Sub

    ''' <summary>
    ''' A write timeout ends the sequence with Send re-enabled, since mAction is still Writing.
    ''' </summary>
    Private Sub mPLC_WriteError(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.WriteError
        common.doBalloon(MLString.ml_string(1473, "Write Timed Out"), 3)
        EndSequence()
    End Sub

    'Read Values
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        ' Reads every row's value from the PLC into the grid; a click while any sequence runs does
        ' nothing. DMIndex starts at -1 so the first data read lands on row 0 after the two
        ' checks, and the DM addresses come from column 1.
        If mAction <> CurrentAction.None Then Exit Sub
        btnRead.Enabled = False
        LevelBar1.Value = 0
        DMIndex = -1
        For j As Integer = 0 To GridValue.Length - 1
            DMValue(j) = grd.Sheets(0).GetText(j, 1)
        Next

        mAction = CurrentAction.Reading
        ' Starts the chain with the machine check; everything after this happens in the PLC event
        ' handlers.
        mPLC.Read(PLC.MemoryType.DM, "0094", 1)
    End Sub

    ''' <summary>
    ''' Copies every row's value (column 3) and address (column 1) into the arrays, then starts the
    ''' same two checks as a read; AfterReadDone writes row 0 once they pass and AfterWriteDone
    ''' writes the rest.
    ''' </summary>
    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        If mAction <> CurrentAction.None Then Exit Sub
        btnSend.Enabled = False
        LevelBar1.Value = 0
        DMIndex = -1

        'Set GridValue
        For j As Integer = 0 To GridValue.Length - 1
            ' Cells are copied as text; conversion to Integer happens as each write is issued.
            GridValue(j) = grd.Sheets(0).GetText(j, 3)
            DMValue(j) = grd.Sheets(0).GetText(j, 1)
        Next

        mAction = CurrentAction.Writing
        mPLC.Read(PLC.MemoryType.DM, "0094", 1)
    End Sub

    ''' <summary>
    ''' Copies every value read into column 3 and takes the Stop on Approach value as the new
    ''' baseline: row 18 for ZTR40, row 19 for the other models. The string is converted to Integer
    ''' on assignment.
    ''' </summary>
    Private Sub SetGridValuesAfterRead()
        For item As Integer = 0 To GridValue.GetLength(0) - 1 'set the GridValues after Read done
            grd.Sheets(0).SetText(item, 3, GridValue(item))
            If mMachine = MachineAndModel.KustodianWalkerZTR39 Then
                If item = 19 Then
                    CurStopOnApproach = GridValue(item)
                End If
            ElseIf mMachine = MachineAndModel.KustodianWalkerZTR40 Then
                If item = 18 Then
                    CurStopOnApproach = GridValue(item)
                End If
            ElseIf mMachine = MachineAndModel.KustodianWalkerZTR41 Then
                If item = 19 Then
                    CurStopOnApproach = GridValue(item)
                End If
            ElseIf mMachine = MachineAndModel.KustodianWalkerZTR42 OrElse mMachine = MachineAndModel.KustodianWalkerZTR43 OrElse mMachine = MachineAndModel.KustodianWalkerZTR44 OrElse mMachine = MachineAndModel.KustodianWalkerZTR45 OrElse mMachine = MachineAndModel.KustodianWalkerZTR46 OrElse mMachine = MachineAndModel.KustodianWalkerZTR47 Then
                If item = 19 Then
                    CurStopOnApproach = GridValue(item)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Puts the chosen value into the clicked row, and when that row is the model's Stop on
    ''' Approach row (18 for ZTR40, 19 otherwise) shifts the dependent rows by the change.
    ''' </summary>
    Private Sub cboValue_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboValue.SelectedIndexChanged
        'set grid value to the selected combo box list item
        grd.Sheets(0).SetText(r, 3, cboValue.Text)
        'check if "Stop on Approach" values need to be adjusted
        If mMachine = MachineAndModel.KustodianWalkerZTR39 Then
            If r = 19 Then
                StopOnApproachCalc(r)
            End If
        ElseIf mMachine = MachineAndModel.KustodianWalkerZTR40 Then
            If r = 18 Then
                StopOnApproachCalc(r)
            End If
        ElseIf mMachine = MachineAndModel.KustodianWalkerZTR41 Then
            If r = 19 Then
                StopOnApproachCalc(r)
            End If
        ElseIf mMachine = MachineAndModel.KustodianWalkerZTR42 OrElse mMachine = MachineAndModel.KustodianWalkerZTR43 OrElse mMachine = MachineAndModel.KustodianWalkerZTR44 OrElse mMachine = MachineAndModel.KustodianWalkerZTR45 OrElse mMachine = MachineAndModel.KustodianWalkerZTR46 OrElse mMachine = MachineAndModel.KustodianWalkerZTR47 Then
            If r = 19 Then
                StopOnApproachCalc(r)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the change in Stop on Approach to rows 14 to 17, for every model, only if all four
    ''' stay within 90 to 200. Example: baseline 250, new 260 gives a difference of 10; rows at 120,
    ''' 150, 180 and 195 would become 130, 160, 190 and 205, and since 205 is above 200 nothing
    ''' changes, the message is shown and the row goes back to 250. If all four fit they are written
    ''' and 260 becomes the baseline.
    ''' </summary>
    Private Sub StopOnApproachCalc(ByVal r As Integer)
        ' CInt raises an exception if this cell, or any of rows 14 to 17 below, is empty or not
        ' numeric.
        NewStopOnApproach = CInt(grd.Sheets(0).GetText(r, 3))
        Dim Difference As Integer = 0
        Dim NewValue As Integer = 0
        Dim In_D_15 As Integer = CInt(grd.Sheets(0).GetText(14, 3))
        Dim In_D_60 As Integer = CInt(grd.Sheets(0).GetText(15, 3))
        Dim In_D_IN As Integer = CInt(grd.Sheets(0).GetText(16, 3))
        Dim In_D_30 As Integer = CInt(grd.Sheets(0).GetText(17, 3))
        Dim NewIn_D_15 As Integer = 0
        Dim NewIn_D_60 As Integer = 0
        Dim NewIn_D_IN As Integer = 0
        Dim NewIn_D_30 As Integer = 0
        Dim ErrorCount As Integer = 0
        ' CurStopOnApproach is 0 until a read or default load sets it, so a change made before
        ' either shifts the rows by the full new value.
        Difference = NewStopOnApproach - CurStopOnApproach '="Stop On Approach" has been modified, calculate the difference
        NewValue = CInt(grd.Sheets(0).GetText(14, 3)) + Difference
        If NewValue < 90 Or NewValue > 200 Then
            ErrorCount = ErrorCount + 1
        Else
            NewIn_D_15 = NewValue
        End If
        NewValue = CInt(grd.Sheets(0).GetText(15, 3)) + Difference
        If NewValue < 90 Or NewValue > 200 Then
            ErrorCount = ErrorCount + 1
        Else
            NewIn_D_60 = NewValue
        End If
        NewValue = CInt(grd.Sheets(0).GetText(16, 3)) + Difference
        If NewValue < 90 Or NewValue > 200 Then
            ErrorCount = ErrorCount + 1
        Else
            NewIn_D_IN = NewValue
        End If
        NewValue = CInt(grd.Sheets(0).GetText(17, 3)) + Difference
        If NewValue < 90 Or NewValue > 200 Then
            ErrorCount = ErrorCount + 1
        Else
            NewIn_D_30 = NewValue
        End If
        ' All four rows change together or none does.
        If ErrorCount = 0 Then
            grd.Sheets(0).SetText(14, 3, CStr(NewIn_D_15))
            grd.Sheets(0).SetText(15, 3, CStr(NewIn_D_60))
            grd.Sheets(0).SetText(16, 3, CStr(NewIn_D_IN))
            grd.Sheets(0).SetText(17, 3, CStr(NewIn_D_30))
        Else
            MsgBox(MLString.ml_string(1678, "Change in [Stop on Approach] has caused invalid values in 1 of the following: ") + MLString.ml_string(1679, "[Drop Squeegee], [Start Oil], [Drop Duster], [Start Cleaner Pump].  Please Adjust Stop On Approach"))
            ' The row and the combo go back to the baseline, which itself stays unchanged.
            grd.Sheets(0).SetText(r, 3, CStr(CurStopOnApproach))
            cboValue.Text = CStr(CurStopOnApproach)
            Exit Sub
        End If
        CurStopOnApproach = NewStopOnApproach
    End Sub

    ''' <summary>
    ''' Writes each grid row as "label = value" to a text file in the application folder, replacing
    ''' any earlier one, then opens it with the program the system associates with the file. Hidden
    ''' rows are included.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Dim file As String = ""
        file = "DefaultZTRSettings.txt"
        Dim sw As New Global.System.IO.StreamWriter(common.AppPath & file)

        For index As Integer = 0 To grd.Sheets(0).Rows.Count - 1
            sw.WriteLine(grd.Sheets(0).GetText(index, 0) + " = " + grd.Sheets(0).GetText(index, 3))
        Next
        sw.Close()
        Process.Start(common.AppPath & file)
    End Sub

    ''' <summary>
    ''' Loads one value per row, in row order, from the model's defaults text file into column 3. A
    ''' missing file raises on opening, so the grid is left as it was and a balloon is shown.
    ''' </summary>
    Private Sub btnDisplayDefaultSettings_Click(sender As Object, e As EventArgs) Handles btnDisplayDefaultSettings.Click
        Dim file As String = ""
        Select Case mMachine
            Case MachineAndModel.KustodianWalkerZTR39
                file = "DefaultZTR39Settings.txt"
            Case MachineAndModel.KustodianWalkerZTR40
                file = "DefaultZTR40Settings.txt"
            Case MachineAndModel.KustodianWalkerZTR41
                file = "DefaultZTR41Settings.txt"
            Case MachineAndModel.KustodianWalkerZTR42, MachineAndModel.KustodianWalkerZTR43, MachineAndModel.KustodianWalkerZTR44, MachineAndModel.KustodianWalkerZTR45, MachineAndModel.KustodianWalkerZTR46, MachineAndModel.KustodianWalkerZTR47
                file = "DefaultZTR424344Settings.txt"
        End Select
        Select Case mMachine
            Case MachineAndModel.KustodianWalkerZTR39
                file = "DefaultZTR39Settings.txt"
        End Select
        Try
            Dim sr As New Global.System.IO.StreamReader(common.AppPath & file) 'read file
            ' If the file has fewer lines than the grid has rows, ReadLine returns Nothing for the
            ' remaining rows.
            For i As Integer = 0 To grd.Sheets(0).Rows.Count - 1
                grd.Sheets(0).SetText(i, 3, sr.ReadLine())
            Next
            sr.Close()
            ' TryParse leaves 0 in CurStopOnApproach when the Stop on Approach cell is not a
            ' number.
            Integer.TryParse(grd.Sheets(0).GetText(If(mMachine = MachineAndModel.KustodianWalkerZTR40, 18, 19), 3), CurStopOnApproach)
            ' Send and Print become available without a machine read, and the loaded Stop on
            ' Approach is the baseline for StopOnApproachCalc.
            btnSend.Enabled = True 'Make [Send Setting to PLC] button available
            btnPrint.Enabled = True
        Catch ex As Exception
            common.doBalloon(MLString.ml_string(1676, "Cannot find Default File"), 3) 'data file not found
        End Try
    End Sub

    ''' <summary>
    ''' Remembers the clicked row for the combo box and fills the combo with that row's allowed
    ''' values for the current model.
    ''' </summary>
    Private Sub grd_CellClick(sender As Object, e As CellClickEventArgs) Handles grd.CellClick
        r = e.Row
        lblProperty.Text = MLString.ml_string(1677, "Select Value for: ") + grd.Sheets(0).GetText(r, 0)
        Select Case mMachine
            Case MachineAndModel.KustodianWalkerZTR39
                LoadCombosAndValuesZTR39(r)
            Case MachineAndModel.KustodianWalkerZTR40
                LoadCombosAndValuesZTR40(r)
            Case MachineAndModel.KustodianWalkerZTR41
                LoadCombosAndValuesZTR41(r)
            Case MachineAndModel.KustodianWalkerZTR42, MachineAndModel.KustodianWalkerZTR43, MachineAndModel.KustodianWalkerZTR44, MachineAndModel.KustodianWalkerZTR45, MachineAndModel.KustodianWalkerZTR46, MachineAndModel.KustodianWalkerZTR47
                LoadCombosAndValuesZTR424344(r)
        End Select
    End Sub

    ''' <summary>
    ''' Each case clears the combo, lists the allowed whole numbers for the row and shows the row's
    ''' current value; the Text assignment shows the cell value even if it is outside the list. Rows
    ''' 14 to 17 offer 90 to 200, the same bounds StopOnApproachCalc enforces. A row number with no
    ''' case leaves the combo as it was.
    ''' </summary>
    Private Sub LoadCombosAndValuesZTR39(r As Integer)

        Select Case r
            Case 0 'Engage Conveyor of Trolley [2 ~ 90]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 2 To 90
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 1 'Start Fertilizer [1 ~ 61]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 1 To 61
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 2 '2nd Start Fertilizer [1 ~ 61]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 1 To 61
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 3 'Start Ad-Lib Mode [1 ~ 20]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 1 To 20
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 4 'Start Bottle Cleaner [80 ~ 120]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 80 To 120
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 5 'Stop Bottle Cleanter [40 ~ 57]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 40 To 57
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 6 'Start Squeegee [30 ~ 47]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 30 To 47
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 7 'Start Rebirth [8 ~ 12]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 8 To 12
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 8 'Start Polish [8 ~ 30]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 8 To 30
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 9
                cboValue.Items.Clear()
                cboValue.Visible = True
                lblProperty.Text = lblProperty.Text
                For i As Integer = 5 To 7
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 10
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 0 To 70
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 11
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 0 To 50
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 12
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 0 To 10
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 13
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 20 To 100
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 14
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 90 To 200
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 15
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 90 To 200
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 16
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 90 To 200
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 17
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 90 To 200
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 18
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 80 To 150
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            ' Stop on Approach row for this model, offering 190 to 300; choosing a value here
            ' triggers StopOnApproachCalc.
            Case 19
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 190 To 300
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 20
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 120 To 140
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 21
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 120 To 140
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 22
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 515 To 540
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
        End Select
    End Sub

    ''' <summary>
    ''' Same ranges as ZTR39 without the second fertilizer row, so from row 2 on each row is one
    ''' lower: Stop on Approach is row 18 and the last row is 21.
    ''' </summary>
    Private Sub LoadCombosAndValuesZTR40(r As Integer)

        Select Case r
            Case 0 'Engage Conveyor of Trolley [2 ~ 90]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 2 To 90
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 1 'Start Fertilizer [1 ~ 61]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 1 To 61
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 2 'Start Ad-Lib Mode [1 ~ 20]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 1 To 20
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 3 'Start Bottle Cleaner [80 ~ 120]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 80 To 120
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 4 'Stop Bottle Cleanter [40 ~ 57]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 40 To 57
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 5 'Start Squeegee [30 ~ 47]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 30 To 47
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 6 'Start Rebirth [8 ~ 12]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 8 To 12
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 7 'Start Polish [8 ~ 30]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 8 To 30
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 8
                cboValue.Items.Clear()
                cboValue.Visible = True
                lblProperty.Text = lblProperty.Text
                For i As Integer = 5 To 7
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 9
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 0 To 70
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 10
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 0 To 50
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 11
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 0 To 10
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 12
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 20 To 100
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 13
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 90 To 200
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 14
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 90 To 200
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 15
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 90 To 200
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 16
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 90 To 200
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 17
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 80 To 150
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            ' Stop on Approach row for this model, which is why ZTR40 uses 18 where the other
            ' models use 19.
            Case 18
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 190 To 300
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 19
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 120 To 140
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 20
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 120 To 140
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 21
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 515 To 540
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
        End Select
    End Sub

    ''' <summary>
    ''' Ranges match ZTR39 row for row, including Stop on Approach at row 19.
    ''' </summary>
    Private Sub LoadCombosAndValuesZTR41(r As Integer)

        Select Case r
            Case 0 'Engage Conveyor of Trolley [2 ~ 90]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 2 To 90
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 1 'Start Fertilizer [1 ~ 61]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 1 To 61
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 2 '2nd Start Fertilizer [1 ~ 61]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 1 To 61
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 3 'Start Ad-Lib Mode [1 ~ 20]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 1 To 20
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 4 'Start Bottle Cleaner [80 ~ 120]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 80 To 120
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 5 'Stop Bottle Cleanter [40 ~ 57]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 40 To 57
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 6 'Start Squeegee [30 ~ 47]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 30 To 47
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 7 'Start Rebirth [8 ~ 12]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 8 To 12
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 8 'Start Polish [8 ~ 30]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 8 To 30
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 9
                cboValue.Items.Clear()
                cboValue.Visible = True
                lblProperty.Text = lblProperty.Text
                For i As Integer = 5 To 7
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 10
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 0 To 70
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 11
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 0 To 50
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 12
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 0 To 10
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 13
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 20 To 100
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 14
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 90 To 200
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 15
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 90 To 200
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 16
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 90 To 200
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 17
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 90 To 200
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 18
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 80 To 150
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 19
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 190 To 300
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 20
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 120 To 140
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 21
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 120 To 140
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 22
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 515 To 540
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
        End Select
    End Sub

    ''' <summary>
    ''' Used for models 42 to 47. It differs from ZTR39 in row 2, which lists 20 to 550 in steps of
    ''' 10 (54 entries), and in rows 20 and 21, which list 120 to 1000 (881 entries each).
    ''' </summary>
    Private Sub LoadCombosAndValuesZTR424344(r As Integer)

        Select Case r
            Case 0 'Engage Conveyor of Trolley [2 ~ 90]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 2 To 90
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 1 'Start Fertilizer [1 ~ 61]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 1 To 61
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 2 '2nd Start Fertilizer [20 ~ 550]
                cboValue.Items.Clear()
                cboValue.Visible = True
                ' Only multiples of ten are offered, so a cell value such as 25 can still be shown
                ' but not picked from the list.
                For i As Integer = 20 To 550 Step 10
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 3 'Start Ad-Lib Mode [1 ~ 20]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 1 To 20
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 4 'Start Bottle Cleaner [80 ~ 120]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 80 To 120
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 5 'Stop Bottle Cleanter [40 ~ 57]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 40 To 57
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 6 'Start Squeegee [30 ~ 47]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 30 To 47
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 7 'Start Rebirth [8 ~ 12]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 8 To 12
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 8 'Start Polish [8 ~ 30]
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 8 To 30
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 9
                cboValue.Items.Clear()
                cboValue.Visible = True
                lblProperty.Text = lblProperty.Text
                For i As Integer = 5 To 7
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 10
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 0 To 70
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 11
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 0 To 50
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 12
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 0 To 10
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 13
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 20 To 100
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 14
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 90 To 200
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 15
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 90 To 200
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 16
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 90 To 200
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 17
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 90 To 200
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 18
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 80 To 150
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 19
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 190 To 300
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 20
                cboValue.Items.Clear()
                cboValue.Visible = True
                ' All 881 entries are added one at a time each time this row is clicked.
                For i As Integer = 120 To 1000
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 21
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 120 To 1000
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 22
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 515 To 540
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
        End Select
    End Sub

End Class

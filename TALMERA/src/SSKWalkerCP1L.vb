' Reads and writes a table of 23 settings between a grid and DM memory of a controller reached
' through a PLCTC object, with full support for the ZTR48 and ZTR49 models. The Read and Send
' buttons both start the same way: they read address 0094 and then 0585. The ReadDone handler
' records whether each returned string matches the expected text, and AfterReadDone then either
' ends the sequence or moves to the next step. Reading walks DMIndex through the addresses held in
' grid column 1 and copies the results into column 3 at the end. Sending writes the column 3
' values one per AfterWriteDone event. mAction blocks a second sequence while one is running, and
' changing row 19 through the combo box shifts rows 14 to 17 by the same amount.
Imports System.Threading

Public Class SSKWalkerCP1L
    'System Settings Form
    Private WithEvents mPLC As PLCTC  'our PLC communication object that we generated for this project
    ''' <summary>
    ''' Read from the user settings once, when the form is constructed, and passed to PLCTC in
    ''' LoadPLC.
    ''' </summary>
    Dim PortNumber As Integer = My.Settings.Comm
    ''' <summary>
    ''' Set by ReadDone for address 0094 and tested by AfterReadDone on every completed read, so a
    ''' mismatch stops reading and sending alike.
    ''' </summary>
    Private mCheckMachine As Boolean
    ''' <summary>
    ''' Set by ReadDone for address 0585 from the model-specific expected string, and tested once in
    ''' AfterReadDone before any data address is touched.
    ''' </summary>
    Private mPassword As Boolean
    Private mCurrentMemory As Integer
    Private mRead As Boolean
    ''' <summary>
    ''' Only None lets btnRead or btnSend start a sequence. EndSequence and the two completion
    ''' branches set it back to None, so a sequence that raises neither a done nor an error event
    ''' leaves both buttons blocked.
    ''' </summary>
    Private Enum CurrentAction
        Reading
        Writing
        None
    End Enum

    Dim ds As New DataSet
    ''' <summary>
    ''' Parallel arrays indexed by grid row: DMValue(i) holds the address text from column 1 and
    ''' GridValue(i) holds the value for column 3, for rows 0 through 22.
    ''' </summary>
    Dim GridValue(0 To 22) As String
    Dim DMValue(0 To 22) As String
    Dim r As Integer
    ''' <summary>
    ''' Stop-on-approach value the grid last accepted; StopOnApproachCalc measures each new choice
    ''' against it.
    ''' </summary>
    Dim CurStopOnApproach As Integer = 0
    Dim NewStopOnApproach As Integer = 0
    Public SetGridItem As New delGridItem(AddressOf SetStopOnApproachAdditions)
    Private Delegate Sub delLevelBar(ByVal value As Integer, ByVal State As Boolean)
    Private Delegate Sub delSetGridValuesAfterRead()
    Private SetGridValuesAfterReadSub As New delSetGridValuesAfterRead(AddressOf SetGridValuesAfterRead)
    ''' <summary>
    ''' Index into GridValue/DMValue for the current transfer. Both buttons set it to -1 so that
    ''' reading can pre-increment it to 0.
    ''' </summary>
    Private DMIndex As Integer = 0
    Private mAction As CurrentAction
    ''' <summary>
    ''' Counts steps for the level bar. IndexLevelBar resets it to 0 when it hides the bar.
    ''' </summary>
    Private BarIndex As Integer = 0
    Private SetLevelBar As New delLevelBar(AddressOf IndexLevelBar)
    Private mMachine As MachineAndModel
    ''' <summary>
    ''' Sets the bar value and visibility. A False state also zeroes the bar and BarIndex, so the
    ''' next sequence counts up from 0.
    ''' </summary>
    Private Sub IndexLevelBar(ByVal value As Integer, ByVal State As Boolean) 'this is used for the levelbar to increment and make it visible/invisible with each swivel write/read to the machine
        Me.LevelBar1.Value = value
        Me.LevelBar1.Visible = State
        If State = False Then
            Me.LevelBar1.Value = 0
            BarIndex = 0
            Me.LevelBar1.Visible = False
        End If

    End Sub
    Private Sub SetButtonStates(ByVal C As Control, ByVal Enable As Boolean)
        ' Runs the shared SetButtonState delegate through Invoke, on the thread that owns the
        ' form, because PLC event handlers call this.
        Me.Invoke(common.SetButtonState, C, Enable)
    End Sub


    Public Delegate Sub delGridItem(ByVal r As Integer, ByVal Val As Integer)
    Private Sub SetNewGridItemsStopOnApproach(ByVal g As DataGrid, ByVal r As Integer, ByVal Val As Integer)
        Me.Invoke(SetGridItem, g, r, Val)
    End Sub
    Private Sub SetStopOnApproachAdditions(ByVal r As Integer, ByVal Val As Integer)
        ' Shifts Val by the change in stop-on-approach and writes the result to column 1 of row r;
        ' e.g. Val 150, New 210, Cur 200 gives 160.
        Me.grd.Sheets(0).SetText(r, 1, (Val + NewStopOnApproach) - CurStopOnApproach)
    End Sub
    Private Sub SystemSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mMachine = My.Settings.MT
        mAction = CurrentAction.None
        Dim ds As New DataSet
        ' Only ZTR48 and ZTR49 load a layout; their XML supplies the 23 rows with a label, an
        ' address, a resource id and a value.
        Select Case mMachine
            Case MachineAndModel.KustodianWalkerZTR49, MachineAndModel.KustodianWalkerZTR48
                ReDim GridValue(0 To 22)
                ReDim DMValue(0 To 22)
                ds.ReadXml(AppPath() & "dsSSW424344.xml")
        End Select
        For i = 0 To GridValue.Length - 1
            GridValue(i) = ""
        Next
        Dim sheet As FarPoint.Win.Spread.SheetView = grd.Sheets(0)
        ' Clearing the source first forces the sheet to rebind to the freshly read table.
        sheet.DataSource = Nothing
        sheet.DataSource = ds.Tables(0)
        sheet.Columns(0).Width = 375
        ' Column 1 keeps the DM addresses at zero width, column 2 holds the resource ids and is
        ' hidden, and column 3 shows the values.
        sheet.Columns(1).Width = 0
        sheet.Columns(3).Width = 50
        sheet.Columns(2).Visible = False
        If mMachine = MachineAndModel.KustodianWalkerZTR48 Or mMachine = MachineAndModel.KustodianWalkerZTR49 Then
            grd.ActiveSheet.Rows(13).Visible = False
        End If
        mCheckMachine = False
        mPassword = False
        mRead = False
        Try
            ' Replaces each row's label with the localized text for the id in column 2. A bad id
            ' stops the loop at that row and shows the error.
            For i = 0 To ds.Tables(0).Rows.Count - 1
                Dim val As Integer
                Dim t As String
                val = CInt(ds.Tables(0).Rows(i)(2))
                t = ml_resource(val)
                ds.Tables(0).Rows(i)(0) = t
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        LoadPLC()
    End Sub
    Private Sub SystemSettings_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Try
            ' Any failure while closing is ignored so the form can still close. The thread then
            ' waits 250 ms before returning.
            mPLC.Close()
            mPLC.Dispose()
            mPLC = Nothing
        Catch ex As Exception
        End Try
        Thread.Sleep(250)
    End Sub
    Friend Sub LoadPLC()
        mPLC = Nothing
        ' Always builds a new connection; a failed Open leaves the object in place but disables
        ' btnRead.
        mPLC = New PLCTC(PortNumber)
        'here we set the port number...NOTE: you probably don't want to hard code in a value, this value should be saved in the
        'user's settings....
        Try
            mPLC.Open()
        Catch ex As Exception
            'We had a problem connecting 

            doBalloon(ml_string(1490, "Connection Failed, Check Settings and Try Again"), 5)
            btnRead.Enabled = False
        End Try
    End Sub
#Region "DO NOT MODIFY BELOW THIS LINE********************************************************************"

    Private Sub mPLC_AfterWriteDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone

        ' Writing, one step: values(0) goes to DMValue(DMIndex). The 0585 branch of AfterReadDone
        ' already wrote index 0 and set DMIndex to 1, so this handler covers 1 through 22 and
        ' finishes when DMIndex reaches 23.
        Dim values(0) As Integer '為指指定PLC寫入的陣列
        Dim LengthGridValue As Integer
        LengthGridValue = GridValue.Length - 1
        Dim args(1) As Object

        ' All 23 values are written, so the buttons come back, mAction returns to None and the bar
        ' is hidden and reset.
        If DMIndex > LengthGridValue Then

            Call common.doBalloon(ml_resource(1474), 4)
            SetButtonStates(Me.btnSend, True)
            SetButtonStates(Me.btnRead, True)
            mAction = CurrentAction.None
            BarIndex = 0
            args(0) = BarIndex
            args(1) = False
            Me.LevelBar1.Invoke(SetLevelBar, args)
            Exit Sub
        End If
        ' CInt fails on a non-numeric cell, so every column 3 value must hold an integer before
        ' Send.
        values(0) = CInt(GridValue(DMIndex))
        Dim Address As String = DMValue(DMIndex)
        mPLC.Write(PLCTC.MemoryType.DM, Address, 1, values)
        DMIndex += 1
        BarIndex += 1
        args(0) = BarIndex
        args(1) = True
        Me.LevelBar1.Invoke(SetLevelBar, args)
    End Sub

    Private Sub mPLC_AfterReadDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone

        ' Relies on ReadDone for the same read having already set mCheckMachine.
        If mCheckMachine = False Then
            common.doBalloon(ml_string(1674, "This is not the correct Lane Machine"), -1)
            EndSequence()
            Exit Sub
        End If
        ' The address of the finished read selects the step: 0094 leads to the 0585 read, 0585
        ' starts data transfer, and any other address is a data read.
        If Initial = "0094" Then
            mPLC.Read(PLCTC.MemoryType.DM, "0585", 1)
        ElseIf Initial = "0585" Then
            If mPassword = False Then
                common.doBalloon(ml_string(1674, "This is not the correct Lane Machine"), -1)
                EndSequence()
                Exit Sub

            End If
            If mAction = CurrentAction.Reading Then
                ' DMIndex goes from -1 to 0 here, so the first data read uses the address in row
                ' 0.
                DMIndex += 1
                Dim Address As String = DMValue(DMIndex)
                mPLC.Read(PLCTC.MemoryType.DM, Address, 1)
            Else 'writing
                Dim values(0) As Integer '為指指定PLC寫入的陣列
                values(0) = CInt(GridValue(0))

                ' The first data write happens here; AfterWriteDone carries the sequence on from
                ' index 1.
                mPLC.Write(PLCTC.MemoryType.DM, DMValue(0), 1, values)
                DMIndex = 1 'next

            End If


        Else
            ' Moves to the next row after ReadDone has stored the value for the current one.
            DMIndex += 1
            ' After row 22 has been read, DMIndex becomes 23. The values are then pushed into the
            ' grid through Invoke, and Send and Print are enabled.
            If DMIndex > GridValue.Length - 1 Then
                common.doBalloon(ml_resource(841), 4)
                mRead = True
                mAction = CurrentAction.None
                Call SetButtonStates(Me.btnSend, True)
                Call SetButtonStates(Me.btnPrint, True)
                Call SetButtonStates(Me.btnRead, True)
                Me.grd.Invoke(SetGridValuesAfterReadSub)
            Else
                mPLC.Read(PLCTC.MemoryType.DM, DMValue(DMIndex), 1)
            End If
        End If

    End Sub
    Private Sub mPLC_ReadDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal stringValue() As String) Handles mPLC.ReadDone
        Select Case Initial
            Case "0094"
                Select Case mMachine
                    Case MachineAndModel.KustodianWalkerZTR48, MachineAndModel.KustodianWalkerZTR49
                        ' Both checks compare the returned string with fixed text. For any other
                        ' model the flags keep their previous values, which Load set to False.
                        If Trim(stringValue(0)) = "KW" Then
                            mCheckMachine = True
                        Else
                            mCheckMachine = False
                        End If

                End Select

            Case "0585"
                Select Case mMachine
                    Case MachineAndModel.KustodianWalkerZTR48
                        If stringValue(0) = "48" Then
                            mPassword = True
                        Else
                            mPassword = False
                        End If
                    Case MachineAndModel.KustodianWalkerZTR49
                        If stringValue(0) = "49" Then
                            mPassword = True
                        Else
                            mPassword = False
                        End If
                End Select

            Case Else
                ' Stores the read value at DMIndex, which AfterReadDone advanced before it issued
                ' this read.
                GridValue(Me.DMIndex) = CStr(values(0))

        End Select
        ' Every completed read moves the bar, including the two check reads, so a full read takes
        ' 25 steps.
        Me.BarIndex += 1
        Dim args(1) As Object
        args(0) = BarIndex
        args(1) = True
        Me.LevelBar1.Invoke(SetLevelBar, args)
    End Sub
    Private Sub SetandRunMessageBox(ByVal ID As Integer, ByVal txt As String)
        Me.Invoke(common.RunMsg, ID, txt)
    End Sub
    Private Sub EndSequence()
        ' Re-enables only the button that started the sequence, then hides and resets the bar.
        If mAction = CurrentAction.Writing Then
            SetButtonStates(Me.btnSend, True)
        Else
            SetButtonStates(Me.btnRead, True)
        End If
        mAction = CurrentAction.None
        Me.LevelBar1.Invoke(SetLevelBar, New Object() {0, False})
    End Sub
    Private Sub mPLC_ReadError(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.ReadError
        common.doBalloon(ml_string(1472, "Read Timed Out"), 3)
        EndSequence()
    End Sub

    Private Sub mPLC_WriteError(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.WriteError
        Call common.doBalloon(ml_string(1473, "Write Timed Out"), 3)
        EndSequence()

    End Sub
#End Region
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        If mAction <> CurrentAction.None Then Exit Sub
        Me.btnRead.Enabled = False
        Me.LevelBar1.Value = 0
        ' Captures the address column once, so edits to the grid during the read do not change the
        ' target addresses.
        DMIndex = -1
        For i = 0 To GridValue.Length - 1
            DMValue(i) = Me.grd.Sheets(0).GetText(i, 1)
        Next
        mAction = CurrentAction.Reading
        mPLC.Read(PLCTC.MemoryType.DM, "0094", 1)
    End Sub
    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        If mAction <> CurrentAction.None Then Exit Sub

        Me.btnSend.Enabled = False
        Me.LevelBar1.Value = 0
        DMIndex = -1
        ' Takes a snapshot of both the values and the addresses before the check reads start. The
        ' writes then send what the grid held at click time.
        For i = 0 To GridValue.Length - 1
            GridValue(i) = Me.grd.Sheets(0).GetText(i, 3)
            DMValue(i) = Me.grd.Sheets(0).GetText(i, 1)
        Next

        mAction = CurrentAction.Writing
        mPLC.Read(PLCTC.MemoryType.DM, "0094", 1)
    End Sub
    Private Sub SetGridValuesAfterRead()
        Dim i As Integer
        ' Copies every read value into column 3 and records the row that holds stop-on-approach.
        ' That row is 18 for ZTR40 and 19 for the other listed models.
        For i = 0 To GridValue.GetLength(0) - 1
            grd.Sheets(0).SetText(i, 3, GridValue(i))
            Select Case mMachine
                Case MachineAndModel.KustodianWalkerZTR40
                    If i = 18 Then
                        CurStopOnApproach = CInt(GridValue(i))
                    End If
                Case MachineAndModel.KustodianWalkerZTR39, MachineAndModel.KustodianWalkerZTR41, MachineAndModel.KustodianWalkerZTR42, MachineAndModel.KustodianWalkerZTR43, MachineAndModel.KustodianWalkerZTR44, MachineAndModel.KustodianWalkerZTR45, MachineAndModel.KustodianWalkerZTR46, MachineAndModel.KustodianWalkerZTR47, MachineAndModel.KustodianWalkerZTR48, MachineAndModel.KustodianWalkerZTR49
                    If i = 19 Then
                        CurStopOnApproach = CInt(GridValue(i))
                    End If
            End Select
        Next
    End Sub
    Private Sub cboValue_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboValue.SelectedIndexChanged
        ' r is the row last clicked in grd_CellClick, so the combo always edits that row.
        grd.Sheets(0).SetText(r, 3, Me.cboValue.Text)
        Select Case mMachine
            Case MachineAndModel.KustodianWalkerZTR48, MachineAndModel.KustodianWalkerZTR49
                If r = 19 Then StopOnApproachCalc(r)
        End Select
    End Sub
    Private Sub StopOnApproachCalc(ByVal r As Integer)
        ' The cell text is converted implicitly to Integer, so it must be numeric.
        NewStopOnApproach = grd.Sheets(0).GetText(r, 3) '
        Dim deltaStopOnApproach As Integer = 0
        Dim testval As Integer = 0
        Dim NewDropSqueegee As Integer = 0
        Dim NewStartOil As Integer = 0
        Dim NewDropDuster As Integer = 0
        Dim NewStartCleanerPump As Integer = 0
        Dim errorCount As Integer = 0
        ' Each of rows 14 to 17 moves by this delta; e.g. Cur 200 and New 210 give +10, so 150
        ' becomes 160 and 195 becomes 205.
        deltaStopOnApproach = NewStopOnApproach - CurStopOnApproach
        'do calculation 1
        testval = CInt(grd.Sheets(0).GetText(14, 3)) + deltaStopOnApproach
        ' 90 to 200 matches the combo range for rows 14 to 17. A single result outside it, such as
        ' 205, rejects the whole change.
        If testval < 90 Or testval > 200 Then
            errorCount += 1
        Else
            NewDropSqueegee = testval
        End If
        testval = CInt(grd.Sheets(0).GetText(15, 3)) + deltaStopOnApproach
        If testval < 90 Or testval > 200 Then
            errorCount += 1
        Else
            NewStartOil = testval
        End If
        testval = CInt(grd.Sheets(0).GetText(16, 3)) + deltaStopOnApproach
        If testval < 90 Or testval > 200 Then
            errorCount += 1
        Else
            NewDropDuster = testval
        End If
        testval = CInt(grd.Sheets(0).GetText(17, 3)) + deltaStopOnApproach
        If testval < 90 Or testval > 200 Then
            errorCount += 1
        Else
            NewStartCleanerPump = testval
        End If
        'now verify all cases are error-free
        If errorCount = 0 Then 'good, assign values
            ' Rows 14 to 17 are assigned only when all four results are in range, so they never
            ' end up partly updated.
            grd.Sheets(0).SetText(14, 3, NewDropSqueegee)
            grd.Sheets(0).SetText(15, 3, NewStartOil)
            grd.Sheets(0).SetText(16, 3, NewDropDuster)
            grd.Sheets(0).SetText(17, 3, NewStartCleanerPump)
        Else
            MsgBox(ml_string(1678, "Change in [Stop on Approach] has caused invalid values in 1 of the following: ") & _
            ml_string(1679, "[Drop Squeegee], [Start Oil], [Drop Duster], [Start Cleaner Pump].  Please Adjust Stop On Approach"))
            ' Puts the previous value back in row 19 and in the combo, leaving CurStopOnApproach
            ' unchanged.
            grd.Sheets(0).SetText(r, 3, CurStopOnApproach)
            Me.cboValue.Text = CurStopOnApproach
            Exit Sub  'keeps the program from changing current value of stoponApproach
        End If

        ' The accepted value becomes the base, so the next change is measured from it rather than
        ' from the last read.
        CurStopOnApproach = NewStopOnApproach

    End Sub
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Dim filevar As String = ""
        filevar = "DefaultZTRSettings.txt"
        ' Overwrites the file with one "label = value" line per grid row, then opens it with the
        ' program the shell associates with the file type.
        Dim sw As New IO.StreamWriter(common.AppPath() & filevar)
        For i As Integer = 0 To Me.grd.Sheets(0).Rows.Count - 1
            sw.WriteLine(grd.Sheets(0).GetText(i, 0) & " = " & grd.Sheets(0).GetText(i, 3))
        Next
        sw.Close()
        Process.Start(common.AppPath() & filevar)
    End Sub

    Private Sub btnDisplayDefaultSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplayDefaultSettings.Click
        Dim filevar As String = ""
        Select Case mMachine
            Case MachineAndModel.KustodianWalkerZTR48, MachineAndModel.KustodianWalkerZTR49
                ' Expects one value per line, in grid row order, with no labels, which is unlike
                ' the format btnPrint writes.
                filevar = "DefaultZTR424344Settings.txt"
        End Select

        Try
            Dim sr As New IO.StreamReader(common.AppPath() & filevar)
            For i As Integer = 0 To Me.grd.Sheets(0).Rows.Count - 1
                ' Each line goes straight into column 3. A file with fewer lines than rows gives
                ' Nothing for the rest.
                grd.Sheets(0).SetText(i, 3, sr.ReadLine())

            Next
            sr.Close()
            ' TryParse sets CurStopOnApproach to 0 when row 19 is not numeric. Any failure shows
            ' the missing-file balloon and leaves Send and Print as they were.
            Integer.TryParse(grd.Sheets(0).GetText(19, 3), CurStopOnApproach)
            Me.btnSend.Enabled = True
            Me.btnPrint.Enabled = True
        Catch ex As Exception
            common.doBalloon(ml_string(1676, "Cannot find Default File"), 3)
        End Try
        'here you are just reading from the default machine settings file and enabling the send button
        'so that the user can write these defaulted values to the machine
    End Sub

    Private Sub grd_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles grd.CellClick
        ' Saves the row for cboValue_SelectedIndexChanged, which writes the chosen value back to
        ' it.
        r = e.Row
        Me.lblProperty.Text = ml_string(1677, "Select Value for: ") + grd.Sheets(0).GetText(r, 0)

        Select Case mMachine
            Case MachineAndModel.KustodianWalkerZTR48, MachineAndModel.KustodianWalkerZTR49
                ' Takes the base for StopOnApproachCalc from the cell before the combo is
                ' reloaded. A non-numeric cell gives 0.
                If r = 19 Then Integer.TryParse(grd.Sheets(0).GetText(r, 3), CurStopOnApproach)
                LoadCombosAndValuesZTR424344(r)
        End Select

    End Sub
    ''' <summary>
    ''' Fills the combo with the allowed integer choices for the row, then shows the row's current
    ''' value. A row outside 0 to 22 leaves the combo as it was.
    ''' </summary>
    Private Sub LoadCombosAndValuesZTR424344(ByVal r As Integer)
        Dim i As Integer
        Select Case r
            Case 0
                Me.cboValue.Items.Clear()
                Me.cboValue.Visible = True
                For i = 2 To 90
                    Me.cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 1
                Me.cboValue.Items.Clear()
                Me.cboValue.Visible = True
                For i = 1 To 61
                    Me.cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 2
                Me.cboValue.Items.Clear()
                Me.cboValue.Visible = True
                ' Steps by 10, giving 20, 30 and so on up to 550, which is 54 choices.
                For i = 20 To 550 Step 10
                    Me.cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 3
                Me.cboValue.Items.Clear()
                Me.cboValue.Visible = True
                For i = 1 To 20
                    Me.cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 4
                Me.cboValue.Items.Clear()
                Me.cboValue.Visible = True
                For i = 80 To 120
                    Me.cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 5
                Me.cboValue.Items.Clear()
                Me.cboValue.Visible = True
                For i = 40 To 57
                    Me.cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 6
                Me.cboValue.Items.Clear()
                Me.cboValue.Visible = True
                For i = 30 To 47
                    Me.cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 7
                Me.cboValue.Items.Clear()
                Me.cboValue.Visible = True
                For i = 8 To 12
                    Me.cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 8
                Me.cboValue.Items.Clear()
                Me.cboValue.Visible = True
                For i = 8 To 30
                    Me.cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 9
                Me.cboValue.Items.Clear()
                Me.cboValue.Visible = True
                Me.lblProperty.Text = Me.lblProperty.Text
                For i = 5 To 7
                    Me.cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 10
                Me.cboValue.Items.Clear()
                Me.cboValue.Visible = True
                For i = 0 To 70
                    Me.cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 11
                Me.cboValue.Items.Clear()
                Me.cboValue.Visible = True
                For i = 0 To 50
                    Me.cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 12
                Me.cboValue.Items.Clear()
                Me.cboValue.Visible = True
                For i = 0 To 10
                    Me.cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 13
                Me.cboValue.Items.Clear()
                Me.cboValue.Visible = True
                For i = 20 To 100
                    Me.cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 14
                Me.cboValue.Items.Clear()
                Me.cboValue.Visible = True
                ' Rows 14 to 17 share the 90 to 200 range that StopOnApproachCalc enforces after a
                ' shift.
                For i = 90 To 200
                    Me.cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 15
                Me.cboValue.Items.Clear()
                Me.cboValue.Visible = True
                For i = 90 To 200
                    Me.cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 16
                Me.cboValue.Items.Clear()
                Me.cboValue.Visible = True
                For i = 90 To 200
                    Me.cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 17
                Me.cboValue.Items.Clear()
                Me.cboValue.Visible = True
                For i = 90 To 200
                    Me.cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)


            Case 18
                Me.cboValue.Items.Clear()
                Me.cboValue.Visible = True
                For i = 80 To 150
                    Me.cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 19
                Me.cboValue.Items.Clear()
                Me.cboValue.Visible = True
                ' Row 19 is the stop-on-approach value, and picking from this list starts
                ' StopOnApproachCalc.
                For i = 190 To 300
                    Me.cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 20
                Me.cboValue.Items.Clear()
                Me.cboValue.Visible = True
                For i = 120 To 1000
                    Me.cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 21
                Me.cboValue.Items.Clear()
                Me.cboValue.Visible = True
                For i = 120 To 1000
                    Me.cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 22
                Me.cboValue.Items.Clear()
                Me.cboValue.Visible = True
                For i = 515 To 540
                    Me.cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
        End Select
    End Sub

End Class

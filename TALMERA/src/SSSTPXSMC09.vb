' Edits a table of PLC data-memory settings for the machine model chosen in settings. Load fills
' the grid from a model-specific XML file, and clicking a row offers a combo list of allowed
' integers for that row. Read and Send both begin with the same chain of checks, driven by the PLC
' events: DM 1019 must hold a known status text, then DM 1013 or DM 1029 must name the configured
' model. After that, reads walk DMIndex one word at a time through the addresses in grid column 1,
' and writes carry on through AfterWriteDone. GridValue and DMValue are parallel arrays indexed by
' grid row and shared by every handler, and changes to controls from PLC events go through Invoke.
Imports System.IO
Imports TALMERA.common
Public Class SSSTPXSMC09
    ''' <summary>
    ''' Read once from settings when the form is created. LoadPLC passes it to the PLC constructor
    ''' each time it builds a connection.
    ''' </summary>
    Dim PortNumber As Integer = My.Settings.Comm
    ''' <summary>
    ''' Because the field is WithEvents, the Handles clauses below follow whatever instance it
    ''' holds, so the new object made in LoadPLC is wired up automatically.
    ''' </summary>
    Private WithEvents mPLC As PLC
    ''' <summary>
    ''' Set only by ReadDone for the DM 1019 read. Every AfterReadDone checks it first.
    ''' </summary>
    Private mCheckMachine As Boolean
    ''' <summary>
    ''' True when DM 1013 or DM 1029 names the configured model. It decides whether the 1029 read is
    ''' needed and whether the chain may go on to the data rows.
    ''' </summary>
    Private mPassword As Boolean
    Private mCurrentMemory As Integer
    Private mRead As Boolean
    ''' <summary>
    ''' Taken from settings at Load. It picks the XML table, the array sizes, the default-values
    ''' file and the set of combo lists.
    ''' </summary>
    Private mMachine As MachineAndModel
    Dim ds As New DataSet
    ''' <summary>
    ''' One value per grid row, held as text and indexed like the grid rows. Load re-dimensions it
    ''' per model, so this 0..13 size lasts only until Load.
    ''' </summary>
    Dim GridValue(0 To 13) As String
    ''' <summary>
    ''' DM address for each row, copied from hidden grid column 1 whenever Read or Send starts.
    ''' </summary>
    Dim DMValue(0 To 13) As String
    ''' <summary>
    ''' Row last clicked in the grid. cboValue writes its selection back into column 3 of this row.
    ''' </summary>
    Dim r As Integer
    ''' <summary>
    ''' Position in the current read or write chain. It is set to -1 at the start so the first
    ''' increment lands on row 0.
    ''' </summary>
    Dim DMIndex As Integer = 0
    ''' <summary>
    ''' Run through grd.Invoke so the grid is filled on the form's thread when the last read
    ''' completes inside a PLC event.
    ''' </summary>
    Dim SetGridValuesAfterReadSub As New delSetGridValuesAfterRead(AddressOf SetGridValuesAfterRead)
    ''' <summary>
    ''' Progress count. ReadDone raises it for every read result and AfterWriteDone for every write
    ''' it issues, and it goes back to 0 when the bar is hidden.
    ''' </summary>
    Dim BarIndex As Integer = 0
    Dim SetLevelBar As New delLevelBar(AddressOf IndexLevelBar)
    ''' <summary>
    ''' Records which button started the chain. It chooses between reading and writing once the
    ''' checks pass, and which button to re-enable after a failure.
    ''' </summary>
    Private mAction As CurrentAction
    Private Enum CurrentAction As Integer
        Reading = 0
        Writing = 1
        None = 2
    End Enum
    Private Delegate Sub delSetGridValuesAfterRead()
    Private Delegate Sub delLevelBar(ByVal value As Integer, ByVal State As Boolean)
    ''' <summary>
    ''' In this single-line If, both statements after Then run only when State is False. Hiding the
    ''' bar therefore resets both the bar and BarIndex to 0, while showing it leaves them as they
    ''' are.
    ''' </summary>
    Private Sub IndexLevelBar(ByVal value As Integer, ByVal State As Boolean)
        LevelBar1.Value = value
        LevelBar1.Visible = State
        If State = False Then LevelBar1.Value = 0 : BarIndex = 0
    End Sub
    ''' <summary>
    ''' Drops any previous instance, builds a new one on PortNumber and opens it. If Open throws,
    ''' only btnRead is disabled; btnSend keeps its current state.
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
    ''' Errors from Close or Dispose, including those caused by mPLC being Nothing, are swallowed so
    ''' closing always goes ahead. The form then waits 250 ms before it finishes closing.
    ''' </summary>
    Private Sub SSPXSMB_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            mPLC.Close()
            mPLC.Dispose()
            mPLC = Nothing
        Catch ex As Exception
        End Try
        Threading.Thread.Sleep(250)
    End Sub

    ''' <summary>
    ''' Runs in this order: the model picks the array sizes and the XML table, the table is bound to
    ''' the grid, the labels are localized, the PLC is opened, and the progress bar maximum is set
    ''' to the row count.
    ''' </summary>
    Private Sub SSPXSMB_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mMachine = My.Settings.MT
        ' This blanks the 14-slot array declared on the field. For every model matched below,
        ' ReDim replaces it with a fresh array whose entries are Nothing.
        For i As Integer = 0 To 13
            GridValue(i) = ""
        Next
        mAction = CurrentAction.None
        ' This local DataSet shadows the form-level ds, and the grid is bound to this local one.
        Dim ds As New DataSet
        Select Case mMachine
            Case MachineAndModel.PhoenixSModelC3003, MachineAndModel.PhoenixSModelC3004, _
            MachineAndModel.PhoenixSModelC3005, MachineAndModel.PhoenixSModelC3006, _
            MachineAndModel.PhoenixSModelC3001, MachineAndModel.PhoenixSModelC3002, _
            MachineAndModel.StandardS3003, MachineAndModel.StandardS3004, _
            MachineAndModel.StandardS3005, MachineAndModel.StandardS3006, _
            MachineAndModel.StandardS3002
                ' 0 To 14 gives 15 slots. That matches the 15 row cases in
                ' LoadCombosAndReturnValues3001To3006, and Read and Send read that many grid rows.
                ReDim GridValue(0 To 14)
                ReDim DMValue(0 To 14)
                ds.ReadXml(AppPath() & "dsSSST3001To3006.xml")
            Case MachineAndModel.StandardE1003, MachineAndModel.StandardE1004, _
            MachineAndModel.StandardE1001, MachineAndModel.StandardE1002
                ' 0 To 13 gives 14 slots, one for each of the 14 row cases in
                ' LoadCombosAndReturnValues1001To1004.
                ReDim GridValue(0 To 13)
                ReDim DMValue(0 To 13)
                ds.ReadXml(AppPath() & "dsSSST1001To1004.xml")
            Case MachineAndModel.StandardE1005, MachineAndModel.StandardE1007, MachineAndModel.StandardE1105
                ReDim GridValue(0 To 14)
                ReDim DMValue(0 To 14)
                ds.ReadXml(AppPath() & "dsSSSTE1005ToE1105.xml")
            Case MachineAndModel.StandardE1106, MachineAndModel.StandardE1107, MachineAndModel.StandardE1108, MachineAndModel.StandardE1109, MachineAndModel.StandardE1110
                ' 0 To 10 gives 11 slots, one for each of the 11 row cases in
                ' LoadCombosAndReturnValuesE1106ToE1108.
                ReDim GridValue(0 To 10)
                ReDim DMValue(0 To 10)
                ds.ReadXml(AppPath() & "dsSSSTE1106ToE1108.xml")
        End Select
        ' Column roles: 0 is the shown label, 1 is the DM address (hidden by width 0), 2 is the
        ' resource key (not visible), and 3 is the editable value.
        With grd.Sheets(0)
            .DataSource = Nothing
            .DataSource = ds.Tables(0)
            .Columns(0).Width = 375
            .Columns(1).Width = 0
            .Columns(3).Width = 50
            .Columns(2).Visible = False
        End With
        mCheckMachine = False
        mPassword = False
        mRead = False
        Try
            Dim i As Integer = 0
            ' Replaces each row's label with the localized text for the key in column 2. The first
            ' failure shows a message box, and the remaining rows keep the labels they were loaded
            ' with.
            For i = 0 To ds.Tables(0).Rows.Count - 1

                Dim strs As String

                strs = ml_resource(ds.Tables(0).Rows(i).Item(2))
                ds.Tables(0).Rows(i).Item(0) = strs

            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        LoadPLC()
        ' One bar step per grid row.
        LevelBar1.Maximum = grd.Sheets(0).Rows.Count
    End Sub
    ''' <summary>
    ''' Packs the control and flag into an argument array and runs SetButtonState on the form's
    ''' thread through Me.Invoke. This lets the PLC event handlers change buttons, and the call
    ''' waits until the change has run.
    ''' </summary>
    Private Sub SetButtonStates(ByVal C As Control, ByVal Enable As Boolean)
        Dim pArgs(1) As Object
        pArgs(0) = C
        pArgs(1) = Enable
        Me.Invoke(SetButtonState, pArgs)
    End Sub
    ''' <summary>
    ''' Each completed write triggers the next one. With 15 rows, row 0 is written from
    ''' AfterReadDone with DMIndex set to 1. Each call here writes row DMIndex and advances it, so
    ''' after row 14 is written DMIndex is 15, which exceeds lastValue 14, and the chain ends with
    ''' buttons re-enabled and the bar hidden.
    ''' </summary>
    Private Sub mPLC_AfterWriteDone(ByVal type As TALMERA.PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone
        Dim IArray(0) As Integer
        Dim lastValue As Integer = 0
        Dim Arg(1) As Object

        lastValue = GridValue.Length - 1
        If DMIndex > lastValue Then
            doBalloon(ml_resource(1474), 4)
            SetButtonStates(btnSend, True)
            SetButtonStates(btnRead, True)
            BarIndex = 0
            Arg(0) = BarIndex
            Arg(1) = False
            LevelBar1.Invoke(SetLevelBar, Arg)
            Exit Sub
        End If
        Dim StringToSend As String = DMValue(DMIndex)
        ' GridValue holds text, so the assignment converts it to Integer implicitly; for example
        ' "12" becomes 12.
        IArray(0) = GridValue(DMIndex)
        mPLC.Write(PLC.MemoryType.DM, StringToSend, IArray)
        ' DMIndex is advanced after the write is issued, so the next completion writes the
        ' following row.
        DMIndex += 1
        BarIndex += 1
        Arg(0) = BarIndex
        Arg(1) = True
        LevelBar1.Invoke(SetLevelBar, Arg)
    End Sub
    Private Sub mPLC_AfterReadDone(ByVal type As TALMERA.PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone
        ' mCheckMachine comes from mPLC_ReadDone for the 1019 read. A false flag stops every chain
        ' here, and the button that started it comes back.
        If mCheckMachine = False Then
            doBalloon(ml_string(1674, "This is not the correct Lane Machine"), -1)
            If mAction = CurrentAction.Reading Then SetButtonStates(btnRead, True) Else SetButtonStates(btnSend, True)
            Exit Sub
        End If
        ' Initial is the address whose read just finished. Check reads and data reads are told
        ' apart only by this address text.
        If Initial = "1019" Then
            ' Second check: read 3 words at DM 1013, which ReadDone compares with the S-series
            ' model names.
            mPLC.Read(PLC.MemoryType.DM, "1013", 3)
        ElseIf Initial = "1013" Then
            ' A failed 1013 match still gets a second chance at DM 1029, which ReadDone compares
            ' with the E-series model names.
            If mPassword = False Then
                mPLC.Read(PLC.MemoryType.DM, "1029", 3)
            Else
                If mAction = CurrentAction.Reading Then
                    ' Moves DMIndex from -1 to 0, so data reads begin at row 0.
                    DMIndex += 1
                    mPLC.Read(PLC.MemoryType.DM, DMValue(DMIndex), 1)
                Else
                    ' Send path: row 0 is written here and DMIndex is set to 1, so AfterWriteDone
                    ' carries on from row 1.
                    Dim IArray(0) As Integer
                    IArray(0) = GridValue(0)
                    mPLC.Write(PLC.MemoryType.DM, DMValue(0), IArray)
                    DMIndex = 1
                End If
            End If
        ElseIf Initial = "1029" Then
            ' Reaching this point with mPassword still False means neither 1013 nor 1029 named the
            ' configured model, so the chain stops and the starting button is re-enabled.
            If mPassword = False Then
                doBalloon(ml_string(1674, "This is not the correct Lane Machine"), -1)
                If mAction = CurrentAction.Reading Then SetButtonStates(btnRead, True) Else SetButtonStates(btnSend, True)
                Exit Sub
            Else
                If mAction = CurrentAction.Reading Then
                    DMIndex += 1
                    mPLC.Read(PLC.MemoryType.DM, DMValue(DMIndex), 1)
                Else
                    Dim IArray(0) As Integer
                    IArray(0) = GridValue(0)
                    mPLC.Write(PLC.MemoryType.DM, DMValue(0), IArray)
                    DMIndex = 1
                End If
            End If
        Else
            ' Data-read path: ReadDone has already stored this read's word at the current DMIndex,
            ' and the index moves on only here. With 15 rows, the read of row 14 makes DMIndex 15,
            ' which is greater than 14, so the finish branch runs.
            DMIndex += 1
            If DMIndex > GridValue.Length - 1 Then
                ' Finish: Send, Print and Read are re-enabled, GridValue is copied into grid
                ' column 3 on the form's thread, and the bar is hidden and reset.
                doBalloon(ml_resource(841), 4)
                mRead = True
                SetButtonStates(btnSend, True)
                SetButtonStates(btnPrint, True)
                SetButtonStates(btnRead, True)
                grd.Invoke(SetGridValuesAfterReadSub)
                Dim Args(1) As Object
                BarIndex = 0
                Args(0) = BarIndex
                Args(1) = False
                LevelBar1.Invoke(SetLevelBar, Args)
            Else
                mPLC.Read(PLC.MemoryType.DM, DMValue(DMIndex), 1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only stores results; AfterReadDone decides what to read or write next. The value for a data
    ''' read lands in the slot DMIndex points at, because DMIndex changes only in AfterReadDone.
    ''' </summary>
    Private Sub mPLC_ReadDone(ByVal type As TALMERA.PLC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal valuesBCD() As Integer, ByVal stringValue As String) Handles mPLC.ReadDone
        Select Case Initial
            Case "1019"
                Dim PCInfo As String
                ' The trimmed status text must be one of four accepted values. Any other text,
                ' including an empty one, sets mCheckMachine to False and stops the chain.
                PCInfo = Trim(stringValue)
                Select Case PCInfo
                    Case "DA"
                        mCheckMachine = True
                    Case "FI"
                        mCheckMachine = True
                    Case "ST"
                        mCheckMachine = True
                    Case "NG"
                        mCheckMachine = True
                    Case Else
                        mCheckMachine = False
                End Select
            Case "1013"
                ' Compares the trimmed model text with the configured model. For example, "S3004"
                ' passes for PhoenixSModelC3004 or StandardS3004 but fails for any E-series model.
                If (Trim(stringValue) = "S3001" And mMachine = MachineAndModel.PhoenixSModelC3001) Or (Trim(stringValue) = "S3002" And mMachine = MachineAndModel.PhoenixSModelC3002) Or (Trim(stringValue) = "S3003" And mMachine = MachineAndModel.PhoenixSModelC3003) Or (Trim(stringValue) = "S3004" And mMachine = MachineAndModel.PhoenixSModelC3004) Or (Trim(stringValue) = "S3005" And mMachine = MachineAndModel.PhoenixSModelC3005) Or (Trim(stringValue) = "S3006" And mMachine = MachineAndModel.PhoenixSModelC3006) Or (Trim(stringValue) = "S3002" And mMachine = MachineAndModel.StandardS3002) Or (Trim(stringValue) = "S3003" And mMachine = MachineAndModel.StandardS3003) Or (Trim(stringValue) = "S3004" And mMachine = MachineAndModel.StandardS3004) Or (Trim(stringValue) = "S3005" And mMachine = MachineAndModel.StandardS3005) Or (Trim(stringValue) = "S3006" And mMachine = MachineAndModel.StandardS3006) Then
                    mPassword = True
                Else

                    mPassword = False
                End If
            Case "1029"
                ' Same comparison for the E-series names. For example, "E1107" passes only when
                ' mMachine is StandardE1107.
                If (Trim(stringValue) = "E1001" And mMachine = MachineAndModel.StandardE1001) Or (Trim(stringValue) = "E1002" And mMachine = MachineAndModel.StandardE1002) Or (Trim(stringValue) = "E1003" And mMachine = MachineAndModel.StandardE1003) Or (Trim(stringValue) = "E1004" And mMachine = MachineAndModel.StandardE1004) Or (Trim(stringValue) = "E1005" And mMachine = MachineAndModel.StandardE1005) Or (Trim(stringValue) = "E1007" And mMachine = MachineAndModel.StandardE1007) Or (Trim(stringValue) = "E1105" And mMachine = MachineAndModel.StandardE1105) Or (Trim(stringValue) = "E1106" And mMachine = MachineAndModel.StandardE1106) Or (Trim(stringValue) = "E1107" And mMachine = MachineAndModel.StandardE1107) Or (Trim(stringValue) = "E1108" And mMachine = MachineAndModel.StandardE1108) Or (Trim(stringValue) = "E1109" And mMachine = MachineAndModel.StandardE1109) Or (Trim(stringValue) = "E1110" And mMachine = MachineAndModel.StandardE1110) Then
                    mPassword = True
                Else
                    mPassword = False
                End If
            Case Else
                ' Every address other than the three check addresses is a data read: its first
                ' word goes into the current row's slot as text.
                GridValue(DMIndex) = values(0)
        End Select
        ' The bar advances for every read result, the check reads included.
        BarIndex += 1
        Dim Args(1) As Object
        Args(0) = BarIndex
        Args(1) = True
        LevelBar1.Invoke(SetLevelBar, Args)
    End Sub
    ''' <summary>
    ''' Re-enables whichever button started the chain, chosen by mAction. The progress bar is left
    ''' as it is.
    ''' </summary>
    Private Sub mPLC_ReadError(ByVal type As TALMERA.PLC.MemoryType, ByVal Initial As String) Handles mPLC.ReadError
        doBalloon(ml_string(1472, "Read Timed Out"), 3)
        If mAction = CurrentAction.Reading Then SetButtonStates(btnRead, True) Else SetButtonStates(btnSend, True)
    End Sub
    ''' <summary>
    ''' Writes happen only on the Send path, so only btnSend is re-enabled here.
    ''' </summary>
    Private Sub mPLC_WriteError(ByVal type As TALMERA.PLC.MemoryType, ByVal Initial As String) Handles mPLC.WriteError
        doBalloon(ml_string(1473, "Write Timed Out"), 3)
        SetButtonStates(btnSend, True)

    End Sub
    ''' <summary>
    ''' btnRead stays disabled until the chain ends through success, a failed check or a read error.
    ''' Only the addresses are gathered here; GridValue is filled by the reads themselves.
    ''' </summary>
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim i As Integer
        btnRead.Enabled = False
        LevelBar1.Value = 0

        DMIndex = -1
        For i = 0 To GridValue.Length - 1
            ' Takes the address text from column 1 of row i. The loop bound is the array length,
            ' so the grid needs at least that many rows.
            DMValue(i) = grd.Sheets(0).GetText(i, 1)
        Next
        mAction = CurrentAction.Reading
        mPLC.Read(PLC.MemoryType.DM, "1019", 1)
    End Sub
    ''' <summary>
    ''' Gathers both the values from column 3 and the addresses from column 1, then starts the same
    ''' DM 1019 check as Read. The writes themselves begin only after the model checks pass.
    ''' </summary>
    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        Dim i As Integer
        btnSend.Enabled = False
        DMIndex = -1

        LevelBar1.Maximum = grd.Sheets(0).Rows.Count

        For i = 0 To GridValue.GetLength(0) - 1
            GridValue(i) = grd.Sheets(0).GetText(i, 3)
            DMValue(i) = grd.Sheets(0).GetText(i, 1)
        Next
        mAction = CurrentAction.Writing
        mPLC.Read(PLC.MemoryType.DM, "1019", 1)
    End Sub
    ''' <summary>
    ''' Runs through grd.Invoke when the last data read completes, putting each row's value into
    ''' column 3.
    ''' </summary>
    Private Sub SetGridValuesAfterRead()
        Dim i As Integer
        For i = 0 To GridValue.GetLength(0) - 1

            grd.Sheets(0).SetText(i, 3, GridValue(i))
        Next
    End Sub
    ''' <summary>
    ''' Overwrites a fixed-name text file in the application folder with one "label = value" line
    ''' per row, for example "Label = 12". Process.Start then opens the file with the program
    ''' associated with .txt.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Dim strFileName As String = "PhoenixSModelBSettings.txt"

        Dim sw As New StreamWriter(AppPath() & strFileName)

        For i As Integer = 0 To grd.Sheets(0).Rows.Count - 1
            sw.WriteLine(grd.Sheets(0).GetText(i, 0) & " = " & grd.Sheets(0).GetText(i, 3))
        Next

        sw.Close()

        Process.Start(AppPath() & strFileName)
    End Sub

    ''' <summary>
    ''' Maps the model to its default-values file and loads one line per grid row, in row order. If
    ''' the file has fewer lines, ReadLine returns Nothing for the remaining rows. Send and Print
    ''' are enabled only after the whole loop succeeds; if the file is missing, a balloon is shown
    ''' and the buttons stay as they were.
    ''' </summary>
    Private Sub btnDisplayDefaultSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplayDefaultSettings.Click
        Dim FileName As String = ""
        Select Case mMachine
            Case MachineAndModel.PhoenixSModelC3003, MachineAndModel.PhoenixSModelC3004, _
            MachineAndModel.PhoenixSModelC3005, MachineAndModel.PhoenixSModelC3006, _
            MachineAndModel.PhoenixSModelC3001, MachineAndModel.PhoenixSModelC3002, _
            MachineAndModel.StandardS3003, MachineAndModel.StandardS3004, _
            MachineAndModel.StandardS3005, MachineAndModel.StandardS3006,
             MachineAndModel.StandardS3002
                FileName = "DefaultdsSSST3001To3006.txt"
            Case MachineAndModel.StandardE1003, MachineAndModel.StandardE1004, _
            MachineAndModel.StandardE1001, MachineAndModel.StandardE1002
                FileName = "DefaultdsSSST1001To1004.txt"
            Case MachineAndModel.StandardE1005, MachineAndModel.StandardE1007, MachineAndModel.StandardE1105
                FileName = "DefaultdsSSSTE1005ToE1105.txt"
            Case MachineAndModel.StandardE1106, MachineAndModel.StandardE1107, MachineAndModel.StandardE1108, MachineAndModel.StandardE1109, MachineAndModel.StandardE1110
                FileName = "DefaultdsSSSTE1106ToE1108.txt"

        End Select
        Try
            Dim sr As New StreamReader(AppPath() & FileName)

            With grd.Sheets(0)
                For i As Integer = 0 To .Rows.Count - 1
                    .SetText(i, 3, sr.ReadLine())
                Next
            End With
            sr.Close()
            btnSend.Enabled = True
            btnPrint.Enabled = True
        Catch ex As Exception
            doBalloon(ml_string(1676, "Cannot find Default File"), 3)
        End Try

    End Sub
    Private Sub cboValue_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboValue.SelectedIndexChanged
        ' Stores the picked text in column 3 of the last clicked row. Nothing reaches the PLC
        ' until Send.
        grd.Sheets(0).SetText(r, 3, cboValue.Text)
    End Sub

    ''' <summary>
    ''' Records the clicked row, then opens the model's picker for it. A row whose value cell is
    ''' empty gets no picker, and the first model group does nothing.
    ''' </summary>
    Private Sub grd_CellClick(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles grd.CellClick
        r = e.Row
        If grd.Sheets(0).GetText(r, 3) = "" Then Exit Sub
        Select Case mMachine
            Case MachineAndModel.StandardVB818, MachineAndModel.StandardSE918, MachineAndModel.StandardSE919

            Case MachineAndModel.PhoenixSModelC3003, MachineAndModel.PhoenixSModelC3004, _
            MachineAndModel.PhoenixSModelC3005, MachineAndModel.PhoenixSModelC3006, _
            MachineAndModel.PhoenixSModelC3001, MachineAndModel.PhoenixSModelC3002, _
            MachineAndModel.StandardS3003, MachineAndModel.StandardS3004, _
            MachineAndModel.StandardS3005, MachineAndModel.StandardS3006,
            MachineAndModel.StandardS3002
                LoadCombosAndReturnValues3001To3006(r)
            Case MachineAndModel.StandardE1003, MachineAndModel.StandardE1004, _
                MachineAndModel.StandardE1001, MachineAndModel.StandardE1002
                LoadCombosAndReturnValues1001To1004(r)
            Case MachineAndModel.StandardE1005, MachineAndModel.StandardE1007, MachineAndModel.StandardE1105
                LoadCombosAndReturnValuesE1005ToE1105(r)
            Case MachineAndModel.StandardE1106, MachineAndModel.StandardE1107, MachineAndModel.StandardE1108, MachineAndModel.StandardE1109, MachineAndModel.StandardE1110
                LoadCombosAndReturnValuesE1106ToE1108(r)
        End Select
    End Sub
    ''' <summary>
    ''' Sets the label, then fills cboValue with the fixed integer range allowed for row r and shows
    ''' the row's current value. For example, row 11 offers 200 through 600, which is 401 items. A
    ''' row outside 0..14 updates only the label.
    ''' </summary>
    Private Sub LoadCombosAndReturnValues3001To3006(ByVal r As Integer)
        lblProperty.Text = ml_string(1677, "Select Value for: ") & grd.Sheets(0).GetText(r, 0)

        Select Case r
            Case 0
                cboValue.Items.Clear()
                cboValue.Visible = True
                ' 0 To 20 gives 21 choices.
                For i As Integer = 0 To 20
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 1
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 2 To 15
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 2
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 2 To 15
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 3
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 10 To 45
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 4
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 10 To 45
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 5
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 1 To 50
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 6
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 0 To 99
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 7
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 1 To 30
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 8
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 8 To 12
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 9
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 8 To 30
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
                ' Largest list in this set: 401 entries.
                For i As Integer = 200 To 600
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 12
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 10 To 72
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 13
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 0 To 10
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 14
                cboValue.Items.Clear()
                cboValue.Visible = True
                ' Last row of this 15-row set.
                For i As Integer = 2 To 90
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
        End Select
    End Sub
    ''' <summary>
    ''' 14-row set. It differs from the S-series list at row 5 (4 to 20 instead of 1 to 50), and its
    ''' row 13 takes the 2 to 90 range that the 15-row sets put at row 14.
    ''' </summary>
    Private Sub LoadCombosAndReturnValues1001To1004(ByVal r As Integer)
        lblProperty.Text = ml_string(1677, "Select Value for: ") & grd.Sheets(0).GetText(r, 0)

        Select Case r
            Case 0
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 0 To 20
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 1
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 2 To 15
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 2
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 2 To 15
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 3
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 10 To 45
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 4
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 10 To 45
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 5
                cboValue.Items.Clear()
                cboValue.Visible = True
                ' Range 4 to 20 gives 17 choices.
                For i As Integer = 4 To 20
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 6
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 0 To 99
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 7
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 1 To 30
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 8
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 8 To 12
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 9
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 8 To 30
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
                For i As Integer = 200 To 600
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 12
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 10 To 72
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 13
                cboValue.Items.Clear()
                cboValue.Visible = True
                ' Last row of this 14-row set.
                For i As Integer = 2 To 90
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
        End Select
    End Sub
    ''' <summary>
    ''' Same ranges as LoadCombosAndReturnValues3001To3006 except row 5, which offers 4 to 20.
    ''' </summary>
    Private Sub LoadCombosAndReturnValuesE1005ToE1105(ByVal r As Integer)
        lblProperty.Text = ml_string(1677, "Select Value for: ") & grd.Sheets(0).GetText(r, 0)

        Select Case r
            Case 0
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 0 To 20
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 1
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 2 To 15
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 2
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 2 To 15
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 3
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 10 To 45
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 4
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 10 To 45
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 5
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 4 To 20
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 6
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 0 To 99
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 7
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 1 To 30
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 8
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 8 To 12
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 9
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 8 To 30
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
                For i As Integer = 200 To 600
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 12
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 10 To 72
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 13
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 0 To 10
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 14
                cboValue.Items.Clear()
                cboValue.Visible = True
                ' Last row of this 15-row set.
                For i As Integer = 2 To 90
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
        End Select
    End Sub
    ''' <summary>
    ''' 11-row set. Row 0 offers 30 to 57 (28 choices). Rows 1 to 10 reuse the ranges found at rows
    ''' 0 and 6 to 14 of the 15-row sets.
    ''' </summary>
    Private Sub LoadCombosAndReturnValuesE1106ToE1108(ByVal r As Integer)
        lblProperty.Text = ml_string(1677, "Select Value for: ") & grd.Sheets(0).GetText(r, 0)

        Select Case r
            Case 0
                cboValue.Items.Clear()
                cboValue.Visible = True
                ' 30 To 57 gives 28 choices.
                For i As Integer = 30 To 57
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 1
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 0 To 20
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 2
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 0 To 99
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 3
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 1 To 30
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 4
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 8 To 12
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 5
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 8 To 30
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 6
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 0 To 70
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 7
                cboValue.Items.Clear()
                cboValue.Visible = True
                ' Same 401-entry range as row 11 of the larger sets.
                For i As Integer = 200 To 600
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 8
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 10 To 72
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 9
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 0 To 10
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 10
                cboValue.Items.Clear()
                cboValue.Visible = True
                ' Last row of this 11-row set.
                For i As Integer = 2 To 90
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
        End Select
    End Sub
End Class

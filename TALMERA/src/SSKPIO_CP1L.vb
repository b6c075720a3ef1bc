''' <summary>
''' Form that reads and writes a fixed list of machine settings held in PLC DM memory words over a
''' PLCTC connection, showing them in a spread grid whose rows come from an XML layout chosen by
''' machine type. Read and Send each start the same chain: a probe read of DM 0073, then one of DM
''' 0585, and only when both replies pass the checks does AfterReadDone go on to read or write one
''' address per grid row. Each request is issued from the completion event of the previous one, with
''' DMIndex as the shared cursor into the parallel DMValue (address) and GridValue (value) arrays.
''' Progress, button states and grid updates go back through Invoke and the level-bar delegate, and
''' any timeout or failed check ends the run through EndRunAfterError.
''' </summary>
Public Class SSKPIO_CP1L

    ''' <summary>
    ''' WithEvents lets the Handles clauses below bind to this object's read and write events;
    ''' reassigning it in LoadPLC moves those bindings to the new instance.
    ''' </summary>
    Private WithEvents mPLC As PLCTC
    ''' <summary>
    ''' Port passed to the PLCTC constructor, read from the Comm setting when the form is created.
    ''' </summary>
    Private PortNumber As Integer = My.Settings.Comm
    ''' <summary>
    ''' Set from the DM 0073 reply in ReadDone; AfterReadDone ends the run whenever it is False.
    ''' </summary>
    Private mCheckMachine As Boolean
    ''' <summary>
    ''' Set from the DM 0585 reply in ReadDone; checked when the 0585 read completes, before any
    ''' setting is read or written.
    ''' </summary>
    Private mPassword As Boolean
    Private mCurrentMemory As Integer
    ''' <summary>
    ''' Becomes True once a full read run has filled GridValue.
    ''' </summary>
    Private mRead As Boolean
    Private mMachine As MachineAndModel
    Dim ds As New DataSet
    ''' <summary>
    ''' Setting values, one per grid row in row order; Load resizes it to 13 or 12 entries to match
    ''' the layout. It holds grid text before a write and integer replies after a read.
    ''' </summary>
    Dim GridValue(19) As String
    ''' <summary>
    ''' DM address strings taken from grid column 1, parallel to GridValue by index.
    ''' </summary>
    Dim DMValue(19) As String
    ''' <summary>
    ''' Row last clicked in the grid; cboValue writes its selection into column 3 of this row.
    ''' </summary>
    Dim r As Integer
    ''' <summary>
    ''' Cursor into GridValue and DMValue for the current run: -1 before the probe reads, then
    ''' advanced once per completed setting read or write.
    ''' </summary>
    Dim DMIndex As Integer = 0
    Private Delegate Sub delSetGridValuesAfterRead()
    Dim SetGridValuesAfterReadSub As New delSetGridValuesAfterRead(AddressOf SetGridValuesAfterRead) 'Declaration that references the delegate needed for grid access during read

    ''' <summary>
    ''' Progress count shown on LevelBar1; reset to 0 whenever the bar is hidden.
    ''' </summary>
    Dim BarIndex As Integer = 0
    Private Delegate Sub delLevelBar(ByVal value As Integer, ByVal State As Boolean)
    ''' <summary>
    ''' Passed to LevelBar1.Invoke so the bar is updated on its owning thread; the arguments travel
    ''' as an Object array of (value, visible).
    ''' </summary>
    Dim SetLevelBar As New delLevelBar(AddressOf IndexLevelBar)

    Private Enum CurrentAction
        Reading = 0
        Writing = 1
        None = 2
    End Enum

    ''' <summary>
    ''' Tells AfterReadDone whether to continue with reads or writes once the probes pass, and tells
    ''' EndRunAfterError which button to re-enable.
    ''' </summary>
    Private mAction As CurrentAction

    ''' <summary>
    ''' set or updates the levelbar
    ''' </summary>
    Private Sub IndexLevelBar(ByVal value As Integer, ByVal State As Boolean)
        LevelBar1.Value = value
        LevelBar1.Visible = State
        ' Hiding the bar also returns its value and BarIndex to 0, so the next run counts from
        ' zero.
        If State = False Then
            LevelBar1.Value = 0
            BarIndex = 0
            LevelBar1.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' loads the PLC 
    ''' </summary>
    Friend Sub LoadPLC()
        ' Clearing the WithEvents field first detaches the handlers from any earlier PLCTC before
        ' a new one is created on PortNumber.
        mPLC = Nothing
        mPLC = New PLCTC(PortNumber)
        Try
            mPLC.Open()
        Catch ex As Exception
            ' A failed Open leaves the grid usable for editing, defaults and printing but disables
            ' Read; Send is not changed here.
            doBalloon(ml_string(1490, "Connection Failed, Check Settings and Try Again"), 5)
            btnRead.Enabled = False
        End Try
    End Sub

    ''' <summary>
    ''' closes the connection to the PLC when the form closes
    ''' </summary>
    Private Sub SSKPIO_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Any failure while closing, including mPLC being Nothing, is swallowed so the form still
        ' closes.
        Try
            mPLC.Close()
            mPLC.Dispose()
            mPLC = Nothing
        Catch ex As Exception
        End Try
        System.Threading.Thread.Sleep(250)
    End Sub

    ''' <summary>
    ''' Loads the form and plc
    ''' </summary>
    Private Sub SSKPIO_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        ' The CP1L models use the layouts of their groups: I23/I24 the ION one, A2/A3 the 9T9U9W one.
        mMachine = If(Jalmeria.Machines.GetMachine(My.Settings.MT) = Machine.KustodianION, MachineAndModel.KustodianION225, MachineAndModel.KPLUS9T9U9W)
        Dim II As Integer
        ' Blanks the initial 20 slots; the ReDim below replaces the arrays, so the loop after the
        ' Select Case is what clears the sized ones.
        For II = 0 To 19
            GridValue(II) = ""
        Next
        mAction = CurrentAction.None
        Dim dsxml As New DataSet
        Select Case mMachine
            Case MachineAndModel.KPLUS9K9L9M9S, MachineAndModel.KPLUS9T9U9W
                ' ReDim without Preserve makes new arrays: 13 entries (0 to 12) for the Plus
                ' layout, 12 (0 to 11) for ION. A run covers grid rows 0 to GridValue.Length - 1
                ' only, so any XML rows beyond that are never read or sent.
                ReDim GridValue(12)
                ReDim DMValue(12)
                dsxml.ReadXml(AppPath() & "dsSSKPLUS9T9U9W.xml")
            Case MachineAndModel.KustodianION225, MachineAndModel.KustodianION225CVS
                ReDim GridValue(11)
                ReDim DMValue(11)
                dsxml.ReadXml(AppPath() & "dsSSKION.xml")
        End Select
        For i = 0 To GridValue.Length - 1
            GridValue(i) = ""
        Next
        ' Grid columns: 0 shows the setting name, 1 holds the DM address (zero width but still
        ' read by each run), 2 the text resource key (hidden), 3 the value that is read or sent.
        Dim t As FarPoint.Win.Spread.SheetView = grd.Sheets(0)
        t.DataSource = Nothing
        t.DataSource = dsxml.Tables(0)
        t.Columns(0).Width = 375
        t.Columns(1).Width = 0
        t.Columns(3).Width = 50
        t.Columns(2).Visible = False


        Dim s1 As String
        mCheckMachine = False
        mPassword = False
        mRead = False

        'For filling the Spread with the actual values instead of ML string references.
        Try
            ' The grid is bound to this table, so replacing column 0 with the text looked up from
            ' the column 2 key changes what it shows; an exception stops the loop and leaves later
            ' rows with their XML text.
            For i As Integer = 0 To dsxml.Tables(0).Rows.Count - 1
                s1 = ml_resource(dsxml.Tables(0).Rows(i).Item(2))
                dsxml.Tables(0).Rows(i).Item(0) = s1
            Next
        Catch ex As Exception

        End Try

        LoadPLC()
        ' One bar step per grid row, matching the one increment per setting reply or write.
        LevelBar1.Maximum = grd.Sheets(0).Rows.Count
    End Sub

    ''' <summary>
    ''' Runs after each DM write. The first setting write comes from AfterReadDone, which then sets
    ''' DMIndex to 1, so each call here writes the next entry and advances. Example with 13 Plus
    ''' entries: calls with DMIndex 1 to 12 write, and the call with DMIndex 13 ends the run.
    ''' </summary>
    Private Sub mPLC_AfterWriteDone(type As PLCTC.MemoryType, Initial As String) Handles mPLC.AfterWriteDone
        Dim iVal(0) As Integer
        Dim Max As Integer = 0
        Dim obj(1) As Object

        Max = GridValue.Length - 1
        ' Past the last entry: report completion, re-enable Send and Read on the form's thread,
        ' and hide the bar.
        If DMIndex > Max Then
            doBalloon(ml_resource(1474), 4)
            Invoke(Sub()
                       btnSend.Enabled = True
                   End Sub)
            Invoke(Sub()
                       btnRead.Enabled = True
                   End Sub)
            BarIndex = 0
            obj(0) = BarIndex
            obj(1) = False
            LevelBar1.Invoke(SetLevelBar, obj)
            Exit Sub
        End If

        Dim stemp As String
        ' The grid text is converted implicitly to Integer for the one-word write.
        iVal(0) = GridValue(DMIndex)
        stemp = DMValue(DMIndex)

        ' Its completion raises this handler again, continuing the chain.
        mPLC.Write(PLCTC.MemoryType.DM, stemp, iVal.Length, iVal)
        DMIndex += 1
        BarIndex += 1
        obj(0) = BarIndex
        obj(1) = True
        LevelBar1.Invoke(SetLevelBar, obj)


    End Sub

    ''' <summary>
    ''' Drives the sequence after each read: DM 0073 leads to DM 0585, 0585 leads to the first
    ''' setting read or the first setting write depending on mAction, and each setting read leads to
    ''' the next until all are done. It uses the flags and GridValue entry that ReadDone sets from
    ''' the reply.
    ''' </summary>
    Private Sub mPLC_AfterReadDone(type As PLCTC.MemoryType, Initial As String) Handles mPLC.AfterReadDone

        ' This check applies to every completed read, not only the 0073 probe.
        Select Case mCheckMachine
            Case False
                doBalloon(ml_string(1674, "This is not the correct Lane Machine"), -1)
                EndRunAfterError()
                Exit Sub
        End Select
        Select Case Initial
            Case "0073"
                mPLC.Read(PLCTC.MemoryType.DM, "0585", 1)
            Case "0585"
                Select Case mPassword
                    Case False
                        doBalloon(ml_string(1674, "This is not the correct Lane Machine"), -1)
                        EndRunAfterError()
                        Exit Sub
                End Select
                Select Case mAction
                    Case CurrentAction.Reading
                        ' DMIndex is -1 from btnRead_Click, so this makes it 0 and reads the first
                        ' setting address.
                        DMIndex += 1
                        mPLC.Read(PLCTC.MemoryType.DM, DMValue(DMIndex), 1)
                    ' None also takes the write branch. Only entry 0 is written here;
                    ' AfterWriteDone writes the rest starting at index 1.
                    Case CurrentAction.None, CurrentAction.Writing
                        Dim iVal(0) As Integer

                        iVal(0) = GridValue(0)
                        mPLC.Write(PLCTC.MemoryType.DM, DMValue(0), iVal.Length, iVal)
                        DMIndex = 1
                End Select
            ' A setting read finished and its value is already stored at the current DMIndex.
            ' Example with 12 ION entries: after the read at index 11, DMIndex becomes 12, which
            ' exceeds 11, so the run finishes.
            Case Else
                DMIndex += 1
                If DMIndex > GridValue.Length - 1 Then
                    doBalloon(ml_resource(841), 4)
                    mRead = True
                    Invoke(Sub()
                               btnSend.Enabled = True
                           End Sub)
                    Invoke(Sub()
                               btnPrint.Enabled = True
                           End Sub)
                    Invoke(Sub()
                               btnRead.Enabled = True
                           End Sub)
                    ' Copies all read values into column 3 on the grid's thread through the
                    ' delegate.
                    grd.Invoke(SetGridValuesAfterReadSub)
                    BarIndex = 0

                Else
                    mPLC.Read(PLCTC.MemoryType.DM, DMValue(DMIndex), 1)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Completion of a single read. The ION machines (I23, I24) must report "I" at 0073 and "3 " or
    ''' "4 " at 0585, as KustIONPatternSRCP1L checks. For the Plus models any reply from 0073 or 0585
    ''' sets the check flags; the returned values are not examined.
    ''' </summary>
    Private Sub mPLC_ReadDone(type As PLCTC.MemoryType, Initial As String, message As String, values() As Integer, stringValue() As String) Handles mPLC.ReadDone
        Select Case Initial
            Case "0073"
                Select Case mMachine
                    Case MachineAndModel.KustodianION225, MachineAndModel.KustodianION225CVS
                        ' Trim lets padding around the returned text still match.
                        mCheckMachine = Trim(stringValue(0)) = "I"
                    Case MachineAndModel.KPLUS9K9L9M9S, MachineAndModel.KPLUS9T9U9W
                        mCheckMachine = True
                End Select
            Case "0585"
                Select Case mMachine
                    Case MachineAndModel.KustodianION225, MachineAndModel.KustodianION225CVS
                        ' No Trim here: the reply must match exactly, trailing space included.
                        mPassword = stringValue(0) = "3 " Or stringValue(0) = "4 "
                    Case MachineAndModel.KPLUS9K9L9M9S, MachineAndModel.KPLUS9T9U9W
                        mPassword = True
                End Select
            Case Else
                ' Stores the reply at DMIndex, which AfterReadDone set before issuing this read;
                ' the probe replies above never touch GridValue.
                GridValue(DMIndex) = values(0)
                ' Counts setting replies only, not the two probe reads.
                BarIndex += 1

        End Select
        Dim obj(1) As Object


        ' The bar is refreshed after every reply, probes included.
        obj(0) = BarIndex
        obj(1) = True
        LevelBar1.Invoke(SetLevelBar, obj)
    End Sub

    ''' <summary>
    ''' A timed-out read stops the chain because no further read is issued.
    ''' </summary>
    Private Sub mPLC_ReadError(type As PLCTC.MemoryType, Initial As String) Handles mPLC.ReadError
        doBalloon(ml_string(1472, "Read Timed Out"), 3)
        EndRunAfterError()
    End Sub

    Private Sub mPLC_WriteError(type As PLCTC.MemoryType, Initial As String) Handles mPLC.WriteError
        doBalloon(ml_string(1473, "Write Timed Out"), 3)
        EndRunAfterError()
    End Sub

    ''' <summary>
    ''' Common exit for timeouts and failed machine checks: re-enables only the button for the kind
    ''' of run in progress, chosen by mAction, and hides the progress bar.
    ''' </summary>
    Private Sub EndRunAfterError()
        Invoke(Sub()
                   If mAction = CurrentAction.Reading Then
                       btnRead.Enabled = True
                   Else
                       btnSend.Enabled = True
                   End If
               End Sub)
        BarIndex = 0
        Dim obj(1) As Object
        obj(0) = BarIndex
        obj(1) = False
        LevelBar1.Invoke(SetLevelBar, obj)
    End Sub

    ''' <summary>
    ''' Starts a read run: Read stays disabled until the run ends, addresses come from column 1, and
    ''' the values are filled in by the event chain that the DM 0073 probe starts.
    ''' </summary>
    Private Sub btnRead_Click(sender As System.Object, e As System.EventArgs) Handles btnRead.Click
        btnRead.Enabled = False

        LevelBar1.Value = 0
        ' -1 so the first increment after the 0585 probe gives index 0.
        DMIndex = -1
        For i = 0 To GridValue.Length - 1
            DMValue(i) = grd.Sheets(0).GetText(i, 1)
        Next

        mAction = CurrentAction.Reading

        mPLC.Read(PLCTC.MemoryType.DM, "0073", 1) 'this is fake address just to make sure we are connected to correct machine
    End Sub

    ''' <summary>
    ''' Starts a write run like Read, but first captures each row's value from column 3 into
    ''' GridValue; the writes begin only after both probe replies are accepted.
    ''' </summary>
    Private Sub btnSend_Click(sender As System.Object, e As System.EventArgs) Handles btnSend.Click
        btnSend.Enabled = False
        LevelBar1.Value = 0
        DMIndex = -1
        For i = 0 To GridValue.Length - 1
            GridValue(i) = grd.Sheets(0).GetText(i, 3)
            DMValue(i) = grd.Sheets(0).GetText(i, 1)
        Next

        mAction = CurrentAction.Writing

        mPLC.Read(PLCTC.MemoryType.DM, "0073", 1) 'this is fake address just to make sure we are connected to correct machine

    End Sub

    ''' <summary>
    ''' Called through grd.Invoke at the end of a read run; row i gets the value read from
    ''' DMValue(i).
    ''' </summary>
    Private Sub SetGridValuesAfterRead()
        For i = 0 To GridValue.Length - 1
            grd.Sheets(0).SetText(i, 3, GridValue(i))
        Next
    End Sub

    ''' <summary>
    ''' Writes a name = value line for every grid row to a text file in the application folder,
    ''' overwriting it, then opens it with Process.Start, which hands the file to the shell's
    ''' handler for its type.
    ''' </summary>
    Private Sub btnPrint_Click(sender As System.Object, e As System.EventArgs) Handles btnPrint.Click

        Dim filename As String
        filename = ""
        Select Case mMachine
            Case MachineAndModel.KPLUS9K9L9M9S, MachineAndModel.KPLUS9T9U9W
                filename = "KustodianPlusSettings.txt"
            Case MachineAndModel.KustodianION225, MachineAndModel.KustodianION225CVS
                filename = "KustidianIONSettings.txt"
        End Select
        Dim outfile As New IO.StreamWriter(common.AppPath() & filename)
        For i = 0 To grd.Sheets(0).Rows.Count - 1
            outfile.WriteLine(grd.Sheets(0).GetText(i, 0) & " = " & grd.Sheets(0).GetText(i, 3))
        Next
        outfile.Close()
        System.Diagnostics.Process.Start(common.AppPath() & filename)
    End Sub

    ''' <summary>
    ''' Loads default values into column 3 from a text file with one line per grid row, in row
    ''' order; this fills the grid without contacting the PLC and enables Send and Print.
    ''' </summary>
    Private Sub btnDisplayDefaultSettings_Click(sender As System.Object, e As System.EventArgs) Handles btnDisplayDefaultSettings.Click
        Dim fileName As String
        fileName = ""
        Select Case mMachine
            Case MachineAndModel.KPLUS9K9L9M9S, MachineAndModel.KPLUS9T9U9W
                fileName = "DefaultKustodianSettingsKPLUS9T9U9W.txt"
            Case MachineAndModel.KustodianION225, MachineAndModel.KustodianION225CVS
                fileName = "DefaultKustodianSettingsION.txt"
        End Select
        Try

            ' Any exception, such as a missing file, ends in the message below.
            Dim objfile As New IO.StreamReader(common.AppPath & fileName)
            For i As Integer = 0 To grd.Sheets(0).Rows.Count - 1

                grd.Sheets(0).SetText(i, 3, objfile.ReadLine())
            Next
            objfile.Close()
            btnSend.Enabled = True
            btnPrint.Enabled = True
        Catch ex As Exception
            MsgBox("Cannot find Default File")
        End Try


    End Sub
    ''' <summary>
    ''' Fills cboValue with the allowed whole-number range for ION row r and preselects the current
    ''' column 3 value. Example: row 3 offers 30 to 47. Case numbers are row indexes, so they must
    ''' follow the dsSSKION.xml row order.
    ''' </summary>
    Private Sub LoadCombosAndReturnValuesION(ByVal r As Integer)
        lblProperty.Text = "Select Value for: " & grd.Sheets(0).GetText(r, 0)
        Dim i As Integer

        Select Case r
            Case 0
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 1 To 61
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 1
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 1 To 61
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 2
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 10 To 57
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 3
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 30 To 47
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 4
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 8 To 12
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 5
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 7 To 30
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 6
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 4 To 7
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 7
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 0 To 70
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 8
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 10 To 60
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 9
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 3 To 5
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 10
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 3 To 5
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 11
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 3 To 5
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

        End Select
    End Sub
    ''' <summary>
    ''' Same pattern with ranges for rows 0 to 13; from row 4 on the ranges match ION rows 2 to 11,
    ''' after two extra rows offering 60 to 300 and 100 to 200.
    ''' </summary>
    Private Sub LoadCombosAndReturnValuesKPLUS9K9L9M9S(ByVal r As Integer)
        lblProperty.Text = "Select Value for: " & grd.Sheets(0).GetText(r, 0)
        Dim i As Integer

        Select Case r
            Case 0
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 1 To 61
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 1
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 1 To 61
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 2
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 60 To 300
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 3
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 100 To 200
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 4
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 10 To 57
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 5
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 30 To 47
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 6
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 8 To 12
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 7
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 8 To 30
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 8
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 4 To 7
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 9
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 0 To 70
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 10
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 10 To 60
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 11
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 3 To 5
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 12
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 3 To 5
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 13
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 3 To 5
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
        End Select
    End Sub
    ''' <summary>
    ''' Ranges for the 13-row layout that Load gives both Plus models; the list is the one above
    ''' without its 100 to 200 row, so each later row sits one index earlier.
    ''' </summary>
    Private Sub LoadCombosAndReturnValuesKPLUS9T9U9W(ByVal r As Integer)
        lblProperty.Text = "Select Value for: " & grd.Sheets(0).GetText(r, 0)
        Dim i As Integer

        Select Case r
            Case 0
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 1 To 61
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 1
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 1 To 61
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 2
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 60 To 300
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 3
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 10 To 57
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 4
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 30 To 47
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)



            Case 5

                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 8 To 12
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

            Case 6
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 8 To 30
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)


            Case 7
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 4 To 7
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 8

                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 0 To 70
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 9
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 10 To 60
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)


            Case 10

                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 3 To 5
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 11
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 3 To 5
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 12
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 3 To 5
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
        End Select
    End Sub


    ''' <summary>
    ''' Writes the chosen value into column 3 of the last clicked row r, where Send later reads it.
    ''' </summary>
    Private Sub cboValue_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboValue.SelectedIndexChanged
        Select Case mMachine
            Case MachineAndModel.KPLUS9K9L9M9S, MachineAndModel.KPLUS9T9U9W
                grd.Sheets(0).SetText(r, 3, cboValue.Text)
            Case MachineAndModel.KustodianION225, MachineAndModel.KustodianION225CVS
                grd.Sheets(0).SetText(r, 3, cboValue.Text)

        End Select

    End Sub

    ''' <summary>
    ''' Remembers the clicked row for cboValue and loads its range list; when the value cell is
    ''' empty only the label changes and the combo list is not reloaded.
    ''' </summary>
    Private Sub grd_CellClick(sender As System.Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles grd.CellClick

        r = e.Row
        lblProperty.Text = "Select Value for: " & grd.Sheets(0).GetText(r, 0)
        If grd.Sheets(0).GetText(r, 3) = "" Then
        Else
            Select Case mMachine
                ' Both Plus models use the 9T9U9W ranges, matching the layout file Load picks for
                ' them.
                Case MachineAndModel.KPLUS9K9L9M9S, MachineAndModel.KPLUS9T9U9W
                    LoadCombosAndReturnValuesKPLUS9T9U9W(r)
                Case MachineAndModel.KustodianION225, MachineAndModel.KustodianION225CVS
                    LoadCombosAndReturnValuesION(r)
            End Select
        End If
    End Sub


End Class

' Reads and writes a fixed list of machine settings between a grid and a PLC, one memory word at a
' time, over the port number kept in settings. The Read and Send buttons both start the same
' handshake. First comes a one-word read at 1019, whose text must be one of a few accepted codes.
' Then comes a three-word read at 1013, whose text must match the model chosen in settings. After
' that, the PLC's completion events drive the chain themselves, each handler issuing the next read
' or write at DMIndex, so DMValue, GridValue, DMIndex and mAction are the shared state of one run.
' Results reach the grid, buttons and progress bar through Invoke.
Option Explicit On

Imports System.IO

Public Class SSPXSMB09

    ''' <summary>
    ''' Port passed to the PLC constructor in LoadPLC; it is read once when the form object is
    ''' created.
    ''' </summary>
    Dim PortNumber As Integer = My.Settings.Comm

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below attach to whatever instance LoadPLC
    ''' assigns.
    ''' </summary>
    Dim WithEvents mPLC As PLC
    ''' <summary>
    ''' Set by ReadDone for address 1019 and tested first in AfterReadDone, which stops the run
    ''' while it is False.
    ''' </summary>
    Dim mCheckMachine As Boolean
    ''' <summary>
    ''' Set by ReadDone for address 1013 from the model check; AfterReadDone goes on to the settings
    ''' only when it is True.
    ''' </summary>
    Dim mPassword As Boolean
    Dim mCurrentMemory As Integer
    Dim mRead As Boolean
    Dim mMachine As MachineAndModel
    Dim ds As New DataSet
    ''' <summary>
    ''' GridValue holds the value column and DMValue the PLC address of the same row, index for
    ''' index; for the known models Load resizes both to 13 entries (0 to 12).
    ''' </summary>
    Dim GridValue(13) As String
    Dim DMValue(13) As String
    ''' <summary>
    ''' Row of the last grid click; cboValue uses it to know which value cell to overwrite.
    ''' </summary>
    Dim r As Integer
    ''' <summary>
    ''' Position in GridValue/DMValue of the address being transferred; the buttons set it to -1 so
    ''' the first step after the handshake lands on 0.
    ''' </summary>
    Dim DMIndex As Integer = 0

    ''' <summary>
    ''' Delegates are created once so the PLC event handlers can hand them to Invoke and update the
    ''' grid and progress bar on the form's thread.
    ''' </summary>
    Dim SetGridValuesAfterReadSub As New delSetGridValuesAfterRead(AddressOf SetGridValuesAfterRead)
    ''' <summary>
    ''' Count of completed steps shown on LevelBar1; it is reset to 0 whenever the bar is hidden.
    ''' </summary>
    Dim BarIndex As Integer = 0
    Dim SetLevelBar As New delLevelBar(AddressOf IndexLevelBar)
    ''' <summary>
    ''' Tells the shared handlers whether the run is a read or a send, which decides the step after
    ''' the handshake and which button an error re-enables.
    ''' </summary>
    Dim mAction As CurrentAction


    ''' <summary>
    ''' Target of SetLevelBar, run through Invoke; State False hides the bar and also zeroes both
    ''' the bar and BarIndex, so the next run starts from empty.
    ''' </summary>
    Private Sub IndexLevelBar(ByVal value As Integer, ByVal State As Boolean)
        LevelBar1.Value = value
        LevelBar1.Visible = State
        If Not State Then
            LevelBar1.Value = 0
            BarIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Drops any current reference and opens a fresh PLC on PortNumber. If Open throws, a balloon
    ''' is shown and only Read is disabled; nothing is rethrown, so defaults and printing still
    ''' work.
    ''' </summary>
    Friend Sub LoadPLC()

        mPLC = Nothing
        mPLC = New PLC(PortNumber, 4000)
        Try
            mPLC.Open()
        Catch ex As Exception
            doBalloon(MLString.ml_string(1490, "Connection Failed, Check Settings and Try Again"), 5)
            btnRead.Enabled = False
        End Try

    End Sub

    ''' <summary>
    ''' Any exception from Close or Dispose is swallowed so the form always finishes closing.
    ''' </summary>
    Private Sub SSPXSMB_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            mPLC.Close()
            mPLC.Dispose()
            mPLC = Nothing
        Catch ex As Exception

        End Try
        System.Threading.Thread.Sleep(250)
    End Sub

    Private Sub SSPXSMB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        mMachine = My.Settings.MT

        ' Starts with 14 empty entries; each known model below ReDims both arrays to 13 entries,
        ' which also clears them, and these lengths drive every later loop.
        For i As Integer = 0 To 13
            GridValue(i) = ""
        Next

        mAction = CurrentAction.None
        Dim SettingsDS As New DataSet

        ' 2003 and 2004 share one XML file, 2006 and 2007 share another, and 2005 has its own; any
        ' other model jumps to Done without loading a file.
        Select Case mMachine
            Case MachineAndModel.PhoenixSModelB2003
                GoTo _2003
            Case MachineAndModel.PhoenixSModelB2004
                GoTo _2003
            Case MachineAndModel.PhoenixSModelB2005
                ReDim GridValue(12)
                ReDim DMValue(12)
                SettingsDS.ReadXml(AppPath() & "dsSSPXSMB2005.xml")
                GoTo Done
            Case MachineAndModel.PhoenixSModelB2006
                GoTo _2006
            Case MachineAndModel.PhoenixSModelB2007
                GoTo _2006
            Case Else
                GoTo Done
        End Select

_2003:
        ReDim GridValue(12)
        ReDim DMValue(12)

        SettingsDS.ReadXml(AppPath() & "dsSSPXSMB20032004.xml")
        GoTo Done

_2006:

        ReDim GridValue(12)
        ReDim DMValue(12)
        SettingsDS.ReadXml(AppPath() & "dsSSPXSMB20062007.xml")

Done:

        ' Column 0 shows the label and column 1 carries the PLC address, kept at width 0 but still
        ' readable through GetText. Column 2 holds a resource id, and column 3 holds the value the
        ' user edits and the PLC exchanges.
        With grd.Sheets(0)
            .DataSource = Nothing
            .DataSource = SettingsDS.Tables(0)
            .Columns(0).Width = 375
            .Columns(1).Width = 0
            .Columns(3).Width = 50
            .Columns(2).Visible = False
        End With

        mCheckMachine = False
        mPassword = False
        mRead = False

        ' Replaces each label with the ml_resource text keyed by the id in column 2 of the bound
        ' table; a failure shows a message box and stops at that row.
        Try
            For i As Integer = 0 To SettingsDS.Tables(0).Rows.Count - 1
                Dim r As Integer = SettingsDS.Tables(0).Rows(i).Item(2)
                Dim rValue As String = ml_resource(r)
                SettingsDS.Tables(0).Rows(i).Item(0) = rValue
            Next
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

        LoadPLC()

        ' One bar step per grid row, e.g. 13 rows give a maximum of 13.
        LevelBar1.Maximum = grd.Sheets(0).Rows.Count

    End Sub

    ''' <summary>
    ''' Runs SetButtonState through Me.Invoke, because these calls come from PLC event handlers and
    ''' the button must be changed on the form's thread.
    ''' </summary>
    Private Sub SetButtonStates(ByVal C As Control, ByVal Enable As Boolean)
        Me.Invoke(SetButtonState, New Object() {C, Enable})
    End Sub

    ''' <summary>
    ''' Drives the send chain: each finished write issues the write at DMIndex, so writes go out
    ''' strictly one at a time. With 13 entries dmLength is 12. The write for index 0 comes from
    ''' AfterReadDone, which leaves DMIndex at 1, and indexes 1 to 12 are written here. When DMIndex
    ''' reaches 13, a balloon reports completion, both buttons come back and the bar is hidden.
    ''' </summary>
    Private Sub mPLC_AfterWriteDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone
        'write completed done
        'take out of array
        Dim value(0) As Integer
        Dim dmLength As Integer
        Dim x() As Object = New Object(1) {}

        dmLength = GridValue.Length - 1

        If DMIndex > dmLength Then
            doBalloon(ml_resource(1474), 4)
            SetButtonStates(btnSend, True)
            SetButtonStates(btnRead, True)
            BarIndex = 0
            x(0) = BarIndex
            x(1) = False
            LevelBar1.Invoke(SetLevelBar, x)
            Exit Sub
        End If

        Dim dmcode As String = DMValue(DMIndex)

        ' Address 0099 is written to HR memory instead of DM, and its value comes from the No/Yes
        ' text in grid row 12: No gives 0, Yes gives 2000, and any other text leaves value(0) at
        ' 0.
        If dmcode = "0099" Then
            Dim rY As String = grd.Sheets(0).GetText(12, 3)
            If rY = "No" Then value(0) = 0
            If rY = "Yes" Then value(0) = 2000
            mPLC.Write(PLC.MemoryType.HR, dmcode, value)
        Else
            ' The grid text is converted to Integer implicitly here, so the value cell must hold a
            ' number.
            value(0) = GridValue(DMIndex)
            mPLC.Write(PLC.MemoryType.DM, dmcode, value)
        End If

        ' Advanced right after the write is issued; the next AfterWriteDone picks up the new
        ' index.
        DMIndex += 1

        BarIndex += 1
        x(0) = BarIndex
        x(1) = True
        LevelBar1.Invoke(SetLevelBar, x)

    End Sub

    ''' <summary>
    ''' Advances the handshake and the read chain after each read; ReadDone has already stored the
    ''' result for the same Initial. A failed machine check ends the run, whichever address just
    ''' finished.
    ''' </summary>
    Private Sub mPLC_AfterReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone
        If mCheckMachine = False Then
            doBalloon(MLString.ml_string(1674, "This is not the correct Lane Machine"), -1)
            If mAction = CurrentAction.Reading Then SetButtonStates(btnRead, True) Else SetButtonStates(btnSend, True)
            Exit Sub
        End If

        'if this is successfull read
        If Initial = "1019" Then

            'read Password
            mPLC.Read(PLC.MemoryType.DM, "1013", 3)

        ElseIf Initial = "1013" Then
            'read Password
            'Check for password
            If mPassword = False Then
                'Password is wrong
                doBalloon(MLString.ml_string(1674, "This is not the correct Lane Machine"), -1)
                ' Model text that does not match this machine stops the run and re-enables the
                ' button that matches mAction.
                If mAction = CurrentAction.Reading Then SetButtonStates(btnRead, True) Else SetButtonStates(btnSend, True)
                Exit Sub

            Else
                ' Reading moves DMIndex from -1 to 0 and fetches one word at the first address.
                ' Sending instead writes row 0 directly and sets DMIndex to 1, after which
                ' AfterWriteDone carries the chain.
                If mAction = CurrentAction.Reading Then
                    DMIndex += 1
                    mPLC.Read(PLC.MemoryType.DM, DMValue(DMIndex), 1)
                Else
                    Dim x(0) As Integer
                    x(0) = GridValue(0)
                    mPLC.Write(PLC.MemoryType.DM, DMValue(0), x)
                    DMIndex = 1
                End If
            End If

        ElseIf Initial = DMValue(11) Then

            ' Once the address in row 11 has been read, the next address is read from HR memory
            ' rather than DM.
            DMIndex += 1
            mPLC.Read(PLC.MemoryType.HR, DMValue(DMIndex), 1)

        Else

            ' Plain chain step: with 13 entries, DMIndex becomes 13 after row 12 is read, which
            ' ends the run. The gathered values are then pushed into the grid through Invoke, and
            ' Send and Print are enabled.
            DMIndex += 1
            Dim x() As Object
            Dim dmLength As Integer
            dmLength = GridValue.Length - 1

            If DMIndex > dmLength Then
                doBalloon(ml_resource(841), 4)
                mRead = True
                SetButtonStates(btnSend, True)
                SetButtonStates(btnPrint, True)
                SetButtonStates(btnRead, True)
                grd.Invoke(SetGridValuesAfterReadSub)
                x = New Object(1) {}
                BarIndex = 0
                x(0) = BarIndex
                x(1) = False
                LevelBar1.Invoke(SetLevelBar, x)
                Exit Sub
            End If

            ' Otherwise one word at the next address is requested, and this handler runs again
            ' when that read completes.
            mPLC.Read(PLC.MemoryType.DM, DMValue(DMIndex), 1)

        End If


    End Sub

    ''' <summary>
    ''' Stores what each read returned before AfterReadDone picks the next step. Select Case takes
    ''' the first matching case, so 1019 and 1013 are always handled as handshake reads. Row 12's
    ''' address maps 0 and 2000 to No and Yes. Any other address stores the first word as text at
    ''' GridValue(DMIndex), which is still the index of the read just issued.
    ''' </summary>
    Private Sub mPLC_ReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal valuesBCD() As Integer, ByVal stringValue As String) Handles mPLC.ReadDone
        'if this is successfull read
        Select Case Initial

            Case "1019"
                ' The machine check passes only when the trimmed text equals one of the four
                ' listed codes; anything else, including an empty reply, clears mCheckMachine.
                Select Case Trim(stringValue)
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
                ' Passes only when the text matches the model from settings, e.g. ST2005 with
                ' model 2005; a valid text for another model still fails. And binds tighter than
                ' Or, so each text-and-model pair is tested as one unit.
                If Trim(stringValue) = "ST2003" And mMachine = MachineAndModel.PhoenixSModelB2003 Or Trim(stringValue) = "ST2004" And mMachine = MachineAndModel.PhoenixSModelB2004 Or Trim(stringValue) = "ST2005" And mMachine = MachineAndModel.PhoenixSModelB2005 Or Trim(stringValue) = "ST2006" And mMachine = MachineAndModel.PhoenixSModelB2006 Or Trim(stringValue) = "ST2007" And mMachine = MachineAndModel.PhoenixSModelB2007 Then
                    mPassword = True
                Else
                    mPassword = False
                End If

            ' A value other than 0 or 2000 leaves GridValue(12) unchanged.
            Case DMValue(12)
                'HR value
                If values(0) = 0 Then GridValue(12) = "No"
                If values(0) = 2000 Then GridValue(12) = "Yes"

            Case Else
                GridValue(DMIndex) = CStr(values(0))

        End Select

        ' Every read, handshake reads included, advances the bar by one step.
        BarIndex += 1
        Dim x() As Object = New Object(1) {}
        x(0) = BarIndex
        x(1) = True
        LevelBar1.Invoke(SetLevelBar, x)

    End Sub

    ''' <summary>
    ''' A timed-out read ends the chain; only the button for the current action comes back, and the
    ''' bar is left as it was.
    ''' </summary>
    Private Sub mPLC_ReadError(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.ReadError
        doBalloon(MLString.ml_string(1472, "Read Timed Out"), 3)
        If mAction = CurrentAction.Reading Then SetButtonStates(btnRead, True) Else SetButtonStates(btnSend, True)
    End Sub

    ''' <summary>
    ''' A timed-out write ends the send chain and re-enables Send.
    ''' </summary>
    Private Sub mPLC_WriteError(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.WriteError
        doBalloon(MLString.ml_string(1473, "Write Timed Out"), 3)
        SetButtonStates(btnSend, True)
    End Sub

    ''' <summary>
    ''' Starts a read: copies each row's address from column 1 into DMValue, sets DMIndex to -1 and
    ''' begins the handshake with a one-word read at 1019. The event handlers do the rest.
    ''' </summary>
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        btnRead.Enabled = False
        LevelBar1.Value = 0
        DMIndex = -1

        For i As Integer = 0 To GridValue.Length - 1
            DMValue(i) = grd.Sheets(0).GetText(i, 1)
        Next

        mAction = CurrentAction.Reading
        mPLC.Read(PLC.MemoryType.DM, "1019", 1)

    End Sub

    ''' <summary>
    ''' Starts a send by snapshotting each row's value and address into GridValue and DMValue, so
    ''' grid edits made during the run are not sent. It then runs the same 1019 handshake with
    ''' mAction set to Writing. ReDim gives DMValue 13 entries, the same as GridValue for the known
    ''' models.
    ''' </summary>
    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click

        btnSend.Enabled = False
        DMIndex = -1
        LevelBar1.Maximum = grd.Sheets(0).Rows.Count

        ReDim DMValue(12)

        For i As Integer = 0 To GridValue.GetLength(Nothing) - 1
            GridValue(i) = grd.Sheets(0).GetText(i, 3)
            DMValue(i) = grd.Sheets(0).GetText(i, 1)
        Next

        mAction = CurrentAction.Writing
        mPLC.Read(PLC.MemoryType.DM, "1019", 1)

    End Sub

    ''' <summary>
    ''' Copies GridValue back into column 3 row by row; it is called only through grd.Invoke at the
    ''' end of a read.
    ''' </summary>
    Private Sub SetGridValuesAfterRead()

        For i As Integer = 0 To GridValue.GetLength(Nothing) - 1
            grd.Sheets(0).SetText(i, 3, GridValue(i))
        Next

    End Sub

    ''' <summary>
    ''' Writes one "label = value" line per grid row to a text file in the application folder,
    ''' replacing any earlier one. It then opens the file with the program the system associates
    ''' with it.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Dim FileName As String = "PhoenixSModelBSettings.txt"
        Dim SW As New StreamWriter(AppPath() & FileName)
        For i As Integer = 0 To grd.Sheets(0).Rows.Count - 1
            SW.WriteLine(grd.Sheets(0).GetText(i, 0) & " = " & grd.Sheets(0).GetText(i, 3))
        Next
        SW.Close()

        Process.Start(common.AppPath() & FileName)
    End Sub

    ''' <summary>
    ''' Picks the default-settings file by model, grouped as in Load, and fills column 3 with one
    ''' line per row, so the file's line order must match the grid rows. Send and Print become
    ''' available without a read; a missing file shows a message and leaves the grid as it was.
    ''' </summary>
    Private Sub btnDisplayDefaultSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplayDefaultSettings.Click
        Dim FileName As String = ""
        Select Case mMachine
            Case MachineAndModel.PhoenixSModelB2003
                GoTo _2003
            Case MachineAndModel.PhoenixSModelB2004
                GoTo _2003
            Case MachineAndModel.PhoenixSModelB2005
                FileName = "DefaultPXSMBSettings2005.txt"
                GoTo Done
            Case MachineAndModel.PhoenixSModelB2006
                GoTo _2006
            Case MachineAndModel.PhoenixSModelB2007
                GoTo _2006
            Case Else
                GoTo Done
        End Select

_2003:
        FileName = "DefaultPXSMBSettings20032004.txt"
        GoTo Done

_2006:
        FileName = "DefaultPXSMBSettings20062007.txt"

Done:
        Try
            Dim SR As New StreamReader(common.AppPath() & FileName)
            For i As Integer = 0 To grd.Sheets(0).Rows.Count - 1
                grd.Sheets(0).SetText(i, 3, SR.ReadLine)
            Next
            SR.Close()
            btnSend.Enabled = True
            btnPrint.Enabled = True
        Catch ex As Exception
            MsgBox("Cannot find Default File")
        End Try

    End Sub

    Private Sub cboValue_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboValue.SelectedIndexChanged
        ' Writes the chosen item into the value cell of row r, the row last clicked in the grid.
        grd.Sheets(0).SetText(r, 3, cboValue.Text)
    End Sub

    ''' <summary>
    ''' Records the clicked row for cboValue; rows whose value cell is empty, and models outside the
    ''' five listed, get no picker.
    ''' </summary>
    Private Sub grd_CellClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles grd.CellClick

        r = e.Row

        If grd.Sheets(0).GetText(r, 3) = "" Then Exit Sub

        Select Case mMachine
            Case MachineAndModel.PhoenixSModelB2003, MachineAndModel.PhoenixSModelB2004, MachineAndModel.PhoenixSModelB2005, MachineAndModel.PhoenixSModelB2006, MachineAndModel.PhoenixSModelB2007
                LoadCombosAndReturnValuesPXSB(r)
            Case Else
                Exit Sub
        End Select

    End Sub

    ''' <summary>
    ''' Fills cboValue with the allowed choices for row r and preselects the cell's current text.
    ''' Rows 0 to 11 get integer ranges, e.g. row 5 offers 8 through 12, five items. Row 12 offers
    ''' No and Yes, the texts the read and write paths translate. A higher row only updates the
    ''' label and leaves the previous list.
    ''' </summary>
    Private Sub LoadCombosAndReturnValuesPXSB(ByVal r As Integer)

        lblProperty.Text = MLString.ml_string(1677, "Select Value for: ") & grd.Sheets(0).GetText(r, 0)
        Select Case r
            '"C1M Fiber Length", _                                         
            Case 0
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 2 To 25
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
                'C1M Felt length", 				0[]50-----------
            Case 1
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 0 To 50
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
                '"Gravity Feeder Stop Time(C1M)",                              0[]99
            Case 2
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 0 To 99
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
                '"C1M Vacuum Level Time",                                      1[]30
            Case 3
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 1 To 30
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
                'C1M Cut select signal delay time ms",                         0[]20
            Case 4
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 0 To 20
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
                '"Paper Gap sensitivity C12M",                                 8[]12
            Case 5
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 8 To 12
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
                '"Paper Missing Feed C12M Sen",                                8[]30
            Case 6
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 8 To 30
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
                '"Paper width C12M mm",                                        0[]70
            Case 7
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 0 To 70
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
                '"40`mm Lid Gasket Partition Check Switch",                    200[](240)
            Case 8
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 200 To 600
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
                '"70`mm Lid Gasket Partition Check Switch",                    10[]72(70)
            Case 9
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 10 To 72
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
                '"Mildness Feeder Stop Time",                                  0[]10
            Case 10
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 0 To 10
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
                '"Gravity Insert Countdown"                                    2[]90
            Case 11
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i As Integer = 2 To 90
                    cboValue.Items.Add(i)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
                '"Air Snifter Select",No[]Yes
            Case 12
                cboValue.Items.Clear()
                cboValue.Visible = True
                cboValue.Items.Add("No")
                cboValue.Items.Add("Yes")
                cboValue.Text = grd.Sheets(0).GetText(r, 3)

        End Select

    End Sub

    ''' <summary>
    ''' Set by the Read and Send buttons; error handling treats anything other than Reading as a
    ''' send and re-enables Send.
    ''' </summary>
    Private Enum CurrentAction
        Reading = 0
        Writing = 1
        None = 2
    End Enum

    ''' <summary>
    ''' Signatures for the Invoke targets SetGridValuesAfterRead and IndexLevelBar.
    ''' </summary>
    Private Delegate Sub delSetGridValuesAfterRead()
    Private Delegate Sub delLevelBar(ByVal value As Integer, ByVal State As Boolean)

End Class

' Reads and writes a list of machine settings held in PLC DM memory, and shows them in a
' spreadsheet grid whose rows come from a model-specific XML file. Read and Send each start the
' same check chain: a one-word read at DM 0073 must identify the right machine type, then a read
' at DM 0585 must return an accepted model code, and only then are the grid's rows read or written
' one address at a time. The PLC's completion events drive every step. DMIndex, mAction and the
' two check flags are the shared state that tells each handler what to do next. Values are edited
' through a combo filled with a per-row range, and the grid can also be printed to a text file or
' filled from a defaults file.
Imports System.Threading
Imports Kjs.AppLife.Update.Controller
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Public Class SSKPIO
    ''' <summary>
    ''' Port number from the Comm setting, passed to the PLC constructor in LoadPLC.
    ''' </summary>
    Private PortNumber As Integer = My.Settings.Comm
    ''' <summary>
    ''' Tells the shared completion handlers whether the check chain started by Read or by Send, and
    ''' so whether to read rows or write them afterwards.
    ''' </summary>
    Private Enum CurrentAction As Integer
        Reading
        Writing
        None
    End Enum
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below bind the completion and error events;
    ''' LoadPLC assigns a new instance and the handlers follow it.
    ''' </summary>
    Private WithEvents mPLC As PLC
    ''' <summary>
    ''' Set by ReadDone from the DM 0073 reply and tested by AfterReadDone before every further step
    ''' of a chain.
    ''' </summary>
    Private mCheckMachine As Boolean
    ''' <summary>
    ''' Set by ReadDone from the DM 0585 reply; a False value ends the chain before any row is read
    ''' or written.
    ''' </summary>
    Private mPassword As Boolean
    Private mCurrentMemory As Integer
    Private mRead As Boolean
    Private mMachine As MachineAndModel
    Private ds As New DataSet
    ''' <summary>
    ''' Values for column 3, indexed by grid row. The array starts with 20 slots and is resized in
    ''' Load so that its length matches the rows of the loaded XML, because every loop over rows
    ''' uses GridValue.Length.
    ''' </summary>
    Private GridValue(19) As String
    ''' <summary>
    ''' DM address for each row, copied from hidden column 1 by Read and Send; always kept the same
    ''' length as GridValue.
    ''' </summary>
    Private DMValue(19) As String
    ''' <summary>
    ''' Row last clicked in the grid; cboValue_SelectedIndexChanged writes the chosen value back to
    ''' this row.
    ''' </summary>
    Private r As Integer
    ''' <summary>
    ''' Position in the chain: -1 before the check reads, then the index of the row being read or of
    ''' the next row to write.
    ''' </summary>
    Private DMIndex As Integer = 0
    Private Delegate Sub delSetGridValuesAfterRead()
    ''' <summary>
    ''' Passed to grd.Invoke so that the grid is filled on the thread that owns it.
    ''' </summary>
    Private SetGridValuesAfterReadSub As delSetGridValuesAfterRead = New delSetGridValuesAfterRead(AddressOf SetGridValuesAfterRead)
    ''' <summary>
    ''' Count of completed PLC operations shown on LevelBar1; reset to 0 when a chain ends.
    ''' </summary>
    Private BarIndex As Integer = 0
    ''' <summary>
    ''' Passed to LevelBar1.Invoke by the completion handlers and EndChain with a two-element object
    ''' array.
    ''' </summary>
    Private SetLevelBar As delLevelBar = New delLevelBar(AddressOf IndexLevelBar)
    Private mAction As CurrentAction
    Private Delegate Sub delLevelBar(value As Integer, State As Boolean)
    ''' <summary>
    ''' Takes a value and a visible flag. Passing False hides the bar and resets both the bar and
    ''' BarIndex to 0, so the next chain starts from an empty bar.
    ''' </summary>
    Private Sub IndexLevelBar(value As Integer, State As Boolean)
        LevelBar1.Value = value
        LevelBar1.Visible = State
        If State = False Then
            LevelBar1.Value = 0
            BarIndex = 0
            LevelBar1.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Creates a new PLC on the configured port and opens it; called from Load. If opening fails, a
    ''' balloon is shown and Read is disabled, so no read chain can start on a port that did not
    ''' open.
    ''' </summary>
    Friend Sub LoadPLC()
        mPLC = Nothing
        mPLC = New PLC(PortNumber, 4000)
        Try
            mPLC.Open()
        Catch ex As Exception
            common.doBalloon(MLString.ml_string(1490, "Connection Failed, Check Settings and Try Again"), 5)
            btnRead.Enabled = False


        End Try
    End Sub

    ''' <summary>
    ''' Releases the PLC when the form closes; any exception from Close or Dispose is swallowed, so
    ''' closing always goes on.
    ''' </summary>
    Private Sub SSKPIO_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            mPLC.Close()
            mPLC.Dispose()
            mPLC = Nothing
        Catch ex As Exception

        End Try
        ' Waits a quarter second on the UI thread after the port is released, before closing
        ' continues.
        Threading.Thread.Sleep(250)
    End Sub

    ''' <summary>
    ''' Picks the machine model, loads that model's row definitions from XML into the grid,
    ''' translates each row label and then opens the PLC.
    ''' </summary>
    Private Sub SSKPIO_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' ION I16 to I22 all use the ION layout and checks, kept under KustodianPlus_ION.
        mMachine = If(Jalmeria.Machines.GetMachine(My.Settings.MT) = Machine.KustodianION, MachineAndModel.KustodianPlus_ION, CType(My.Settings.MT, MachineAndModel))
        ' This local, not the field of the same name, is the DataSet bound to the grid below.
        Dim ds As DataSet
        Dim index As Integer = 0
        For index = 0 To 19
            GridValue(index) = ""
        Next
        mAction = CurrentAction.None
        ds = New DataSet
        ' Each supported model group has its own XML file and array size. ReDim 11 gives 12
        ' elements, ReDim 13 gives 14 and ReDim 12 gives 13, one per grid row. Models with an
        ' empty case load no file and keep the 20-slot arrays.
        Select Case mMachine
            Case MachineAndModel.Kustodian_ION_50_ION_100
            Case MachineAndModel.KustodianPlus_ION
                ReDim GridValue(11)
                ReDim DMValue(11)
                ds.ReadXml(common.AppPath() & "dsSSKION.xml")
            Case MachineAndModel.KustodianPlus9K, MachineAndModel.KustodianPlus9L, MachineAndModel.KustodianPlus9M, MachineAndModel.KustodianPlus9S
                ReDim GridValue(13)
                ReDim DMValue(13)
                ds.ReadXml(common.AppPath() & "dsSSKPLUS9K9L9M9S.xml")
            Case MachineAndModel.KustodianPlus9T, MachineAndModel.KustodianPlus9W, MachineAndModel.KustodianPlus9Y, MachineAndModel.KustodianPlus9Z, MachineAndModel.KustodianPlus9U, MachineAndModel.KustodianPlus9X, MachineAndModel.KustodianPlusA1
                ReDim GridValue(12)
                ReDim DMValue(12)
                ds.ReadXml(common.AppPath() & "dsSSKPLUS9T9U9W.xml")
            Case MachineAndModel.KustodianPlus9N
            Case MachineAndModel.KustodianPlus9O
            Case MachineAndModel.KustodianPlus9P
            Case MachineAndModel.KustodianPlus9Q
            Case MachineAndModel.KustodianPlus9R
        End Select
        ' ReDim without Preserve leaves every element Nothing, so the values are set to empty
        ' strings again here.
        For index = 0 To GridValue.Length - 1
            GridValue(index) = ""
        Next
        Dim sheet As SheetView = grd.Sheets(0)
        sheet.DataSource = Nothing
        sheet.DataSource = ds.Tables(0)

        ' Column 0 holds the label, column 1 the DM address, column 2 the resource ID used for
        ' translation and column 3 the value. Width 0 hides column 1, but GetText can still read
        ' it.
        sheet.Columns(0).Width = 375
        sheet.Columns(1).Width = 0
        sheet.Columns(3).Width = 50
        sheet.Columns(2).Visible = False

        mCheckMachine = False
        mPassword = False
        mRead = False
        Dim I As Integer
        Try
            ' Replaces each label in column 0 with the translated text for the resource ID in
            ' column 2. An ID that does not convert to Integer raises here; the message box then
            ' shows the error, and rows already translated keep their new labels.
            For I = 0 To ds.Tables(0).Rows.Count - 1
                Dim ID As Integer = ds.Tables(0).Rows(I).Item(2)
                Dim Translation As String = MLString.ml_resource(ID)
                ds.Tables(0).Rows(I).Item(0) = Translation
            Next
        Catch Ex As Exception
            MsgBox(Ex.Message)
        End Try
        LoadPLC()
        ' One bar step per grid row.
        LevelBar1.Maximum = grd.Sheets(0).Rows.Count
    End Sub

    ''' <summary>
    ''' Drives the write chain: each completed write sends the next row's value to its address until
    ''' DMIndex passes the last row. With 12 rows, the 0585 step writes row 0 and sets DMIndex to 1.
    ''' This handler then writes rows 1 through 11, and on its twelfth call finds DMIndex 12 above
    ''' iMax 11 and ends the chain.
    ''' </summary>
    Private Sub mPLC_AfterWriteDone(type As PLC.MemoryType, Initial As String) Handles mPLC.AfterWriteDone
        Dim values(0) As Integer
        Dim iMax As Integer = 0
        Dim objects(1) As Object
        iMax = GridValue.Length - 1
        ' End of the write chain: report success, re-enable both buttons on the UI thread and hide
        ' the bar.
        If DMIndex > iMax Then
            common.doBalloon(MLString.ml_resource(1474), 4)
            Invoke(Sub() btnSend.Enabled = True)
            Invoke(Sub() btnRead.Enabled = True)
            BarIndex = 0
            objects(0) = BarIndex
            objects(1) = False
            LevelBar1.Invoke(SetLevelBar, objects)
            Exit Sub
        End If


        ' Assigning the grid text to an Integer element converts it, so empty or non-numeric text
        ' raises an exception here.
        values(0) = GridValue(DMIndex)
        Dim tmpDMValue As String = DMValue(DMIndex)
        mPLC.Write(PLC.MemoryType.DM, tmpDMValue, values)


        ' DMIndex advances only after the write is issued, so the next AfterWriteDone sends the
        ' following row.
        DMIndex += 1
        BarIndex += 1
        objects(0) = BarIndex
        objects(1) = True
        LevelBar1.Invoke(SetLevelBar, objects)
    End Sub

    ''' <summary>
    ''' Chooses the next step of a read or send chain from the address just read. The machine check
    ''' is tested first on every call, so a failed DM 0073 check stops the chain whichever address
    ''' completed.
    ''' </summary>
    Private Sub mPLC_AfterReadDone(type As PLC.MemoryType, Initial As String) Handles mPLC.AfterReadDone

        If mCheckMachine = False Then
            common.doBalloon(MLString.ml_string(1674, "This is not the correct Lane Machine"), -1)
            EndChain()
            Exit Sub
        End If
        ' Machine check passed: read the model code at DM 0585 next.
        If Initial = "0073" Then
            mPLC.Read(PLC.MemoryType.DM, "0585", 1)
            Exit Sub

        ElseIf Initial = "0585" Then
            If mPassword = False Then
                common.doBalloon(MLString.ml_string(1674, "This is not the correct Lane Machine"), -1)
                EndChain()
                Exit Sub
            End If
            ' Read chain: DMIndex goes from -1 to 0 and the first row's address is read. Send
            ' chain: row 0 is written here, and AfterWriteDone takes over the remaining rows.
            If mAction = CurrentAction.Reading = True Then
                DMIndex += 1
                mPLC.Read(PLC.MemoryType.DM, DMValue(DMIndex), 1)
            Else
                Dim vals(0) As Integer
                vals(0) = GridValue(0)
                mPLC.Write(PLC.MemoryType.DM, DMValue(0), vals)
                DMIndex = 1
                Exit Sub
            End If

        Else
            ' A row address completed and ReadDone has already stored its value in
            ' GridValue(DMIndex), so move to the next row. With 14 rows, after row 13 is stored
            ' DMIndex becomes 14, which is above 13, so the chain ends and the grid is filled.
            DMIndex += 1
            If DMIndex > GridValue.Length - 1 Then
                common.doBalloon(MLString.ml_resource(841), 4)
                mRead = True
                Invoke(Sub() btnSend.Enabled = True)
                Invoke(Sub() btnPrint.Enabled = True)
                Invoke(Sub() btnRead.Enabled = True)
                ' Copies every read value into column 3 on the grid's thread.
                grd.Invoke(SetGridValuesAfterReadSub)
                Exit Sub
            End If
            mPLC.Read(PLC.MemoryType.DM, DMValue(DMIndex), 1)
        End If

    End Sub

    ''' <summary>
    ''' Stores the result of each single-word read before AfterReadDone picks the next step, and
    ''' advances the progress bar once per read.
    ''' </summary>
    Private Sub mPLC_ReadDone(type As PLC.MemoryType, Initial As String, message As String, values As Integer(), valuesBCD As Integer(), stringValue As String) Handles mPLC.ReadDone
        ' The 0073 check differs by model group: ION needs the trimmed text "I" and the Plus
        ' models need trimmed empty text. Models not listed leave mCheckMachine as it was.
        If Initial = "0073" Then
            Select Case mMachine
                Case MachineAndModel.KustodianPlus_ION
                    If Trim(stringValue) = "I" Then
                        mCheckMachine = True
                    Else
                        mCheckMachine = False
                    End If
                Case MachineAndModel.KustodianPlus9K, MachineAndModel.KustodianPlus9L, MachineAndModel.KustodianPlus9M, MachineAndModel.KustodianPlus9S, MachineAndModel.KustodianPlus9T, MachineAndModel.KustodianPlus9U, MachineAndModel.KustodianPlus9W, MachineAndModel.KustodianPlus9X, MachineAndModel.KustodianPlus9Y, MachineAndModel.KustodianPlus9Z, MachineAndModel.KustodianPlusA1
                    If Trim(stringValue) = "" Then
                        mCheckMachine = True
                    Else
                        mCheckMachine = False
                    End If
            End Select
        ElseIf Initial = "0585" Then
            ' The 0585 reply must equal one of the listed two-character strings for the model
            ' group. ION codes are compared with their trailing space, and no Trim is applied.
            Select Case mMachine
                Case MachineAndModel.KustodianPlus_ION
                    If stringValue = "6 " Or stringValue = "7 " Or stringValue = "8 " Or stringValue = "9 " Or stringValue = "0 " Or stringValue = "1 " Or stringValue = "2 " Then
                        mPassword = True
                    Else
                        mPassword = False
                    End If
                Case MachineAndModel.KustodianPlus9K, MachineAndModel.KustodianPlus9L, MachineAndModel.KustodianPlus9M, MachineAndModel.KustodianPlus9S
                    If stringValue = "9K" Or stringValue = "9L" Or stringValue = "9M" Or stringValue = "9S" Then
                        mPassword = True
                    Else
                        mPassword = False
                    End If
                Case MachineAndModel.KustodianPlus9T, MachineAndModel.KustodianPlus9W, MachineAndModel.KustodianPlus9Y, MachineAndModel.KustodianPlus9Z, MachineAndModel.KustodianPlus9U, MachineAndModel.KustodianPlus9X, MachineAndModel.KustodianPlusA1
                    If stringValue = "9T" Or stringValue = "9U" Or stringValue = "9W" Or stringValue = "9X" Or stringValue = "9Y" Or stringValue = "9Z" Or stringValue = "A1" Then
                        mPassword = True
                    Else
                        mPassword = False
                    End If
                Case MachineAndModel.KustodianPlus9N
                Case MachineAndModel.KustodianPlus9O
                Case MachineAndModel.KustodianPlus9P
                Case MachineAndModel.KustodianPlus9Q
                Case MachineAndModel.KustodianPlus9R
            End Select

        Else
            ' Any other address is a row read: its first value goes into the slot for the current
            ' DMIndex, converted to a string.
            GridValue(DMIndex) = values(0)
        End If

        BarIndex += 1
        Dim objects(1) As Object
        objects(0) = BarIndex
        objects(1) = True
        LevelBar1.Invoke(SetLevelBar, objects)
    End Sub

    ''' <summary>
    ''' Ends a chain after a failed check or a timeout. It re-enables the button that started the
    ''' chain, then hides and resets the progress bar through its delegate.
    ''' </summary>
    Private Sub EndChain()
        If mAction = CurrentAction.Reading Then
            Invoke(Sub() btnRead.Enabled = True)
        Else
            Invoke(Sub() btnSend.Enabled = True)
        End If
        Dim objects(1) As Object
        objects(0) = 0
        objects(1) = False
        LevelBar1.Invoke(SetLevelBar, objects)
    End Sub

    ''' <summary>
    ''' A read timeout ends the chain; no reconnect is made here, so the next Read or Send uses the
    ''' same PLC instance.
    ''' </summary>
    Private Sub mPLC_ReadError(type As PLC.MemoryType, Initial As String) Handles mPLC.ReadError
        common.doBalloon(MLString.ml_string(1472, "Read Timed Out"), 3)
        EndChain()
    End Sub
    Private Sub mPLC_WriteError(type As PLC.MemoryType, Initial As String) Handles mPLC.WriteError
        common.doBalloon(MLString.ml_string(1473, "Write Timed Out"), 3)
        EndChain()
    End Sub

    ''' <summary>
    ''' Starts a read chain. DMIndex is set to -1 so that the first row step lands on 0, the
    ''' addresses are copied from hidden column 1, and the chain begins with the machine check read
    ''' at 0073.
    ''' </summary>
    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
        btnRead.Enabled = False
        LevelBar1.Value = 0
        DMIndex = -1

        Dim index As Integer
        For index = 0 To GridValue.Length - 1
            DMValue(index) = grd.Sheets(0).GetText(index, 1)
        Next
        mAction = CurrentAction.Reading
        mPLC.Read(PLC.MemoryType.DM, "0073", 1)
    End Sub

    ''' <summary>
    ''' Starts a send chain the same way and also copies each row's column 3 text into GridValue as
    ''' the value to write. Both checks must pass before anything is written.
    ''' </summary>
    Private Sub btnSend_Click(sender As Object, e As EventArgs) Handles btnSend.Click
        btnSend.Enabled = False
        LevelBar1.Value = 0

        DMIndex = -1
        For index = 0 To GridValue.Length - 1
            GridValue(index) = grd.Sheets(0).GetText(index, 3)
            DMValue(index) = grd.Sheets(0).GetText(index, 1)
        Next
        mAction = CurrentAction.Writing
        mPLC.Read(PLC.MemoryType.DM, "0073", 1)
    End Sub
    ''' <summary>
    ''' Writes the read values into column 3; called through grd.Invoke from AfterReadDone.
    ''' </summary>
    Private Sub SetGridValuesAfterRead()
        Dim index As Integer
        For index = 0 To GridValue.Length - 1
            grd.Sheets(0).SetText(index, 3, GridValue(index))
        Next
    End Sub


    ''' <summary>
    ''' Writes each row as "label = value" to a text file under AppPath named by model group, then
    ''' opens it with Process.Start, which uses the default program for the file type. Both Plus
    ''' groups share one file name, so each print replaces the previous file.
    ''' </summary>
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        Dim strFileName As String = ""
        Select Case mMachine
            Case MachineAndModel.Kustodian_ION_50_ION_100
            Case MachineAndModel.KustodianPlus_ION
                strFileName = "KustidianIONSettings.txt"
            Case MachineAndModel.KustodianPlus9K, MachineAndModel.KustodianPlus9L, MachineAndModel.KustodianPlus9M, MachineAndModel.KustodianPlus9S
                strFileName = "KustodianPlusSettings.txt"
            Case MachineAndModel.KustodianPlus9T, MachineAndModel.KustodianPlus9W, MachineAndModel.KustodianPlus9Y, MachineAndModel.KustodianPlus9Z, MachineAndModel.KustodianPlus9U, MachineAndModel.KustodianPlus9X, MachineAndModel.KustodianPlusA1
                strFileName = "KustodianPlusSettings.txt"
            Case MachineAndModel.KustodianPlus9N
            Case MachineAndModel.KustodianPlus9O
            Case MachineAndModel.KustodianPlus9P
            Case MachineAndModel.KustodianPlus9Q
            Case MachineAndModel.KustodianPlus9R
        End Select

        Dim sw As New IO.StreamWriter(common.AppPath() & strFileName)
        Dim index As Integer
        For index = 0 To grd.Sheets(0).Rows.Count - 1
            sw.WriteLine(grd.Sheets(0).GetText(index, 0) & " = " & grd.Sheets(0).GetText(index, 3))
        Next
        sw.Close()
        System.Diagnostics.Process.Start(common.AppPath() & strFileName)
    End Sub


    ''' <summary>
    ''' Loads defaults from a per-model text file into column 3, one line per grid row in row order,
    ''' and enables Send and Print so the defaults can be written to the machine. Any exception
    ''' while opening or reading shows a message box instead.
    ''' </summary>
    Private Sub btnDisplayDefaultSettings_Click(sender As Object, e As EventArgs) Handles btnDisplayDefaultSettings.Click
        Dim strFileName As String = ""

        Select Case mMachine
            Case MachineAndModel.Kustodian_ION_50_ION_100
            Case MachineAndModel.KustodianPlus_ION
                strFileName = "DefaultKustodianSettingsION.txt"
            Case MachineAndModel.KustodianPlus9K, MachineAndModel.KustodianPlus9L, MachineAndModel.KustodianPlus9M, MachineAndModel.KustodianPlus9S
                strFileName = "DefaultKustodianSettingsKPLUS9K9L9M9S.txt"
            Case MachineAndModel.KustodianPlus9T, MachineAndModel.KustodianPlus9W, MachineAndModel.KustodianPlus9Y, MachineAndModel.KustodianPlus9Z, MachineAndModel.KustodianPlus9U, MachineAndModel.KustodianPlus9X, MachineAndModel.KustodianPlusA1
                strFileName = "DefaultKustodianSettingsKPLUS9T9U9W.txt"
            Case MachineAndModel.KustodianPlus9N
            Case MachineAndModel.KustodianPlus9O
            Case MachineAndModel.KustodianPlus9P
            Case MachineAndModel.KustodianPlus9Q
            Case MachineAndModel.KustodianPlus9R
        End Select

        Try
            Dim sw As New IO.StreamReader(common.AppPath() & strFileName)
            Dim index As Integer
            For index = 0 To grd.Sheets(0).Rows.Count - 1
                grd.Sheets(0).SetText(index, 3, sw.ReadLine)
            Next
            sw.Close()
            btnSend.Enabled = True
            btnPrint.Enabled = True
        Catch ex As Exception
            MsgBox("Cannot find Default File")
        End Try
    End Sub
    ''' <summary>
    ''' For the ION layout, fills cboValue with the allowed whole-number range for row r and shows
    ''' the row's current value. For example, row 4 offers 8 through 12; rows outside 0 to 11 leave
    ''' the combo unchanged.
    ''' </summary>
    Private Sub LoadCombosAndReturnValuesION(r As Integer)
        lblProperty.Text = "Select Value for: " & grd.Sheets(0).GetText(r, 0)
        Dim index As Integer
        Select Case r
            Case 0
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 1 To 61
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 1
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 1 To 61
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 2
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 10 To 57
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 3
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 30 To 47
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 4
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 8 To 12
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 5
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 8 To 30
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 6
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 4 To 7
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 7
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 0 To 70
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 8
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 10 To 60
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 9
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 3 To 5
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 10
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 3 To 5
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 11
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 3 To 5
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
        End Select
    End Sub
    ''' <summary>
    ''' Same pattern for the 9K/9L/9M/9S layout with 14 rows; its ranges differ from ION from row 2
    ''' on, for example row 2 offers 60 through 300.
    ''' </summary>
    Private Sub LoadCombosAndReturnValuesKPLUS9K9L9M9S(r As Integer)
        lblProperty.Text = "Select Value for: " & grd.Sheets(0).GetText(r, 0)
        Dim index As Integer
        Select Case r
            Case 0
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 1 To 61
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 1
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 1 To 61
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 2
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 60 To 300
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 3
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 100 To 200
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 4
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 10 To 57
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 5
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 30 To 40
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 6
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 8 To 12
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 7
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 8 To 30
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 8
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 4 To 7
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 9
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 0 To 70
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 10
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 10 To 60
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 11
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 3 To 5
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 12
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 3 To 5
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 13
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 3 To 5
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
        End Select
    End Sub
    ''' <summary>
    ''' Same pattern for the 9T group layout with 13 rows; for example, row 4 offers 30 through 47
    ''' and rows 10 to 12 offer 3 through 5.
    ''' </summary>
    Private Sub LoadCombosAndReturnValuesKPLUS9T9U9W(r As Integer)
        lblProperty.Text = "Select Value for: " & grd.Sheets(0).GetText(r, 0)
        Dim index As Integer
        Select Case r
            Case 0
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 1 To 61
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 1
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 1 To 61
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 2
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 60 To 300
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 3
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 10 To 57
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 4
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 30 To 47
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 5
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 8 To 12
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 6
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 8 To 30
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 7
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 4 To 7
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 8
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 0 To 70
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 9
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 10 To 60
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 10
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 3 To 5
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 11
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 3 To 5
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
            Case 12
                cboValue.Items.Clear()
                cboValue.Visible = True
                For index = 3 To 5
                    cboValue.Items.Add(index)
                Next
                cboValue.Text = grd.Sheets(0).GetText(r, 3)
        End Select
    End Sub
    ''' <summary>
    ''' Copies the chosen combo value into column 3 of row r for the supported model groups, so that
    ''' a later Send writes it.
    ''' </summary>
    Private Sub cboValue_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboValue.SelectedIndexChanged
        Select Case mMachine
            Case MachineAndModel.Kustodian_ION_50_ION_100
            Case MachineAndModel.KustodianPlus_ION
                grd.Sheets(0).SetText(r, 3, cboValue.Text)
            Case MachineAndModel.KustodianPlus9K, MachineAndModel.KustodianPlus9L, MachineAndModel.KustodianPlus9M, MachineAndModel.KustodianPlus9S
                grd.Sheets(0).SetText(r, 3, cboValue.Text)
            Case MachineAndModel.KustodianPlus9T, MachineAndModel.KustodianPlus9W, MachineAndModel.KustodianPlus9Y, MachineAndModel.KustodianPlus9Z, MachineAndModel.KustodianPlus9U, MachineAndModel.KustodianPlus9X, MachineAndModel.KustodianPlusA1
                grd.Sheets(0).SetText(r, 3, cboValue.Text)
            Case MachineAndModel.KustodianPlus9N
            Case MachineAndModel.KustodianPlus9O
            Case MachineAndModel.KustodianPlus9P
            Case MachineAndModel.KustodianPlus9Q
            Case MachineAndModel.KustodianPlus9R
        End Select
    End Sub

    ''' <summary>
    ''' Remembers the clicked row and, only when that row already has a value in column 3, fills the
    ''' combo with that row's range for the model's layout. Before a read or a default load, no row
    ''' has a value, so the combo is not filled.
    ''' </summary>
    Private Sub grd_CellClick(sender As Object, e As CellClickEventArgs) Handles grd.CellClick
        r = e.Row
        lblProperty.Text = "Select Value for: " & grd.Sheets(0).GetText(r, 0)
        If grd.Sheets(0).GetText(r, 3) <> "" Then
            Select Case mMachine
                Case MachineAndModel.Kustodian_ION_50_ION_100
                Case MachineAndModel.KustodianPlus_ION
                    LoadCombosAndReturnValuesION(r)
                Case MachineAndModel.KustodianPlus9K, MachineAndModel.KustodianPlus9L, MachineAndModel.KustodianPlus9M, MachineAndModel.KustodianPlus9S
                    LoadCombosAndReturnValuesKPLUS9K9L9M9S(r)
                Case MachineAndModel.KustodianPlus9T, MachineAndModel.KustodianPlus9W, MachineAndModel.KustodianPlus9Y, MachineAndModel.KustodianPlus9Z, MachineAndModel.KustodianPlus9U, MachineAndModel.KustodianPlus9X, MachineAndModel.KustodianPlusA1
                    LoadCombosAndReturnValuesKPLUS9T9U9W(r)
                Case MachineAndModel.KustodianPlus9N
                Case MachineAndModel.KustodianPlus9O
                Case MachineAndModel.KustodianPlus9P
                Case MachineAndModel.KustodianPlus9Q
                Case MachineAndModel.KustodianPlus9R
            End Select
        End If
    End Sub

End Class

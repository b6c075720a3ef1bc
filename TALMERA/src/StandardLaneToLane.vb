' Edits the lane-to-lane step values (steps 1, 2, 7 and 8) for both travel directions and moves
' them between a serial Omron PLC, two Spread grids and XML files. On load it reads the lane count
' from D00304 and builds one blank row per lane pair in each direction's DataSet. Reads and sends
' then walk four PLC blocks one after another: each finished block raises ReadDone or WriteDone,
' and the handler for that event requests the next address. Left-to-right rows map straight onto
' the start of each block, while right-to-left rows are stored reversed from the end of a 90-word
' block. The yellow back colour of the direction buttons and step labels is the shared state that
' decides which grid and which column the plus/minus buttons, Next/Previous and the step labels
' act on.
Imports OmronDriver131
Public Class StandardLaneToLane

#Region "vars"
    ''' <summary>
    ''' Driver used by every read and write; it is Nothing until InitializeOmron runs and again
    ''' after FormClosing disposes it.
    ''' </summary>
    Private WithEvents mOmron As Omron.FINSHostLinkCom
    Private btnMinus10Clicked As Boolean = False
    ''' <summary>
    ''' Raised from the Shown handler, so folder setup and the first PLC read begin only once the
    ''' form is on screen.
    ''' </summary>
    Private Event LoadCompleted()
    ''' <summary>
    ''' Carries the address of a block just stored; StandardLaneToLane_ReadDone uses it to choose
    ''' the next ReadAny.
    ''' </summary>
    Private Event ReadDone(Address As String)
    ''' <summary>
    ''' Raised right after each WriteData call; StandardLaneToLane_WriteDone uses the address to
    ''' send the next block, so the four blocks of a direction go in a fixed order.
    ''' </summary>
    Private Event WriteDone(Address As String)
    'Left2right Sheet
    Private dsLeftToRight As New DataSet
    ''' <summary>
    ''' Same shape as dsLeftToRight for the right-to-left direction, with lane pairs listed from the
    ''' highest lane downward.
    ''' </summary>
    Private dsRightToLeft As New DataSet
    ''' <summary>
    ''' Lane count read from D00304; every row loop runs 0 To Lanes - 2, so a count of 1 or less
    ''' gives no rows.
    ''' </summary>
    Dim Lanes As Integer
    ''' <summary>
    ''' Scratch list of lane-pair labels such as "3-4", rebuilt by each grid setup method and copied
    ''' into the Lanes column.
    ''' </summary>
    Dim GridProperty(200) As String
    ''' <summary>
    ''' Highest row index of the grid being sent, set at the start of each send.
    ''' </summary>
    Dim arrCnt As Integer = 0
    ''' <summary>
    ''' The step arrays hold the values being sent; a send handler fills them and
    ''' StandardLaneToLane_WriteDone writes them block by block, so refilling them mid-chain would
    ''' change what the later blocks send.
    ''' </summary>
    Dim Step1(89) As String
    Dim Step2(89) As String
    Dim Step7(89) As String
    Dim Step8(89) As String

    ''' <summary>
    ''' True only while a right-to-left send is running; cleared at the D9149 step of WriteDone.
    ''' While it is set, right-to-left read results go into the step arrays instead of the grid.
    ''' </summary>
    Dim Write_RightToLeft As Boolean = False
    ''' <summary>
    ''' Taken from the MT setting at load; the right-to-left send uses both to choose the values
    ''' that pad the PLC block beyond the last grid row.
    ''' </summary>
    Dim mMachine As Machine
    Dim mModel As MachineAndModel
#End Region
#Region "ON_Load_OnLoadCompleted"
    ''' <summary>
    ''' Runs once after the form is shown. The folders must exist before the Open, Save and Delete
    ''' dialogs point at them. The D00304 read must finish before anything else, since its reply
    ''' sets Lanes and builds both empty grids.
    ''' </summary>
    Private Sub ApproachAdjustStandard_LoadCompleted() Handles Me.LoadCompleted
        'VERIFY APPLICATION FOLDER EXISTS, IF NOT THEN CREATE IT
        If IO.Directory.Exists(AppPath() & "LaneToLaneLR") = False Then
            System.IO.Directory.CreateDirectory(AppPath() & "LaneToLaneLR")
        End If
        If IO.Directory.Exists(AppPath() & "LaneToLaneRL") = False Then
            System.IO.Directory.CreateDirectory(AppPath() & "LaneToLaneRL")
        End If

        ' mMachine and mModel come from the same setting, once through the Machines lookup and
        ' once as a direct cast.
        mMachine = Jalmeria.Machines.GetMachine(My.Settings.MT)
        mModel = CType(My.Settings.MT, MachineAndModel)
        'LOAD HELPER TEXT
        HelpText()

        'prepare the Comm port to talk to the PLC
        InitializeOmron()

        'Read Lanes
        '15 00 0C 00 00 00 00 00 00 82 00 00 00 00
        mOmron.ReadAny("D00304", 1)

    End Sub
    Private Sub ApproachAdjustStandard_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        'this fixes the cursor from being the hourglass every other time you run this form.
        Application.DoEvents()

        'let everyone know the form has been fully loaded here
        RaiseEvent LoadCompleted()
    End Sub
    ''' <summary>
    ''' Sets up the serial line as 115200 baud, 7 data bits, even parity and two stop bits, on the
    ''' port numbered by the Comm setting, so a Comm of "3" gives "COM3". With AsyncMode on, read
    ''' results are taken from the DataReceived event rather than from ReadAny, which is why the
    ''' read logic is split across event handlers.
    ''' </summary>
    Private Sub InitializeOmron()
        mOmron = New Omron.FINSHostLinkCom

        With mOmron
            .BaudRate = 115200
            .DataBits = 7
            .Parity = IO.Ports.Parity.Even
            .StopBits = IO.Ports.StopBits.Two
            .PortName = "COM" & My.Settings.Comm
            .TreatDataAsHex = True
            .AsyncMode = True
            ' The form is the synchronizing object; the driver's event handlers below change grids
            ' and labels directly.
            .SynchronizingObject = Me
        End With
    End Sub
    Private Sub ApproachAdjustStandard_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' A new driver is made by InitializeOmron on the next load of the form.
        mOmron.Dispose()
        mOmron = Nothing

    End Sub
#End Region

#Region "Help_Tab"

    ''' <summary>
    ''' Fills the three help pages shown in the Tab control; called once at load.
    ''' </summary>
    Private Sub HelpText()
        lblHelp1.Text = "First choose a direction by pressing either [Left To Right] or [Right To  Left]. The direction you have chosen  will turn yellow." & vbCr & vbCr _
            & "Read values into the grid or Open a previously Saved Skip Pattern" & vbCr _
            & "Press on a step and it will change color to show it is enabled to be adjusted. " & vbCr & vbCr _
            & "Use the buttons at the bottom to increase or decrease the value. In most cases the STOP ON APPROACH value will never need to be changed but the others will." & vbCr & vbCr _
            & "Use your [Next] and [Previous] buttons to advance lanes or back up lanes." & vbCr & vbCr _
            & "When done making edits, save the edits to a file.  The default folders are LaneToLaneLR and LaneToLaneRL inside this applications folder"

        lblHelp2.Text = "There are 4 steps used for each lane to guide the machine across the center, 1, 2, 7 & 8. steps 3 thru 6 are used for SUPER ADVANCE." & vbCr & vbCr _
         & "STEP #1 is used to stop the machine on the approach after it has exited the lane." & vbCr & vbCr _
         & "STEP #2 is used to turn 90 degrees away from the lane." & vbCr & vbCr _
         & "STEP #7 is used to travel to the next lane. Step #7 is also the step that is adjusted by the Whiskers." & vbCr & vbCr _
         & "STEP #8 is used to turn 90 degrees to face the lane."

        lblHelp3.Text = "Steps 2, 7 & 8 will be the ones that need the most attention. As the machine gets older its turning adjustments may need to be adjusted to make up for mechanical wear." & vbCr & vbCr _
         & "Step #2 should always be adjusted so the machine does not drift closer to the foul line." & vbCr & vbCr _
         & "Step #7 & 8 should be adjusted to enter the lane as perfectly as possible."
    End Sub

    ''' <summary>
    ''' Steps back through the help pages, stopping at page 0.
    ''' </summary>
    Private Sub btnHelpBack_Click(sender As Object, e As EventArgs) Handles btnHelpBack.Click
        PlayBeep()
        If Tab.SelectedIndex <> 0 Then
            Tab.SelectedIndex -= 1
        End If
    End Sub

    ''' <summary>
    ''' Steps forward, stopping at page 2, the last of the three pages HelpText fills.
    ''' </summary>
    Private Sub btnHelpNext_Click(sender As Object, e As EventArgs) Handles btnHelpNext.Click
        PlayBeep()
        If Tab.SelectedIndex <> 2 Then
            Tab.SelectedIndex += 1
        End If
    End Sub

    ''' <summary>
    ''' Shows the help panel by widening it to 604 and starting on the first page; btnCloseHelp
    ''' hides it again by setting the width to 0.
    ''' </summary>
    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        pnHelp.BringToFront()
        Tab.SelectedIndex = 0
        pnHelp.Width = 604

    End Sub
    Private Sub btnCloseHelp_Click(sender As Object, e As EventArgs) Handles btnCloseHelp.Click
        pnHelp.Width = 0
    End Sub

#End Region

#Region "Setup_Grid"
    ''' <summary>
    ''' Builds the left-to-right table from Lanes, labelling rows with consecutive lane pairs in
    ''' ascending order: 4 lanes give "1-2", "2-3" and "3-4". All step cells stay blank until a read
    ''' or a file load fills them. It expects dsLeftToRight to have no System table yet, since
    ''' DataTableCollection.Add rejects a duplicate name.
    ''' </summary>
    Private Sub SetLeftToRightGrid()
        'ADD GRID RECORDS
        Dim j As Integer = 0
        For i As Integer = 0 To Lanes - 2


            j = i + 1
            ' For i = 0 and Lanes = 4 this gives "1-2"; GetStartLane and GetEndLane later split
            ' the label on the dash.
            GridProperty(i) = j & "-" & j + 1

        Next
        Dim t1 = dsLeftToRight.Tables.Add("System")
        t1.Columns.Add("Lanes", GetType(String))
        t1.Columns.Add("Step1", GetType(String))
        t1.Columns.Add("Step2", GetType(String))
        t1.Columns.Add("Step7", GetType(String))
        t1.Columns.Add("Step8", GetType(String))

        For k As Integer = 0 To Lanes - 2
            Dim workRow As DataRow = dsLeftToRight.Tables("System").NewRow
            workRow("Lanes") = GridProperty(k)
            workRow("Step1") = ""
            workRow("Step2") = ""
            workRow("Step7") = ""
            workRow("Step8") = ""
            dsLeftToRight.Tables("System").Rows.Add(workRow)
        Next

        grdLeftToRight.DataSource = dsLeftToRight.Tables("System")
        SetGridSettings(grdLeftToRight.Sheets(0))
    End Sub
    ''' <summary>
    ''' Gives all five columns a width of 50; this form calls it after every DataSource assignment.
    ''' </summary>
    Private Sub SetGridSettings(ByVal g As FarPoint.Win.Spread.SheetView)
        g.Columns(0).Width = 50
        g.Columns(1).Width = 50
        g.Columns(2).Width = 50
        g.Columns(3).Width = 50
        g.Columns(4).Width = 50


    End Sub
#End Region

#Region "RightToLeft_Setup_Grid"
    ''' <summary>
    ''' Mirror of SetLeftToRightGrid with lane pairs counting down from the top lane: 4 lanes give
    ''' "4-3", "3-2" and "2-1". Row 0 is therefore the pair at the highest lane, which the reversed
    ''' block mapping in mOmron_DataReceived and mnuSendRightToLeft_Click relies on.
    ''' </summary>
    Private Sub SetRightToLeftGrid()
        'ADD GRID RECORDS
        Dim j As Integer = 0
        For i As Integer = 0 To Lanes - 2


            j = Lanes - i
            ' With Lanes = 4 and i = 0, j is 4 and the label is "4-3".
            GridProperty(i) = j & "-" & j - 1

        Next
        Dim t1 = dsRightToLeft.Tables.Add("System")
        t1.Columns.Add("Lanes", GetType(String))
        t1.Columns.Add("Step1", GetType(String))
        t1.Columns.Add("Step2", GetType(String))
        t1.Columns.Add("Step7", GetType(String))
        t1.Columns.Add("Step8", GetType(String))


        For k As Integer = 0 To Lanes - 2
            Dim workRow As DataRow = dsRightToLeft.Tables("System").NewRow
            workRow("Lanes") = GridProperty(k)
            workRow("Step1") = ""
            workRow("Step2") = ""
            workRow("Step7") = ""
            workRow("Step8") = ""
            dsRightToLeft.Tables("System").Rows.Add(workRow)
        Next

        grdRightToLeft.DataSource = dsRightToLeft.Tables("System")
        SetGridSettings(grdRightToLeft.Sheets(0))
    End Sub

#End Region

#Region "Read-Write PLC"
#Region "Read PLC"
    ''' <summary>
    ''' Only shows a balloon and retries nothing. The read chain advances only from DataReceived, so
    ''' a block that ends in an error instead of data is where it halts.
    ''' </summary>
    Private Sub mOmron_ComError(sender As Object, e As OmronDriver131.Common.PlcComErrorEventArgs) Handles mOmron.ComError
        doBalloon("Check Connections.", 3)
    End Sub

    ''' <summary>
    ''' Stores each reply according to the address it was requested from. D00304 sets the lane
    ''' count, saves it to settings and builds both grids. The four left-to-right addresses fill
    ''' columns 1 to 4 straight from the start of the block, and the four right-to-left addresses
    ''' reverse a 90-word block before filling rows. Each block case ends by raising ReadDone with
    ''' its own address, which drives the next request.
    ''' </summary>
    Private Sub mOmron_DataReceived(sender As Object, e As OmronDriver131.Common.PlcComEventArgs) Handles mOmron.DataReceived

        Select Case e.PlcAddress

            Case "D00304"
                ' Only the first value is used, matching the single word requested at load.
                Lanes = CInt(e.Values(0))
                My.Settings.Lanes = Lanes.ToString
                My.Settings.Save()
                SetLeftToRightGrid()
                SetRightToLeftGrid()

            Case "D7800"
                ' Row i takes value i of the block, so with Lanes = 10, rows 0 to 8 take values 0
                ' to 8 and the remaining words of the 90 are ignored.
                For i As Integer = 0 To Lanes - 2
                    dsLeftToRight.Tables("System").Rows(i)(1) = CInt(e.Values(i)).ToString
                Next
                RaiseEvent ReadDone("D7800")

            Case "D7980"
                For i As Integer = 0 To Lanes - 2
                    dsLeftToRight.Tables("System").Rows(i)(2) = CInt(e.Values(i)).ToString
                Next
                RaiseEvent ReadDone("D7980")

            Case "D8880"
                For i As Integer = 0 To Lanes - 2
                    dsLeftToRight.Tables("System").Rows(i)(3) = CInt(e.Values(i)).ToString
                Next
                RaiseEvent ReadDone("D8880")

            Case "D9060"
                For i As Integer = 0 To Lanes - 2
                    dsLeftToRight.Tables("System").Rows(i)(4) = CInt(e.Values(i)).ToString
                Next
                RaiseEvent ReadDone("D9060")

            ' Step1 block for right to left. e.Values is indexed up to 89, matching the 90 words
            ' requested; during a right-to-left send the words are copied into Step1 and the grid
            ' is left alone.
            Case "D7889"
                'D7889 Step1
                Dim data(89) As String
                Dim paitCnt As Integer = 0

                Do Until paitCnt = 90
                    data(paitCnt) = e.Values(paitCnt)
                    If Write_RightToLeft = True Then
                        Step1(paitCnt) = CInt(e.Values(paitCnt)).ToString
                    End If
                    paitCnt += 1
                Loop

                If Write_RightToLeft = False Then
                    ' After the reverse, data(i) is word 89 - i, so grid row 0 (the highest lane
                    ' pair) takes the last word of the block. With 10 lanes, rows 0 to 8 take
                    ' words 89 down to 81. mnuSendRightToLeft_Click reverses the same way before
                    ' writing, so reads and sends use one layout.
                    Array.Reverse(data)
                    For i As Integer = 0 To Lanes - 2
                        dsRightToLeft.Tables("System").Rows(i)(1) = CInt(data(i)).ToString
                    Next
                End If
                RaiseEvent ReadDone("D7889")

            ' Same handling as D7889, for Step2 into column 2.
            Case "D8069"
                'D8069 Step2
                Dim data(89) As String
                Dim paitCnt As Integer = 0

                Do Until paitCnt = 90
                    data(paitCnt) = e.Values(paitCnt)
                    If Write_RightToLeft = True Then
                        Step2(paitCnt) = CInt(e.Values(paitCnt)).ToString
                    End If
                    paitCnt += 1
                Loop

                If Write_RightToLeft = False Then
                    Array.Reverse(data)
                    For i As Integer = 0 To Lanes - 2
                        dsRightToLeft.Tables("System").Rows(i)(2) = CInt(data(i)).ToString
                    Next
                End If
                RaiseEvent ReadDone("D8069")

            ' Same handling as D7889, for Step7 into column 3.
            Case "D8969"
                'D8969 Step7
                Dim data(89) As String
                Dim paitCnt As Integer = 0

                Do Until paitCnt = 90
                    data(paitCnt) = e.Values(paitCnt)
                    If Write_RightToLeft = True Then
                        Step7(paitCnt) = CInt(e.Values(paitCnt)).ToString
                    End If
                    paitCnt += 1
                Loop

                If Write_RightToLeft = False Then
                    Array.Reverse(data)
                    For i As Integer = 0 To Lanes - 2
                        dsRightToLeft.Tables("System").Rows(i)(3) = CInt(data(i)).ToString
                    Next
                End If
                RaiseEvent ReadDone("D8969")

            ' Same handling as D7889, for Step8 into column 4.
            Case "D9149"
                'D9149 Step8
                Dim data(89) As String
                Dim paitCnt As Integer = 0

                Do Until paitCnt = 90
                    data(paitCnt) = e.Values(paitCnt)
                    If Write_RightToLeft = True Then
                        Step8(paitCnt) = CInt(e.Values(paitCnt)).ToString
                    End If
                    paitCnt += 1
                Loop

                If Write_RightToLeft = False Then
                    Array.Reverse(data)
                    For i As Integer = 0 To Lanes - 2
                        dsRightToLeft.Tables("System").Rows(i)(4) = CInt(data(i)).ToString
                    Next
                End If
                RaiseEvent ReadDone("D9149")
        End Select
    End Sub
    ''' <summary>
    ''' Chains the reads, 90 words per block: D7800, D7980, D8880, D9060 for left to right and
    ''' D7889, D8069, D8969, D9149 for right to left. Only the last block of a direction rebinds its
    ''' grid, selects row 0, loads the labels and enables editing, navigation and the matching Send
    ''' and Save items.
    ''' </summary>
    Private Sub StandardLaneToLane_ReadDone(Address As String) Handles Me.ReadDone
        Select Case Address

            Case "D7800"
                mOmron.ReadAny("D7980", 90)
            Case "D7980"
                mOmron.ReadAny("D8880", 90)
            Case "D8880"
                mOmron.ReadAny("D9060", 90)
            Case "D9060"
                ' Rebinding and SetValuesFromGrid run only here, once all four columns hold
                ' numbers; a blank cell would send SetValuesFromGrid into its Catch and clear the
                ' table.
                grdLeftToRight.DataSource = dsLeftToRight.Tables("System")
                grdLeftToRight.ActiveSheet.ActiveRowIndex = 0
                SetGridSettings(grdLeftToRight.ActiveSheet)
                SelectRow(0, grdLeftToRight)
                SetValuesFromGrid(grdLeftToRight)

                grdLeftToRight.Enabled = True

                btnNext.Enabled = True
                btnPrevious.Enabled = True

                mnuSendLeftToRight.Enabled = True
                mnuSendRightToLeft.Enabled = False

                mnuSaveLeftToRight.Enabled = True
                mnuSaveRightToLeft.Enabled = False

                grdLeftToRight.ShowRow(0, 0, FarPoint.Win.Spread.VerticalPosition.Top)
                doBalloon("Read Complete!", 3)

            Case "D7889"
                mOmron.ReadAny("D8069", 90)
            Case "D8069"
                mOmron.ReadAny("D8969", 90)
            Case "D8969"
                mOmron.ReadAny("D9149", 90)

            Case "D9149"
                ' Skipped during a right-to-left send, because in that state the results went into
                ' the step arrays and the grid was not touched.
                If Write_RightToLeft = False Then
                    grdRightToLeft.DataSource = dsRightToLeft.Tables("System")
                    grdRightToLeft.ActiveSheet.ActiveRowIndex = 0
                    SetGridSettings(grdRightToLeft.ActiveSheet)
                    SelectRow(0, grdRightToLeft)
                    SetValuesFromGrid(grdRightToLeft)

                    grdRightToLeft.Enabled = True

                    btnNext.Enabled = True
                    btnPrevious.Enabled = True

                    mnuSendLeftToRight.Enabled = False
                    mnuSendRightToLeft.Enabled = True

                    mnuSaveLeftToRight.Enabled = False
                    mnuSaveRightToLeft.Enabled = True


                    grdRightToLeft.ShowRow(0, 0, FarPoint.Win.Spread.VerticalPosition.Top)
                    doBalloon("Read Complete!", 3)

                End If
        End Select
    End Sub

#End Region

#Region "Read"
    ''' <summary>
    ''' Starts the left-to-right read chain; the other three blocks follow from
    ''' StandardLaneToLane_ReadDone.
    ''' </summary>
    Private Sub mnuReadLeftToRight_Click(sender As Object, e As EventArgs) Handles mnuReadLeftToRight.Click
        mOmron.ReadAny("D7800", 90)
    End Sub
    ''' <summary>
    ''' Starts the right-to-left read chain at the Step1 block; the Step2, Step7 and Step8 blocks
    ''' follow from StandardLaneToLane_ReadDone.
    ''' </summary>
    Private Sub mnuReadRightToLeft_Click(sender As Object, e As EventArgs) Handles mnuReadRightToLeft.Click
        mOmron.ReadAny("D7889", 90)
    End Sub

#End Region

#Region "Write"

    ''' <summary>
    ''' Copies grid columns 1 to 4 into the step arrays, sized to the row count. With 10 lanes, 9
    ''' words go to each of D7800, D7980, D8880 and D9060, matching the row-i-to-word-i layout of
    ''' the read. The first block is written here, and raising WriteDone hands the rest to
    ''' StandardLaneToLane_WriteDone.
    ''' </summary>
    Private Sub mnuSendLeftToRight_Click(sender As Object, e As EventArgs) Handles mnuSendLeftToRight.Click
        ' arrCnt is the last row index, so ReDim to it gives exactly one slot per row.
        arrCnt = grdLeftToRight.ActiveSheet.Rows.Count - 1
        ReDim Step1(arrCnt)
        ReDim Step2(arrCnt)
        ReDim Step7(arrCnt)
        ReDim Step8(arrCnt)

        For i As Integer = 0 To arrCnt
            Step1(i) = grdLeftToRight.ActiveSheet.GetText(i, 1)
            Step2(i) = grdLeftToRight.ActiveSheet.GetText(i, 2)
            Step7(i) = grdLeftToRight.ActiveSheet.GetText(i, 3)
            Step8(i) = grdLeftToRight.ActiveSheet.GetText(i, 4)
        Next

        ' The word count passed with the address is the array length, so the block is exactly as
        ' long as the grid.
        Dim addr As New Omron.OmronPlcAddress("D7800", Step1.Length)
        mOmron.WriteData(addr, Step1)
        RaiseEvent WriteDone("D7800")


    End Sub

    ''' <summary>
    ''' Writes full 90-word blocks for all four steps. Grid rows fill the start of each array. Slots
    ''' past the last row get defaults when the machine is WalkerTC (200/262/200/262 for models 207
    ''' and 208, otherwise 100/131/98 or 113/131) and stay unset for other machines. The arrays are
    ''' then reversed so grid row i lands at index 89 - i, the same layout mOmron_DataReceived reads
    ''' back.
    ''' </summary>
    Private Sub mnuSendRightToLeft_Click(sender As Object, e As EventArgs) Handles mnuSendRightToLeft.Click
        ' Set before anything is written and cleared only when WriteDone reaches D9149.
        Write_RightToLeft = True
        arrCnt = grdRightToLeft.ActiveSheet.Rows.Count - 1
        ReDim Step1(89)
        ReDim Step2(89)
        ReDim Step7(89)
        ReDim Step8(89)

        Dim intRow As Integer = 0
        Do Until intRow = 90
            ' Indexes past the grid's last row are padding; with 10 lanes the grid has 9 rows, so
            ' indexes 9 to 89 are padded.
            If intRow > grdRightToLeft.ActiveSheet.RowCount - 1 Then
                If mMachine = Machine.WalkerTC Then
                    Select Case mModel
                        Case 207, 208
                            Step1(intRow) = 200
                            Step2(intRow) = 262
                            Step7(intRow) = 200
                            Step8(intRow) = 262

                        Case Else
                            Step1(intRow) = 100
                            Step2(intRow) = 131

                            ' The Step7 padding alternates on the index before the reverse:
                            ' indexes for which IsOdd is true get 98, the others get 113.
                            If IsOdd(intRow) Then
                                Step7(intRow) = 98
                            Else
                                Step7(intRow) = 113
                            End If
                            Step8(intRow) = 131
                    End Select
                End If
            Else
                Step1(intRow) = grdRightToLeft.ActiveSheet.GetText(intRow, 1).ToString()
                Step2(intRow) = grdRightToLeft.ActiveSheet.GetText(intRow, 2).ToString()
                Step7(intRow) = grdRightToLeft.ActiveSheet.GetText(intRow, 3).ToString()
                Step8(intRow) = grdRightToLeft.ActiveSheet.GetText(intRow, 4).ToString()
            End If
            intRow += 1
        Loop
        ' Reversing moves grid row 0 to index 89 and padding index 89 to index 0; with 10 lanes
        ' the nine grid values end up at indexes 81 to 89.
        Array.Reverse(Step1)
        Array.Reverse(Step2)
        Array.Reverse(Step7)
        Array.Reverse(Step8)
        Dim addr As New Omron.OmronPlcAddress("D7889", Step1.Length)

        mOmron.WriteData(addr, Step1)
        RaiseEvent WriteDone("D7889")

    End Sub
    ''' <summary>
    ''' Sends the remaining three blocks of whichever direction started. Each case writes one step
    ''' array and at once raises WriteDone for the address just written, so the chain moves on as
    ''' soon as WriteData returns, not on a reply from the PLC. The last address of each direction
    ''' only shows a balloon; for right to left it also clears Write_RightToLeft.
    ''' </summary>
    Private Sub StandardLaneToLane_WriteDone(Address As String) Handles Me.WriteDone
        Select Case Address
            Case "D7800"
                ' D7800 already holds Step1, so Step2 goes to the second left-to-right block.
                Dim addr As New Omron.OmronPlcAddress("D7980", Step2.Length)
                mOmron.WriteData(addr, Step2)
                RaiseEvent WriteDone("D7980")
            Case "D7980"
                Dim addr As New Omron.OmronPlcAddress("D8880", Step7.Length)
                mOmron.WriteData(addr, Step7)
                RaiseEvent WriteDone("D8880")
            Case "D8880"
                Dim addr As New Omron.OmronPlcAddress("D9060", Step8.Length)
                mOmron.WriteData(addr, Step8)
                RaiseEvent WriteDone("D9060")
            Case "D9060"
                doBalloon("Send Left To Right Complete!", 3)

            Case "D7889"
                ' D7889 already holds the reversed Step1, so the reversed Step2 follows at D8069.
                Dim addr As New Omron.OmronPlcAddress("D8069", Step2.Length)
                mOmron.WriteData(addr, Step2)
                RaiseEvent WriteDone("D8069")
            Case "D8069"
                Dim addr As New Omron.OmronPlcAddress("D8969", Step7.Length)
                mOmron.WriteData(addr, Step7)
                RaiseEvent WriteDone("D8969")
            Case "D8969"
                Dim addr As New Omron.OmronPlcAddress("D9149", Step8.Length)
                mOmron.WriteData(addr, Step8)
                RaiseEvent WriteDone("D9149")
            Case "D9149"
                Write_RightToLeft = False
                doBalloon("Send Right To Left Complete!", 3)

        End Select
    End Sub

#End Region

#End Region

#Region "LBL CLICK EVENTS"
    ''' <summary>
    ''' Leaves this screen by opening Home through MdiMain.
    ''' </summary>
    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        PlayBeep()

        MdiMain.OpenForm(New Home)
    End Sub

    ''' <summary>
    ''' Marks step 1 as the step the plus and minus buttons change, by making its label and value
    ''' yellow and the other three grey; GetStep later reads these colours back. Nothing happens
    ''' unless a direction is yellow and its grid has been enabled by a finished read or a file
    ''' open. btnLeftToRight_Click and btnRightToLeft_Click make one direction yellow and the other
    ''' grey.
    ''' </summary>
    Private Sub lblStep1_Click(sender As Object, e As EventArgs) Handles lblStep1.Click
        PlayBeep()

        If btnLeftToRight.BackColor = Color.Yellow Then
            If grdLeftToRight.Enabled = True Then
                lblStep1.BackColor = Color.Yellow
                lblStep2.BackColor = Color.Gainsboro
                lblStep7.BackColor = Color.Gainsboro
                lblStep8.BackColor = Color.Gainsboro

                lblStep1Value.BackColor = Color.Yellow
                lblStep2Value.BackColor = Color.Gainsboro
                lblStep7Value.BackColor = Color.Gainsboro
                lblStep8Value.BackColor = Color.Gainsboro

                btnMinus1_111.Enabled = True
                btnMinus10_111.Enabled = True
                btnPlus1_111.Enabled = True
                btnPlus10_111.Enabled = True

            End If
        End If
        If btnRightToLeft.BackColor = Color.Yellow Then
            If grdRightToLeft.Enabled = True Then
                lblStep1.BackColor = Color.Yellow
                lblStep2.BackColor = Color.Gainsboro
                lblStep7.BackColor = Color.Gainsboro
                lblStep8.BackColor = Color.Gainsboro

                lblStep1Value.BackColor = Color.Yellow
                lblStep2Value.BackColor = Color.Gainsboro
                lblStep7Value.BackColor = Color.Gainsboro
                lblStep8Value.BackColor = Color.Gainsboro

                btnMinus1_111.Enabled = True
                btnMinus10_111.Enabled = True
                btnPlus1_111.Enabled = True
                btnPlus10_111.Enabled = True
            End If
        End If

    End Sub
    ''' <summary>
    ''' Same as lblStep1_Click, selecting step 2.
    ''' </summary>
    Private Sub lblStep2_Click(sender As Object, e As EventArgs) Handles lblStep2.Click
        PlayBeep()

        If btnLeftToRight.BackColor = Color.Yellow Then
            If grdLeftToRight.Enabled = True Then
                lblStep1.BackColor = Color.Gainsboro
                lblStep2.BackColor = Color.Yellow
                lblStep7.BackColor = Color.Gainsboro
                lblStep8.BackColor = Color.Gainsboro

                lblStep1Value.BackColor = Color.Gainsboro
                lblStep2Value.BackColor = Color.Yellow
                lblStep7Value.BackColor = Color.Gainsboro
                lblStep8Value.BackColor = Color.Gainsboro

                btnMinus1_111.Enabled = True
                btnMinus10_111.Enabled = True
                btnPlus1_111.Enabled = True
                btnPlus10_111.Enabled = True
            End If
        End If
        If btnRightToLeft.BackColor = Color.Yellow Then
            If grdRightToLeft.Enabled = True Then
                lblStep1.BackColor = Color.Gainsboro
                lblStep2.BackColor = Color.Yellow
                lblStep7.BackColor = Color.Gainsboro
                lblStep8.BackColor = Color.Gainsboro

                lblStep1Value.BackColor = Color.Gainsboro
                lblStep2Value.BackColor = Color.Yellow
                lblStep7Value.BackColor = Color.Gainsboro
                lblStep8Value.BackColor = Color.Gainsboro

                btnMinus1_111.Enabled = True
                btnMinus10_111.Enabled = True
                btnPlus1_111.Enabled = True
                btnPlus10_111.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as lblStep1_Click, selecting step 7; edits to step 7 change only the active row,
    ''' because IncDecValues has no all-rows option for it.
    ''' </summary>
    Private Sub lblStep7_Click(sender As Object, e As EventArgs) Handles lblStep7.Click
        PlayBeep()
        If btnLeftToRight.BackColor = Color.Yellow Then
            If grdLeftToRight.Enabled = True Then
                lblStep1.BackColor = Color.Gainsboro
                lblStep2.BackColor = Color.Gainsboro
                lblStep7.BackColor = Color.Yellow
                lblStep8.BackColor = Color.Gainsboro

                lblStep1Value.BackColor = Color.Gainsboro
                lblStep2Value.BackColor = Color.Gainsboro
                lblStep7Value.BackColor = Color.Yellow
                lblStep8Value.BackColor = Color.Gainsboro

                btnMinus1_111.Enabled = True
                btnMinus10_111.Enabled = True
                btnPlus1_111.Enabled = True
                btnPlus10_111.Enabled = True
            End If
        End If
        If btnRightToLeft.BackColor = Color.Yellow Then
            If grdRightToLeft.Enabled = True Then
                lblStep1.BackColor = Color.Gainsboro
                lblStep2.BackColor = Color.Gainsboro
                lblStep7.BackColor = Color.Yellow
                lblStep8.BackColor = Color.Gainsboro

                lblStep1Value.BackColor = Color.Gainsboro
                lblStep2Value.BackColor = Color.Gainsboro
                lblStep7Value.BackColor = Color.Yellow
                lblStep8Value.BackColor = Color.Gainsboro

                btnMinus1_111.Enabled = True
                btnMinus10_111.Enabled = True
                btnPlus1_111.Enabled = True
                btnPlus10_111.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as lblStep1_Click, selecting step 8.
    ''' </summary>
    Private Sub lblStep8_Click(sender As Object, e As EventArgs) Handles lblStep8.Click
        PlayBeep()
        If btnLeftToRight.BackColor = Color.Yellow Then
            If grdLeftToRight.Enabled = True Then
                lblStep1.BackColor = Color.Gainsboro
                lblStep2.BackColor = Color.Gainsboro
                lblStep7.BackColor = Color.Gainsboro
                lblStep8.BackColor = Color.Yellow

                lblStep1Value.BackColor = Color.Gainsboro
                lblStep2Value.BackColor = Color.Gainsboro
                lblStep7Value.BackColor = Color.Gainsboro
                lblStep8Value.BackColor = Color.Yellow

                btnMinus1_111.Enabled = True
                btnMinus10_111.Enabled = True
                btnPlus1_111.Enabled = True
                btnPlus10_111.Enabled = True
            End If
        End If
        If btnRightToLeft.BackColor = Color.Yellow Then
            If grdRightToLeft.Enabled = True Then
                lblStep1.BackColor = Color.Gainsboro
                lblStep2.BackColor = Color.Gainsboro
                lblStep7.BackColor = Color.Gainsboro
                lblStep8.BackColor = Color.Yellow

                lblStep1Value.BackColor = Color.Gainsboro
                lblStep2Value.BackColor = Color.Gainsboro
                lblStep7Value.BackColor = Color.Gainsboro
                lblStep8Value.BackColor = Color.Yellow

                btnMinus1_111.Enabled = True
                btnMinus10_111.Enabled = True
                btnPlus1_111.Enabled = True
                btnPlus10_111.Enabled = True
            End If
        End If

    End Sub

#End Region

    'Get the ActiveRow values from the grid passed
    Private Sub SetValuesFromGrid(grd As FarPoint.Win.Spread.FpSpread)
        ' Each raw value is shown with two conversions: the value × 0.031 in inches, and that ×
        ' 2.54 in centimetres, so 100 shows 3.10 and 7.87. Any exception, including CDbl on a
        ' blank cell such as the empty rows made at load, clears every row of that direction's
        ' table and rebinds the grid with the standard widths.
        Try
            Dim rIndex As Integer = grd.ActiveSheet.ActiveRowIndex
            ' Column 0 holds the lane-pair label, split into start and end lane; for right to
            ' left, "10-9" shows start 10 and end 9.
            lblStartLane.Text = GetStartLane(grd.ActiveSheet.GetText(grd.ActiveSheet.ActiveRowIndex, 0))
            lblEndLane.Text = GetEndLane(grd.ActiveSheet.GetText(grd.ActiveSheet.ActiveRowIndex, 0))

            lblStep1Value.Text = grd.ActiveSheet.GetText(rIndex, 1)
            lblStep1ValueInches.Text = FormatNumber(CDbl(grd.ActiveSheet.GetText(rIndex, 1)) * 0.031, 2)
            lblStep1ValueCent.Text = FormatNumber((CDbl(grd.ActiveSheet.GetText(rIndex, 1)) * 0.031) * 2.54, 2)

            lblStep2Value.Text = grd.ActiveSheet.GetText(rIndex, 2)
            lblStep2ValueInches.Text = FormatNumber(CDbl(grd.ActiveSheet.GetText(rIndex, 2)) * 0.031, 2)
            lblStep2ValueCent.Text = FormatNumber((CDbl(grd.ActiveSheet.GetText(rIndex, 2)) * 0.031) * 2.54, 2)

            lblStep7Value.Text = grd.ActiveSheet.GetText(rIndex, 3)
            lblStep7ValueInches.Text = FormatNumber(CDbl(grd.ActiveSheet.GetText(rIndex, 3)) * 0.031, 2)
            lblStep7ValueCent.Text = FormatNumber((CDbl(grd.ActiveSheet.GetText(rIndex, 3)) * 0.031) * 2.54, 2)

            lblStep8Value.Text = grd.ActiveSheet.GetText(rIndex, 4)
            lblStep8ValueInches.Text = FormatNumber(CDbl(grd.ActiveSheet.GetText(rIndex, 4)) * 0.031, 2)
            lblStep8ValueCent.Text = FormatNumber((CDbl(grd.ActiveSheet.GetText(rIndex, 4)) * 0.031) * 2.54, 2)

        Catch ex As Exception
            doBalloon("This is Not a Lane To  Lane File!", 4)
            ' Only the table behind the grid that was passed in is cleared; the other direction
            ' keeps its rows.
            If grd Is grdLeftToRight Then
                dsLeftToRight.Tables("System").Clear()
                grd.DataSource = dsLeftToRight.Tables("System")
                SetGridSettings(grd.Sheets(0))
            End If
            If grd Is grdRightToLeft Then
                dsRightToLeft.Tables("System").Clear()
                grd.DataSource = dsRightToLeft.Tables("System")
                SetGridSettings(grd.Sheets(0))
            End If

        End Try
    End Sub

    ''' <summary>
    ''' The loop runs IndexOf("-") + 1 times starting from -1, so sLen ends equal to the dash
    ''' position: "10-9" has its dash at 2 and returns "10". A label without a dash leaves sLen at
    ''' -1, Substring then throws, and the callers' Catch blocks handle it.
    ''' </summary>
    Private Function GetStartLane(SelectedLanes As String) As String
        Dim sLen As Integer = -1
        For i As Integer = 0 To SelectedLanes.IndexOf("-")
            sLen += 1
        Next

        Return SelectedLanes.Substring(0, sLen)
    End Function
    ''' <summary>
    ''' eLen counts the characters after the dash, Length - IndexOf("-") - 1: "10-9" gives 4 - 2 - 1
    ''' = 1 and returns "9". Without a dash the count covers the whole string, so the whole label is
    ''' returned.
    ''' </summary>
    Private Function GetEndLane(SelectedLanes As String) As String
        Dim eLen As Integer = 0
        For i As Integer = SelectedLanes.IndexOf("-") + 1 To SelectedLanes.Length - 1
            eLen += 1
        Next
        Return SelectedLanes.Substring(SelectedLanes.IndexOf("-") + 1, eLen)
    End Function
    ''' <summary>
    ''' A selection change in either grid refreshes the labels from that grid's active row.
    ''' </summary>
    Private Sub grdLeftToRight_SelectionChanged(sender As Object, e As FarPoint.Win.Spread.SelectionChangedEventArgs) Handles grdLeftToRight.SelectionChanged
        SetValuesFromGrid(grdLeftToRight)
    End Sub

    Private Sub grdRightToLeft_SelectionChanged(sender As Object, e As FarPoint.Win.Spread.SelectionChangedEventArgs) Handles grdRightToLeft.SelectionChanged
        SetValuesFromGrid(grdRightToLeft)
    End Sub

    ''' <summary>
    ''' Moves the yellow direction's grid forward one lane pair; before either direction is chosen,
    ''' both colour tests fail and nothing happens.
    ''' </summary>
    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        If btnLeftToRight.BackColor = Color.Yellow Then
            GoNext(grdLeftToRight)
        End If
        If btnRightToLeft.BackColor = Color.Yellow Then
            GoNext(grdRightToLeft)
        End If

    End Sub

    ''' <summary>
    ''' Stops at the last row. Otherwise the next row is made active, fully selected, shown in the
    ''' labels and scrolled to the top of the view.
    ''' </summary>
    Private Sub GoNext(grd As FarPoint.Win.Spread.FpSpread)
        Dim maxrow As Integer = grd.ActiveSheet.Rows.Count - 1

        Dim rIndex As Integer = grd.ActiveSheet.ActiveRowIndex
        If rIndex <> maxrow Then
            rIndex += 1
            grd.ActiveSheet.ActiveRowIndex = rIndex
            SelectRow(rIndex, grd)
            SetValuesFromGrid(grd)
            grd.ShowRow(0, rIndex, FarPoint.Win.Spread.VerticalPosition.Top)
        End If
    End Sub

    Private Sub btnPrevious_Click(sender As Object, e As EventArgs) Handles btnPrevious.Click
        If btnLeftToRight.BackColor = Color.Yellow Then
            GoPrevious(grdLeftToRight)
        End If
        If btnRightToLeft.BackColor = Color.Yellow Then
            GoPrevious(grdRightToLeft)
        End If

    End Sub

    ''' <summary>
    ''' Same as GoNext in the other direction, stopping at row 0.
    ''' </summary>
    Private Sub GoPrevious(grd As FarPoint.Win.Spread.FpSpread)

        Dim rIndex As Integer = grd.ActiveSheet.ActiveRowIndex
        If rIndex <> 0 Then
            rIndex -= 1
            grd.ActiveSheet.ActiveRowIndex = rIndex
            SelectRow(rIndex, grd)
            SetValuesFromGrid(grd)
            grd.ShowRow(0, rIndex, FarPoint.Win.Spread.VerticalPosition.Top)
        End If
    End Sub

    ''' <summary>
    ''' Selects one whole row: from column 0, one row tall, as wide as the first sheet's column
    ''' count.
    ''' </summary>
    Private Sub SelectRow(rIndex As Integer, grd As FarPoint.Win.Spread.FpSpread)
        grd.ActiveSheet.Models.Selection.SetSelection(rIndex, 0, 1, grd.Sheets(0).Columns.Count)


    End Sub

#Region "Controls_Eng"

    ''' <summary>
    ''' Subtracts 10 from the highlighted step of the active row in the yellow direction. GetStep
    ''' supplies the step and returns -1 when no step label is yellow, which IncDecValues ignores.
    ''' </summary>
    Private Sub btnMinus10_Click(sender As Object, e As EventArgs) Handles btnMinus10_111.Click
        Dim rIndex As Integer
        'LeftToright
        If btnLeftToRight.BackColor = Color.Yellow Then
            rIndex = grdLeftToRight.ActiveSheet.ActiveRowIndex
            IncDecValues(rIndex, GetStep, -10, grdLeftToRight, dsLeftToRight)
        End If

        'RighToLeft
        If btnRightToLeft.BackColor = Color.Yellow Then
            rIndex = grdRightToLeft.ActiveSheet.ActiveRowIndex
            IncDecValues(rIndex, GetStep, -10, grdRightToLeft, dsRightToLeft)
        End If
    End Sub

    ''' <summary>
    ''' Adds 10 to the highlighted step, under the same direction and step rules as
    ''' btnMinus10_Click.
    ''' </summary>
    Private Sub btnPlus10_Click(sender As Object, e As EventArgs) Handles btnPlus10_111.Click
        Dim rIndex As Integer
        'LeftToright
        If btnLeftToRight.BackColor = Color.Yellow Then
            rIndex = grdLeftToRight.ActiveSheet.ActiveRowIndex
            IncDecValues(rIndex, GetStep, 10, grdLeftToRight, dsLeftToRight)
        End If

        'RighToLeft
        If btnRightToLeft.BackColor = Color.Yellow Then
            rIndex = grdRightToLeft.ActiveSheet.ActiveRowIndex
            IncDecValues(rIndex, GetStep, 10, grdRightToLeft, dsRightToLeft)
        End If
    End Sub


    ''' <summary>
    ''' Subtracts 1 from the highlighted step of the active row.
    ''' </summary>
    Private Sub btnMinus1_Click(sender As Object, e As EventArgs) Handles btnMinus1_111.Click
        Dim rIndex As Integer
        'LeftToright
        If btnLeftToRight.BackColor = Color.Yellow Then
            rIndex = grdLeftToRight.ActiveSheet.ActiveRowIndex
            IncDecValues(rIndex, GetStep, -1, grdLeftToRight, dsLeftToRight)
        End If

        'RighToLeft
        If btnRightToLeft.BackColor = Color.Yellow Then
            rIndex = grdRightToLeft.ActiveSheet.ActiveRowIndex
            IncDecValues(rIndex, GetStep, -1, grdRightToLeft, dsRightToLeft)
        End If

    End Sub

    ''' <summary>
    ''' Adds 1 to the highlighted step of the active row.
    ''' </summary>
    Private Sub btnPlus1_Click(sender As Object, e As EventArgs) Handles btnPlus1_111.Click
        Dim rIndex As Integer
        'LeftToright
        If btnLeftToRight.BackColor = Color.Yellow Then
            rIndex = grdLeftToRight.ActiveSheet.ActiveRowIndex
            IncDecValues(rIndex, GetStep, 1, grdLeftToRight, dsLeftToRight)
        End If

        'RighToLeft
        If btnRightToLeft.BackColor = Color.Yellow Then
            rIndex = grdRightToLeft.ActiveSheet.ActiveRowIndex
            IncDecValues(rIndex, GetStep, 1, grdRightToLeft, dsRightToLeft)
        End If
    End Sub

    ''' <summary>
    ''' Direction is the signed amount, ±1 or ±10. The new value is built from the value label, not
    ''' the grid, and must fall within 40 to 999 or nothing changes; there is no clamping, so a
    ''' Step2 of 45 with -10 gives 35 and is ignored rather than set to 40. The DataSet row at
    ''' rIndex is then set, and the labels are refreshed from the grid cell.
    ''' </summary>
    Private Sub IncDecValues(rIndex As Integer, nstep As Integer, Direction As Integer, grd As FarPoint.Win.Spread.FpSpread, ds As DataSet)
        Dim minValue As Integer = 40
        Dim maxValue As Integer = 999
        Dim TotalValue As Integer = 0

        ' An nstep of -1 from GetStep matches no case, so a click with no step highlighted changes
        ' nothing.
        Select Case nstep
            Case 1
                TotalValue = CInt(lblStep1Value.Text)
                TotalValue = TotalValue + (1 * Direction)
                ' With Step1 at 995 and +10, TotalValue is 1005, above 999, so this block is
                ' skipped and the cell keeps 995.
                If Not TotalValue < minValue Then
                    If Not TotalValue > maxValue Then
                        ' When the rdAllStep1 option is checked, every row gets the active row's
                        ' value plus the step; an active 120 with +1 sets all rows to 121.
                        If rdAllStep1.Checked = True Then
                            For i As Integer = 0 To grd.ActiveSheet.Rows.Count - 1
                                grd.ActiveSheet.SetText(i, 1, TotalValue.ToString)
                            Next
                        Else
                            grd.ActiveSheet.SetText(rIndex, 1, TotalValue.ToString)
                        End If

                        ds.Tables("System").Rows(rIndex)(1) = TotalValue.ToString
                        lblStep1Value.Text = grd.ActiveSheet.GetText(rIndex, 1)

                        lblStep1ValueInches.Text = FormatNumber(CDbl(grd.ActiveSheet.GetText(rIndex, 1)) * 0.031, 2)
                        lblStep1ValueCent.Text = FormatNumber((CDbl(grd.ActiveSheet.GetText(rIndex, 1)) * 0.031) * 2.54, 2)

                    End If
                End If
            Case 2
                TotalValue = CInt(lblStep2Value.Text)
                TotalValue = TotalValue + (1 * Direction)
                If Not TotalValue < minValue Then
                    If Not TotalValue > maxValue Then
                        If rdAllStep2.Checked = True Then
                            For i As Integer = 0 To grd.ActiveSheet.Rows.Count - 1
                                grd.ActiveSheet.SetText(i, 2, TotalValue.ToString)
                            Next
                        Else
                            grd.ActiveSheet.SetText(rIndex, 2, TotalValue.ToString)
                        End If

                        ds.Tables("System").Rows(rIndex)(2) = TotalValue.ToString
                        lblStep2Value.Text = grd.ActiveSheet.GetText(rIndex, 2)

                        lblStep2ValueInches.Text = FormatNumber(CDbl(grd.ActiveSheet.GetText(rIndex, 2)) * 0.031, 2)
                        lblStep2ValueCent.Text = FormatNumber((CDbl(grd.ActiveSheet.GetText(rIndex, 2)) * 0.031) * 2.54, 2)

                    End If
                End If
            ' Step 7 has no all-rows option, so only the active row changes.
            Case 7
                TotalValue = CInt(lblStep7Value.Text)
                TotalValue = TotalValue + (1 * Direction)
                If Not TotalValue < minValue Then
                    If Not TotalValue > maxValue Then

                        grd.ActiveSheet.SetText(rIndex, 3, TotalValue.ToString)
                        ds.Tables("System").Rows(rIndex)(3) = TotalValue.ToString
                        lblStep7Value.Text = grd.ActiveSheet.GetText(rIndex, 3)

                        lblStep7ValueInches.Text = FormatNumber(CDbl(grd.ActiveSheet.GetText(rIndex, 3)) * 0.031, 2)
                        lblStep7ValueCent.Text = FormatNumber((CDbl(grd.ActiveSheet.GetText(rIndex, 3)) * 0.031) * 2.54, 2)
                    End If
                End If
            Case 8
                TotalValue = CInt(lblStep8Value.Text)
                TotalValue = TotalValue + (1 * Direction)
                If Not TotalValue < minValue Then
                    If Not TotalValue > maxValue Then
                        If rdAllStep8.Checked = True Then
                            For i As Integer = 0 To grd.ActiveSheet.Rows.Count - 1
                                grd.ActiveSheet.SetText(i, 4, TotalValue.ToString)
                            Next
                        Else
                            grd.ActiveSheet.SetText(rIndex, 4, TotalValue.ToString)
                        End If

                        ds.Tables("System").Rows(rIndex)(4) = TotalValue.ToString

                        lblStep8Value.Text = grd.ActiveSheet.GetText(rIndex, 4)

                        lblStep8ValueInches.Text = FormatNumber(CDbl(grd.ActiveSheet.GetText(rIndex, 4)) * 0.031, 2)
                        lblStep8ValueCent.Text = FormatNumber((CDbl(grd.ActiveSheet.GetText(rIndex, 4)) * 0.031) * 2.54, 2)
                    End If

                End If

        End Select

    End Sub

    ''' <summary>
    ''' Returns the step whose label is yellow, checking in the order 1, 2, 7, 8, so only the first
    ''' yellow label counts; returns -1 when none is yellow.
    ''' </summary>
    Private Function GetStep() As Integer
        Dim rStep As Integer
        If lblStep1.BackColor = Color.Yellow Then
            rStep = 1
        ElseIf lblStep2.BackColor = Color.Yellow Then
            rStep = 2
        ElseIf lblStep7.BackColor = Color.Yellow Then
            rStep = 7
        ElseIf lblStep8.BackColor = Color.Yellow Then
            rStep = 8
        Else
            rStep = -1
        End If

        Return rStep
    End Function

#End Region

#Region "Save Delete Open"

    ''' <summary>
    ''' Lets the user pick an xml pattern in LaneToLaneLR and deletes it; an empty FilePath means no
    ''' file was chosen, and nothing is deleted.
    ''' </summary>
    Private Sub mnuDeleteLeftToRight_Click(sender As Object, e As EventArgs) Handles mnuDeleteLeftToRight.Click
        Dim al As New PatternList(AppPath() & "LaneToLaneLR", "xml")
        al.ShowDialog()
        If al.FilePath <> "" Then
            IO.File.Delete(al.FilePath)
        End If
    End Sub

    ''' <summary>
    ''' Same as the left-to-right delete, listing LaneToLaneRL.
    ''' </summary>
    Private Sub mnuDeleteRightToLeft_Click(sender As Object, e As EventArgs) Handles mnuDeleteRightToLeft.Click
        Dim al As New PatternList(AppPath() & "LaneToLaneRL", "xml")
        al.ShowDialog()
        If al.FilePath <> "" Then
            IO.File.Delete(al.FilePath)
        End If
    End Sub

#Region "mnuOpen"

    ''' <summary>
    ''' Any failure while loading shows a message and turns off sending and saving for this
    ''' direction, and the grid stays as OpenPatternFromFile left it.
    ''' </summary>
    Private Sub mnuOpenLeftToRightFile_Click(sender As Object, e As EventArgs) Handles mnuOpenLeftToRightFile.Click
        Try
            Dim al As New PatternList(AppPath() & "LaneToLaneLR", "xml")
            al.ShowDialog()
            If al.FilePath = "" Then
                Exit Sub
            Else
                ' The file replaces the table contents. A bad numeric cell is caught inside
                ' SetValuesFromGrid, while a file that ReadXml cannot load, or a label
                ' GetStartLane cannot split, reaches the Catch below.
                OpenPatternFromFile(al.FilePath, "L")
                ' OpenPatternFromFile has already bound the grid; these lines select row 0 again
                ' and enable only the left-to-right Send, Save and Delete items.
                grdLeftToRight.ActiveSheet.ActiveRowIndex = 0
                SelectRow(0, grdLeftToRight)
                lblStartLane.Text = GetStartLane(grdLeftToRight.ActiveSheet.GetText(grdLeftToRight.ActiveSheet.ActiveRowIndex, 0))
                lblEndLane.Text = GetEndLane(grdLeftToRight.ActiveSheet.GetText(grdLeftToRight.ActiveSheet.ActiveRowIndex, 0))

                grdLeftToRight.Enabled = True

                btnNext.Enabled = True
                btnPrevious.Enabled = True

                mnuSendLeftToRight.Enabled = True
                mnuSendRightToLeft.Enabled = False

                mnuSaveLeftToRight.Enabled = True
                mnuSaveRightToLeft.Enabled = False

                mnuDeleteLeftToRight.Enabled = True
                mnuDeleteRightToLeft.Enabled = False

                grdLeftToRight.ShowRow(0, 0, FarPoint.Win.Spread.VerticalPosition.Top)
            End If
        Catch ex As Exception
            doBalloon("This is Not a Lane To  Lane File!", 4)
            mnuSendLeftToRight.Enabled = False
            mnuSaveLeftToRight.Enabled = False
        End Try

    End Sub

    ''' <summary>
    ''' Same as the left-to-right open, using LaneToLaneRL and the right-to-left grid; a failure
    ''' disables only the right-to-left Send and Save items.
    ''' </summary>
    Private Sub mnuOpenRightToLeftFile_Click(sender As Object, e As EventArgs) Handles mnuOpenRightToLeftFile.Click
        Try
            Dim al As New PatternList(AppPath() & "LaneToLaneRL", "xml")
            al.ShowDialog()
            If al.FilePath = "" Then
                Exit Sub
            Else
                OpenPatternFromFile(al.FilePath, "R")
                grdRightToLeft.ActiveSheet.ActiveRowIndex = 0
                SelectRow(0, grdRightToLeft)
                lblStartLane.Text = GetStartLane(grdRightToLeft.ActiveSheet.GetText(grdRightToLeft.ActiveSheet.ActiveRowIndex, 0))
                lblEndLane.Text = GetEndLane(grdRightToLeft.ActiveSheet.GetText(grdRightToLeft.ActiveSheet.ActiveRowIndex, 0))

                grdRightToLeft.Enabled = True

                btnNext.Enabled = True
                btnPrevious.Enabled = True

                mnuSendLeftToRight.Enabled = False
                mnuSendRightToLeft.Enabled = True

                mnuSaveLeftToRight.Enabled = False
                mnuSaveRightToLeft.Enabled = True

                mnuDeleteLeftToRight.Enabled = False
                mnuDeleteRightToLeft.Enabled = True

                grdRightToLeft.ShowRow(0, 0, FarPoint.Win.Spread.VerticalPosition.Top)
            End If

        Catch ex As Exception
            doBalloon("This is Not a Lane To  Lane File!", 4)
            mnuSendRightToLeft.Enabled = False
            mnuSaveRightToLeft.Enabled = False
        End Try

    End Sub

#End Region

#Region "mnuSave"

    ''' <summary>
    ''' Writes the whole dsLeftToRight DataSet as XML into LaneToLaneLR, under the name returned by
    ''' SaveBox; OpenPatternFromFile reads that format back. An empty name means the save was
    ''' cancelled.
    ''' </summary>
    Private Sub SaveLeftToRight()

        Dim sb As New SaveBox(True)
        sb.ShowDialog()
        If sb.FileName = "" Then
            Exit Sub
        Else
            Dim pName As String = sb.FileName
            dsLeftToRight.WriteXml(AppPath() & "LaneToLaneLR\" & pName)

        End If
    End Sub

    ''' <summary>
    ''' Same as SaveLeftToRight for dsRightToLeft and the LaneToLaneRL folder.
    ''' </summary>
    Private Sub SaveRightToLeft()

        Dim sb As New SaveBox(False)
        sb.ShowDialog()
        If sb.FileName = "" Then
            Exit Sub
        Else
            Dim pName As String = sb.FileName
            dsRightToLeft.WriteXml(AppPath() & "LaneToLaneRL\" & pName)

        End If
    End Sub

#End Region

#Region "Open"

    ''' <summary>
    ''' Empties the existing System table first, and ReadXml then loads the file into the same
    ''' DataSet, so the grid shows only the file's rows, however many there are compared with the
    ''' current Lanes. A LeftOrRight other than "L" or "R" does nothing.
    ''' </summary>
    Private Sub OpenPatternFromFile(Path As String, LeftOrRight As String)
        Select Case LeftOrRight
            Case "L"
                If dsLeftToRight.Tables.Contains("System") Then dsLeftToRight.Tables("System").Clear()
                dsLeftToRight.ReadXml(Path)
                grdLeftToRight.DataSource = dsLeftToRight.Tables("System")
                SetGridSettings(grdLeftToRight.Sheets(0))
                grdLeftToRight.ActiveSheet.ActiveRowIndex = 0
                SelectRow(0, grdLeftToRight)
                SetValuesFromGrid(grdLeftToRight)
            Case "R"
                If dsRightToLeft.Tables.Contains("System") Then dsRightToLeft.Tables("System").Clear()
                dsRightToLeft.ReadXml(Path)
                grdRightToLeft.DataSource = dsRightToLeft.Tables("System")
                SetGridSettings(grdRightToLeft.Sheets(0))
                grdRightToLeft.ActiveSheet.ActiveRowIndex = 0
                SelectRow(0, grdRightToLeft)
                SetValuesFromGrid(grdRightToLeft)
        End Select

    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Makes left to right the current direction; the yellow colour set here is what every Next,
    ''' Previous, plus/minus and step label handler tests.
    ''' </summary>
    Private Sub btnLeftToRight_Click(sender As Object, e As EventArgs) Handles btnLeftToRight.Click
        btnLeftToRight.BackColor = Color.Yellow
        btnRightToLeft.BackColor = Color.Gainsboro
        mnuOpenLeftToRightFile.Enabled = True
        mnuOpenRightToLeftFile.Enabled = False
        mnuReadLeftToRight.Enabled = True
        mnuReadRightToLeft.Enabled = False
        mnuDeleteLeftToRight.Enabled = True
        mnuDeleteRightToLeft.Enabled = False

        ' A non-empty Step1 in row 0 is taken as the sign that the grid holds data. If so,
        ' editing, Send and Save are enabled and row 0 is shown; otherwise they are disabled and
        ' all step highlights are cleared, so GetStep returns -1.
        If grdLeftToRight.ActiveSheet.GetText(0, 1) <> "" Then
            mnuSendLeftToRight.Enabled = True
            mnuSendRightToLeft.Enabled = False

            mnuSaveLeftToRight.Enabled = True
            mnuSaveRightToLeft.Enabled = False

            btnPlus1_111.Enabled = True
            btnPlus10_111.Enabled = True
            btnMinus1_111.Enabled = True
            btnMinus10_111.Enabled = True
            grdLeftToRight.ActiveSheet.ActiveRowIndex = 0

            SelectRow(0, grdLeftToRight)
            SetValuesFromGrid(grdLeftToRight)

        Else
            mnuSendLeftToRight.Enabled = False
            mnuSendRightToLeft.Enabled = False

            mnuSaveLeftToRight.Enabled = False
            mnuSaveRightToLeft.Enabled = False

            btnPlus1_111.Enabled = False
            btnPlus10_111.Enabled = False
            btnMinus1_111.Enabled = False
            btnMinus10_111.Enabled = False

            lblStep1.BackColor = Color.Gainsboro
            lblStep2.BackColor = Color.Gainsboro
            lblStep7.BackColor = Color.Gainsboro
            lblStep8.BackColor = Color.Gainsboro

            lblStep1Value.BackColor = Color.Gainsboro
            lblStep2Value.BackColor = Color.Gainsboro
            lblStep7Value.BackColor = Color.Gainsboro
            lblStep8Value.BackColor = Color.Gainsboro
        End If

        ' Only the chosen direction's grid is visible, matching the direction that the buttons and
        ' menus now act on.
        grdLeftToRight.Visible = True
        grdRightToLeft.Visible = False

    End Sub

    ''' <summary>
    ''' Mirror of btnLeftToRight_Click for the right-to-left grid and menus.
    ''' </summary>
    Private Sub btnRightToLeft_Click(sender As Object, e As EventArgs) Handles btnRightToLeft.Click
        btnLeftToRight.BackColor = Color.Gainsboro
        btnRightToLeft.BackColor = Color.Yellow
        mnuOpenLeftToRightFile.Enabled = False
        mnuOpenRightToLeftFile.Enabled = True
        mnuReadLeftToRight.Enabled = False
        mnuReadRightToLeft.Enabled = True
        mnuDeleteLeftToRight.Enabled = False
        mnuDeleteRightToLeft.Enabled = True

        If grdRightToLeft.ActiveSheet.GetText(0, 1) <> "" Then
            mnuSendLeftToRight.Enabled = False
            mnuSendRightToLeft.Enabled = True

            mnuSaveLeftToRight.Enabled = False
            mnuSaveRightToLeft.Enabled = True

            btnPlus1_111.Enabled = True
            btnPlus10_111.Enabled = True
            btnMinus1_111.Enabled = True
            btnMinus10_111.Enabled = True
            grdRightToLeft.ActiveSheet.ActiveRowIndex = 0

            SelectRow(0, grdRightToLeft)
            SetValuesFromGrid(grdRightToLeft)

        Else
            mnuSendLeftToRight.Enabled = False
            mnuSendRightToLeft.Enabled = False

            mnuSaveLeftToRight.Enabled = False
            mnuSaveRightToLeft.Enabled = False

            btnPlus1_111.Enabled = False
            btnPlus10_111.Enabled = False
            btnMinus1_111.Enabled = False
            btnMinus10_111.Enabled = False

            lblStep1.BackColor = Color.Gainsboro
            lblStep2.BackColor = Color.Gainsboro
            lblStep7.BackColor = Color.Gainsboro
            lblStep8.BackColor = Color.Gainsboro

            lblStep1Value.BackColor = Color.Gainsboro
            lblStep2Value.BackColor = Color.Gainsboro
            lblStep7Value.BackColor = Color.Gainsboro
            lblStep8Value.BackColor = Color.Gainsboro

        End If

        grdLeftToRight.Visible = False
        grdRightToLeft.Visible = True
    End Sub

    ''' <summary>
    ''' Each Save item calls the save helper for its own direction.
    ''' </summary>
    Private Sub mnuSaveLeftToRight_Click(sender As Object, e As EventArgs) Handles mnuSaveLeftToRight.Click
        SaveLeftToRight()
    End Sub

    Private Sub mnuSaveRightToLeft_Click(sender As Object, e As EventArgs) Handles mnuSaveRightToLeft.Click
        SaveRightToLeft()
    End Sub

    ''' <summary>
    ''' Hovering over the File, Read or Send menu opens its drop-down without a click.
    ''' </summary>
    Private Sub mnuFile_MouseHover(sender As Object, e As EventArgs) Handles mnuFile.MouseHover
        mnuFile.ShowDropDown()
    End Sub

    Private Sub mnuRead_MouseHover(sender As Object, e As EventArgs) Handles mnuRead.MouseHover
        mnuRead.ShowDropDown()
    End Sub

    Private Sub mnuSend_MouseHover(sender As Object, e As EventArgs) Handles mnuSend.MouseHover
        mnuSend.ShowDropDown()
    End Sub


End Class

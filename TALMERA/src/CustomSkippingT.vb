Imports FarPoint.Win.Spread
Imports OmronDriver131.Common
Imports OmronDriver131.Omron
Imports System.IO
Imports System.IO.Ports

Partial Public Class CustomSkippingT
    ''' <summary>
    ''' Starts from the saved lane count and is replaced when the controller reports D00304. If
    ''' the read fails, ComError keeps using this saved value.
    ''' </summary>
    Dim Lanes As Integer = CInt(My.Settings.Lanes)
    Dim dsLeftToRight, dsRightToLeft As New DataSet
    Dim arrCnt As Integer = 0
    ''' <summary>
    ''' Holds one travel value per row sent to the controller. The 90 slots match the 90 values
    ''' read back from D8969, but a Left To Right send resizes the array to that grid's row
    ''' count.
    ''' </summary>
    Dim Step7(89) As String
    ''' <summary>
    ''' Becomes True on the first Right To Left send and nothing shown resets it. After that,
    ''' every D8969 read copies values into Step7 and triggers another write.
    ''' </summary>
    Dim Write_RightToLeft As Boolean = False
    ''' <summary>
    ''' Row labels for the table being built. With 201 slots, a pattern can produce at most 201
    ''' rows.
    ''' </summary>
    Dim GridProperty(200) As String

Private Event LoadCompleted()
Private Event WriteDone(Address As String)
Private Event ReadDone(Address As String)
Private WithEvents mOmron As FINSHostLinkCom
Dim ds As DataSet = New DataSet
Dim dsR As DataSet = New DataSet


Private Sub HelpText()
    lblHelp1.Text = "First go to the [Standard Lane To Lane] screen and READ and SAVE the Standard every day settings. Give the file a meaningful name like [StandardLR] or [StandardRL]. Then come back to this screen." & vbCr & vbCr & _
"STEP #7 is used to travel to the next lane. Step #7 is also the step that is adjusted by the Whiskers." & vbCr & _
"Choose a direction by pressing either [Left To Right] or [Right To  Left]. The direction you have chosen  will turn yellow." & vbCr & vbCr & _
"Click on [Skip 1 Lane] or [Skip 1 Pair].  The default numbers are calculated based on the number of lanes in the center" & vbCr & _
"Press on the step #7 label and it will change color to show it is enabled to be adjusted. " & vbCr & vbCr & _
"Use the buttons at the bottom to increase or decrease the value." & vbCr & _
"Use your [Next] and [Previous] buttons to advance lanes or back up lanes." & vbCr & vbCr & _
"When done making edits, SAVE the edits to a file. The default folders are SkipLaneToLaneLR and SkipLaneToLaneRL inside this applications folder Give the files a meaningful name like [Skip1Lane] or [Skip1Pair]"
End Sub

Private Sub btnHelpBack_Click(sender As Object, e As EventArgs) Handles btnHelpBack.Click
    PlayBeep()
    If Tab.SelectedIndex <> 0 Then Tab.SelectedIndex -= 1
End Sub

Private Sub btnHelpNext_Click(sender As Object, e As EventArgs) Handles btnHelpNext.Click
    PlayBeep()
    ' Next stops once page index 1 is selected.
    If Tab.SelectedIndex <> 1 Then Tab.SelectedIndex += 1
End Sub

Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
    ' The help panel is shown and hidden by setting its width (604 or 0), not by Visible.
    pnHelp.Width = 604
End Sub

Private Sub btnCloseHelp_Click(sender As Object, e As EventArgs) Handles btnCloseHelp.Click
    pnHelp.Width = 0
End Sub

Private Sub InitializeOmron()
    mOmron = New FINSHostLinkCom
    ' Framing is 115200 baud, 7 data bits, even parity and 2 stop bits. It has to match the
    ' controller's serial setup or every request raises ComError.
    mOmron.BaudRate = 115200
    mOmron.DataBits = 7
    mOmron.Parity = Parity.Even
    mOmron.StopBits = StopBits.Two
    mOmron.PortName = "COM" & My.Settings.Comm
    mOmron.TreatDataAsHex = True
    ' The handlers below change labels and grids directly. They rely on events arriving on the
    ' form given as the synchronizing object.
    mOmron.AsyncMode = True
    mOmron.SynchronizingObject = Me
End Sub

Private Sub CustomSkippingT_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    ' The link is released when the form closes. mOmron is Nothing afterwards, so no handler
    ' may use it past this point.
    mOmron.Dispose()
    mOmron = Nothing
End Sub

Private Sub CustomSkippingT_LoadCompleted() Handles Me.LoadCompleted
    InitializeOmron()
    ' Reads one word at D00304, the lane count, which drives the default sizes of the skip
    ' tables.
    mOmron.ReadAny("D00304", 1)
    lblWarning.Text = "WARNING: Make sure you READ and SAVE your Standard Lane To  Lane settings before using this screen!!"
    HelpText()
End Sub

Private Sub CustomSkippingT_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    ' Lets the form finish painting before the port is opened and the first read is sent.
    Application.DoEvents()
    RaiseEvent LoadCompleted()
End Sub

Private Sub mOmron_ComError(ByVal sender As Object, ByVal e As PlcComErrorEventArgs) Handles mOmron.ComError
    doBalloon("Check Connections.", 3)
    ' Lanes / 2 is floating division, so 24 lanes shows "12" but 25 lanes shows "12.5". Code
    ' that later reads this label with CInt rounds the odd case.
    lblNumberOfLanesInSkipPatternValue.Text = CStr(Lanes / 2)
    lblNumberOfLanesInCenterValue.Text = Lanes.ToString
End Sub

Private Sub mOmron_DataReceived(ByVal sender As Object, ByVal e As PlcComEventArgs) Handles mOmron.DataReceived
    Select Case e.PlcAddress
        Case "D00304" 'Lanes
            ' The lane count is saved so the next opening, or a failed read, starts from it.
            Lanes = CInt(e.Values(0))
            My.Settings.Lanes = Lanes.ToString
            My.Settings.Save()
            lblNumberOfLanesInSkipPatternValue.Text = CStr(Lanes / 2)
            lblNumberOfLanesInCenterValue.Text = Lanes.ToString

        Case "D8969"
            Dim tmp(89) As String
            Dim i As Integer
            For i = 0 To 89
                tmp(i) = e.Values(i)
                ' Copies the read values only while a Right To Left send has been started.
                If Write_RightToLeft Then Step7(i) = CInt(e.Values(i)).ToString
            Next
            RaiseEvent ReadDone("D8969")

        Case Else
    End Select
End Sub

Private Sub CustomSkippingT_ReadDone(ByVal Address As String) Handles Me.ReadDone
    Select Case Address
        Case "D8969"
            If Write_RightToLeft Then
                For i As Integer = 0 To grdRightToLeft.ActiveSheet.Rows.Count - 1 'save the grid into an array
                    Dim p As String = grdRightToLeft.ActiveSheet.GetText(i, 1).ToString
                    Step7(i) = p
                Next
                ' The whole array is reversed, not just the filled rows. For example, with 11
                ' grid rows, entries 0 to 10 land in 79 to 89 and the other slots move to the
                ' front. The grid must not have more rows than Step7 has slots.
                Array.Reverse(Step7)
                Dim plcAddress As New OmronPlcAddress("D8969", Step7.Length)
                mOmron.WriteData(plcAddress, Step7)
                RaiseEvent WriteDone("D8969")
            End If
    End Select
End Sub

''' <summary>
''' Drives the send sequence one step at a time. The table write (D8880 or D8969) leads to the
''' starting lane at D00306, that leads to the ending lane at D00308, and that leads to the
''' completion balloon. Each step raises the next one synchronously.
''' </summary>
Private Sub CustomSkippingT_WriteDone(ByVal Address As String) Handles Me.WriteDone
    Select Case Address
        Case "D8880", "D8969"
            ' Left To Right runs from lane 1 up to the pattern size. Right To Left runs the
            ' other way, so the two ends swap.
            If btnLeftToRight.BackColor = Color.Yellow Then SetStartingLane("1")
            If btnRightToLeft.BackColor = Color.Yellow Then SetStartingLane(lblNumberOfLanesInSkipPatternValue.Text)
        Case "D00306"
            If btnLeftToRight.BackColor = Color.Yellow Then SetEndingLane(lblNumberOfLanesInSkipPatternValue.Text)
            If btnRightToLeft.BackColor = Color.Yellow Then SetEndingLane("1")
        Case "D00308"
            If btnLeftToRight.BackColor = Color.Yellow Then
                doBalloon("Send Left To Right Custom Skipping Complete!", 3)
            End If
            If btnRightToLeft.BackColor = Color.Yellow Then
                doBalloon("Send Right To Left Custom Skipping Complete!", 3)
            End If
    End Select
End Sub

Private Sub SetStartingLane(Val As String)
    mOmron.WriteData("D00306", Val)
    RaiseEvent WriteDone("D00306")
End Sub

Private Sub SetEndingLane(Val As String)
    mOmron.WriteData("D00308", Val)
    RaiseEvent WriteDone("D00308")
End Sub

Private Sub mnuSendLeftToRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSendLeftToRight.Click
    If DoQuestionBalloon("Did you READ and SAVE your Standard Skip settings? " & vbCr & "If so, do you want to Send Custom settings now?") = Windows.Forms.DialogResult.No Then Exit Sub
    ' Step7 is resized to exactly the grid's rows, so D8880 gets one value per row. For
    ' example, skipping 1 lane on a 12-lane pattern gives 11 rows and a write of length 11.
    arrCnt = grdLefttoRight.ActiveSheet.Rows.Count - 1
    ReDim Step7(arrCnt)
    For i As Integer = 0 To arrCnt 'save the grid into an array
        Step7(i) = grdLefttoRight.ActiveSheet.GetText(i, 1)
    Next
    Dim address As New OmronPlcAddress("D8880", Step7.Length)
    mOmron.WriteData(address, Step7)
    RaiseEvent WriteDone("D8880")
End Sub

Private Sub mnuSendRightToLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSendRightToLeft.Click
    If DoQuestionBalloon("Did you READ and SAVE your Standard Skip settings? " & vbCr & "If so, do you want to Send Custom settings now?") = Windows.Forms.DialogResult.No Then Exit Sub
    Write_RightToLeft = True
    ' Reuses Step7 at its current length. That is 90 unless a Left To Right send shrank it,
    ' and the grid must fit within it.
    For i As Integer = 0 To grdRightToLeft.ActiveSheet.Rows.Count - 1 'save the grid into an array
        Dim p As String = grdRightToLeft.ActiveSheet.GetText(i, 1).ToString
        Step7(i) = p
    Next
    ' Reversing puts the last grid row into slot 0.
    Array.Reverse(Step7)
    Dim address As New OmronPlcAddress("D8969", Step7.Length)
    mOmron.WriteData(address, Step7)
    RaiseEvent WriteDone("D8969")
End Sub


Private Sub btnLeftToRight_Click(sender As Object, e As EventArgs) Handles btnLeftToRight.Click
    btnLeftToRight.BackColor = Color.Yellow
    btnRightToLeft.BackColor = Color.Gainsboro
    mnuOpenLeftToRightFile.Enabled = True
    mnuOpenRightToLeftFile.Enabled = False
    mnuDeleteLeftToRight.Enabled = True
    mnuDeleteRightToLeft.Enabled = False
    grdLefttoRight.Visible = True
    btnSkip1Lane.Enabled = True
    btnSkip1Pair.Enabled = True
    grdLefttoRight.ActiveSheet.ActiveRowIndex = 0
    SelectRow(0, grdLefttoRight)
    SetValuesFromGrid(grdLefttoRight)
    Try
        ' Defaults start at 425 for every other lane and 227 for every other pair, so a first
        ' value above 400 is read as lane skipping. A blank or non-numeric first cell falls to
        ' "Custom Skipping".
        If CInt(grdLefttoRight.ActiveSheet.GetText(0, 1)) > 400 Then
            lblSkipping.Text = "Condition Every Other Lane"
        Else
            lblSkipping.Text = "Condition Every Other Pair"
        End If
    Catch ex As Exception
        lblSkipping.Text = "Custom Skipping"
    End Try
End Sub

Private Sub btnRightToLeft_Click(sender As Object, e As EventArgs) Handles btnRightToLeft.Click
    btnLeftToRight.BackColor = Color.Gainsboro
    btnRightToLeft.BackColor = Color.Yellow
    mnuOpenLeftToRightFile.Enabled = False
    mnuOpenRightToLeftFile.Enabled = True
    mnuDeleteLeftToRight.Enabled = False
    mnuDeleteRightToLeft.Enabled = True
    grdRightToLeft.Visible = True
    btnSkip1Lane.Enabled = True
    btnSkip1Pair.Enabled = True
    grdRightToLeft.ActiveSheet.ActiveRowIndex = 0
    SelectRow(0, grdRightToLeft)
    SetValuesFromGrid(grdRightToLeft)
    Try
        If CInt(grdRightToLeft.ActiveSheet.GetText(0, 1)) > 400 Then
            lblSkipping.Text = "Condition Every Other Lane"
        Else
            lblSkipping.Text = "Condition Every Other Pair"
        End If
    Catch ex As Exception
        lblSkipping.Text = "Custom Skipping"
    End Try
End Sub

Private Sub btnMinusSkip_Click(sender As Object, e As EventArgs) Handles btnMinusSkip.Click
    Dim lValue As Integer = CInt(lblNumberOfLanesInSkipPatternValue.Text)
    ' The step follows the selected mode: 1 lane at a time, or 2 for pairs. If neither mode is
    ' yellow, the value does not change.
    If btnSkip1Lane.FaceColor = Color.Yellow Then lValue -= 1
    If btnSkip1Pair.FaceColor = Color.Yellow Then lValue -= 2
    ' 6 lanes is the smallest pattern allowed, so a decrease that would drop below it is
    ' ignored.
    If lValue >= 6 Then lblNumberOfLanesInSkipPatternValue.Text = lValue.ToString
End Sub

Private Sub btnPlusSkip_Click(sender As Object, e As EventArgs) Handles btnPlusSkip.Click
    Dim lValue As Integer = CInt(lblNumberOfLanesInSkipPatternValue.Text)
    If btnSkip1Lane.FaceColor = Color.Yellow Then lValue += 1
    If btnSkip1Pair.FaceColor = Color.Yellow Then lValue += 2
    ' The pattern may not exceed half the center's lanes. For example, 24 lanes allows at most
    ' 12.
    If lValue <= Lanes / 2 Then lblNumberOfLanesInSkipPatternValue.Text = lValue.ToString
End Sub

Private Sub SetGridSettings(g As SheetView)
    g.Columns.Item(0).Width = 50
    g.Columns.Item(1).Width = 50
    g.Columns.Item(2).Width = 50
    g.Columns.Item(3).Width = 75
    g.Columns.Item(4).Width = 50
    g.Columns.Item(5).Width = 50
End Sub

''' <summary>
''' Builds LanesInPattern - 1 rows, all set to 425 steps. Labels run "1-2", "2-3" and so on,
''' while From/To advance by 2 (1→3, 3→5). The Inches column uses a factor of 0.31, so 425
''' becomes 131.75.
''' </summary>
Private Sub SetGridSkip1LaneLR(LanesInPattern As Integer)
    ' Tables are cleared as well as rows, so the "System" table can be added again under the
    ' same name.
    dsLeftToRight.Clear()
    dsLeftToRight.Tables.Clear()

    Dim a As Integer = 0
    Dim FromLane As Integer = 1
    Dim Steps As Integer = 425
    Dim ToLane As Integer = 3

    ' Labels count up from lane 1. For example, a pattern of 12 gives "1-2" through "11-12".
    For i As Integer = 0 To LanesInPattern - 2
        a = i + 1
        GridProperty(i) = a & "-" & a + 1
    Next

    Dim tblSystem As DataTable
    tblSystem = dsLeftToRight.Tables.Add("System")
    tblSystem.Columns.Add("Lanes", GetType(System.String))
    tblSystem.Columns.Add("Value", GetType(System.String))
    tblSystem.Columns.Add("Inches", GetType(System.String))
    tblSystem.Columns.Add("Centimeter", GetType(System.String))
    tblSystem.Columns.Add("From", GetType(System.String))
    tblSystem.Columns.Add("To", GetType(System.String))

    For i As Integer = 0 To LanesInPattern - 2
        Dim drSystem As DataRow
        drSystem = dsLeftToRight.Tables("System").NewRow()
        drSystem("Lanes") = GridProperty(i)
        drSystem("Value") = Steps.ToString
        drSystem("Inches") = CStr(Steps * 0.31)
        ' Centimetres are inches × 2.54, so 131.75 in becomes about 334.6 cm.
        drSystem("Centimeter") = FormatNumber(Steps * 0.31 * 2.54, 2).ToString
        drSystem("From") = FromLane.ToString
        drSystem("To") = ToLane.ToString
        dsLeftToRight.Tables("System").Rows.Add(drSystem)
        FromLane += 2
        ToLane += 2
    Next
    grdLefttoRight.DataSource = dsLeftToRight.Tables("System")
    SetGridSettings(grdLefttoRight.Sheets(0))
    SelectRow(0, grdLefttoRight)
    btnNext.Enabled = True
    btnPrevious.Enabled = True
    SetValuesFromGrid(grdLefttoRight)
End Sub


''' <summary>
''' Mirror of the left-to-right table. The labels count down from LanesInPattern, but From/To
''' count down from the total Lanes. For example, with 24 lanes and a pattern of 12, the first
''' row is labelled "12-11" and runs From 24 To 22.
''' </summary>
Private Sub SetGridSkip1LaneRL(LanesInPattern As Integer)
    dsRightToLeft.Clear()
    dsRightToLeft.Tables.Clear()

    Dim a As Integer = 0
    Dim FromLane As Integer = Lanes
    Dim Steps As Integer = 425
    Dim ToLane As Integer = Lanes - 2

    For i As Integer = 0 To LanesInPattern - 2
        a = LanesInPattern - i
        GridProperty(i) = a & "-" & a - 1
    Next

    Dim tblSystem As DataTable
    tblSystem = dsRightToLeft.Tables.Add("System")
    tblSystem.Columns.Add("Lanes", GetType(System.String))
    tblSystem.Columns.Add("Value", GetType(System.String))
    tblSystem.Columns.Add("Inches", GetType(System.String))
    tblSystem.Columns.Add("Centimeter", GetType(System.String))
    tblSystem.Columns.Add("From", GetType(System.String))
    tblSystem.Columns.Add("To", GetType(System.String))

    For i As Integer = 0 To LanesInPattern - 2
        Dim drSystem As DataRow
        drSystem = dsRightToLeft.Tables("System").NewRow()
        drSystem("Lanes") = GridProperty(i)
        drSystem("Value") = Steps.ToString
        drSystem("Inches") = CStr(Steps * 0.31)
        drSystem("Centimeter") = FormatNumber(Steps * 0.31 * 2.54, 2).ToString
        drSystem("From") = FromLane.ToString
        drSystem("To") = ToLane.ToString
        dsRightToLeft.Tables("System").Rows.Add(drSystem)
        FromLane -= 2
        ToLane -= 2
    Next
    grdRightToLeft.DataSource = dsRightToLeft.Tables("System")
    SetGridSettings(grdRightToLeft.Sheets(0))
    SelectRow(0, grdRightToLeft)
    btnNext.Enabled = True
    btnPrevious.Enabled = True
    SetValuesFromGrid(grdRightToLeft)
End Sub

Private Sub SaveLeftToRight(FilePath As String)
    dsLeftToRight.WriteXml(FilePath)
End Sub

Private Sub SaveRightToLeft(FilePath As String)
    dsRightToLeft.WriteXml(FilePath)
End Sub

''' <summary>
''' Builds one row per pair. CInt(LanesInPattern / 2) rounds half to even, so 7 gives 4 rows.
''' Labels step by 2 ("1-2", "3-4"), while From/To step by 4 (1→2, then 5→6).
''' </summary>
Private Sub SetGridSkip1PairLR(LanesInPattern As Integer)
    dsLeftToRight.Clear()
    dsLeftToRight.Tables.Clear()
    Dim FromLane As Integer = 1
    Dim Value As Integer = 650
    Dim ToLane As Integer = 2

    For i As Integer = 0 To CInt(LanesInPattern / 2) - 1
        GridProperty(i) = FromLane & "-" & ToLane
        FromLane += 2
        ToLane += 2
    Next

    Dim tblSystem As DataTable
    tblSystem = dsLeftToRight.Tables.Add("System")
    tblSystem.Columns.Add("Lanes", GetType(System.String))
    tblSystem.Columns.Add("Value", GetType(System.String))
    tblSystem.Columns.Add("Inches", GetType(System.String))
    tblSystem.Columns.Add("Centimeter", GetType(System.String))
    tblSystem.Columns.Add("From", GetType(System.String))
    tblSystem.Columns.Add("To", GetType(System.String))

    ' Resets the lanes after the label loop has moved them on.
    FromLane = 1
    ToLane = 2

    For i As Integer = 0 To CInt(LanesInPattern / 2) - 1
        Dim drSystem As DataRow
        drSystem = dsLeftToRight.Tables("System").NewRow()
        drSystem("Lanes") = GridProperty(i)
        ' Rows for which IsOdd(i + 1) holds get the short value of 227, and the rest get 650.
        ' The first row is therefore always 227.
        If IsOdd(i + 1) Then
            Value = 227
        Else
            Value = 650
        End If
        drSystem("Value") = Value.ToString
        drSystem("Inches") = CStr(Value * 0.31)
        drSystem("Centimeter") = FormatNumber(Value * 0.31 * 2.54, 2).ToString
        drSystem("From") = FromLane.ToString
        drSystem("To") = ToLane.ToString
        dsLeftToRight.Tables("System").Rows.Add(drSystem)
        FromLane += 4
        ToLane += 4
    Next
    grdLefttoRight.DataSource = dsLeftToRight.Tables("System")
    SetGridSettings(grdLefttoRight.Sheets(0))
    SelectRow(0, grdLefttoRight)
    btnNext.Enabled = True
    btnPrevious.Enabled = True
    SetValuesFromGrid(grdLefttoRight)
End Sub

''' <summary>
''' Labels count down from LanesInPattern, but From/To restart from the total Lanes. For
''' example, with 24 lanes and a pattern of 12, the first row is labelled "12-11" and runs From
''' 24 To 23.
''' </summary>
Private Sub SetGridSkip1PairRL(LanesInPattern As Integer)
    dsRightToLeft.Clear()
    dsRightToLeft.Tables.Clear()
    Dim FromLane As Integer = LanesInPattern
    Dim Value As Integer = 650
    Dim ToLane As Integer = LanesInPattern - 1

    For i As Integer = 0 To CInt(LanesInPattern / 2) - 1
        GridProperty(i) = FromLane & "-" & ToLane
        FromLane -= 2
        ToLane -= 2
    Next

    Dim tblSystem As DataTable
    tblSystem = dsRightToLeft.Tables.Add("System")
    tblSystem.Columns.Add("Lanes", GetType(System.String))
    tblSystem.Columns.Add("Value", GetType(System.String))
    tblSystem.Columns.Add("Inches", GetType(System.String))
    tblSystem.Columns.Add("Centimeter", GetType(System.String))
    tblSystem.Columns.Add("From", GetType(System.String))
    tblSystem.Columns.Add("To", GetType(System.String))

    FromLane = Lanes
    ToLane = Lanes - 1

    For i As Integer = 0 To CInt(LanesInPattern / 2) - 1
        Dim drSystem As DataRow
        drSystem = dsRightToLeft.Tables("System").NewRow()
        drSystem("Lanes") = GridProperty(i)
        If IsOdd(i + 1) Then
            Value = 227
        Else
            Value = 650
        End If
        drSystem("Value") = Value.ToString
        drSystem("Inches") = CStr(Value * 0.31)
        drSystem("Centimeter") = FormatNumber(Value * 0.31 * 2.54, 2).ToString
        drSystem("From") = FromLane.ToString
        drSystem("To") = ToLane.ToString
        dsRightToLeft.Tables("System").Rows.Add(drSystem)
        FromLane -= 4
        ToLane -= 4
    Next
    grdRightToLeft.DataSource = dsRightToLeft.Tables("System")
    SetGridSettings(grdRightToLeft.Sheets(0))
    SelectRow(0, grdRightToLeft)
    btnNext.Enabled = True
    btnPrevious.Enabled = True
    SetValuesFromGrid(grdRightToLeft)
End Sub

Private Sub SelectRow(rIndex As Integer, grd As FarPoint.Win.Spread.FpSpread)
    ' Selects every column of the row, so the whole row is highlighted.
    grd.ActiveSheet.Models.Selection.SetSelection(rIndex, 0, 1, grd.Sheets(0).Columns.Count)
End Sub

Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
    If btnLeftToRight.BackColor = Color.Yellow Then GoNext(grdLefttoRight)
    If btnRightToLeft.BackColor = Color.Yellow Then GoNext(grdRightToLeft)
End Sub

Private Sub GoNext(grd As FarPoint.Win.Spread.FpSpread)
    Dim RowCount As Integer = grd.ActiveSheet.Rows.Count - 1
    Dim iRow As Integer = grd.ActiveSheet.ActiveRowIndex
    ' Stops on the last row instead of wrapping around.
    If iRow <> RowCount Then
        iRow += 1
        grd.ActiveSheet.ActiveRowIndex = iRow
        SelectRow(iRow, grd)
        SetValuesFromGrid(grd)
        grd.ShowRow(0, iRow, VerticalPosition.Center)
    End If
End Sub

Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click
    If btnLeftToRight.BackColor = Color.Yellow Then GoPrevious(grdLefttoRight)
    If btnRightToLeft.BackColor = Color.Yellow Then GoPrevious(grdRightToLeft)
End Sub

Private Sub GoPrevious(grd As FarPoint.Win.Spread.FpSpread)
    Dim iRow As Integer = grd.ActiveSheet.ActiveRowIndex
    If iRow <> 0 Then
        iRow -= 1
        grd.ActiveSheet.ActiveRowIndex = iRow
        SelectRow(iRow, grd)
        SetValuesFromGrid(grd)
        grd.ShowRow(0, iRow, VerticalPosition.Center)
    End If

End Sub

Private Sub SetValuesFromGrid(grd As FarPoint.Win.Spread.FpSpread)
    Try
        ' -1 means no active row. Row 0 is used instead so the labels still have a source.
        If grd.ActiveSheet.ActiveRowIndex = -1 Then grd.ActiveSheet.ActiveRowIndex = 0
        Dim iRow As Integer = grd.ActiveSheet.ActiveRowIndex
        ' An empty From column means no table is loaded, so the labels keep their old text.
        If grd.ActiveSheet.GetText(grd.ActiveSheet.ActiveRowIndex, 4) = "" Then Exit Sub
        lblStartLane.Text = grd.ActiveSheet.GetText(grd.ActiveSheet.ActiveRowIndex, 4)
        lblEndLane.Text = grd.ActiveSheet.GetText(grd.ActiveSheet.ActiveRowIndex, 5)
        lblStep7Value.Text = grd.ActiveSheet.GetText(iRow, 1)
        ' The labels use a factor of 0.031 per step, so 425 shows as about 13.2 in.
        lblStep7ValueInches.Text = FormatNumber(CDbl(grd.ActiveSheet.GetText(iRow, 1)) * 0.031, 2)
        lblStep7ValueCent.Text = FormatNumber(CDbl(grd.ActiveSheet.GetText(iRow, 1)) * 0.031 * 2.54, 2)
    Catch ex As Exception
        doBalloon("This is Not a Lane To  Lane File!", 4)
    End Try
End Sub

Private Sub grdLeftToRight_SelectionChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.SelectionChangedEventArgs) Handles grdLefttoRight.SelectionChanged
    SetValuesFromGrid(grdLefttoRight)
End Sub

Private Sub grdRightToLeft_SelectionChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.SelectionChangedEventArgs) Handles grdRightToLeft.SelectionChanged
    SetValuesFromGrid(grdRightToLeft)
End Sub

''' <summary>
''' Only step 7 is handled, and any other nstep does nothing. The new value is taken from
''' lblStep7Value, so that label must show the active row.
''' </summary>
Private Sub IncDecValues(rIndex As Integer, nstep As Integer, Direction As Integer, grd As FarPoint.Win.Spread.FpSpread, ds As DataSet)
    Dim MinValue As Integer = 40
    Dim MaxValue As Integer = 700
    Dim CurrentValue As Integer = 0
    Select Case nstep
        Case 7
            CurrentValue = CInt(lblStep7Value.Text)
            CurrentValue += Direction
            ' Changes that would leave the range 40–700 are dropped, not clamped. For example,
            ' 695 + 10 is ignored and the value stays at 695.
            If CurrentValue >= MinValue AndAlso CurrentValue <= MaxValue Then
                grd.ActiveSheet.SetText(rIndex, 1, CurrentValue.ToString)
                ' Writes the table behind the grid as well, so Save picks up the edit. Item 1
                ' is the "Value" column.
                ds.Tables("System").Rows(rIndex).Item(1) = CurrentValue.ToString
                lblStep7Value.Text = grd.ActiveSheet.GetText(rIndex, 1)
                lblStep7ValueInches.Text = FormatNumber(CDbl(grd.ActiveSheet.GetText(rIndex, 1)) * 0.031, 2)
                lblStep7ValueCent.Text = FormatNumber(CDbl(grd.ActiveSheet.GetText(rIndex, 1)) * 0.031 * 2.54, 2)
            End If
    End Select
End Sub


Private Sub btnSkip1Lane_Click(sender As Object, e As EventArgs) Handles btnSkip1Lane.Click
    If btnLeftToRight.BackColor = Color.Yellow Then
        grdLefttoRight.Enabled = True
        ' CInt of the label. An odd half-lane value such as "12.5" is rounded first.
        SetGridSkip1LaneLR(CInt(lblNumberOfLanesInSkipPatternValue.Text))
        mnuSaveLeftToRight.Enabled = True
        mnuSaveRightToLeft.Enabled = False
        mnuSendLeftToRight.Enabled = True
        mnuSendRightToLeft.Enabled = False
        mnuDeleteLeftToRight.Enabled = True
        mnuDeleteRightToLeft.Enabled = False
    End If
    If btnRightToLeft.BackColor = Color.Yellow Then
        grdRightToLeft.Enabled = True
        SetGridSkip1LaneRL(CInt(lblNumberOfLanesInSkipPatternValue.Text))
        mnuSaveLeftToRight.Enabled = False
        mnuSaveRightToLeft.Enabled = True
        mnuSendLeftToRight.Enabled = False
        mnuSendRightToLeft.Enabled = True
        mnuDeleteLeftToRight.Enabled = False
        mnuDeleteRightToLeft.Enabled = True
    End If
    btnSkip1Lane.FaceColor = Color.Yellow
    btnSkip1Pair.FaceColor = Color.AliceBlue
    lblSkipping.Text = "Condition Every Other Lane"
End Sub

Private Sub btnSkip1Pair_Click(sender As Object, e As EventArgs) Handles btnSkip1Pair.Click
    If btnLeftToRight.BackColor = Color.Yellow Then
        grdLefttoRight.Enabled = True
        SetGridSkip1PairLR(CInt(lblNumberOfLanesInSkipPatternValue.Text))
        mnuSaveLeftToRight.Enabled = True
        mnuSaveRightToLeft.Enabled = False
        mnuSendLeftToRight.Enabled = True
        mnuSendRightToLeft.Enabled = False
        mnuDeleteLeftToRight.Enabled = True
        mnuDeleteRightToLeft.Enabled = False
    End If
    If btnRightToLeft.BackColor = Color.Yellow Then
        grdRightToLeft.Enabled = True
        SetGridSkip1PairRL(CInt(lblNumberOfLanesInSkipPatternValue.Text))
        mnuSaveLeftToRight.Enabled = False
        mnuSaveRightToLeft.Enabled = True
        mnuSendLeftToRight.Enabled = False
        mnuSendRightToLeft.Enabled = True
        mnuDeleteLeftToRight.Enabled = False
        mnuDeleteRightToLeft.Enabled = True
    End If
    btnSkip1Lane.FaceColor = Color.AliceBlue
    btnSkip1Pair.FaceColor = Color.Yellow
    lblSkipping.Text = "Condition Every Other Pair"
End Sub

Private Sub lblStep7_Click(sender As Object, e As EventArgs) Handles lblStep7.Click
    If btnLeftToRight.BackColor = Color.Yellow Then
        ' A blank first Lanes cell means no table has been built or opened, so editing stays
        ' off.
        If grdLefttoRight.ActiveSheet.GetText(0, 0) = "" Then Exit Sub
        lblStep7.BackColor = Color.Yellow
        lblStep7Value.BackColor = Color.Yellow
        btnMinus1_111.Enabled = True
        btnMinus10_111.Enabled = True
        btnPlus1_111.Enabled = True
        btnPlus10_111.Enabled = True
        btnNext.Enabled = True
        btnPrevious.Enabled = True
    End If
    If btnRightToLeft.BackColor = Color.Yellow Then
        If grdRightToLeft.ActiveSheet.GetText(0, 0) = "" Then Exit Sub
        lblStep7.BackColor = Color.Yellow
        lblStep7Value.BackColor = Color.Yellow
        btnMinus1_111.Enabled = True
        btnMinus10_111.Enabled = True
        btnPlus1_111.Enabled = True
        btnPlus10_111.Enabled = True
        btnNext.Enabled = True
        btnPrevious.Enabled = True
    End If
End Sub

Private Sub mnuSaveLeftToRight_Click(sender As Object, e As EventArgs) Handles mnuSaveLeftToRight.Click
    Dim sb As New SaveBox(True)
    sb.ShowDialog()
    If sb.FileName <> "" Then
        If Not IO.Directory.Exists(AppPath() & "SkipLaneToLaneLR") Then System.IO.Directory.CreateDirectory(AppPath() & "SkipLaneToLaneLR")
        Dim fn As String = sb.FileName
        ' The entered name is used unchanged as the file name. AppPath() is joined without a
        ' separator, so it has to end with one.
        SaveLeftToRight(AppPath() & "SkipLaneToLaneLR\" & fn)
    End If
End Sub

Private Sub mnuSaveRightToLeft_Click(sender As Object, e As EventArgs) Handles mnuSaveRightToLeft.Click
    Dim sb As New SaveBox(False)
    sb.ShowDialog()
    If sb.FileName <> "" Then
        If Not IO.Directory.Exists(AppPath() & "SkipLaneToLaneRL") Then System.IO.Directory.CreateDirectory(AppPath() & "SkipLaneToLaneRL")
        Dim fn As String = sb.FileName
        SaveRightToLeft(AppPath() & "SkipLaneToLaneRL\" & fn)
    End If
End Sub

Private Sub mnuDeleteLeftToRight_Click(sender As Object, e As EventArgs) Handles mnuDeleteLeftToRight.Click
    Dim pl As New PatternList(AppPath() & "SkipLaneToLaneLR", "xml") 'call to PatternList and get the path of the file to delete
    pl.ShowDialog()
    If pl.FilePath <> "" Then 'if the File Name is not empty
        ' Deletes right away with no second prompt. File.Delete does not throw if the file is
        ' already gone.
        File.Delete(pl.FilePath)
    End If
End Sub
Private Sub mnuDeleteRightToLeft_Click(sender As Object, e As EventArgs) Handles mnuDeleteRightToLeft.Click
    Dim pl As New PatternList(AppPath() & "SkipLaneToLaneRL", "xml") 'call to PatternList and get the path of the file to delete
    pl.ShowDialog()
    If pl.FilePath <> "" Then 'if the File Name is not empty
        File.Delete(pl.FilePath)
    End If
End Sub

Private Sub mnuOpenLeftToRightFile_Click(sender As Object, e As EventArgs) Handles mnuOpenLeftToRightFile.Click
    ' Creates the folder first so the list has a directory to show, even on first use.
    If Not IO.Directory.Exists(AppPath() & "SkipLaneToLaneLR") Then System.IO.Directory.CreateDirectory(AppPath() & "SkipLaneToLaneLR")
    Dim pl As New PatternList(AppPath() & "SkipLaneToLaneLR", "xml") 'call to PatternList and get the path of the file to open
    pl.ShowDialog()
    If pl.FilePath <> "" Then 'if the File Name is not empty
        OpenPatternFromFile(pl.FilePath, "L")
    End If
End Sub

Private Sub mnuOpenRightToLeftFile_Click(sender As Object, e As EventArgs) Handles mnuOpenRightToLeftFile.Click
    If Not IO.Directory.Exists(AppPath() & "SkipLaneToLaneRL") Then System.IO.Directory.CreateDirectory(AppPath() & "SkipLaneToLaneRL")
    Dim pl As New PatternList(AppPath() & "SkipLaneToLaneRL", "xml") 'call to PatternList and get the path of the file to open
    pl.ShowDialog()
    If pl.FilePath <> "" Then 'if the File Name is not empty
        OpenPatternFromFile(pl.FilePath, "R")
    End If
End Sub

Private Sub OpenPatternFromFile(Path As String, LeftOrRight As String)
    Select Case LeftOrRight
        Case "L"
            dsLeftToRight.Clear()
            dsLeftToRight.Tables.Clear()
            ' The file must contain a "System" table with columns in the order written by
            ' Save. Lanes are read from column 4 (From) and 5 (To), and the travel value from
            ' column 1 (Value).
            dsLeftToRight.ReadXml(Path)
            grdLefttoRight.DataSource = dsLeftToRight.Tables("System")
            SetGridSettings(grdLefttoRight.Sheets(0))
            grdLefttoRight.ActiveSheet.ActiveRowIndex = 0
            SelectRow(0, grdLefttoRight)
            SetValuesFromGrid(grdLefttoRight)
            mnuSaveLeftToRight.Enabled = True
            mnuSaveRightToLeft.Enabled = False
            ' Uses the same 400 threshold as the direction buttons to decide which skip mode
            ' to highlight.
            If CInt(grdLefttoRight.ActiveSheet.GetText(0, 1)) > 400 Then
                btnSkip1Pair.FaceColor = Color.AliceBlue
                btnSkip1Lane.FaceColor = Color.Yellow
                lblSkipping.Text = "Condition Every Other Lane"
                mnuSendLeftToRight.Enabled = True
                mnuSendRightToLeft.Enabled = False
                mnuDeleteLeftToRight.Enabled = True
                mnuDeleteRightToLeft.Enabled = False
            Else
                btnSkip1Pair.FaceColor = Color.Yellow
                btnSkip1Lane.FaceColor = Color.AliceBlue
                lblSkipping.Text = "Condition Every Other Pair"
                mnuSendLeftToRight.Enabled = True
                mnuSendRightToLeft.Enabled = False
                mnuDeleteLeftToRight.Enabled = True
                mnuDeleteRightToLeft.Enabled = False
            End If
        Case "R"
            dsRightToLeft.Clear()
            dsRightToLeft.Tables.Clear()
            dsRightToLeft.ReadXml(Path)
            grdRightToLeft.DataSource = dsRightToLeft.Tables("System")
            SetGridSettings(grdRightToLeft.Sheets(0))
            grdRightToLeft.ActiveSheet.ActiveRowIndex = 0
            SelectRow(0, grdRightToLeft)
            SetValuesFromGrid(grdRightToLeft)
            mnuSaveLeftToRight.Enabled = False
            mnuSaveRightToLeft.Enabled = True
            If CInt(grdRightToLeft.ActiveSheet.GetText(0, 1)) > 400 Then
                btnSkip1Pair.FaceColor = Color.AliceBlue
                btnSkip1Lane.FaceColor = Color.Yellow
                lblSkipping.Text = "Condition Every Other Lane"
                mnuSendLeftToRight.Enabled = False
                mnuSendRightToLeft.Enabled = True
                mnuDeleteLeftToRight.Enabled = False
                mnuDeleteRightToLeft.Enabled = True
            Else
                btnSkip1Pair.FaceColor = Color.Yellow
                btnSkip1Lane.FaceColor = Color.AliceBlue
                lblSkipping.Text = "Condition Every Other Pair"
                mnuSendLeftToRight.Enabled = False
                mnuSendRightToLeft.Enabled = True
                mnuDeleteLeftToRight.Enabled = False
                mnuDeleteRightToLeft.Enabled = True
            End If

    End Select
End Sub

Private Sub btnPlus1_111_Click(sender As Object, e As EventArgs) Handles btnPlus1_111.Click
    If btnLeftToRight.BackColor = Color.Yellow Then
        Dim rIndex1 As Integer = grdLefttoRight.ActiveSheet.ActiveRowIndex
        IncDecValues(rIndex1, 7, 1, grdLefttoRight, dsLeftToRight)
    End If
    If btnRightToLeft.BackColor = Color.Yellow Then
        Dim rIndex2 As Integer = grdRightToLeft.ActiveSheet.ActiveRowIndex
        IncDecValues(rIndex2, 7, 1, grdRightToLeft, dsRightToLeft)
    End If
End Sub

Private Sub btnMinus1_111_Click(sender As Object, e As EventArgs) Handles btnMinus1_111.Click
    If btnLeftToRight.BackColor = Color.Yellow Then
        Dim rIndex1 As Integer = grdLefttoRight.ActiveSheet.ActiveRowIndex
        IncDecValues(rIndex1, 7, -1, grdLefttoRight, dsLeftToRight)
    End If
    If btnRightToLeft.BackColor = Color.Yellow Then
        Dim rIndex2 As Integer = grdRightToLeft.ActiveSheet.ActiveRowIndex
        IncDecValues(rIndex2, 7, -1, grdRightToLeft, dsRightToLeft)
    End If
End Sub

Private Sub btnMinus10_111_Click(sender As Object, e As EventArgs) Handles btnMinus10_111.Click
    If btnLeftToRight.BackColor = Color.Yellow Then
        Dim rIndex1 As Integer = grdLefttoRight.ActiveSheet.ActiveRowIndex
        IncDecValues(rIndex1, 7, -10, grdLefttoRight, dsLeftToRight)
    End If
    If btnRightToLeft.BackColor = Color.Yellow Then
        Dim rIndex2 As Integer = grdRightToLeft.ActiveSheet.ActiveRowIndex
        IncDecValues(rIndex2, 7, -10, grdRightToLeft, dsRightToLeft)
    End If
End Sub

Private Sub btnPlus10_111_Click(sender As Object, e As EventArgs) Handles btnPlus10_111.Click
    If btnLeftToRight.BackColor = Color.Yellow Then
        Dim rIndex1 As Integer = grdLefttoRight.ActiveSheet.ActiveRowIndex
        IncDecValues(rIndex1, 7, 10, grdLefttoRight, dsLeftToRight)
    End If
    If btnRightToLeft.BackColor = Color.Yellow Then
        Dim rIndex2 As Integer = grdRightToLeft.ActiveSheet.ActiveRowIndex
        IncDecValues(rIndex2, 7, 10, grdRightToLeft, dsRightToLeft)
    End If
End Sub

Private Sub mnuFile_MouseHover(sender As Object, e As EventArgs) Handles mnuFile.MouseHover
    ' Opens the drop-down on hover, so no click is needed.
    mnuFile.ShowDropDown()
End Sub

Private Sub mnuSend_MouseHover(sender As Object, e As EventArgs) Handles mnuSend.MouseHover
    mnuSend.ShowDropDown()
End Sub

Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
    MdiMain.OpenForm(New Home)
End Sub

End Class

' Edits one value per pair of adjacent lanes, step 7, in two PLC word blocks over an Omron FINS
' Host Link serial connection. The left-to-right block starts at D8880 and the right-to-left block
' at D8969, and each is shown in its own FarPoint grid bound to a DataSet table named System. When
' the form is first shown it reads the lane count from D00304, and that reply builds both grids
' with one row per lane pair. Reads and writes are asynchronous, so each request continues in
' mOmron_DataReceived and then in the ReadDone or WriteDone handler, keyed by the PLC address
' string. Button back colors act as mode state: yellow marks the chosen direction, the capping or
' rail adjust mode and the step 7 selection, and most handlers branch on those colors.
Imports OmronDriver131.Common
Imports OmronDriver131.Omron

Public Class GlobalLaneToLane
    ''' <summary>
    ''' Created in InitializeOmron when the form loads and disposed when it closes; WithEvents wires
    ''' its ComError and DataReceived handlers below.
    ''' </summary>
    Private WithEvents mOmron As FINSHostLinkCom
    ''' <summary>
    ''' Raised only from the Shown handler, so PLC setup starts after the form has painted.
    ''' </summary>
    Private Event LoadCompleted()
    ''' <summary>
    ''' Raised after a read reply has been copied into a DataSet; the handler then binds the grid
    ''' or, during a right-to-left send, goes on to the write.
    ''' </summary>
    Private Event ReadDone(ByVal Address As String)
    Private Event WriteDone(ByVal Address As String)
    ''' <summary>
    ''' One DataSet per direction. Each gets a single table named System with Lanes, Value, Inches
    ''' and Centimeter columns; the grids bind to it, and the save and open menus write and read it
    ''' as XML.
    ''' </summary>
    Dim dsLeftToRight As New DataSet()
    Dim dsRightToLeft As New DataSet()
    ''' <summary>
    ''' Lane count read from D00304; each grid has Lanes - 1 rows, one for each adjacent pair.
    ''' </summary>
    Dim Lanes As Integer
    ''' <summary>
    ''' Scratch buffer of row labels shared by both grid builders; each builder overwrites indices 0
    ''' to Lanes - 2.
    ''' </summary>
    Dim GridProperty(200) As String
    ''' <summary>
    ''' Last row index of the left-to-right grid at the moment of a send.
    ''' </summary>
    Dim arrCnt As Integer = 0
    ''' <summary>
    ''' Write buffer shared by both send paths; the left-to-right send resizes it to the grid's row
    ''' count and the right-to-left send back to 90 words.
    ''' </summary>
    Dim Step7(89) As String
    ''' <summary>
    ''' True only between a right-to-left send click and its WriteDone; while it is set, a D8969
    ''' reply fills Step7 instead of the grid.
    ''' </summary>
    Dim Write_RightToLeft As Boolean = False
    ''' <summary>
    ''' Reads one word from D00304, and that reply is what builds both grids, so the System tables
    ''' do not exist until it arrives. Both pattern folders are created here so the open, delete and
    ''' save dialogs always have a folder to list or write into.
    ''' </summary>
    Private Sub ApproachAdjustStandard_LoadCompleted() Handles Me.LoadCompleted
        InitializeOmron()
        mOmron.ReadAny("D00304", 1)
        HelpText()
        If Not System.IO.Directory.Exists(common.AppPath & "GlobalSkipLaneToLaneLR") Then
            System.IO.Directory.CreateDirectory(common.AppPath & "GlobalSkipLaneToLaneLR")
        End If
        If Not System.IO.Directory.Exists(common.AppPath & "GlobalSkipLaneToLaneRL") Then
            System.IO.Directory.CreateDirectory(common.AppPath & "GlobalSkipLaneToLaneRL")
        End If
    End Sub

    Private Sub ApproachAdjustStandard_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' DoEvents lets the form finish painting before the load work begins.
        System.Windows.Forms.Application.DoEvents()
        RaiseEvent LoadCompleted()
    End Sub

#Region " Initialize Communication "
    Private Sub InitializeOmron()
        mOmron = New FINSHostLinkCom
        ' Serial settings are 115200 baud, 7 data bits, even parity and two stop bits, and the
        ' port number comes from My.Settings.Comm, so 3 gives COM3; these must match the PLC's
        ' Host Link port.
        mOmron.BaudRate = 115200
        mOmron.DataBits = 7
        mOmron.Parity = IO.Ports.Parity.Even
        mOmron.StopBits = IO.Ports.StopBits.Two
        mOmron.PortName = "COM" & My.Settings.Comm

        mOmron.TreatDataAsHex = True
        ' With AsyncMode on, ReadAny returns before the data arrives and replies come back through
        ' DataReceived. SynchronizingObject is set to the form so handlers that touch controls run
        ' on the form's thread.
        mOmron.AsyncMode = True
        mOmron.SynchronizingObject = Me
    End Sub
    Private Sub ApproachAdjustStandard_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        mOmron.Dispose()
        mOmron = Nothing
    End Sub
#End Region
#Region " HELP "
    Private Sub HelpText()
        lblHelp1.Text = "First choose a direction by pressing either [Left To Right] or [Right To  Left]. The direction you have chosen  will turn yellow." & vbCr & vbCr & _
        "Read values into the grid or Open a previously Saved Skip Pattern" & vbCr & _
        "Press on [Adjust Capping]  or [Adjust Rail] and it will change color to show it is enabled to be adjusted. " & vbCr & vbCr & _
        "Use the buttons at the bottom to increase or decrease the value. This will adjust all of the values for Cappings or Rail" & vbCr & vbCr & _
        "Use your [Next] and [Previous] buttons to advance lanes or back up lanes, for viewing." & vbCr & vbCr & _
        "When done making edits, save the edits to a file.  The default folders are GlobalSkipLaneToLaneLR and GlobalSkipLaneToLaneRL inside this applications folder" & vbCr & _
        "STEP #7 is used to travel to the next lane. Step #7 is also the step that is adjusted by the Whiskers."

    End Sub
    Private Sub btnHelpBack_Click(sender As Object, e As EventArgs) Handles btnHelpBack.Click
        common.PlayBeep()
        ' The help tab control has pages 0 to 2; Back stops at the first page and Next at the
        ' last.
        If Not Tab.SelectedIndex = 0 Then Tab.SelectedIndex -= 1
    End Sub
    Private Sub btnHelpNext_Click(sender As Object, e As EventArgs) Handles btnHelpNext.Click
        common.PlayBeep()
        If Not Tab.SelectedIndex = 2 Then Tab.SelectedIndex += 1
    End Sub
    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        ' The help panel is shown by widening it to 604 and hidden by collapsing its width to 0.
        pnHelp.BringToFront()
        pnHelp.Width = 604
    End Sub

    Private Sub btnCloseHelp_Click(sender As Object, e As EventArgs) Handles btnCloseHelp.Click
        pnHelp.Width = 0
    End Sub
#End Region
#Region " Set Grid "
    ''' <summary>
    ''' Builds the left-to-right table with one row per lane pair, labelled in ascending order:
    ''' Lanes = 5 gives 1-2, 2-3, 3-4 and 4-5. Value, Inches and Centimeter stay blank until a read
    ''' or an open fills them. Tables.Add creates the System table, so the DataSet must not already
    ''' hold one.
    ''' </summary>
    Private Sub SetLeftToRightGrid()
        Dim l As Integer = 0
        For i As Integer = 0 To Lanes - 2
            l = i + 1
            GridProperty(i) = l.ToString & "-" & (l + 1).ToString
        Next
        Dim dtTable As DataTable = dsLeftToRight.Tables.Add("System")
        dtTable.Columns.Add("Lanes")
        dtTable.Columns.Add("Value")
        dtTable.Columns.Add("Inches")
        dtTable.Columns.Add("Centimeter")

        For i As Integer = 0 To Lanes - 2
            Dim dr As DataRow = dsLeftToRight.Tables("System").NewRow
            dr.Item("Lanes") = GridProperty(i)
            dr.Item("Value") = ""
            dr.Item("Inches") = ""
            dr.Item("Centimeter") = ""
            dsLeftToRight.Tables("System").Rows.Add(dr)
        Next i
        ' Binding here shows the blank rows; later reads and opens rebind to the same table.
        grdLeftToRight.DataSource = dsLeftToRight.Tables("System")
        SetGridSettings(grdLeftToRight.Sheets(0))
    End Sub
    ''' <summary>
    ''' Fixed widths for the four bound columns, in table order: lane label, raw value, inches,
    ''' centimeters.
    ''' </summary>
    Private Sub SetGridSettings(ByVal g As FarPoint.Win.Spread.SheetView)
        g.Columns(0).Width = 50
        g.Columns(1).Width = 50
        g.Columns(2).Width = 50
        g.Columns(3).Width = 80
    End Sub

    ''' <summary>
    ''' Builds the same table as the left-to-right grid, but the labels run down from the highest
    ''' lane: Lanes = 5 gives 5-4, 4-3, 3-2 and 2-1. This row order matches the reversed D8969 block
    ''' filled in mOmron_DataReceived.
    ''' </summary>
    Private Sub SetRightToLeftGrid()
        Dim l As Integer = 0
        For i As Integer = 0 To Lanes - 2
            l = Lanes - i
            GridProperty(i) = l.ToString & "-" & (l - 1).ToString
        Next
        Dim dtTable As DataTable = dsRightToLeft.Tables.Add("System")
        dtTable.Columns.Add("Lanes")
        dtTable.Columns.Add("Value")
        dtTable.Columns.Add("Inches")
        dtTable.Columns.Add("Centimeter")

        For i As Integer = 0 To Lanes - 2
            Dim dr As DataRow = dsRightToLeft.Tables("System").NewRow
            dr.Item("Lanes") = GridProperty(i)
            dr.Item("Value") = ""
            dr.Item("Inches") = ""
            dr.Item("Centimeter") = ""
            dsRightToLeft.Tables("System").Rows.Add(dr)
        Next i
        grdRightToLeft.DataSource = dsRightToLeft.Tables("System")
        SetGridSettings(grdRightToLeft.Sheets(0))
    End Sub
#End Region
#Region " Omron "
    Private Sub mOmron_ComError(ByVal sender As Object, ByVal e As OmronDriver131.Common.PlcComErrorEventArgs) Handles mOmron.ComError
        ' Any communication error is reported only with a balloon.
        common.doBalloon("Check Connections.", 3)
    End Sub
    Private Sub mOmron_DataReceived(ByVal sender As Object, ByVal e As OmronDriver131.Common.PlcComEventArgs) Handles mOmron.DataReceived
        ' Replies are dispatched by the start address string that was passed to ReadAny.
        Select Case e.PlcAddress
            Case "D00304"
                ' The lane count is saved to My.Settings before both grids are built from it.
                Lanes = e.Values(0)
                My.Settings.Lanes = Lanes.ToString
                My.Settings.Save()
                SetLeftToRightGrid()
                SetRightToLeftGrid()
            Case "D8880"
                ' Row i takes the word at D8880 + i. Inches are the raw value * 0.31, and
                ' centimeters are inches * 2.54 rounded to two places, so 100 gives 31 and 78.74.
                ' Only the first Lanes - 1 of the 90 words read are used.
                For i As Integer = 0 To Lanes - 2
                    Dim v As Integer = e.Values(i)
                    dsLeftToRight.Tables("System").Rows(i).Item(1) = v.ToString
                    dsLeftToRight.Tables("System").Rows(i).Item(2) = CStr(v * 0.31)

                    dsLeftToRight.Tables("System").Rows(i).Item(3) = FormatNumber(v * 0.31 * 2.54, 2).ToString
                Next
                RaiseEvent ReadDone("D8880")
            Case "D8969"
                ' All 90 words from D8969 are read. During a send, CInt turns each word into an
                ' integer string kept in Step7, so the words beyond the grid rows can be written
                ' back.
                Dim v(89) As String
                For i As Integer = 0 To 89
                    v(i) = e.Values(i)
                    If Write_RightToLeft = True Then Step7(i) = CInt(e.Values(i)).ToString
                Next
                If Not Write_RightToLeft Then
                    ' Reversed so that v(0) is the word at D8969 + 89, which means row i of the
                    ' right-to-left grid shows offset 89 - i. With Lanes = 5, row 5-4 shows D8969
                    ' + 89 and row 2-1 shows D8969 + 86.
                    Array.Reverse(v)
                    For i As Integer = 0 To Lanes - 2
                        Dim v2 As Integer = v(i)
                        dsRightToLeft.Tables("System").Rows(i).Item(1) = CInt(v(i)).ToString
                        dsRightToLeft.Tables("System").Rows(i).Item(2) = CStr(v2 * 0.31)
                        dsRightToLeft.Tables("System").Rows(i).Item(3) = FormatNumber(v2 * 0.31 * 2.54, 2).ToString
                    Next
                End If
                RaiseEvent ReadDone("D8969")
        End Select
    End Sub
    ''' <summary>
    ''' Continues after a reply has been copied into a DataSet. For a plain read it rebinds the
    ''' grid, makes row 0 active and selected, refreshes the step labels and sets the menus to the
    ''' direction that was read.
    ''' </summary>
    Private Sub StandardLaneToLane_ReadDone(ByVal Address As String) Handles Me.ReadDone
        Select Case Address
            Case "D8880"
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
                mnuDeleteLeftToRight.Enabled = True
                mnuDeleteRightToLeft.Enabled = False
                ' Adjust mode is switched off, so the step buttons cannot change values until
                ' Adjust Capping or Adjust Rail is pressed again.
                btnAdjustCapping.BackColor = Color.Gainsboro
                btnAdjustRail.BackColor = Color.Gainsboro
                btnMinus1_111.Enabled = False
                btnMinus10_111.Enabled = False
                btnPlus1_111.Enabled = False
                btnPlus10_111.Enabled = False
                grdLeftToRight.ShowRow(0, 0, FarPoint.Win.Spread.VerticalPosition.Top)
                common.doBalloon("Read Complete!", 3)
            Case "D8969"
                If Not Write_RightToLeft Then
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
                    mnuDeleteLeftToRight.Enabled = False
                    mnuDeleteRightToLeft.Enabled = True
                    btnAdjustCapping.BackColor = Color.Gainsboro
                    btnAdjustRail.BackColor = Color.Gainsboro
                    btnMinus1_111.Enabled = False
                    btnMinus10_111.Enabled = False
                    btnPlus1_111.Enabled = False
                    btnPlus10_111.Enabled = False
                    grdRightToLeft.ShowRow(0, 0, FarPoint.Win.Spread.VerticalPosition.Top)
                    common.doBalloon("Read Complete!", 3)
                End If

                ' Right-to-left send: the grid values replace Step7(0 to rows - 1), and the
                ' remaining entries still hold the words just read. Reversing the array puts row i
                ' at index 89 - i, the same offset the read mapped to that row. With 4 rows, row 0
                ' goes to D8969 + 89 and row 3 to D8969 + 86, and all 90 words are then written
                ' starting at D8969.
                If Write_RightToLeft = True Then
                    For i As Integer = 0 To grdRightToLeft.ActiveSheet.Rows.Count - 1
                        Dim V As String = grdRightToLeft.ActiveSheet.GetText(i, 1).ToString
                        Step7(i) = V
                    Next
                    Array.Reverse(Step7)
                    Dim W As New OmronPlcAddress("D8969", Step7.Length)
                    mOmron.WriteData(W, Step7)
                    ' WriteDone is raised as soon as WriteData returns; its handler clears
                    ' Write_RightToLeft so that later D8969 replies fill the grid again.
                    RaiseEvent WriteDone("D8969")

                End If

        End Select
    End Sub
    Private Sub mnuReadLeftToRight_Click(sender As Object, e As EventArgs) Handles mnuReadLeftToRight.Click
        ' Both read menus request 90 words; the reply is handled in mOmron_DataReceived.
        mOmron.ReadAny("D8880", 90)
    End Sub
    Private Sub mnuReadRightToLeft_Click(sender As Object, e As EventArgs) Handles mnuReadRightToLeft.Click
        mOmron.ReadAny("D8969", 90)
    End Sub

    ''' <summary>
    ''' Writes the left-to-right values without reversing them: row i goes to D8880 + i, matching
    ''' the read, and the word count equals the grid's row count.
    ''' </summary>
    Private Sub mnuSendLeftToRight_Click(sender As Object, e As EventArgs) Handles mnuSendLeftToRight.Click
        arrCnt = grdLeftToRight.ActiveSheet.Rows.Count - 1
        ReDim Step7(arrCnt)
        For i As Integer = 0 To arrCnt
            Step7(i) = grdLeftToRight.ActiveSheet.GetText(i, 1)
        Next
        Dim W As New OmronPlcAddress("D8880", Step7.Length)
        mOmron.WriteData(W, Step7)
        RaiseEvent WriteDone("D8880")
    End Sub
    ''' <summary>
    ''' A right-to-left send is a read followed by a write. The whole 90-word block is read first so
    ''' Step7 holds PLC values for the words outside the grid rows, and the write itself happens in
    ''' StandardLaneToLane_ReadDone.
    ''' </summary>
    Private Sub mnuSendRightToLeft_Click(sender As Object, e As EventArgs) Handles mnuSendRightToLeft.Click
        ReDim Step7(89)
        Write_RightToLeft = True
        mOmron.ReadAny("D8969", 90)

    End Sub
    ''' <summary>
    ''' Only reports completion; for D8969 it also ends the right-to-left send mode.
    ''' </summary>
    Private Sub StandardLaneToLane_WriteDone(ByVal Address As String) Handles Me.WriteDone
        Select Case Address
            Case "D8880"
                common.doBalloon("Send Left To Right Complete!", 3)
            Case "D8969"
                Write_RightToLeft = False
                common.doBalloon("Send Right To Left Complete!", 3)
            Case "D9149"
        End Select
    End Sub
#End Region
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        common.PlayBeep()
        ' Returns to the home screen by handing a new Home form to MdiMain.OpenForm.
        MdiMain.OpenForm.Invoke(New Home)
    End Sub

    ''' <summary>
    ''' Selects step 7, this form's only step, as StandardLaneToLane does: only once a read or an
    ''' open has enabled the chosen direction's grid.
    ''' </summary>
    Private Sub lblStep7_Click(sender As Object, e As EventArgs) Handles lblStep7.Click
        common.PlayBeep()
        If (btnLeftToRight.BackColor = Color.Yellow AndAlso grdLeftToRight.Enabled) OrElse (btnRightToLeft.BackColor = Color.Yellow AndAlso grdRightToLeft.Enabled) Then
            lblStep7.BackColor = Color.Yellow
            lblStep7Value.BackColor = Color.Yellow
            btnMinus1_111.Enabled = True
            btnMinus10_111.Enabled = True
            btnPlus1_111.Enabled = True
            btnPlus10_111.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Fills the lane and step 7 labels from the grid's active row: the label 3-4 gives start 3 and
    ''' end 4, and a value of 100 gives 31.00 inches and 78.74 cm. Any failure is treated as a file
    ''' that is not a lane-to-lane pattern, such as a label without a dash or a value CDbl cannot
    ''' convert, including a blank one. The grid's System table is then emptied and rebound.
    ''' </summary>
    Private Sub SetValuesFromGrid(ByVal grd As FarPoint.Win.Spread.FpSpread)
        Try
            Dim n As Integer = grd.ActiveSheet.ActiveRowIndex

            lblStartLane.Text = GetStartLane(grd.ActiveSheet.GetText(grd.ActiveSheet.ActiveRowIndex, 0))
            lblEndLane.Text = GetEndLane(grd.ActiveSheet.GetText(grd.ActiveSheet.ActiveRowIndex, 0))
            lblStep7Value.Text = grd.ActiveSheet.GetText(n, 1)
            lblStep7ValueInches.Text = FormatNumber(CDbl(grd.ActiveSheet.GetText(n, 1)) * 0.31, 2)
            lblStep7ValueCent.Text = FormatNumber(CDbl(grd.ActiveSheet.GetText(n, 1)) * 0.31 * 2.54, 2)
        Catch ex As Exception
            common.doBalloon("This is Not a Lane To  Lane File!", 4)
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
    ''' The loop runs IndexOf("-") + 1 times starting from -1, so n ends equal to the dash position
    ''' and the text before the dash is returned: 12-13 gives n = 2 and 12. Without a dash n stays
    ''' -1 and Substring throws, which SetValuesFromGrid catches.
    ''' </summary>
    Private Function GetStartLane(ByVal SelectedLanes As String) As String
        Dim n As Integer = -1
        For i As Integer = 0 To SelectedLanes.IndexOf("-")
            n += 1
        Next
        Return SelectedLanes.Substring(0, n)
    End Function
    ''' <summary>
    ''' n counts the characters after the dash, so everything after it is returned: in 12-13 the
    ''' dash is at 2, so c = 3, n = 2 and the result is 13. Without a dash, c = 0 and the whole
    ''' string is returned.
    ''' </summary>
    Private Function GetEndLane(ByVal SelectedLanes As String) As String
        Dim n As Integer = 0
        Dim c As Integer = SelectedLanes.IndexOf("-") + 1
        For i As Integer = c To SelectedLanes.Length - 1
            n += 1
        Next
        Return SelectedLanes.Substring(SelectedLanes.IndexOf("-") + 1, n)
    End Function
    Private Sub grdLeftToRight_SelectionChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.SelectionChangedEventArgs) Handles grdLeftToRight.SelectionChanged
        SetValuesFromGrid(grdLeftToRight)
    End Sub

    Private Sub grdRightToLeft_SelectionChanged(sender As Object, e As FarPoint.Win.Spread.SelectionChangedEventArgs) Handles grdRightToLeft.SelectionChanged
        SetValuesFromGrid(grdRightToLeft)
    End Sub
    ''' <summary>
    ''' Each direction button makes itself yellow and the other gray, so after a choice only one
    ''' grid is stepped.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        If btnLeftToRight.BackColor = Color.Yellow Then GoNext(grdLeftToRight)
        If btnRightToLeft.BackColor = Color.Yellow Then GoNext(grdRightToLeft)
    End Sub
    ''' <summary>
    ''' Moves the active row down one, stopping at the last row, and keeps the selection, the labels
    ''' and the scroll position in step with it.
    ''' </summary>
    Private Sub GoNext(ByVal grd As FarPoint.Win.Spread.FpSpread)
        Dim m As Integer = grd.ActiveSheet.Rows.Count - 1
        Dim n As Integer = grd.ActiveSheet.ActiveRowIndex
        If Not n = m Then
            n += 1
            grd.ActiveSheet.ActiveRowIndex = n
            SelectRow(n, grd)
            SetValuesFromGrid(grd)
            grd.ShowRow(0, n, FarPoint.Win.Spread.VerticalPosition.Top)
        End If
    End Sub
    Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click
        If btnLeftToRight.BackColor = Color.Yellow Then GoPrevious(grdLeftToRight)
        If btnRightToLeft.BackColor = Color.Yellow Then GoPrevious(grdRightToLeft)
    End Sub
    ''' <summary>
    ''' Same as GoNext, moving up and stopping at row 0.
    ''' </summary>
    Private Sub GoPrevious(ByVal grd As FarPoint.Win.Spread.FpSpread)
        Dim n As Integer = grd.ActiveSheet.ActiveRowIndex
        If Not n = 0 Then
            n -= 1
            grd.ActiveSheet.ActiveRowIndex = n
            SelectRow(n, grd)
            SetValuesFromGrid(grd)
            grd.ShowRow(0, n, FarPoint.Win.Spread.VerticalPosition.Top)
        End If
    End Sub
    ''' <summary>
    ''' Selects the whole row, from column 0 across every column of the first sheet.
    ''' </summary>
    Private Sub SelectRow(ByVal rIndex As Integer, ByVal grd As FarPoint.Win.Spread.FpSpread)
        grd.ActiveSheet.Models.Selection.SetSelection(rIndex, 0, 1, grd.Sheets(0).Columns.Count)
    End Sub
    ''' <summary>
    ''' The four step buttons differ only in the delta passed to IncDecValues: -10, +10, -1 and +1.
    ''' The step is always 7, and the adjust mode picks the start row: 0 for capping and 1 for rail.
    ''' </summary>
    Private Sub btnMinus10_Click(sender As Object, e As EventArgs) Handles btnMinus10_111.Click
        common.PlayBeep()
        If btnLeftToRight.BackColor = Color.Yellow Then
            If btnAdjustCapping.BackColor = Color.Yellow Then IncDecValues(0, 7, -10, grdLeftToRight, dsLeftToRight)
            If btnAdjustRail.BackColor = Color.Yellow Then IncDecValues(1, 7, -10, grdLeftToRight, dsLeftToRight)
        End If
        If btnRightToLeft.BackColor = Color.Yellow Then
            If btnAdjustCapping.BackColor = Color.Yellow Then IncDecValues(0, 7, -10, grdRightToLeft, dsRightToLeft)
            If btnAdjustRail.BackColor = Color.Yellow Then IncDecValues(1, 7, -10, grdRightToLeft, dsRightToLeft)
        End If
    End Sub
    Private Sub btnPlus10_Click(sender As Object, e As EventArgs) Handles btnPlus10_111.Click
        common.PlayBeep()
        If btnLeftToRight.BackColor = Color.Yellow Then
            If btnAdjustCapping.BackColor = Color.Yellow Then IncDecValues(0, 7, 10, grdLeftToRight, dsLeftToRight)
            If btnAdjustRail.BackColor = Color.Yellow Then IncDecValues(1, 7, 10, grdLeftToRight, dsLeftToRight)
        End If
        If btnRightToLeft.BackColor = Color.Yellow Then
            If btnAdjustCapping.BackColor = Color.Yellow Then IncDecValues(0, 7, 10, grdRightToLeft, dsRightToLeft)
            If btnAdjustRail.BackColor = Color.Yellow Then IncDecValues(1, 7, 10, grdRightToLeft, dsRightToLeft)
        End If
    End Sub
    Private Sub btnMinus1_Click(sender As Object, e As EventArgs) Handles btnMinus1_111.Click
        common.PlayBeep()
        If btnLeftToRight.BackColor = Color.Yellow Then
            If btnAdjustCapping.BackColor = Color.Yellow Then IncDecValues(0, 7, -1, grdLeftToRight, dsLeftToRight)
            If btnAdjustRail.BackColor = Color.Yellow Then IncDecValues(1, 7, -1, grdLeftToRight, dsLeftToRight)
        End If
        If btnRightToLeft.BackColor = Color.Yellow Then
            If btnAdjustCapping.BackColor = Color.Yellow Then IncDecValues(0, 7, -1, grdRightToLeft, dsRightToLeft)
            If btnAdjustRail.BackColor = Color.Yellow Then IncDecValues(1, 7, -1, grdRightToLeft, dsRightToLeft)
        End If
    End Sub

    Private Sub btnPlus1_Click(sender As Object, e As EventArgs) Handles btnPlus1_111.Click
        common.PlayBeep()
        If btnLeftToRight.BackColor = Color.Yellow Then
            If btnAdjustCapping.BackColor = Color.Yellow Then IncDecValues(0, 7, 1, grdLeftToRight, dsLeftToRight)
            If btnAdjustRail.BackColor = Color.Yellow Then IncDecValues(1, 7, 1, grdLeftToRight, dsLeftToRight)
        End If
        If btnRightToLeft.BackColor = Color.Yellow Then
            If btnAdjustCapping.BackColor = Color.Yellow Then IncDecValues(0, 7, 1, grdRightToLeft, dsRightToLeft)
            If btnAdjustRail.BackColor = Color.Yellow Then IncDecValues(1, 7, 1, grdRightToLeft, dsRightToLeft)
        End If
    End Sub
    ''' <summary>
    ''' Reads the column 1 value of row rIndex and adds Direction. Only if the result stays within
    ''' 40 to 999 is it written, with its inches and centimeters, into every other row starting at
    ''' rIndex: capping (0) fills rows 0, 2, 4 and so on, and rail (1) fills rows 1, 3, 5 and so on.
    ''' A result out of range leaves the grid untouched, so 45 - 10 = 35 is ignored. Only nstep 7 is
    ''' handled.
    ''' </summary>
    Private Sub IncDecValues(ByVal rIndex As Integer, ByVal nstep As Integer, ByVal Direction As Integer, ByVal grd As FarPoint.Win.Spread.FpSpread, ByVal ds As DataSet)
        Dim min As Integer = 40
        Dim max As Integer = 999
        Dim Value As Integer = 0
        Dim n As Integer = 0
        Select Case nstep
            Case 7
                Value = grd.Sheets(0).GetText(rIndex, 1)
                Value = Value + Direction
                If Value >= min AndAlso Value <= max Then
                    ' With a new value of 110 and 5 rows, rows 0, 2 and 4 get 110, 34.1 inches and
                    ' 86.61 cm; n jumps by 2 and the loop stops once n passes the last row.
                    If rIndex = 0 Then
                        For i As Integer = 0 To grd.Sheets(0).Rows.Count - 1
                            grd.Sheets(0).SetText(n, 1, Value.ToString)
                            grd.Sheets(0).SetText(n, 2, CStr(Value * 0.31))
                            grd.Sheets(0).SetText(n, 3, FormatNumber(Value * 0.31 * 2.54, 2))
                            n += 2
                            If n > grd.Sheets(0).Rows.Count - 1 Then Exit For
                        Next
                    Else
                        n = 1
                        For i As Integer = 1 To grd.Sheets(0).Rows.Count - 1
                            grd.Sheets(0).SetText(n, 1, Value.ToString)
                            grd.Sheets(0).SetText(n, 2, CStr(Value * 0.31))
                            grd.Sheets(0).SetText(n, 3, FormatNumber(Value * 0.31 * 2.54, 2))
                            n += 2
                            If n > grd.Sheets(0).Rows.Count - 1 Then Exit For
                        Next
                    End If
                    ' The labels are refreshed from row rIndex, the row that was adjusted, not
                    ' from the active row.
                    lblStep7Value.Text = grd.ActiveSheet.GetText(rIndex, 1)
                    lblStep7ValueInches.Text = FormatNumber(CDbl(grd.ActiveSheet.GetText(rIndex, 1)) * 0.31, 2)
                    lblStep7ValueCent.Text = FormatNumber(CDbl(grd.ActiveSheet.GetText(rIndex, 1)) * 0.31 * 2.54, 2)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Maps the step label's highlight to a step number: yellow gives 7 and any other color gives
    ''' -1.
    ''' </summary>
    Private Function GetStep() As Integer
        Dim nstep As Integer
        If lblStep7.BackColor = Color.Yellow Then
            nstep = 7
        Else
            nstep = -1
        End If
        Return nstep
    End Function
    ''' <summary>
    ''' The pattern list shows the direction's folder, filtered to xml; a chosen path is deleted at
    ''' once, with no further prompt.
    ''' </summary>
    Private Sub mnuDeleteLeftToRight_Click(sender As Object, e As EventArgs) Handles mnuDeleteLeftToRight.Click
        Dim f As New PatternList(common.AppPath & "GlobalSkipLaneToLaneLR", "xml")
        f.ShowDialog()
        If f.FilePath <> "" Then System.IO.File.Delete(f.FilePath)
    End Sub
    Private Sub mnuDeleteRightToLeft_Click(sender As Object, e As EventArgs) Handles mnuDeleteRightToLeft.Click
        Dim f As New PatternList(common.AppPath & "GlobalSkipLaneToLaneRL", "xml")
        f.ShowDialog()
        If f.FilePath <> "" Then System.IO.File.Delete(f.FilePath)
    End Sub
    ''' <summary>
    ''' A chosen file is loaded into that direction's grid by OpenPatternFromFile.
    ''' </summary>
    Private Sub mnuOpenLeftToRightFile_Click(sender As Object, e As EventArgs) Handles mnuOpenLeftToRightFile.Click
        Dim f As New PatternList(common.AppPath & "GlobalSkipLaneToLaneLR", "xml")
        f.ShowDialog()
        If f.FilePath <> "" Then OpenPatternFromFile(f.FilePath, "L")
    End Sub
    Private Sub mnuOpenRightToLeftFile_Click(sender As Object, e As EventArgs) Handles mnuOpenRightToLeftFile.Click
        Dim f As New PatternList(common.AppPath & "GlobalSkipLaneToLaneRL", "xml")
        f.ShowDialog()
        If f.FilePath <> "" Then OpenPatternFromFile(f.FilePath, "R")
    End Sub

    ''' <summary>
    ''' Writes the whole DataSet, including its System table, as XML; OpenPatternFromFile reads such
    ''' a file back.
    ''' </summary>
    Private Sub SaveLeftToRight(ByVal FilePath As String)
        dsLeftToRight.WriteXml(FilePath)
    End Sub
    Private Sub SaveRightToLeft(ByVal FilePath As String)
        dsRightToLeft.WriteXml(FilePath)
    End Sub

    ''' <summary>
    ''' The direction's System table is emptied before ReadXml, so the file's rows replace the
    ''' current ones instead of being appended. SetValuesFromGrid then checks row 0, and a file
    ''' whose labels or values it cannot parse is emptied again there. Menus and adjust state end up
    ''' the same as after a read of that direction.
    ''' </summary>
    Private Sub OpenPatternFromFile(ByVal Path As String, ByVal LeftOrRight As String)
        Select Case LeftOrRight
            Case "L"
                If dsLeftToRight.Tables.Contains("System") Then dsLeftToRight.Tables("System").Clear()
                dsLeftToRight.ReadXml(Path)
                grdLeftToRight.DataSource = dsLeftToRight.Tables("System")
                SetGridSettings(grdLeftToRight.Sheets(0))
                grdLeftToRight.ActiveSheet.ActiveRowIndex = 0
                SelectRow(0, grdLeftToRight)
                SetValuesFromGrid(grdLeftToRight)
                grdLeftToRight.Enabled = True
                btnNext.Enabled = True
                btnPrevious.Enabled = True
                mnuSendLeftToRight.Enabled = True
                mnuSendRightToLeft.Enabled = False
                mnuSaveLeftToRight.Enabled = True
                mnuSaveRightToLeft.Enabled = False
                mnuDeleteLeftToRight.Enabled = True
                mnuDeleteRightToLeft.Enabled = False
                btnAdjustCapping.BackColor = Color.Gainsboro
                btnAdjustRail.BackColor = Color.Gainsboro
                btnMinus1_111.Enabled = False
                btnMinus10_111.Enabled = False
                btnPlus1_111.Enabled = False
                btnPlus10_111.Enabled = False
            Case "R"
                If dsRightToLeft.Tables.Contains("System") Then dsRightToLeft.Tables("System").Clear()
                dsRightToLeft.ReadXml(Path)
                grdRightToLeft.DataSource = dsRightToLeft.Tables("System")
                SetGridSettings(grdRightToLeft.Sheets(0))
                grdRightToLeft.ActiveSheet.ActiveRowIndex = 0
                SelectRow(0, grdRightToLeft)
                SetValuesFromGrid(grdRightToLeft)
                grdRightToLeft.Enabled = True
                btnNext.Enabled = True
                btnPrevious.Enabled = True
                mnuSendLeftToRight.Enabled = False
                mnuSendRightToLeft.Enabled = True
                mnuSaveLeftToRight.Enabled = False
                mnuSaveRightToLeft.Enabled = True
                mnuDeleteLeftToRight.Enabled = False
                mnuDeleteRightToLeft.Enabled = True
                btnAdjustCapping.BackColor = Color.Gainsboro
                btnAdjustRail.BackColor = Color.Gainsboro
                btnMinus1_111.Enabled = False
                btnMinus10_111.Enabled = False
                btnPlus1_111.Enabled = False
                btnPlus10_111.Enabled = False
        End Select
    End Sub
    ''' <summary>
    ''' Makes left-to-right the working direction: only its open, read and delete menus are enabled,
    ''' and adjust mode is cleared. If row 0 already has a value, row 0 is selected and the send and
    ''' save menus are enabled. Otherwise send, save and delete are all disabled and the step 7
    ''' highlight is cleared.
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
        btnAdjustCapping.BackColor = Color.Gainsboro
        btnAdjustRail.BackColor = Color.Gainsboro
        btnPlus1_111.Enabled = False
        btnPlus10_111.Enabled = False
        btnMinus1_111.Enabled = False
        btnMinus10_111.Enabled = False
        If Not grdLeftToRight.ActiveSheet.GetText(0, 1) = "" Then
            SetValuesFromGrid(grdLeftToRight)
            mnuSendLeftToRight.Enabled = True
            mnuSendRightToLeft.Enabled = False
            mnuSaveLeftToRight.Enabled = True
            mnuSaveRightToLeft.Enabled = False
            mnuDeleteLeftToRight.Enabled = True
            mnuDeleteRightToLeft.Enabled = False
            grdLeftToRight.ActiveSheet.ActiveRowIndex = 0
            SelectRow(0, grdLeftToRight)
            SetValuesFromGrid(grdLeftToRight)
        Else
            mnuSendLeftToRight.Enabled = False
            mnuSendRightToLeft.Enabled = False
            mnuSaveLeftToRight.Enabled = False
            mnuSaveRightToLeft.Enabled = False
            mnuDeleteLeftToRight.Enabled = False
            mnuDeleteRightToLeft.Enabled = False
            lblStep7.BackColor = Color.Gainsboro
            lblStep7Value.BackColor = Color.Gainsboro
        End If
        grdLeftToRight.Visible = True
        grdRightToLeft.Visible = False
    End Sub
    ''' <summary>
    ''' Mirrors the left-to-right button for the right-to-left grid, its menus and its visibility.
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
        btnAdjustCapping.BackColor = Color.Gainsboro
        btnAdjustRail.BackColor = Color.Gainsboro
        btnPlus1_111.Enabled = False
        btnPlus10_111.Enabled = False
        btnMinus1_111.Enabled = False
        btnMinus10_111.Enabled = False
        If Not grdRightToLeft.ActiveSheet.GetText(0, 1) = "" Then
            SetValuesFromGrid(grdRightToLeft)
            mnuSendLeftToRight.Enabled = False
            mnuSendRightToLeft.Enabled = True
            mnuSaveLeftToRight.Enabled = False
            mnuSaveRightToLeft.Enabled = True
            mnuDeleteLeftToRight.Enabled = False
            mnuDeleteRightToLeft.Enabled = True
            grdRightToLeft.ActiveSheet.ActiveRowIndex = 0
            SelectRow(0, grdRightToLeft)
            SetValuesFromGrid(grdRightToLeft)
        Else
            mnuSendLeftToRight.Enabled = False
            mnuSendRightToLeft.Enabled = False
            mnuSaveLeftToRight.Enabled = False
            mnuSaveRightToLeft.Enabled = False
            mnuDeleteLeftToRight.Enabled = False
            mnuDeleteRightToLeft.Enabled = False
            lblStep7.BackColor = Color.Gainsboro
            lblStep7Value.BackColor = Color.Gainsboro
        End If
        grdLeftToRight.Visible = False
        grdRightToLeft.Visible = True

    End Sub
    ''' <summary>
    ''' SaveBox supplies the file name, and a blank name skips the save; the file is written into
    ''' the left-to-right folder under the application path.
    ''' </summary>
    Private Sub mnuSaveLeftToRight_Click(sender As Object, e As EventArgs) Handles mnuSaveLeftToRight.Click
        Dim SaveBox As New SaveBox(True)
        SaveBox.ShowDialog()
        If Not SaveBox.FileName = "" Then
            Dim n As String = SaveBox.FileName
            SaveLeftToRight(common.AppPath & "GlobalSkipLaneToLaneLR\" & n)
        End If
    End Sub
    ''' <summary>
    ''' Same as the left-to-right save, writing into the right-to-left folder.
    ''' </summary>
    Private Sub mnuSaveRightToLeft_Click(sender As Object, e As EventArgs) Handles mnuSaveRightToLeft.Click
        Dim SaveBox As New SaveBox(False)
        SaveBox.ShowDialog()
        If Not SaveBox.FileName = "" Then
            Dim n As String = SaveBox.FileName
            SaveRightToLeft(common.AppPath & "GlobalSkipLaneToLaneRL\" & n)
        End If
    End Sub

    ''' <summary>
    ''' These menus open their drop-downs on hover as well as on click.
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

    ''' <summary>
    ''' Turns on capping adjust for the chosen direction's grid, but only if that grid is enabled.
    ''' Step 7 is highlighted, the four step buttons are enabled, and row 0, the first capping row,
    ''' is made active so the labels show it. A disabled grid leaves the handler with nothing
    ''' changed, and exceptions are ignored.
    ''' </summary>
    Private Sub btnAdjustCapping_Click(sender As Object, e As EventArgs) Handles btnAdjustCapping.Click
        common.PlayBeep()
        If btnLeftToRight.BackColor = Color.Yellow Then
            Try
                If grdLeftToRight.Enabled = True Then
                    lblStep7.BackColor = Color.Yellow
                    btnMinus1_111.Enabled = True
                    btnMinus10_111.Enabled = True
                    btnPlus1_111.Enabled = True
                    btnPlus10_111.Enabled = True
                    grdLeftToRight.ActiveSheet.ActiveRowIndex = 0
                    grdLeftToRight.Sheets(0).AddSelection(0, 0, 1, 1)
                    btnAdjustCapping.BackColor = Color.Yellow
                    btnAdjustRail.BackColor = Color.Gainsboro
                    SetValuesFromGrid(grdLeftToRight)
                Else
                    Exit Sub
                End If

            Catch ex As Exception

            End Try

        End If
        If btnRightToLeft.BackColor = Color.Yellow Then
            Try
                If grdRightToLeft.Enabled = True Then
                    lblStep7.BackColor = Color.Yellow
                    btnMinus1_111.Enabled = True
                    btnMinus10_111.Enabled = True
                    btnPlus1_111.Enabled = True
                    btnPlus10_111.Enabled = True
                    grdRightToLeft.ActiveSheet.ActiveRowIndex = 0
                    grdRightToLeft.Sheets(0).AddSelection(0, 0, 1, 1)
                    btnAdjustCapping.BackColor = Color.Yellow
                    btnAdjustRail.BackColor = Color.Gainsboro
                    SetValuesFromGrid(grdRightToLeft)
                Else
                    Exit Sub
                End If

            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Same as capping adjust, but makes row 1 active, the first of the odd rows that IncDecValues
    ''' changes in rail mode.
    ''' </summary>
    Private Sub btnAdjustRail_Click(sender As Object, e As EventArgs) Handles btnAdjustRail.Click
        common.PlayBeep()
        If btnLeftToRight.BackColor = Color.Yellow Then
            Try
                If grdLeftToRight.Enabled = True Then
                    lblStep7.BackColor = Color.Yellow
                    btnMinus1_111.Enabled = True
                    btnMinus10_111.Enabled = True
                    btnPlus1_111.Enabled = True
                    btnPlus10_111.Enabled = True
                    grdLeftToRight.ActiveSheet.ActiveRowIndex = 1
                    grdLeftToRight.Sheets(0).AddSelection(1, 0, 1, 1)
                    btnAdjustCapping.BackColor = Color.Gainsboro
                    btnAdjustRail.BackColor = Color.Yellow
                    SetValuesFromGrid(grdLeftToRight)
                Else
                    Exit Sub
                End If
            Catch ex As Exception

            End Try
        End If
        If btnRightToLeft.BackColor = Color.Yellow Then
            Try
                If grdRightToLeft.Enabled = True Then
                    lblStep7.BackColor = Color.Yellow
                    btnMinus1_111.Enabled = True
                    btnMinus10_111.Enabled = True
                    btnPlus1_111.Enabled = True
                    btnPlus10_111.Enabled = True
                    grdRightToLeft.ActiveSheet.ActiveRowIndex = 1
                    grdRightToLeft.Sheets(0).AddSelection(1, 0, 1, 1)
                    btnAdjustCapping.BackColor = Color.Gainsboro
                    btnAdjustRail.BackColor = Color.Yellow
                    SetValuesFromGrid(grdRightToLeft)
                Else
                    Exit Sub
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub
End Class

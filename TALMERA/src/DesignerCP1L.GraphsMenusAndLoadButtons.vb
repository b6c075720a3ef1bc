' Handles the designer form's menus, buttons and combo events for editing the load pattern held in
' mPattern. Forward and reverse rows are added, inserted or edited through shared button handlers,
' and each edit ends by repainting and recalculating the grids, the composite chart, the ratios
' and the oil totals. Graph menus validate the pattern, start a wait-dialog thread and open a
' graphs form that receives that thread. File menus save, delete, move or open patterns, then
' rebuild both pattern lists, and an export fills a spreadsheet template from the grids. Edits set
' mChanged and are suppressed while mIsLoading is set, and CheckChanged decides whether reading a
' slot or closing the form may go ahead.
Option Strict Off
Option Explicit On
Imports C1.Win.C1Chart
Partial Public Class DesignerCP1L
    Inherits System.Windows.Forms.Form
    'Here are the ToolStripDropDown items' events.
    Public Sub mnu_Readslot_ItemClick(sender As System.Object, e As System.EventArgs)
        ' Shared click handler for read-slot menu items; the slot to read comes from the clicked
        ' item's caption, not from which item raised the event.
        Dim temp As String = CType(sender, System.Windows.Forms.ToolStripMenuItem).Text

        ' Stays 0 when the caption holds no digit, so a caption without a number reads slot 0.
        Dim slot As Integer = 0
        Try
            ' Finds the first digit and parses from there to the end of the text: for "Slot 12"
            ' the first digit is at index 5, Substring gives "12" and slot becomes 12. Text after
            ' the number, such as "12 (A)", makes CInt throw, which the Catch below reports.
            For i As Integer = 0 To temp.Length() - 1
                If [Char].IsDigit(temp(i)) Then
                    slot = CInt(temp.Substring(i))
                    Exit For
                End If
            Next

            ' CheckChanged must return True before the current pattern is replaced; the same
            ' result is what lets Designer_Closing go ahead.
            If CheckChanged() Then
                ReadPattern(slot)
            End If
        Catch e1 As Exception
            MessageBox.Show(e1.Message, MLString.ml_string(844, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the same nine column widths on the editable forward and reverse grids and on their
    ''' read-only copies, so matching columns stay the same width; a change to one grid's widths
    ''' belongs in all four.
    ''' </summary>
    Private Sub LoadGridWidths()
        'Forwards
        FpForward.Sheets(0).Columns(0).Width = 38
        FpForward.Sheets(0).Columns(1).Width = 38
        FpForward.Sheets(0).Columns(2).Width = 40
        FpForward.Sheets(0).Columns(3).Width = 40
        FpForward.Sheets(0).Columns(4).Width = 52
        FpForward.Sheets(0).Columns(5).Width = 32
        FpForward.Sheets(0).Columns(6).Width = 32
        FpForward.Sheets(0).Columns(7).Width = 32
        FpForward.Sheets(0).Columns(8).Width = 40
        'Reverse
        FpReverse.Sheets(0).Columns(0).Width = 38
        FpReverse.Sheets(0).Columns(1).Width = 38
        FpReverse.Sheets(0).Columns(2).Width = 40
        FpReverse.Sheets(0).Columns(3).Width = 40
        FpReverse.Sheets(0).Columns(4).Width = 52
        FpReverse.Sheets(0).Columns(5).Width = 32
        FpReverse.Sheets(0).Columns(6).Width = 32
        FpReverse.Sheets(0).Columns(7).Width = 32
        FpReverse.Sheets(0).Columns(8).Width = 40

        'Forwards
        grdForwardReadOnly.Sheets(0).Columns(0).Width = 38
        grdForwardReadOnly.Sheets(0).Columns(1).Width = 38
        grdForwardReadOnly.Sheets(0).Columns(2).Width = 40
        grdForwardReadOnly.Sheets(0).Columns(3).Width = 40
        grdForwardReadOnly.Sheets(0).Columns(4).Width = 52
        grdForwardReadOnly.Sheets(0).Columns(5).Width = 32
        grdForwardReadOnly.Sheets(0).Columns(6).Width = 32
        grdForwardReadOnly.Sheets(0).Columns(7).Width = 32
        grdForwardReadOnly.Sheets(0).Columns(8).Width = 40
        'Reverse
        grdReverseReadOnly.Sheets(0).Columns(0).Width = 38
        grdReverseReadOnly.Sheets(0).Columns(1).Width = 38
        grdReverseReadOnly.Sheets(0).Columns(2).Width = 40
        grdReverseReadOnly.Sheets(0).Columns(3).Width = 40
        grdReverseReadOnly.Sheets(0).Columns(4).Width = 52
        grdReverseReadOnly.Sheets(0).Columns(5).Width = 32
        grdReverseReadOnly.Sheets(0).Columns(6).Width = 32
        grdReverseReadOnly.Sheets(0).Columns(7).Width = 32
        grdReverseReadOnly.Sheets(0).Columns(8).Width = 40
    End Sub
    ''' <summary>
    ''' Overload chosen for Boolean arguments: True opens the graphs form on its first tab and False
    ''' on its second. The pattern must pass Validate first, where an empty string means valid and
    ''' any other text is shown as the error.
    ''' </summary>
    Private Sub DoGraphs(ByVal overhead As Boolean)

        Dim frm As GraphsC
        Dim sMessage As String = mPattern.Validate()
        If sMessage = "" Then
            Try
                ' mMessage is set before the thread starts because DoWait reads it to caption the
                ' wait dialog.
                mMessage = MLString.ml_string(865, "Calculating Graphs...")
                mWait = New Threading.Thread(AddressOf DoWait)
                mWait.Start()
                ' The running wait thread goes to the graphs form along with the pattern, the
                ' notes text and the machine; this method does not touch the thread again.
                frm = New GraphsC(mPattern, overhead, mWait, txtNotes.Text, mMachine)
                If overhead Then
                    frm.C1DockingTab.SelectedIndex = 0
                Else
                    frm.C1DockingTab.SelectedIndex = 1
                End If

                ' Modal, so disposal happens only after the user closes the graphs form.
                frm.ShowDialog()
                frm.Dispose()
                frm = Nothing
            Catch ex As Exception
                msg = ex.Message
                MessageBoxEx.Show(msg, "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, _
                              fMessageBox.enuLanguage.English, 5, "")
            End Try
        Else
            MessageBoxEx.Show(sMessage, "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, _
                                  fMessageBox.enuLanguage.English, 5, "")
        End If
    End Sub
    ''' <summary>
    ''' Integer overload used by the 3D graph menu: passes index to the graphs form in place of an
    ''' overhead flag, omits the machine argument and always opens the third tab, whatever index
    ''' holds.
    ''' </summary>
    Private Sub DoGraphs(ByVal index As Integer)
        Dim frm As GraphsC
        Dim sMessage As String = mPattern.Validate()

        If sMessage = "" Then
            Try
                mMessage = MLString.ml_string(865, "Calculating Graphs...")
                mWait = New Threading.Thread(AddressOf DoWait)
                mWait.Start()
                frm = New GraphsC(mPattern, index, mWait, txtNotes.Text)
                frm.C1DockingTab.SelectedIndex = 2
                'Pass the comments to the graphs' FORM
                frm.ShowDialog()
                frm.Dispose()
            Catch ex As Exception
                msg = ex.Message
                MessageBoxEx.Show(msg, "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, _
                              fMessageBox.enuLanguage.English, 5, "")
            End Try
        Else
            MessageBoxEx.Show(sMessage, "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, _
                                  fMessageBox.enuLanguage.English, 5, "")
        End If
    End Sub
    ''' <summary>
    ''' Runs on the separate thread started by DoGraphs; ShowDialog blocks this thread rather than
    ''' the UI thread, so the graphs form can be built while the wait dialog is visible.
    ''' </summary>
    Private Sub DoWait()
        Dim frm As New Wait
        frm.CustomText = mMessage
        frm.ShowDialog()
    End Sub
    ''' <summary>
    ''' Rewrites speeds to a fixed profile after confirmation; any answer other than No goes ahead.
    ''' Forward row 0 gets 10, rows 1 to 3 get 14, rows 4 to 6 get 18, and the last forward row gets
    ''' 30, overriding whatever an earlier step gave it.
    ''' </summary>
    Private Sub DoConversion()
        msg = MLString.ml_string(876, "This option will convert the current pattern to follow Transfer Brush speeds specifications") & vbLf
        msg &= MLString.ml_string(866, "Do you want to continue with the conversion")
        If common.DoQuestionBalloon(msg) <> DialogResult.No Then

            mPattern.Forwards(0).Speed = 10
            ' The Else branches clip the loops to rows that exist. With 5 forward rows, rows 1 to
            ' 3 get 14, the second loop runs from 4 to 4 and sets 18, then row 4 is the last row
            ' and ends at 30. With 4 rows the second loop runs no iterations and row 3 ends at 30.
            If mPattern.Forwards.Count > 4 Then
                For i As Integer = 1 To 3
                    mPattern.Forwards(i).Speed = 14
                Next
            Else
                For i As Integer = 1 To mPattern.Forwards.Count - 1
                    mPattern.Forwards(i).Speed = 14
                Next
            End If

            If mPattern.Forwards.Count > 7 Then
                For i As Integer = 4 To 6
                    mPattern.Forwards(i).Speed = 18
                Next
            Else
                For i As Integer = 4 To mPattern.Forwards.Count - 1
                    mPattern.Forwards(i).Speed = 18
                Next
            End If

            mPattern.Forwards(mPattern.Forwards.Count - 1).Speed = 30

            ' The first reverse row always becomes 30; later reverse rows change to 10 only when
            ' they start at footage 10 or less, otherwise their speed is kept.
            mPattern.Reverses(0).Speed = 30
            For i As Integer = 1 To mPattern.Reverses.Count - 1
                If mPattern.Reverses(i).StartFootage <= 10 Then
                    mPattern.Reverses(i).Speed = 10
                End If
            Next

            ' Grids are rebuilt from the pattern and mChanged is set, so the converted speeds are
            ' shown and count as unsaved changes.
            SetGrid(FpForward, mPattern.Forwards)
            SetGrid(FpReverse, mPattern.Reverses)
            mChanged = True
            doBalloon(MLString.ml_string(1483, "Conversion Completed"), 3)
        End If
    End Sub
    ''' <summary>
    ''' Builds the composite load chart: for each row with nonzero Loads, FVPB times Loads is added
    ''' to every position from Start to Stop inclusive, forward rows into aF and reverse rows into
    ''' aR, so overlapping rows stack.
    ''' </summary>
    Public Sub PopulateCompositeGraph()

        ' Indexes run from 0 to 39; every row's Start and Stop must stay in that range.
        Dim aF(39) As Single
        Dim aR(39) As Single
        Dim aX(39) As Single
        Dim sX(39) As String

        ' X positions 1 to 39; index 0 keeps 0.
        For i As Integer = 1 To 39
            aX(i) = i
        Next

        Dim o As Jalmeria.LoadScreen

        For Each o In mPattern.Forwards
            If o.Loads <> 0 Then
                ' Example: FVPB 10, Loads 3, Start 2 and Stop 5 add 30 at positions 2, 3, 4 and 5.
                For i As Integer = o.Start To o.Stop
                    aF(i) += mPattern.FVPB * o.Loads
                Next
            End If
        Next

        For Each o In mPattern.Reverses
            If o.Loads <> 0 Then
                For i As Integer = o.Start To o.Stop
                    aR(i) += mPattern.FVPB * o.Loads
                Next
            End If
        Next

        ' Series 0 plots the forward totals and series 1 the reverse totals, both against the same
        ' X positions.
        Chart.ChartGroups(0).ChartData.SeriesList(0).Y.CopyDataIn(aF)
        Chart.ChartGroups(0).ChartData.SeriesList(0).X.CopyDataIn(aX)
        Chart.ChartGroups(0).ChartData.SeriesList(1).Y.CopyDataIn(aR)
        Chart.ChartGroups(0).ChartData.SeriesList(1).X.CopyDataIn(aX)

        'Graph options
        Chart.ChartGroups(0).ChartData.SeriesList(0).FillStyle.Color1 = Color.DarkTurquoise
        Chart.ChartGroups(0).ChartData.SeriesList(1).FillStyle.Color1 = Color.Blue

        Dim cax As Axis = Chart.ChartArea.AxisX
        ' Labels fold at the middle: positions 1 to 20 show 1 to 20, and positions 21 to 39 show
        ' 40 minus the position, so 21 shows 19 and 39 shows 1.
        For i As Integer = 1 To 39
            If i > 20 Then
                cax.ValueLabels.Add(i, (40 - i).ToString)
            Else
                cax.ValueLabels.Add(i, i.ToString)
            End If
        Next i
        ' Switches the axis to the value labels just added instead of numeric annotation.
        cax.AnnoMethod = AnnotationMethodEnum.ValueLabels

        cax = Nothing


    End Sub
    Private Sub mnuNewPattern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewPattern.Click
        NewPattern()
    End Sub
    Private Sub mnuSavePatternAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSavePatternAs.Click
        ' The literal text "Pattern Name" counts as unnamed, and such a pattern is refused before
        ' the save dialog opens.
        If Trim(txtName.Text) = "Pattern Name" Then
            doBalloon("Pattern Must Have a Name", 3)
            Exit Sub
        End If
        Dim frmSaveAs As SaveAs = New SaveAs(txtName.Text, mPattern.Path, mPattern)
        frmSaveAs.ShowDialog()
        ' update pattern lists
        ListPatterns("Patterns", cboPatternsFolder, Patterns)
        ListPatterns("PatternArchive", cboPatternArchive, PatternArchive)
    End Sub
    Private Sub mnuDeletePattern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeletePattern.Click
        ' Copies the name box into the pattern first, so Validate and Path reflect the name
        ' currently shown.
        mPattern.Pattern = txtName.Text
        If (mPattern.Validate() = "") Then
            If (common.DoQuestionBalloon("Are you sure you want to delete this pattern? ( it will be erased from your computer")) = DialogResult.Yes Then
                ' The file is deleted only if it exists at mPattern.Path, but NewPattern runs
                ' after any confirmed delete, so the editor is cleared even when no file was on
                ' disk.
                If Not (mPattern Is Nothing) AndAlso System.IO.File.Exists(mPattern.Path) Then
                    System.IO.File.Delete(mPattern.Path) ' delete pattern
                    ' update pattern lists
                    ListPatterns("Patterns", cboPatternsFolder, Patterns)
                    ListPatterns("PatternArchive", cboPatternArchive, PatternArchive)
                End If
                NewPattern()
            End If
        Else
            doBalloon("Pattern Incomplete", 5)
        End If
    End Sub

    Private Sub mnuMovePattern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMovePattern.Click
        Dim frm As MovePattern
        ' Unless the dialog is cancelled, both lists are rebuilt and the pattern is reopened from
        ' frm.MovePath, so the editor follows the file to its new place. An invalid pattern does
        ' nothing and shows no message.
        mPattern.Pattern = txtName.Text
        If (mPattern.Validate = "") Then
            frm = New MovePattern(mPattern.Path)
            frm.ShowDialog()
            If Not (frm.DialogResult = DialogResult.Cancel) Then
                ' update pattern lists
                ListPatterns("Patterns", cboPatternsFolder, Patterns)
                ListPatterns("PatternArchive", cboPatternArchive, PatternArchive)
                OpenPatternFromDropDown(frm.MovePath)
            End If

        End If
    End Sub
    Private Sub mnuOpenPattern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpenPattern.Click
        OpenPattern()
    End Sub
    Private Sub mnuOverheadGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOverheadGraph.Click
        ' A Boolean argument picks the overload that opens the first tab when True.
        DoGraphs(True)
    End Sub
    Private Sub muCompositeGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles muCompositeGraph.Click
        ' False uses the same Boolean overload and opens the second tab.
        DoGraphs(False)
    End Sub
    Private Sub mnu3DGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3DGraph.Click
        ' An Integer argument picks the other DoGraphs overload, which opens the third tab.
        DoGraphs(2)
    End Sub
    Private Sub mnuHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHistory.Click
        Dim frm As New PatternHistory
        frm.ShowDialog()
    End Sub
    Private Sub mnuExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExcel.Click
        ' Exports the editable grids into a copy of the Pattern.xls template, saved as
        ' Patterns\<name>.xls under the application path; nothing happens when the forward grid
        ' has no rows.
        If FpForward.Sheets(0).RowCount = 0 Then Exit Sub
        Dim sText As String = ""
        Dim row As Integer = 0
        Dim LCNT As Integer = 0
        Dim RCNT As Integer = 0

        ' An earlier export with the same name is deleted first; a failed delete is reported as
        ' the workbook being open and ends the export.
        If System.IO.File.Exists(common.AppPath & "Patterns\" & txtName.Text & ".xls") Then
            Try
                System.IO.File.Delete(common.AppPath & "Patterns\" & txtName.Text & ".xls")
            Catch ex As Exception
                MsgBox(MLString.ml_string(1529, "A spreadsheet named ") & txtName.Text & MLString.ml_string(1530, " is already open.") & vbCr & MLString.ml_string(1531, "Close the spreadsheet and export again"))
                Exit Sub
            End Try
        End If

        oExcel.OpenWorkbook(Me, (common.AppPath() & "Pattern.xls"), "Pattern", False, "5658", "5658", False)
        With oExcel
            ' clear cells
            .ClearCells("G1:G1")
            .ClearCells("J8:J8")
            .ClearCells("C8:C8")
            .ClearCells("J29:J29")
            .ClearCells("B11:E25")
            .ClearCells("B32:E46")
            .ClearCells("H8:H8")
            .ClearCells("I8:I8")
            ' write cells
            .SingleLineTextToExcel(txtName.Text, 1, SkySof.Excel.ColType.colText)
            ' Initial-settings cells (3,1), (3,2) and (3,0) go to sheet rows 8, 29 and 8, each
            ' with its own column type.
            .SingleLineTextToExcel(grdInitialSettings(3, 1).Value, 8, SkySof.Excel.ColType.colNum0)
            .SingleLineTextToExcel(grdInitialSettings(3, 2).Value, 29, SkySof.Excel.ColType.colNum0)
            .SingleLineTextToExcel(grdInitialSettings(3, 0).Value, 8, SkySof.Excel.ColType.colDate)
            ' Forward rows land from sheet row 11 and reverse rows from row 32, with grid columns
            ' 0 to 3 going to sheet columns 2 to 5. Columns 0 and 1 lose their last character, so
            ' a cell showing "abc" is exported as "ab".
            For iRow As Integer = 0 To FpForward.Sheets(0).RowCount - 1
                For iCol As Integer = 0 To 3
                    Dim iLen As Integer = Len(FpForward.Sheets(0).GetText(iRow, iCol))
                    If iCol <= 1 Then
                        sText = FpForward.Sheets(0).GetText(iRow, iCol).Substring(0, iLen - 1)
                        .SingleLineTextToExcel(sText, iRow + 11, iCol + 2)
                    Else
                        sText = FpForward.Sheets(0).GetText(iRow, iCol)
                        .SingleLineTextToExcel(sText, iRow + 11, iCol + 2)
                    End If
                Next iCol
            Next iRow

            For iRow As Integer = 0 To FpReverse.Sheets(0).RowCount - 1
                For iCol As Integer = 0 To 3
                    Dim iLen As Integer = Len(FpReverse.Sheets(0).GetText(iRow, iCol))
                    If iCol <= 1 Then
                        sText = FpReverse.Sheets(0).GetText(iRow, iCol).Substring(0, iLen - 1)
                        .SingleLineTextToExcel(sText, iRow + 32, iCol + 2)
                    Else
                        sText = FpReverse.Sheets(0).GetText(iRow, iCol)
                        .SingleLineTextToExcel(sText, iRow + 32, iCol + 2)
                    End If
                Next iCol
            Next iRow

            ' Counts forward rows whose column 2 reads 0. At the second such row, column 6 of the
            ' row just above becomes LCNT, and at the third it becomes RCNT. Example: zeros in
            ' rows 3, 7 and 10 take LCNT from row 6 and RCNT from row 9, and any further zero rows
            ' are ignored. CInt needs column 2 to be numeric on every row.
            For iRow As Integer = 0 To FpForward.Sheets(0).RowCount - 1
                If (CInt(FpForward.Sheets(0).GetText(iRow, 2))) = 0 Then
                    row += 1
                    If row = 2 Then
                        LCNT = CInt(FpForward.Sheets(0).GetText(iRow - 1, 6))
                        .SingleLineTextToExcel(LCNT, 8, SkySof.Excel.ColType.colNum1)
                    End If
                    If row = 3 Then
                        RCNT = CInt(FpForward.Sheets(0).GetText(iRow - 1, 6))
                        .SingleLineTextToExcel(RCNT, 8, SkySof.Excel.ColType.colNum2)
                    End If

                End If
            Next iRow

            ' Saved to the same path that was deleted above.
            .SaveWorkbook(common.AppPath & "Patterns\" & txtName.Text & ".xls", "", "")
        End With
    End Sub
    Private Sub mnuTapeGraphs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTapeGraphs.Click
        ' Enabled only while tapePathandName names the open pattern's tape file.
        Dim frm As New CompareTapes
        frm.TapePath = tapePathandName
        frm.ShowDialog()
    End Sub
    Private Sub mnuSavePattern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSavePattern.Click
        ' Lists are rebuilt after saving so a newly written pattern appears in both.
        SavePattern()
        ' update pattern lists
        ListPatterns("Patterns", cboPatternsFolder, Patterns)
        ListPatterns("PatternArchive", cboPatternArchive, PatternArchive)
    End Sub
    Private Sub mnuHelpQ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpQ.Click
        ' The menu caption holds the current state: "Disable Help" means the help markers are
        ' showing. Each branch changes the four Push buttons, the caption and ShowToolTips
        ' together, and the setting is saved so the choice persists across runs.
        If mnuHelpQ.Text = "Disable Help" Then
            My.Settings.EnableHelpQMarks = False
            Me.PushCmdFAdd.Visible = False
            Me.PushInitialSettings.Visible = False
            Me.PushPatternDropDown.Visible = False
            Me.PushPatternName.Visible = False
            mnuHelpQ.Text = "Enable Help"
            ShowToolTips = False
        Else
            My.Settings.EnableHelpQMarks = True
            Me.PushCmdFAdd.Visible = True
            Me.PushInitialSettings.Visible = True
            Me.PushPatternDropDown.Visible = True
            Me.PushPatternName.Visible = True
            mnuHelpQ.Text = "Disable Help"
            ShowToolTips = True
        End If
        My.Settings.Save()
    End Sub
    Private Sub mnuSaveToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Saves to a file the user picks, tagged with the current machine from common; an invalid
        ' pattern shows the Validate message instead of the dialog.
        Dim sMessage As String = mPattern.Validate()
        Dim dlg As New SaveFileDialog
        Dim dr As DialogResult
        If sMessage = "" Then
            dlg.Filter = "Pattern Files (*.txt)|*.txt|All Files|*.*"
            dr = dlg.ShowDialog()

            ' Not applies to the comparison, so this reads: the file name is not empty and the
            ' dialog returned OK. Both sides of And are evaluated.
            If Not dlg.FileName = "" And dr = DialogResult.OK Then
                Try
                    ' Any exception from SaveAs becomes a "couldn't be saved" balloon; the
                    ' exception text is not shown.
                    mPattern.SaveAs(dlg.FileName, common.CurrentMachine)
                    doBalloon(MLString.ml_string(1476, "Pattern Saved"), 3)
                Catch ex As Exception
                    doBalloon(MLString.ml_string(1477, "Pattern couldn't be saved"), 3)
                End Try
            End If
        Else
            MessageBoxEx.Show(sMessage, MLString.ml_string(844, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, _
                                  fMessageBox.enuLanguage.English, 5, "")
        End If
    End Sub
    Private Sub cmdFAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFAdd.Click, cmdRAdd.Click
        Dim sMessage As String

        ' Shared by both Add buttons: the fourth character of the button name ("F" in cmdFAdd, "R"
        ' in cmdRAdd) picks the side, and the first letter of the button text picks the action:
        ' "A" adds, "I" inserts after the selected row, and anything else edits the selected row.
        Dim oSender As Button = CType(sender, Button)
        If oSender.Name.Substring(3, 1) = "F" Then
            Select Case oSender.Text.Substring(0, 1)
                Case "A" 'add
                    ' A grid holds at most 15 rows; this early exit also skips the repaint and
                    ' recalculation at the end.
                    If FpForward.Sheets(0).Rows.Count = 15 Then Exit Sub ' grid full
                    ' Combo indexes map to positions: start index 0 gives 2, and stop index 0
                    ' gives 38, so stop index 5 gives 33. Add returns an empty string on success
                    ' and error text otherwise.
                    sMessage = mPattern.Forwards.Add(drpFStart.SelectedIndex + 2, 38 - drpFStop.SelectedIndex, CInt(drpFLoads.Text), CInt(drpFSpeed.Text), CInt(drpFEnd.Text))
                Case "I"
                    sMessage = mPattern.Forwards.AddAt(FpForward.ActiveSheet.GetSelection(0).Row + 1, drpFStart.SelectedIndex + 2, 38 - drpFStop.SelectedIndex, CInt(drpFLoads.Text), CInt(drpFSpeed.Text), CInt(drpFEnd.Text))
                    If Not IsNothing(sMessage) Then
                        ' When the message contains the localized "ROW WILL NOT BE ADDED" text,
                        ' compared in upper case, the row at the selection index is removed.
                        If (sMessage.ToUpper.IndexOf(MLString.ml_string(868, "ROW WILL NOT BE ADDED")) <> -1) Then mPattern.Forwards.Remove(FpForward.ActiveSheet.GetSelection(0).Row)
                    End If
                Case Else ' edit
                    sMessage = mPattern.Forwards.Edit(FpForward.ActiveSheet.GetSelection(0).Row, drpFStart.SelectedIndex + 2, 38 - drpFStop.SelectedIndex, CInt(drpFLoads.Text), CInt(drpFSpeed.Text), CInt(drpFEnd.Text))
                    FpForward.Sheets(0).ClearSelection()
            End Select
            ' In VB, Nothing compares equal to "", so a Nothing result also counts as success.
            If Not sMessage = "" Then
                MessageBoxEx.Show(sMessage, MLString.ml_string(869, "Forward loads error"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, _
                                    fMessageBox.enuLanguage.English, 5, "")
            Else ' update grid and graphs
                SetGrid(FpForward, mPattern.Forwards)

                ' After an insert or edit the combos are reset and the button returns to "Add",
                ' leaving edit mode.
                If oSender.Text.Substring(0, 1) <> "A" Then
                    SetLoadScreenCombos(0)
                    cmdFAdd.Text = "Add"
                    cmdFCancel.Enabled = False
                ElseIf (mPattern.Reverses.Count = 0 Or mPattern.Reverses.Count = 1) And mPattern.Travel = mPattern.Forwards(mPattern.Forwards.Count - 1).EndFootage Then

                    ' Reached after a forward add that ends at full travel (the last row's
                    ' EndFootage equals Travel) while there are at most one reverse rows.
                    ' Answering No sets initial-settings cell (3,2) to cell (3,1) minus 5, so
                    ' "120" becomes "115", and adds a default reverse row.
                    msg = MLString.ml_string(870, "Will this pattern require reverse settings?")
                    If common.DoQuestionBalloon(msg) = DialogResult.No Then
                        grdInitialSettings(3, 2).Value = (CInt(grdInitialSettings(3, 1).Value) - 5).ToString
                        mPattern.Reverses.Add(2, 38, 0, 14, 0)
                        SetGrid(FpReverse, mPattern.Reverses)
                    End If
                End If
            End If

        Else ' reverse
            ' The reverse side mirrors the forward logic with the R controls, without the
            ' reverse-settings prompt.
            Select Case oSender.Text.Substring(0, 1)
                Case "A" 'add
                    If FpReverse.Sheets(0).Rows.Count = 15 Then Exit Sub ' grid full
                    sMessage = mPattern.Reverses.Add(drpRStart.SelectedIndex + 2, 38 - drpRStop.SelectedIndex, CInt(drpRLoads.Text), CInt(drpRSpeed.Text), CInt(drpREnd.Text))
                Case "I"
                    sMessage = mPattern.Reverses.AddAt(FpReverse.ActiveSheet.GetSelection(0).Row + 1, drpRStart.SelectedIndex + 2, 38 - drpRStop.SelectedIndex, CInt(drpRLoads.Text), CInt(drpRSpeed.Text), CInt(drpREnd.Text))
                    If Not IsNothing(sMessage) Then
                        If (sMessage.ToUpper.IndexOf(MLString.ml_string(868, "ROW WILL NOT BE ADDED")) <> -1) Then mPattern.Reverses.Remove(FpReverse.ActiveSheet.GetSelection(0).Row)
                    End If
                Case Else ' edit
                    sMessage = mPattern.Reverses.Edit(FpReverse.ActiveSheet.GetSelection(0).Row, drpRStart.SelectedIndex + 2, 38 - drpRStop.SelectedIndex, CInt(drpRLoads.Text), CInt(drpRSpeed.Text), CInt(drpREnd.Text))
                    FpReverse.Sheets(0).ClearSelection()
            End Select
            If Not sMessage = "" Then
                MessageBoxEx.Show(sMessage, MLString.ml_string(871, "Reverse loads error"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, _
                                    fMessageBox.enuLanguage.English, 5, "")
            Else ' update grid and graphs
                SetGrid(FpReverse, mPattern.Reverses)

                If oSender.Text.Substring(0, 1) <> "A" Then
                    SetLoadScreenCombos(1)
                    cmdRAdd.Text = "Add"
                    cmdRCancel.Enabled = False
                End If
            End If
        End If

        ' Runs after every action past the full-grid check, including failed ones, so the views
        ' always follow mPattern.
        DoPaint()
        PopulateCompositeGraph()
        Ratios()
        CalculateOilTotals()
    End Sub
    Private Sub drpLoads_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles drpFLoads.SelectedIndexChanged, _
        drpRLoads.SelectedIndexChanged
        ' Same fourth-character test as the buttons: drpFLoads gives "F".
        If CType(sender, ComboBox).Name.Substring(3, 1) = "F" Then
            ' Forward: a nonzero loads choice forces End to its first entry and locks it; loads
            ' index 0 unlocks End and fills it with the pattern's Travel.
            If Not drpFLoads.SelectedIndex = 0 Then
                drpFEnd.SelectedIndex = 0
                drpFEnd.Enabled = False
            Else
                drpFEnd.Text = mPattern.Travel.ToString
                drpFEnd.Enabled = True
            End If
        Else
            ' Reverse: End is reset to its first entry every time and stays editable only when the
            ' loads index is 0; unlike the forward side, it is not filled from Travel.
            drpREnd.SelectedIndex = 0
            If drpRLoads.SelectedIndex = 0 Then
                drpREnd.Enabled = True
            Else
                drpREnd.Enabled = False
            End If
        End If
    End Sub
    Private Sub cmdFCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFCancel.Click, cmdRCancel.Click
        ' Cancel leaves edit mode: combos reset, the Add caption goes back to "Add" (which
        ' cmdFAdd_Click reads as add mode), and the grid selection is cleared.
        If CType(sender, Button).Name.Substring(3, 1) = "F" Then
            SetLoadScreenCombos(0)
            cmdFAdd.Text = "Add"
            cmdFCancel.Enabled = False
            FpForward.Sheets(0).ClearSelection()
        Else
            SetLoadScreenCombos(1)
            cmdRAdd.Text = "Add"
            cmdRCancel.Enabled = False
            FpReverse.Sheets(0).ClearSelection()
        End If
    End Sub
    Private Sub txtNotes_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNotes.TextChanged
        ' mIsLoading suppresses this handler while a pattern is loaded, so filling the box does
        ' not mark the pattern changed.
        If Not mIsLoading Then
            Dim sNewString As String = ""
            Dim c As Char

            ' Drops character codes 10 and 13 (line feed and carriage return), so a note typed as
            ' "ab", a line break and "cd" is stored as "abcd"; the box itself keeps its line
            ' breaks.
            For Each c In txtNotes.Text
                If Not Asc(c) = 10 And Not Asc(c) = 13 Then
                    sNewString &= c.ToString
                End If
            Next
            mPattern.Notes = sNewString
            mChanged = True
        End If
    End Sub
    Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        ' Same loading guard as the notes box; outside loading, the pattern name follows the box
        ' on every change.
        If Not mIsLoading Then
            mPattern.Pattern = txtName.Text
            mChanged = True
        End If
    End Sub
    Private Sub Designer_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        'If ins been saved, prompt the user for instructions

        e.Cancel = Not CheckChanged()
        If Not e.Cancel AndAlso mSenderCP1L IsNot Nothing Then 'user wants to keep instructions
            mSenderCP1L.PLC.Close()

        End If
    End Sub
    Private Sub EnableDisableDataGridSettings()
        ' Only ever sets Enabled to True; nothing here disables the grid.
        Me.grdInitialSettings.Enabled = True
    End Sub
End Class

' Handles the menu, context-menu, panel and hover-help events of the pattern designer form. Row
' commands on the forward and reverse load-screen grids read the selected row, change
' mPattern.Forwards or mPattern.Reverses, rebuild the grid with SetGrid, and then call DoPaint,
' PopulateCompositeGraph and Ratios in that order so every derived view matches the changed model.
' Insert and edit commands change no data; they only preset the entry combos and relabel the Add
' and Cancel buttons. The Excel export copies the settings and both load-screen grids into a
' template workbook and saves it in the Patterns folder under the pattern's name. The ShowToolTips
' flag, which the help menu toggles and persists, gates every hover-tooltip handler.
Partial Public Class OmronDriverDesignerTC
    Inherits System.Windows.Forms.Form

    Private Sub mnuTapeGraphs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTapeGraphs.Click
        ' Enabled only while tapePathandName names the open pattern's tape file.
        Dim frm As New CompareTapes
        ' The tape path is set before ShowDialog so the modal compare form has it when it opens.
        frm.TapePath = tapePathandName
        frm.ShowDialog()
    End Sub

    Private Sub mnuExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExcel.Click

        ' strval is reused for every cell written to the sheet; counter1 counts stop rows in the
        ' forward grid.
        Dim strval As String = ""

        Dim counter1 As Integer = 0
        Dim EndFootForwards As Integer = 0
        Dim EndFootReverses As Integer = 0

        ' An empty forward grid means there is nothing to export, so no file is touched.
        If FpForward.Sheets.Item(0).RowCount = 0 Then Exit Sub


        ' An earlier export with the same name is deleted first. If the delete throws, usually
        ' because the workbook is still open, the user is told and the export stops before the
        ' template is opened.
        If System.IO.File.Exists(AppPath() + "Patterns\" + txtName.Text + ".xls") = True Then
            Try
                System.IO.File.Delete(AppPath() + "Patterns\" + txtName.Text + ".xls")
            Catch ex As Exception
                MsgBox(ml_string(1529, "A spreadsheet named ") + Me.txtName.Text + ml_string(1530, " is already open.") + ControlChars.Cr + ml_string(1531, "Close the spreadsheet and export again"))
                Exit Sub
            End Try
        End If

        ' Every export starts from the Pattern.xls template in the application folder; the result
        ' is later saved under a new name, so the template itself is not overwritten.
        oExcel.OpenWorkbook(Me, AppPath() + "Pattern.xls", "Pattern", False, "5658", "5658", False)


        With oExcel
            ' Cells are cleared before filling, so a pattern with fewer rows than the last one
            ' leaves no stale values behind.
            .ClearCells("G1:G1") 'file name
            .ClearCells("J8:J8") 'odo STITCH ODO START
            .ClearCells("C8:C8") 'start footage STITCH START
            .ClearCells("J29:J29") 'odo STITCH
            'clear load screens
            .ClearCells("B11:E25") 'location on sheet
            ' B11:E25 and B32:E46 each span 15 rows and columns B to E, matching the forward block
            ' written from row 11 and the reverse block from row 32.
            .ClearCells("B32:E46") 'location on sheet
            .ClearCells("H8:H8") 'start speed STITCH
            .ClearCells("I8:I8") 'minics per load STITCH

            'forward
            .SingleLineTextToExcel(Me.txtName.Text, 1, 7) 'file name
            ' grdTCSettings.Item takes (column, row), so settings column 3, rows 0 to 2, supply
            ' the start footage (C8) and the two odometer cells (J8 and J29).
            .SingleLineTextToExcel(Me.grdTCSettings.Item(3, 1).Value.ToString, 8, 10) 'odo STITCH
            .SingleLineTextToExcel(Me.grdTCSettings.Item(3, 2).Value.ToString, 29, 10) 'odo reverse STITCH
            .SingleLineTextToExcel(Me.grdTCSettings.Item(3, 0).Value.ToString, 8, 3) 'start footage STITCH

            'Put the pattern load screens to the spreadsheet
            'Forward
            For x As Integer = 0 To Me.FpForward.Sheets.Item(0).RowCount - 1
                'check if colum is decimal
                For count As Integer = 0 To 3
                    ' The four columns 0 to 3 of each grid row go to sheet columns B to E (count +
                    ' 2) on sheet row x + 11; for example, grid row 0, column 2 lands in D11.
                    Dim length As Integer = Len(Me.FpForward.Sheets.Item(0).GetText(x, count))
                    'point at which to split
                    If count <= 1 Then

                        ' For the first two grid columns the last character of the displayed text
                        ' is dropped before export; for example, text "25x" becomes "25". Columns
                        ' 2 and 3 are copied as shown.
                        strval = Me.FpForward.Sheets.Item(0).GetText(x, count).Substring(0, length - 1)
                        .SingleLineTextToExcel(strval, x + 11, count + 2)
                    Else
                        strval = Me.FpForward.Sheets.Item(0).GetText(x, count)
                        .SingleLineTextToExcel(strval, x + 11, count + 2)
                    End If

                Next

            Next
            'REVERSE
            For x As Integer = 0 To Me.FpReverse.Sheets.Item(0).RowCount - 1
                'check if colum is decimal
                For count As Integer = 0 To 3
                    Dim length As Integer = Len(Me.FpReverse.Sheets.Item(0).GetText(x, count))
                    'point at which to split
                    If count <= 1 Then

                        ' The reverse block mirrors the forward one, starting at sheet row 32
                        ' instead of 11.
                        strval = Me.FpReverse.Sheets.Item(0).GetText(x, count).Substring(0, length - 1)
                        .SingleLineTextToExcel(strval, x + 32, count + 2)
                    Else
                        strval = Me.FpReverse.Sheets.Item(0).GetText(x, count)
                        .SingleLineTextToExcel(strval, x + 32, count + 2)
                    End If

                Next
            Next


            'ODO FORWARD

            For count As Integer = 0 To Me.FpForward.Sheets. _
            Item(0).RowCount - 1
                'for a stop value
                If CInt(Me.FpForward.Sheets.Item(0).GetText(count, 2)) = 0 Then
                    ' Each forward row whose column 2 reads 0 counts as a stop. The first stop row
                    ' is counted but skipped; only the second and third are used.
                    counter1 += 1
                    If counter1 = 2 Then
                        ' On the second stop, column 6 of the row just before it is written to H8.
                        ' For example, with column 2 values 5, 0, 3, 0, the second stop is at
                        ' index 3, so row 2's column 6 is exported. Because the first stop must
                        ' come earlier, count is at least 1 here and count - 1 is never negative.
                        EndFootForwards = Me.FpForward.Sheets.Item(0).GetText(count - 1, 6)
                        .SingleLineTextToExcel(EndFootForwards, 8, 8)
                    End If
                    If counter1 = 3 Then
                        ' On the third stop, the same column 6 lookup from the preceding row goes
                        ' to I8. Any stops after the third are ignored.
                        EndFootReverses = Me.FpForward.Sheets.Item(0).GetText(count - 1, 6)
                        .SingleLineTextToExcel(EndFootReverses, 8, 9)
                    End If
                End If
            Next


            ' The workbook is saved to the same path that was deleted at the start, so the save
            ' never meets an earlier file.
            .SaveWorkbook(AppPath() + "Patterns\" + txtName.Text + ".xls", "", "")
        End With

    End Sub


    Private Sub mnuHelpQ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHelpQ.Click
        ' The menu caption itself holds the current state: "Disable Help" means help is on, so a
        ' click turns it off, and the caption is flipped to show the next action.
        If Me.mnuHelpQ.Text = "Disable Help" Then
            My.Settings.EnableHelpQMarks = False
            ' These four Push controls are the quick-help buttons that the setting shows or hides.
            Me.PushCmdFAdd.Visible = False
            Me.PushInitialSettings.Visible = False
            Me.PushPatternDropDown.Visible = False
            Me.PushPatternName.Visible = False
            Me.mnuHelpQ.Text = "Enable Help"
            ' ShowToolTips is the flag that every MouseHover handler below checks.
            ShowToolTips = False
        Else
            My.Settings.EnableHelpQMarks = True
            Me.PushCmdFAdd.Visible = True
            Me.PushInitialSettings.Visible = True
            Me.PushPatternDropDown.Visible = True
            Me.PushPatternName.Visible = True
            Me.mnuHelpQ.Text = "Disable Help"
            ShowToolTips = True
        End If
        ' Saving right away makes the choice persist into the next session.
        My.Settings.Save()
    End Sub
    Private Sub InsertRowToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles InsertRowToolStripMenuItem.Click

        Try
            ' GetSelection(0) throws when nothing is selected; the empty Catch below then turns
            ' the click into a silent no-op.
            Dim row As Integer = Me.FpForward.ActiveSheet.GetSelection(0).Row
            If row < 0 Then
                doBalloon(ml_string(1484, "Invalid row selection"), 3) 'Show the Ballone Message
                Exit Sub
            End If
            ' Only the entry combos and buttons change here. The Add button is relabelled "Insert
            ' Load" and Cancel is enabled so the user can back out.
            SetLoadScreenCombos(0)
            Me.cmdFAdd.Text = "Insert Load"
            Me.cmdFCancel.Enabled = True

        Catch ex As Exception

        End Try

    End Sub
    Private Sub InsertRowToolStripMenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles InsertRowToolStripMenuItem2.Click


        Try
            Dim row As Integer = Me.FpReverse.ActiveSheet.GetSelection(0).Row

            If row < 0 Then
                Exit Sub
            End If

            ' The reverse side presets its combos directly: every combo goes to index 0 except
            ' Loads, which goes to index 1. A negative row exits without a balloon.
            Me.drpRStart.SelectedIndex = 0
            Me.drpRStop.SelectedIndex = 0
            Me.drpRLoads.SelectedIndex = 1
            Me.drpRSpeed.SelectedIndex = 0

            Me.cmdRAdd.Text = "Insert Load"
            Me.cmdRCancel.Enabled = True

        Catch ex As Exception

        End Try
    End Sub

    Private Sub DeleteRowToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteRowToolStripMenuItem.Click

        Try
            Dim row As Integer = Me.FpForward.ActiveSheet.GetSelection(0).Row

            If row < 0 Then
                doBalloon(ml_string(1484, "Invalid row selection"), 3) 'Show the Ballone Message
                Exit Sub
            End If


            ' The model is changed first and the grid is then rebuilt from it with SetGrid, so
            ' grid rows and collection items stay index-aligned. The refresh calls follow so the
            ' graph and ratios use the new list.
            Me.mPattern.Forwards.Remove(row)
            SetGrid(Me.FpForward, Me.mPattern.Forwards)

            DoPaint()
            PopulateCompositeGraph()
            Ratios()


        Catch ex As Exception
            ' Any failure, such as no selection or a row with no matching item, is reported as an
            ' invalid selection rather than raised.
            doBalloon(ml_string(1484, "Invalid row selection"), 3)
        End Try

    End Sub
    Private Sub DeleteRowToolStripMenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteRowToolStripMenuItem2.Click

        Try

            Dim row As Integer = Me.FpReverse.ActiveSheet.GetSelection(0).Row

            If row < 0 Then
                doBalloon(ml_string(1484, "Invalid row selection"), 3) 'Show the Ballone Message
                Exit Sub
            End If

            Me.mPattern.Reverses.Remove(row)
            SetGrid(Me.FpReverse, Me.mPattern.Reverses)

            DoPaint()
            PopulateCompositeGraph()
            Ratios()


        Catch ex As Exception
            doBalloon(ml_string(1484, "Invalid row selection"), 3)
        End Try

    End Sub

    Private Sub DeleteRowsToTheEndToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteRowsToTheEndToolStripMenuItem.Click

        Try
            Dim row As Integer = Me.FpForward.ActiveSheet.GetSelection(0).Row

            If row < 0 Then
                doBalloon(ml_string(1484, "Invalid row selection"), 3) 'Show the Ballone Message
                Exit Sub
            End If

            msg = ml_string(872, "You are about to eliminate several forward load screens, are you sure?")
            ' This is a bulk delete, so the user must confirm it; answering No leaves the pattern
            ' unchanged.
            If doQuestionBalloon(msg) = Windows.Forms.DialogResult.No Then Exit Sub

            ' The entry area goes back to plain Add mode with Cancel disabled, so no half-started
            ' insert or edit remains aimed at a row that is about to vanish.
            SetLoadScreenCombos(0)
            Me.cmdFAdd.Text = "Add"
            Me.cmdFCancel.Enabled = False


            ' Items are removed from the end backwards so earlier indices don't shift while the
            ' loop runs. With 5 items and row 2, indices 4, 3 and 2 go and 0 and 1 stay. If row is
            ' past the end, the loop runs zero times.
            For i As Integer = mPattern.Forwards.Count - 1 To row Step -1
                mPattern.Forwards.RemoveAt(i)
            Next
            SetGrid(Me.FpForward, Me.mPattern.Forwards)

            DoPaint()
            PopulateCompositeGraph()
            Ratios()


        Catch ex As Exception

        End Try

    End Sub

    Private Sub DeleteRowsToTheEndToolStripMenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteRowsToTheEndToolStripMenuItem2.Click

        Try

            Dim row As Integer = Me.FpReverse.ActiveSheet.GetSelection(0).Row

            If row < 0 Then
                doBalloon(ml_string(1484, "Invalid row selection"), 3) 'Show the Ballone Message
                Exit Sub
            End If

            msg = ml_string(873, "You are about to eliminate several reverse load screens, are you sure?")
            If doQuestionBalloon(msg) = Windows.Forms.DialogResult.No Then Exit Sub

            Me.drpRStart.SelectedIndex = 0
            Me.drpRStop.SelectedIndex = 0
            Me.drpRLoads.SelectedIndex = 1
            Me.drpRSpeed.SelectedIndex = 0

            Me.cmdRAdd.Text = "Add"
            Me.cmdRCancel.Enabled = False


            ' The same backwards removal runs on the reverse list. The SetGrid call that follows
            ' refreshes the grid even when nothing was removed.
            For i As Integer = mPattern.Reverses.Count - 1 To row Step -1
                mPattern.Reverses.RemoveAt(i)
            Next
            SetGrid(Me.FpReverse, Me.mPattern.Reverses)

            DoPaint()
            PopulateCompositeGraph()
            Ratios()


        Catch ex As Exception

        End Try


    End Sub
    Private Sub EditRowToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditRowToolStripMenuItem.Click

        Try

            Dim row As Integer = Me.FpForward.ActiveSheet.GetSelection(0).Row
            If row < 0 Then
                doBalloon(ml_string(1484, "Invalid row selection"), 3) 'Show the Ballone Message
                Exit Sub
            End If

            ' Edit mode loads the selected item's values into the combos; nothing in the model
            ' changes until the Edit Load button is used.
            Me.cmdFCancel.Enabled = True
            Me.cmdFAdd.Text = "Edit Load"


            Me.drpFStart.Text = Me.mPattern.Forwards.Item(row).StartText
            Me.drpFStop.Text = Me.mPattern.Forwards.Item(row).StopText
            Me.drpFLoads.Text = Me.mPattern.Forwards.Item(row).Loads.ToString
            Me.drpFSpeed.Text = Me.mPattern.Forwards.Item(row).Speed.ToString
            Me.drpFMicsPerLoad.Text = Me.mPattern.Forwards.Item(row).MicsPerLoad.ToString
            ' End footage is shown only when the load count is "0", the case where a load screen
            ' carries an end footage instead of loads.
            If Me.drpFLoads.Text = "0" Then Me.drpFEnd.Text = Me.mPattern.Forwards.Item(row).EndFootage.ToString


        Catch ex As Exception
            ' When the row has no matching item in Forwards, the Item lookup throws; the entry
            ' area is then put back into Add mode so it isn't left half in edit mode.
            SetLoadScreenCombos(0)
            Me.cmdFAdd.Text = "Add"
            Me.cmdFCancel.Enabled = False
            doBalloon(ml_string(1484, "Invalid row selection"), 3)
        End Try


    End Sub

    Private Sub EditRowToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditRowToolStripMenuItem1.Click

        Try

            Dim row As Integer = Me.FpReverse.ActiveSheet.GetSelection(0).Row
            ' The selection is read a second time here, but it gives the same row as the line
            ' above.
            If Me.FpReverse.ActiveSheet.GetSelection(0).Row < 0 Then
                doBalloon(ml_string(1484, "Invalid row selection"), 3) 'Show the Ballone Message
                Exit Sub
            End If

            Me.cmdRCancel.Enabled = True
            Me.cmdRAdd.Text = "Edit Load"

            Me.drpRStart.Text = Me.mPattern.Reverses.Item(row).StartText
            Me.drpRStop.Text = Me.mPattern.Reverses.Item(row).StopText
            Me.drpRLoads.Text = Me.mPattern.Reverses.Item(row).Loads.ToString
            Me.drpRSpeed.Text = Me.mPattern.Reverses.Item(row).Speed.ToString
            Me.drpRMicsPerLoad.Text = Me.mPattern.Reverses.Item(row).MicsPerLoad.ToString
            If Me.drpRLoads.Text = "0" Then Me.drpREnd.Text = Me.mPattern.Reverses.Item(row).EndFootage.ToString

        Catch ex As Exception
            ' The forward handler resets with SetLoadScreenCombos(0), while this one passes
            ' Direction.Reverse.
            SetLoadScreenCombos(Direction.Reverse)
            Me.cmdRAdd.Text = "Add"
            Me.cmdRCancel.Enabled = False
            doBalloon(ml_string(1484, "Invalid row selection"), 3)
        End Try


    End Sub


    Private Sub pnForward_Collapsed(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnForward.Collapsed

        ' Collapsing stores a narrower 209-wide expand size and moves the panel down to the lower
        ' left. The panel is then hidden, so the collapsed strip is not left on screen.
        Dim panelSize As Size = New Size(209, 273)
        Dim locationSize As Size = New Size(10, 462)

        Me.pnForward.ExpandSize = panelSize
        Me.pnForward.Location = locationSize

        Me.pnForward.Visible = False

    End Sub

    Private Sub pnForward_Expanded(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnForward.Expanded

        ' Expanding widens the panel to 379 by 273 and moves it. BringToFront keeps it above the
        ' grids it overlaps.
        Dim panelSize As Size = New Size(379, 273)
        Dim locationSize As Size = New Size(630, 190)

        Me.pnForward.ExpandSize = panelSize
        Me.pnForward.Location = locationSize
        Me.pnForward.BringToFront()

    End Sub


    Private Sub pnReverseReadOnly_Collapsed(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnReverseReadOnly.Collapsed

        Dim panelSize As Size = New Size(209, 273)
        Dim locationSize As Size = New Size(10, 486)

        Me.pnReverseReadOnly.ExpandSize = panelSize
        Me.pnReverseReadOnly.Location = locationSize

        Me.pnReverseReadOnly.Visible = False

    End Sub

    Private Sub pnReverseReadOnly_Expanded(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnReverseReadOnly.Expanded

        ' This matches the forward panel's expanded size but puts the panel at x 213 instead of
        ' 630, so the two read-only panels sit apart.
        Dim panelSize As Size = New Size(379, 273)
        Dim locationSize As Size = New Size(213, 190)

        Me.pnReverseReadOnly.ExpandSize = panelSize
        Me.pnReverseReadOnly.Location = locationSize
        Me.pnReverseReadOnly.BringToFront()

    End Sub

    Private Sub mnuShowForwardReadOnlyGrid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuShowForwardReadOnlyGrid.Click

        Dim panelSize As Size = New Size(379, 273)
        Dim locationSize As Size = New Size(594, 81)

        ' The size and location are set before Expand so the panel opens at once at its full size
        ' and place. Visible is set last because the Collapsed handler hides the panel.
        Me.pnForward.ExpandSize = panelSize
        Me.pnForward.Location = locationSize
        Me.pnForward.Expand()
        Me.pnForward.Visible = True

    End Sub

    Private Sub mnuShowReverseReadOnlyGrid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuShowReverseReadOnlyGrid.Click

        Dim panelSize As Size = New Size(379, 273)
        Dim locationSize As Size = New Size(204, 81)

        ' This mirrors the forward show command, placing the reverse panel further left at x 204.
        Me.pnReverseReadOnly.ExpandSize = panelSize
        Me.pnReverseReadOnly.Location = locationSize
        Me.pnReverseReadOnly.Expand()
        Me.pnReverseReadOnly.Visible = True

    End Sub


    'Quick Help
    Private Sub mnuFile_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFile.MouseHover
        If ShowToolTips = True Then
            ' AutoToolTip is turned off so the item's own built-in tooltip does not appear on top
            ' of the custom one.
            Me.mnuFile.AutoToolTip = False
            ' The first argument to GetToolTipStuff matches how many non-empty text lines follow
            ' the title: 1 here, 2 for Graphs and Excel, and 3 for Show.
            GetToolTipStuff(1, ml_string(190, "File"), ml_string(1547, "Start here to begin new pattern or open existing pattern"), "", "", "")
        End If

    End Sub

    Private Sub mnuGraph_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGraph.MouseHover
        If ShowToolTips = True Then
            Me.mnuGraph.AutoToolTip = False
            GetToolTipStuff(2, ml_string(1548, "Graphs"), ml_string(1549, "View graphs for displayed pattern"), ml_string(1550, "Reports are available from graph page"), "", "")
        End If
    End Sub

    Private Sub mnuSendtoMachine_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSendtoMachine.MouseHover
        If ShowToolTips = True Then
            Me.mnuSendtoMachine.AutoToolTip = False
            GetToolTipStuff(1, ml_string(196, "Send to Lane Machine"), ml_string(1551, "Send displayed pattern to specified program slot"), "", "", "")
        End If
    End Sub

    Private Sub mnuReadFromMachine_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReadFromMachine.MouseHover
        If ShowToolTips = True Then
            Me.mnuReadFromMachine.AutoToolTip = False
            GetToolTipStuff(1, ml_string(1552, "Read From Lane Machine"), ml_string(1553, "Read pattern from specified program slot"), "", "", "")
        End If
    End Sub

    Private Sub mnuShow_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuShow.MouseHover
        If ShowToolTips = True Then
            Me.mnuShow.AutoToolTip = False
            ' Show is the only item with three help lines, so it passes 3, and only the last text
            ' slot is left empty.
            GetToolTipStuff(3, ml_string(201, "Show"), ml_string(1554, "Read only forward and reverse Load Screens"), ml_string(1555, "Helpful when tweaking patterns"), ml_string(1556, "Show pattern ratios and Composite graph"), "")
        End If
    End Sub

    Private Sub mnuHistory_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHistory.MouseHover
        If ShowToolTips = True Then
            Me.mnuHistory.AutoToolTip = False
            GetToolTipStuff(1, ml_string(773, "Pattern Download History"), ml_string(1557, "History of patterns downloaded to specified program slots"), "", "", "")
        End If
    End Sub

    Private Sub mnuExcel_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExcel.MouseHover
        If ShowToolTips = True Then
            Me.mnuExcel.AutoToolTip = False
            GetToolTipStuff(2, ml_string(1558, "Export to Excel"), ml_string(1559, "Export displayed pattern to Excel worksheet"), ml_string(1560, "Shows load screens, overhead and composite graphs"), "", "")
        End If
    End Sub


    Private Sub mnuHelpQ_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHelpQ.MouseHover
        If ShowToolTips = True Then
            Me.mnuHelpQ.AutoToolTip = False
            GetToolTipStuff(1, ml_string(1561, "Quick help buttons"), ml_string(1562, "Enable/Disable green quick help buttons"), "", "", "")
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' This routine reports the first column's width and the first row's height, sets every
        ' column to width 5 and every row to height 8, reports again, and saves the grid layout to
        ' fpLane_58.xml in the application folder.
        MsgBox("C: " & Me.FpLane.Sheets(0).Columns(0).Width & " R: " & Me.FpLane.Sheets(0).Rows(0).Height)

        For i As Integer = 0 To Me.FpLane.Sheets(0).Columns.Count - 1
            Me.FpLane.Sheets(0).Columns(i).Width = 5.0
            For j As Integer = 0 To Me.FpLane.Sheets(0).Rows.Count - 1
                Me.FpLane.Sheets(0).Rows(j).Height = 8.0
            Next
        Next

        MsgBox("C: " & Me.FpLane.Sheets(0).Columns(0).Width & " R: " & Me.FpLane.Sheets(0).Rows(0).Height)
        Me.FpLane.Save(AppPath() + "fpLane_58.xml", False)
    End Sub

#Region "Drop Down"

    Private Sub mnuMovePattern_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMovePattern.Click

        ' The name is copied from the text box first, because Validate checks the pattern with its
        ' current name. An empty result means it passed.
        mPattern.Pattern = Me.txtName.Text
        If mPattern.Validate = "" Then
            Dim frmMove As New MovePattern(mPattern.Path)
            frmMove.ShowDialog()
            ' After any result except Cancel, both dropdown lists are rebuilt and the pattern is
            ' reopened from its new path, so the form doesn't keep pointing at the old location.
            If frmMove.DialogResult <> Windows.Forms.DialogResult.Cancel Then
                ListPatterns("Patterns", Me.cboPatternsFolder, Patterns)
                ListPatterns("PatternArchive", Me.cboPatternArchive, PatternArchive)
                OpenPatternFromDropDown(frmMove.MovePath)
            End If
        End If

    End Sub

    Private Sub mnuDeletePattern_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDeletePattern.Click

        mPattern.Pattern = Me.txtName.Text
        If mPattern.Validate = "" Then
            ' The delete happens only after a Yes answer; No leaves the file and the form as they
            ' are.
            If doQuestionBalloon("Are you sure you want to delete this pattern?" + ControlChars.Cr + "( it will be erased from your computer") = Windows.Forms.DialogResult.Yes Then
                If mPattern Is Nothing = False Then
                    ' A missing file is skipped without error, but NewPattern still runs
                    ' afterwards, so the form is cleared either way.
                    If System.IO.File.Exists(mPattern.Path) Then
                        System.IO.File.Delete(mPattern.Path)
                        ListPatterns("Patterns", Me.cboPatternsFolder, Patterns)
                        ListPatterns("PatternArchive", Me.cboPatternArchive, PatternArchive)
                    End If
                End If
                NewPattern()
            End If
        Else
            ' A pattern that fails Validate cannot be deleted from here.
            doBalloon("Pattern Incomplete", 5)
        End If

    End Sub

    Private Sub cboPatternArchive_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPatternArchive.SelectedIndexChanged
        ' Blank text is skipped, which covers a combo that has been cleared or has no selection.
        If Me.cboPatternArchive.Text <> "" Then
            ' The combo's SelectedIndex indexes the PatternArchive list directly, so it relies on
            ' that list holding one entry per combo item, in the same order.
            OpenPatternFromDropDown(PatternArchive(cboPatternArchive.SelectedIndex))
            ' The 100 ms sleep runs on the UI thread and blocks the form briefly after each
            ' pattern is opened.
            Threading.Thread.Sleep(100)
        End If
    End Sub


#End Region

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Invoke runs the read on the form's UI thread and waits until it completes.
        Invoke(New MethodInvoker(Sub()
                                     Me.mSender.ReadAny("H26.05")
                                 End Sub))
    End Sub

    'For sheet in Excel use Omron data
    Public Enum LoadScreenSelection
        ''' <summary>
        ''' With no explicit values, Forward is 0, Reverse is 1 and Both is 2.
        ''' </summary>
        Forward
        Reverse
        Both
    End Enum

End Class

' Part of the DesignerTC form that handles the forward and reverse load-screen grids' context
' menus, the read-only grid panels, menu hover tooltips and emailing a pattern. Delete and edit
' handlers take the first selected range of FpForward or FpReverse and act on the matching index
' in mPattern.Forwards or mPattern.Reverses. After a list changes, the same four calls run in
' order: SetGrid, DoPaint, PopulateCompositeGraph, Ratios. Edit handlers copy a row into the entry
' combos and switch the add button to "Edit Load" with Cancel enabled. Delete-to-end handlers
' switch those controls back to "Add".
Imports System.Drawing
Imports System.IO
Imports System.Xml.Serialization
Imports FarPoint.Win.Spread

Partial Public Class DesignerTC
    Inherits System.Windows.Forms.Form

    Private Sub DeleteRowToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles DeleteRowToolStripMenuItem2.Click
        Try
            ' GetSelection(0) is the first selected range; a negative row is rejected before any
            ' list index is used, and any exception in the block reaches the Catch, which shows
            ' the same balloon.
            If FpReverse.ActiveSheet.GetSelection(0).Row < 0 Then
                common.doBalloon(MLString.ml_string(1484, "Invalid row selection"), 3)
                Exit Sub
            End If
            ' The reverse grid is rebuilt from the changed list, then the drawing, composite graph
            ' and ratios are refreshed in that order.
            mPattern.Reverses.Remove(FpReverse.ActiveSheet.GetSelection(0).Row)
            SetGrid(FpReverse, mPattern.Reverses)
            DoPaint()
            PopulateCompositeGraph()
            Ratios()
        Catch ex As Exception
            common.doBalloon(MLString.ml_string(1484, "Invalid row selection"), 3)
        End Try
    End Sub
    Private Sub DeleteRowsToTheEndToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteRowsToTheEndToolStripMenuItem.Click
        Try
            If FpForward.ActiveSheet.GetSelection(0).Row < 0 Then
                common.doBalloon(MLString.ml_string(1484, "Invalid row selection"), 3)
                Exit Sub
            End If
            ' The user is asked to confirm first because every row from the selection to the end
            ' is removed; answering No leaves the list and the entry controls unchanged.
            msg = MLString.ml_string(872, "You are about to eliminate several forward load screens, are you sure?")
            If common.DoQuestionBalloon(msg) = Windows.Forms.DialogResult.No Then Exit Sub
            ' The entry controls go back to "Add" mode, so an edit in progress can't later target
            ' a row that no longer exists; 0 here and 1 in the reverse edit handler match the
            ' Forward and Reverse values of LoadScreenSelection.
            SetLoadScreenCombos(0)
            cmdFAdd.Text = "Add"
            cmdFCancel.Enabled = False
            ' The loop counts down so each RemoveAt leaves the indices still to visit in place;
            ' with Count 5 and row 2 selected it removes 4, 3, then 2, leaving rows 0 and 1; if
            ' the selected row is at or past Count, nothing is removed.
            For ROW As Integer = mPattern.Forwards.Count - 1 To FpForward.ActiveSheet.GetSelection(0).Row Step -1
                mPattern.Forwards.RemoveAt(ROW)
            Next
            SetGrid(FpForward, mPattern.Forwards)
            DoPaint()
            PopulateCompositeGraph()
            Ratios()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub DeleteRowsToTheEndToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles DeleteRowsToTheEndToolStripMenuItem2.Click
        Try
            If FpReverse.ActiveSheet.GetSelection(0).Row < 0 Then
                common.doBalloon(MLString.ml_string(1484, "Invalid row selection"), 3)
                Exit Sub
            End If
            msg = MLString.ml_string(873, "You are about to eliminate several reverse load screens, are you sure?")
            If common.DoQuestionBalloon(msg) = Windows.Forms.DialogResult.No Then Exit Sub
            ' These lines reset the reverse combos by index instead of calling
            ' SetLoadScreenCombos; Loads goes to index 1 while the other three go to index 0.
            drpRStart.SelectedIndex = 0
            drpRStop.SelectedIndex = 0
            drpRLoads.SelectedIndex = 1
            drpRSpeed.SelectedIndex = 0
            cmdRAdd.Text = "Add"
            cmdRCancel.Enabled = False
            For ROW As Integer = mPattern.Reverses.Count - 1 To FpReverse.ActiveSheet.GetSelection(0).Row Step -1
                mPattern.Reverses.RemoveAt(ROW)
            Next
            SetGrid(FpReverse, mPattern.Reverses)
            DoPaint()
            PopulateCompositeGraph()
            Ratios()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub EditRowToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditRowToolStripMenuItem.Click
        Try
            ' The selected row index is used directly as the index into mPattern.Forwards, so the
            ' grid rows must stay in the same order as the list.
            Dim row As Integer = FpForward.ActiveSheet.GetSelection(0).Row
            If row < 0 Then
                common.doBalloon(MLString.ml_string(1484, "Invalid row selection"), 3)
                Exit Sub
            End If
            cmdFCancel.Enabled = True
            cmdFAdd.Text = "Edit Load"
            drpFStart.Text = mPattern.Forwards.Item(row).StartText
            drpFStop.Text = mPattern.Forwards.Item(row).StopText
            drpFLoads.Text = mPattern.Forwards.Item(row).Loads.ToString
            drpFSpeed.Text = mPattern.Forwards.Item(row).Speed.ToString
            ' The text was just set from Loads.ToString, so a load count of 0 produces "0", and
            ' only then is the end footage copied into drpFEnd.
            If drpFLoads.Text = "0" Then
                drpFEnd.Text = mPattern.Forwards.Item(row).EndFootage.ToString
            End If
        Catch ex As Exception
            ' If reading the row fails, the forward entry controls go back to "Add" mode so a
            ' half-filled edit is not left active.
            SetLoadScreenCombos(0)
            cmdFAdd.Text = "Add"
            cmdFCancel.Enabled = False
            common.doBalloon(MLString.ml_string(1484, "Invalid row selection"), 3)
        End Try
    End Sub
    Private Sub EditRowToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles EditRowToolStripMenuItem1.Click
        Try
            Dim row As Integer = FpReverse.ActiveSheet.GetSelection(0).Row
            If FpReverse.ActiveSheet.GetSelection(0).Row < 0 Then
                common.doBalloon(MLString.ml_string(1484, "Invalid row selection"), 3)
                Exit Sub
            End If
            cmdRCancel.Enabled = True
            cmdRAdd.Text = "Edit Load"
            drpRStart.Text = mPattern.Reverses.Item(row).StartText
            drpRStop.Text = mPattern.Reverses.Item(row).StopText
            drpRLoads.Text = mPattern.Reverses.Item(row).Loads.ToString
            drpRSpeed.Text = mPattern.Reverses.Item(row).Speed.ToString
            If drpRLoads.Text = "0" Then
                drpREnd.Text = mPattern.Reverses.Item(row).EndFootage.ToString
            End If
        Catch ex As Exception
            SetLoadScreenCombos(1)
            cmdRAdd.Text = "Add"
            cmdRCancel.Enabled = False
            common.doBalloon(MLString.ml_string(1484, "Invalid row selection"), 3)
        End Try
    End Sub

    ''' <summary>
    ''' Collapsing puts the panel back at its 209-wide size and lower-left position and hides it, so
    ''' it reappears only through the Show menu.
    ''' </summary>
    Private Sub pnForward_Collapsed(sender As Object, e As EventArgs) Handles pnForward.Collapsed
        pnForward.ExpandSize = New Size(209, 273)
        pnForward.Location = New Point(10, 462)
        pnForward.Visible = False
    End Sub
    ''' <summary>
    ''' Expanding widens the panel to 379 and brings it to the front so it sits over the other
    ''' controls.
    ''' </summary>
    Private Sub pnForward_Expanded(sender As Object, e As EventArgs) Handles pnForward.Expanded
        pnForward.ExpandSize = New Size(379, 273)
        pnForward.Location = New Point(630, 190)
        pnForward.BringToFront()
    End Sub
    Private Sub pnReverseReadOnly_Collapsed(sender As Object, e As EventArgs) Handles pnReverseReadOnly.Collapsed
        pnReverseReadOnly.ExpandSize = New Size(209, 273)
        pnReverseReadOnly.Location = New Point(10, 486)
        pnReverseReadOnly.Visible = False
    End Sub
    Private Sub pnReverseReadOnly_Expanded(sender As Object, e As EventArgs) Handles pnReverseReadOnly.Expanded
        pnReverseReadOnly.ExpandSize = New Size(379, 273)
        pnReverseReadOnly.Location = New Point(213, 190)
        pnReverseReadOnly.BringToFront()
    End Sub

    ''' <summary>
    ''' The size and location are set before Expand so the panel opens at the intended place; it is
    ''' then made visible, because collapsing hid it.
    ''' </summary>
    Private Sub mnuShowForwardReadOnlyGrid_Click(sender As Object, e As EventArgs) Handles mnuShowForwardReadOnlyGrid.Click
        pnForward.ExpandSize = New Size(379, 273)
        pnForward.Location = New Point(594, 81)
        pnForward.Expand()
        pnForward.Visible = True
    End Sub
    Private Sub mnuShowReverseReadOnlyGrid_Click(sender As Object, e As EventArgs) Handles mnuShowReverseReadOnlyGrid.Click
        pnReverseReadOnly.ExpandSize = New Size(379, 273)
        pnReverseReadOnly.Location = New Point(204, 81)
        pnReverseReadOnly.Expand()
        pnReverseReadOnly.Visible = True
    End Sub

    ''' <summary>
    ''' Tooltips appear only while ShowToolTips is True; AutoToolTip is switched off so the menu
    ''' item's own tooltip does not show alongside the C1SuperTooltip one.
    ''' </summary>
    Private Sub mnuFile_MouseHover(sender As Object, e As EventArgs) Handles mnuFile.MouseHover
        If ShowToolTips = True Then
            mnuFile.AutoToolTip = False
            ' In every tooltip handler, the first argument of GetToolTipStuff equals the number of
            ' non-empty text lines passed after the title: 1 here, 2 for Graphs and Excel, 3 for
            ' Show.
            Dim _html As String = common.GetToolTipStuff(1, MLString.ml_string(190, "File"), MLString.ml_string(1547, "Start here to begin new pattern or open existing pattern"), "", "", "")
            C1SuperTooltip.SetToolTip(mnuFile, _html)
        End If

    End Sub

    Private Sub mnuGraph_MouseHover(sender As Object, e As EventArgs) Handles mnuGraph.MouseHover
        If ShowToolTips = True Then
            mnuGraph.AutoToolTip = False
            Dim _html As String = common.GetToolTipStuff(2, MLString.ml_string(1548, "Graphs"), MLString.ml_string(1549, "View graphs for displayed pattern"), MLString.ml_string(1550, "Reports are available from graph page"), "", "")
            C1SuperTooltip.SetToolTip(mnuGraph, _html)
        End If

    End Sub

    Private Sub mnuSendtoMachine_MouseHover(sender As Object, e As EventArgs) Handles mnuSendtoMachine.MouseHover
        If ShowToolTips = True Then
            mnuSendtoMachine.AutoToolTip = False
            Dim _html As String = common.GetToolTipStuff(1, MLString.ml_string(196, "Send to Lane Machine"), MLString.ml_string(1551, "Send displayed pattern to specified program slot"), "", "", "")
            C1SuperTooltip.SetToolTip(mnuSendtoMachine, _html)
        End If

    End Sub

    Private Sub mnuReadFromMachine_MouseHover(sender As Object, e As EventArgs) Handles mnuReadFromMachine.MouseHover
        If ShowToolTips = True Then
            mnuReadFromMachine.AutoToolTip = False
            Dim _html As String = common.GetToolTipStuff(1, MLString.ml_string(1552, "Read From Lane Machine"), MLString.ml_string(1553, "Read pattern from specified program slot"), "", "", "")
            C1SuperTooltip.SetToolTip(mnuReadFromMachine, _html)
        End If

    End Sub

    Private Sub mnuShow_MouseHover(sender As Object, e As EventArgs) Handles mnuShow.MouseHover
        If ShowToolTips = True Then
            mnuShow.AutoToolTip = False
            Dim _html As String = common.GetToolTipStuff(3, MLString.ml_string(201, "Show"), MLString.ml_string(1554, "Read only forward and reverse Load Screens"), MLString.ml_string(1555, "Helpful when tweaking patterns"), MLString.ml_string(1556, "Show pattern ratios and Composite graph"), "")

            C1SuperTooltip.SetToolTip(mnuShow, _html)
        End If

    End Sub

    Private Sub mnuHistory_MouseHover(sender As Object, e As EventArgs) Handles mnuHistory.MouseHover
        If ShowToolTips = True Then
            mnuHistory.AutoToolTip = False
            Dim _html As String = common.GetToolTipStuff(1, MLString.ml_string(773, "Pattern Download History"), MLString.ml_string(1557, "History of patterns downloaded to specified program slots"), "", "", "")
            C1SuperTooltip.SetToolTip(mnuHistory, _html)
        End If

    End Sub

    Private Sub mnuExcel_MouseHover(sender As Object, e As EventArgs) Handles mnuExcel.MouseHover
        If ShowToolTips = True Then
            mnuExcel.AutoToolTip = False
            Dim _html As String = common.GetToolTipStuff(2, MLString.ml_string(1558, "Export to Excel"), MLString.ml_string(1559, "Export displayed pattern to Excel worksheet"), MLString.ml_string(1560, "Shows load screens, overhead and composite graphs"), "", "")
            C1SuperTooltip.SetToolTip(mnuExcel, _html)
        End If
    End Sub

    Private Sub mnuHelpQ_MouseHover(sender As Object, e As EventArgs) Handles mnuHelpQ.MouseHover
        If ShowToolTips = True Then
            mnuHelpQ.AutoToolTip = False
            Dim _html As String = common.GetToolTipStuff(1, MLString.ml_string(1561, "Quick help buttons"), MLString.ml_string(1562, "Enable/Disable green quick help buttons"), "", "", "")
            C1SuperTooltip.SetToolTip(mnuHelpQ, _html)
        End If

    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs)

        ' The first column's width and first row's height are shown before and after the resize,
        ' so the change can be compared.
        MsgBox("C: " & CStr(FpLane.Sheets(0).Columns(0).Width) & " R: " & CStr(FpLane.Sheets(0).Rows(0).Height))
        For C As Integer = 0 To FpLane.Sheets(0).Columns.Count - 1
            FpLane.Sheets(0).Columns(C).Width = 5
            ' The row loop sits inside the column loop, so every row height is set to 8 once per
            ' column; the final layout is the same as a single pass.
            For r As Integer = 0 To FpLane.Sheets(0).Rows.Count - 1
                FpLane.Sheets(0).Rows(r).Height = 8
            Next
        Next
        MsgBox("C: " & CStr(FpLane.Sheets(0).Columns(0).Width) & " R: " & CStr(FpLane.Sheets(0).Rows(0).Height))
        ' The resized layout is written as XML under the application path.
        FpLane.Save(common.AppPath() & "fpLane_58.xml", False)


    End Sub

    Private Sub mnuEmailPattern_Click(sender As Object, e As EventArgs) Handles mnuEmailPattern.Click
        ' The email dialog opens only after SavePattern returns True, so it is given mPatternPath
        ' for the pattern just saved.
        If SavePattern() = True Then
            Dim dlg As New EmailPattern(mPatternPath)
            dlg.ShowDialog()
        End If
    End Sub

    Private Delegate Sub LoadCompletedEventHandler()

    ''' <summary>
    ''' Forward and Reverse use the values 0 and 1, which are the arguments passed to
    ''' SetLoadScreenCombos in the handlers above.
    ''' </summary>
    Public Enum LoadScreenSelection
        Forward = 0
        Reverse = 1
        Both = 2
    End Enum

End Class

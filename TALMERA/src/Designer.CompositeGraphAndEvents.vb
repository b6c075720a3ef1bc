' Implements the pattern designer form's menu commands, load-screen editing, composite graph and
' event handlers, all working on the shared mPattern object. Edits to the forward and reverse load
' grids go through mPattern.Forwards or mPattern.Reverses, and the grid, paint, composite graph,
' ratios and oil totals are then rebuilt from the updated lists. File commands validate or name
' the pattern first, then refresh the Patterns and PatternArchive drop-downs so their
' index-aligned path lists match the disk. Text edits set mChanged unless mIsLoading is set, and
' the closing handler asks CheckChanged before letting the form close. Events from mSender replace
' or report on the pattern, and when mWait is set they abort it first.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.ComponentModel
Imports C1.Win.C1Chart

Partial Public Class Designer
    Inherits System.Windows.Forms.Form
#Region "________________________ Methods - Composite Graph _____________________"
    ''' <summary>
    ''' Builds one series per direction across boards 1 to 39: each load screen with nonzero Loads
    ''' adds FVPB times Loads to every board from Start to Stop inclusive, so overlapping screens
    ''' stack. Example: with FVPB 1.5, a forward screen with Start 3, Stop 5 and Loads 2 adds 3 to
    ''' boards 3, 4 and 5. The arrays run from 0 to 39 and index 0 is never filled, so the first
    ''' element copied to each series stays 0. Start and Stop must lie in 0 to 39 or the indexing
    ''' throws; the add paths below produce values from 2 to 38.
    ''' </summary>
    Public Sub PopulateCompositeGraph()
        Dim b(39) As Single
        Dim a(39) As Single
        Dim xArray(39) As Single
        Dim Labels(39) As String
        Dim lp As Jalmeria.LoadScreen
        Dim x As Integer
        For x = 1 To 39
            xArray(x) = x
        Next
        ' Forward totals go to b and then to series 0, and reverse totals go to a and then to
        ' series 1; the two passes are independent.
        For Each lp In mPattern.Forwards
            If lp.Loads <> 0 Then
                For x = lp.Start To lp.Stop
                    b(x) += (mPattern.FVPB * lp.Loads)
                Next
            End If
        Next
        For Each lp In mPattern.Reverses
            If lp.Loads <> 0 Then
                For x = lp.Start To lp.Stop
                    a(x) += (mPattern.FVPB * lp.Loads)
                Next
            End If
        Next
        ' Both series use the board number as X, so forward and reverse values line up board by
        ' board.
        Chart.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList(0).Y.CopyDataIn(b)
        Chart.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList(0).X.CopyDataIn(xArray)
        Chart.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList(1).Y.CopyDataIn(a)
        Chart.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList(1).X.CopyDataIn(xArray)

        Chart.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList(0).FillStyle.Color1 = Color.DarkTurquoise
        Chart.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList(1).FillStyle.Color1 = Color.Blue

        ' Boards 1 to 20 are labelled with their own number and boards 21 to 39 with 40 minus the
        ' board, so the axis reads 1 up to 20 and back down to 1; board 21 shows 19 and board 39
        ' shows 1.
        With Chart.ChartArea.AxisX
            For x = 1 To 39
                If x > 20 Then
                    .ValueLabels.Add(x, (40 - x).ToString)
                Else
                    .ValueLabels.Add(x, x.ToString)
                End If
            Next
            ' Switching AnnoMethod to ValueLabels makes the axis show the labels added above
            ' instead of computed values.
            .AnnoMethod = C1.Win.C1Chart.AnnotationMethodEnum.ValueLabels
        End With
    End Sub
#End Region
#Region " ___________________________ Extra __________________________________"
    Private Sub mnuNewPattern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewPattern.Click
        NewPattern()
    End Sub
    Private Sub mnuSavePatternAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSavePatternAs.Click
        Dim frm As SaveAs
        ' A name box still holding the placeholder text "Pattern Name", ignoring surrounding
        ' spaces, blocks the save.
        If Trim(txtName.Text) = "Pattern Name" Then
            doBalloon("Pattern Must Have a Name", 3)
            Exit Sub
        End If
        frm = New SaveAs(txtName.Text, mPattern.Path, mPattern)
        frm.ShowDialog()
        ' Both lists are refreshed whatever the dialog returned, because a save can change the
        ' files in either folder.
        ListPatterns("Patterns", cboPatternsFolder, Patterns)
        ListPatterns("PatternArchive", cboPatternArchive, PatternArchive)
    End Sub
    Private Sub mnuDeletePattern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeletePattern.Click
        ' The name is copied from the text box before Validate runs, so validation sees the
        ' current name; an empty Validate result means the pattern is complete.
        mPattern.Pattern = txtName.Text

        If mPattern.Validate = "" Then
            If DoQuestionBalloon("Are you sure you want to delete this pattern? ( it will be erased from your computer") = Windows.Forms.DialogResult.Yes Then
                ' After confirmation the file is deleted only if it exists on disk; NewPattern
                ' then resets the designer in either case, so an unsaved pattern is discarded as
                ' well.
                If (mPattern IsNot Nothing) AndAlso File.Exists(mPattern.Path) Then
                    File.Delete(mPattern.Path)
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
        mPattern.Pattern = txtName.Text
        If mPattern.Validate = "" Then
            frm = New MovePattern(mPattern.Path)
            frm.ShowDialog()
            ' Any result except Cancel counts as a completed move: both lists refresh and the
            ' pattern is reopened from frm.MovePath.
            If frm.DialogResult <> Windows.Forms.DialogResult.Cancel Then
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
        ' The three graph commands share DoGraphs and differ only in the argument passed: True,
        ' False or the LoadDistribution graph type.
        DoGraphs(True)
    End Sub
    Private Sub muCompositeGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles muCompositeGraph.Click
        DoGraphs(False)
    End Sub
    Private Sub mnu3DGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3DGraph.Click
        DoGraphs(Jalmeria.Pattern.GraphType.LoadDistribution)
    End Sub
    Private Sub mnuHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHistory.Click
        Dim frm As PatternHistory
        frm = New PatternHistory
        frm.ShowDialog()
    End Sub
    ''' <summary>
    ''' Exports the pattern into a copy of the Pattern.xls template and saves it as
    ''' Patterns\&lt;name&gt;.xls under AppPath; nothing happens when the forward grid has no rows.
    ''' </summary>
    Private Sub mnuExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExcel.Click
        Dim ErrMsg As String = ""
        Dim FCount As Integer = 0
        Dim PrevFValue As Integer = 0
        Dim DiffF As Integer = 0

        If FpForward.Sheets(0).RowCount = 0 Then Exit Sub
        ' An earlier export is deleted first; if the delete throws, the user is told the
        ' spreadsheet is open and the export stops before the template is opened.
        If File.Exists(AppPath() & "Patterns\" & txtName.Text & ".xls") Then
            Try
                File.Delete(AppPath() & "Patterns\" & txtName.Text & ".xls")
            Catch ex As Exception
                MsgBox(MLString.ml_string(1529, "A spreadsheet named ") & txtName.Text & MLString.ml_string(1530, " is already open.") & vbCr & MLString.ml_string(1531, "Close the spreadsheet and export again"))
                Exit Sub
            End Try
        End If
        oExcel.OpenWorkbook(Me, AppPath() & "Pattern.xls", "Pattern", False, "5658", "5658", False)
        With oExcel
            ' Each cleared range is rewritten below: G1 gets the name, C8, J8 and J29 the initial
            ' settings, H8 and I8 the scanned values, B11:E25 the forward rows and B32:E46 the
            ' reverse rows.
            .ClearCells("G1:G1")
            .ClearCells("J8:J8")
            .ClearCells("C8:C8")
            .ClearCells("J29:J29")
            .ClearCells("B11:E25")
            .ClearCells("B32:E46")
            .ClearCells("H8:H8")
            .ClearCells("I8:I8")
            ' SingleLineTextToExcel takes the row and then the column, matching the cleared cells:
            ' (1, 7) is G1, (8, 10) is J8, (29, 10) is J29 and (8, 3) is C8.
            .SingleLineTextToExcel(txtName.Text, 1, 7)
            .SingleLineTextToExcel(grdInitialSettings(3, 1).Value, 8, 10)
            .SingleLineTextToExcel(grdInitialSettings(3, 2).Value, 29, 10)
            .SingleLineTextToExcel(grdInitialSettings(3, 0).Value, 8, 3)
            ' A grid cell at (row, col) lands at sheet row row+11 and column col+2, so row 0
            ' column 0 goes to B11, and 15 forward rows fill rows 11 to 25, the cleared range.
            For FpRow As Integer = 0 To FpForward.Sheets(0).RowCount - 1
                For FpCol As Integer = 0 To 3
                    Dim TextLen As Integer = Len(FpForward.Sheets(0).GetText(FpRow, FpCol))
                    Dim ValueToExcel As String = ""

                    ' Text from the first two grid columns loses its last character before it is
                    ' written; columns 2 and 3 are copied unchanged.
                    If FpCol <= 1 Then
                        ValueToExcel = FpForward.Sheets(0).GetText(FpRow, FpCol).Substring(0, TextLen - 1)
                        .SingleLineTextToExcel(ValueToExcel, FpRow + 11, FpCol + 2)
                    Else
                        ValueToExcel = FpForward.Sheets(0).GetText(FpRow, FpCol)
                        .SingleLineTextToExcel(ValueToExcel, FpRow + 11, FpCol + 2)
                    End If

                Next
            Next
            ' Reverse rows use the same layout offset to row 32, so 15 rows fill B32 to E46.
            For FpRow As Integer = 0 To FpReverse.Sheets(0).RowCount - 1
                For FpCol As Integer = 0 To 3
                    Dim TextLen As Integer = Len(FpReverse.Sheets(0).GetText(FpRow, FpCol))
                    Dim ValueToExcel As String = ""

                    If FpCol <= 1 Then
                        ValueToExcel = FpReverse.Sheets(0).GetText(FpRow, FpCol).Substring(0, TextLen - 1)
                        .SingleLineTextToExcel(ValueToExcel, FpRow + 32, FpCol + 2)
                    Else
                        ValueToExcel = FpReverse.Sheets(0).GetText(FpRow, FpCol)
                        .SingleLineTextToExcel(ValueToExcel, FpRow + 32, FpCol + 2)
                    End If
                Next
            Next
            ' Counts forward rows whose column 2 reads 0. On the second such row, column 6 of the
            ' row just above it goes to H8, and on the third, column 6 of the row above that one
            ' goes to I8; later zero rows are ignored. Example: zeros at rows 1, 4 and 7 send row
            ' 3 column 6 to H8 and row 6 column 6 to I8. Column 2 text must convert to Integer or
            ' CType throws.
            For FpRow As Integer = 0 To FpForward.Sheets(0).RowCount - 1
                If CType(FpForward.Sheets(0).GetText(FpRow, 2), Integer) = 0 Then
                    FCount = FCount + 1
                    If FCount = 2 Then
                        PrevFValue = CType(FpForward.Sheets(0).GetText(FpRow - 1, 6), Integer)
                        .SingleLineTextToExcel(PrevFValue, 8, 8)
                    End If
                    If FCount = 3 Then
                        DiffF = CType(FpForward.Sheets(0).GetText(FpRow - 1, 6), Integer)
                        .SingleLineTextToExcel(DiffF, 8, 9)
                    End If
                End If
            Next
            ' Saving to the same path that the delete step above clears lets the next export
            ' replace this file.
            .SaveWorkbook(AppPath() & "Patterns\" & txtName.Text & ".xls", "", "")

        End With

    End Sub
    Private Sub mnuTapeGraphs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTapeGraphs.Click
        ' Enabled only while tapePathandName names the open pattern's tape file.
        Dim frm As New CompareTapes
        frm.TapePath = tapePathandName
        frm.ShowDialog()
    End Sub
    Private Sub mnuSavePattern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSavePattern.Click
        SavePattern()
        ListPatterns("Patterns", cboPatternsFolder, Patterns)
        ListPatterns("PatternArchive", cboPatternArchive, PatternArchive)
    End Sub
    ''' <summary>
    ''' The menu caption holds the toggle state. "Disable Help" means help is on, so a click turns
    ''' it off, hides the four help buttons, disables tooltips and flips the caption; the other
    ''' caption does the reverse. Settings.Save then persists the choice.
    ''' </summary>
    Private Sub mnuHelpQ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpQ.Click
        If mnuHelpQ.Text = "Disable Help" Then
            My.Settings.EnableHelpQMarks = False
            PushCmdFAdd.Visible = False
            PushInitialSettings.Visible = False
            PushPatternDropDown.Visible = False
            PushPatternName.Visible = False
            mnuHelpQ.Text = "Enable Help"
            ShowToolTips = False
        Else
            My.Settings.EnableHelpQMarks = True
            PushCmdFAdd.Visible = True
            PushInitialSettings.Visible = True
            PushPatternDropDown.Visible = True
            PushPatternName.Visible = True
            mnuHelpQ.Text = "Disable Help"
            ShowToolTips = True
        End If
        My.Settings.Save()
    End Sub
    Private Sub mnuSaveToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim m As String
        Dim frm As New SaveFileDialog
        Dim Result As DialogResult
        ' A non-empty Validate result is the error text and is shown instead of saving.
        m = mPattern.Validate
        If m = "" Then
            frm.Filter = "Pattern Files (*.txt)|*.txt|All Files|*.*"
            Result = frm.ShowDialog()
            ' The file is written only when the dialog returns OK with a file name; any exception
            ' from SaveAs becomes a failure balloon and does not propagate.
            If (frm.FileName <> "") And (Result = Windows.Forms.DialogResult.OK) Then
                Try
                    mPattern.SaveAs(frm.FileName, CurrentMachine)
                    doBalloon(MLString.ml_string(1476, "Pattern Saved"), 3)
                Catch ex As Exception
                    doBalloon(MLString.ml_string(1477, "Pattern couldn't be saved"), 3)
                End Try
            End If
        Else
            MessageBoxEx.Show(m, MLString.ml_string(844, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
        End If
    End Sub
    ''' <summary>
    ''' Shared by the forward and reverse Add buttons. Character 3 of the button name ('F' in
    ''' cmdFAdd, 'R' in cmdRAdd) picks the list, and the first letter of the caption picks the mode:
    ''' "A" adds, "I" inserts and any other caption edits the selected row.
    ''' </summary>
    Private Sub cmdFAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFAdd.Click, cmdRAdd.Click
        Dim loadMsg, CurrentLoadButton As String
        Dim btn As System.Windows.Forms.Button
        btn = sender
        CurrentLoadButton = btn.Name.Substring(3, 1)
        If CurrentLoadButton = "F" Then
            If btn.Text.Substring(0, 1) = "A" Then
                ' Add stops silently at 15 rows. The combos map to boards as Start = SelectedIndex
                ' + 2 and Stop = 38 - SelectedIndex, so index 0 in both gives boards 2 to 38 and
                ' index 5 gives 7 to 33.
                If FpForward.Sheets(0).Rows.Count = 15 Then Exit Sub
                loadMsg = mPattern.Forwards.Add(drpFStart.SelectedIndex + 2, 38 - drpFStop.SelectedIndex, CType(drpFLoads.Text, Integer), CType(drpFSpeed.Text, Integer), CType(drpFEnd.Text, Integer))
            ElseIf btn.Text.Substring(0, 1) = "I" Then
                ' Insert places the new screen after the selected row. If the returned message
                ' contains the localized "row will not be added" text, compared in upper case,
                ' Remove is called on the selected row index before the message is shown.
                loadMsg = mPattern.Forwards.AddAt(FpForward.ActiveSheet.GetSelection(0).Row + 1, drpFStart.SelectedIndex + 2, 38 - drpFStop.SelectedIndex, CType(drpFLoads.Text, Integer), CType(drpFSpeed.Text, Integer), CType(drpFEnd.Text, Integer))
                If IsNothing(loadMsg) = False AndAlso loadMsg.ToUpper.IndexOf(MLString.ml_string(868, "ROW WILL NOT BE ADDED")) <> -1 Then mPattern.Forwards.Remove(FpForward.ActiveSheet.GetSelection(0).Row)
            Else
                ' Edit
                loadMsg = mPattern.Forwards.Edit(FpForward.ActiveSheet.GetSelection(0).Row, drpFStart.SelectedIndex + 2, 38 - drpFStop.SelectedIndex, CType(drpFLoads.Text, Integer), CType(drpFSpeed.Text, Integer), CType(drpFEnd.Text, Integer))
                FpForward.Sheets(0).ClearSelection()
            End If
            ' A non-empty message is shown as an error and skips the grid refresh and the mode
            ' reset, so the button keeps its Insert or Edit caption.
            If loadMsg <> "" Then
                MessageBoxEx.Show(loadMsg, MLString.ml_string(869, "Forward loads error"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
            Else
                SetGrid(FpForward, mPattern.Forwards)
                ' After an insert or edit, the combos reset and the button returns to Add mode
                ' with Cancel disabled.
                If btn.Text.Substring(0, 1) <> "A" Then
                    SetLoadScreenCombos(LoadScreenSelection.Forward)
                    cmdFAdd.Text = "Add"
                    cmdFCancel.Enabled = False
                Else
                    ' Runs after a forward add whose last screen ends at the pattern's Travel
                    ' while there are zero or one reverse screens. Answering No sets initial
                    ' setting (3, 2) to setting (3, 1) minus 5, so 40 gives 35, and adds a reverse
                    ' screen over boards 2 to 38 with 0 loads, speed 14 and end 0.
                    If ((mPattern.Reverses.Count = 0) Or (mPattern.Reverses.Count = 1)) And mPattern.Travel = (mPattern.Forwards(mPattern.Forwards.Count - 1)).EndFootage Then
                        msg = MLString.ml_string(870, "Will this pattern require reverse settings?")
                        If DoQuestionBalloon(msg) = Windows.Forms.DialogResult.No Then
                            grdInitialSettings(3, 2).Value = (CType(grdInitialSettings(3, 1).Value, Integer) - 5).ToString
                            mPattern.Reverses.Add(2, 38, 0, 14, 0)
                            SetGrid(FpReverse, mPattern.Reverses)
                        End If
                    End If
                End If
            End If
        Else
            ' The reverse branch follows the forward one, without the prompt about reverse
            ' settings.
            If btn.Text.Substring(0, 1) = "A" Then
                If FpReverse.Sheets(0).Rows.Count = 15 Then Exit Sub
                loadMsg = mPattern.Reverses.Add(drpRStart.SelectedIndex + 2, 38 - drpRStop.SelectedIndex, CType(drpRLoads.Text, Integer), CType(drpRSpeed.Text, Integer), CType(drpREnd.Text, Integer))
            ElseIf btn.Text.Substring(0, 1) = "I" Then
                loadMsg = mPattern.Reverses.AddAt(FpReverse.ActiveSheet.GetSelection(0).Row + 1, drpRStart.SelectedIndex + 2, 38 - drpRStop.SelectedIndex, CType(drpRLoads.Text, Integer), CType(drpRSpeed.Text, Integer), CType(drpREnd.Text, Integer))
                If IsNothing(loadMsg) = False AndAlso loadMsg.ToUpper.IndexOf(MLString.ml_string(868, "ROW WILL NOT BE ADDED")) <> -1 Then mPattern.Reverses.Remove(FpReverse.ActiveSheet.GetSelection(0).Row)
            Else
                'Edit
                loadMsg = mPattern.Reverses.Edit(FpReverse.ActiveSheet.GetSelection(0).Row, drpRStart.SelectedIndex + 2, 38 - drpRStop.SelectedIndex, CType(drpRLoads.Text, Integer), CType(drpRSpeed.Text, Integer), CType(drpREnd.Text, Integer))
                FpReverse.Sheets(0).ClearSelection()
            End If
            If loadMsg <> "" Then
                MessageBoxEx.Show(loadMsg, MLString.ml_string(871, "Reverse loads error"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
            Else
                SetGrid(FpReverse, mPattern.Reverses)
                If btn.Text.Substring(0, 1) <> "A" Then
                    SetLoadScreenCombos(LoadScreenSelection.Reverse)
                    cmdRAdd.Text = "Add"
                    cmdRCancel.Enabled = False
                End If
            End If
        End If
        ' These refreshes run after every branch except the 15-row exit, including after an error
        ' message, so the paint, graph, ratios and oil totals are rebuilt from mPattern.
        DoPaint()
        PopulateCompositeGraph()

        Ratios()
        CalculateOilTotals()

    End Sub
    ''' <summary>
    ''' Forward side: any Loads choice other than index 0 forces End to index 0 and locks it, while
    ''' index 0 fills End with the pattern's Travel and unlocks it. Reverse side: End resets to
    ''' index 0 every time and is enabled only for Loads index 0.
    ''' </summary>
    Private Sub drpLoads_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles drpFLoads.SelectedIndexChanged, drpRLoads.SelectedIndexChanged
        If CType(sender, ComboBox).Name.Substring(3, 1) = "F" Then
            If Not drpFLoads.SelectedIndex = 0 Then
                drpFEnd.SelectedIndex = 0
                drpFEnd.Enabled = False
            Else
                drpFEnd.Text = mPattern.Travel.ToString
                drpFEnd.Enabled = True
            End If
        Else
            drpREnd.SelectedIndex = 0
            drpREnd.Enabled = (drpRLoads.SelectedIndex = 0)
        End If
    End Sub
    ''' <summary>
    ''' Leaves Insert or Edit mode for the side named by character 3 of the button name, restoring
    ''' the Add caption and clearing that grid's selection.
    ''' </summary>
    Private Sub cmdFCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFCancel.Click, cmdRCancel.Click
        If CType(sender, Button).Name.Substring(3, 1) = "F" Then
            SetLoadScreenCombos(LoadScreenSelection.Forward)
            cmdFAdd.Text = "Add"
            cmdFCancel.Enabled = False
            FpForward.Sheets(0).ClearSelection()
        Else
            SetLoadScreenCombos(LoadScreenSelection.Reverse)
            cmdRAdd.Text = "Add"
            cmdRCancel.Enabled = False
            FpReverse.Sheets(0).ClearSelection()
        End If
    End Sub
    Private Sub txtNotes_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNotes.TextChanged
        ' mIsLoading suppresses this handler while the form is filled from a pattern, so loading
        ' does not mark the pattern changed.
        If Not mIsLoading Then
            Dim s As New System.Text.StringBuilder
            Dim c As Char
            For Each c In txtNotes.Text
                ' CR and LF characters are dropped before the text is stored, so "line1" CR LF
                ' "line2" becomes "line1line2"; the KeyPress handler below blocks typed Enter, and
                ' this step removes line breaks that arrive any other way.
                If (Asc(c) <> 10) And (Asc(c) <> 13) Then
                    s.Append(c)
                End If
            Next
            mPattern.Notes = s.ToString
            mChanged = True
        End If
    End Sub
#End Region
#Region " _______________________ Form Events "
    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtName.TextChanged
        ' Uses the same guard as the notes box, so only user edits update mPattern.Pattern and set
        ' mChanged.
        If Not mIsLoading Then
            mPattern.Pattern = txtName.Text
            mChanged = True
        End If
    End Sub
    Private Sub Designer_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        ' When CheckChanged returns False the close is cancelled; mSender's PLC is closed only
        ' when the close goes ahead.
        e.Cancel = Not CheckChanged()
        If Not e.Cancel AndAlso mSender IsNot Nothing Then mSender.PLC.Close()
    End Sub

#End Region
    ''' <summary>
    ''' Enables the initial settings grid unconditionally; nothing here disables it.
    ''' </summary>
    Private Sub EnableDisableDataGridSettings()
        grdInitialSettings.Enabled = True
    End Sub
#Region "_________________________ Events I Used _______________________"
    Private Sub mSender_GotPattern(ByVal pattern As Jalmeria.Pattern) Handles mSender.GotPattern
        ' The received pattern replaces mPattern and is marked unchanged, because it matches what
        ' mSender delivered; Invoke then runs mi and gr on the form's thread.
        mPattern = pattern
        mChanged = False
        If Not IsNothing(mWait) Then mWait.Abort()
        Invoke(mi)
        Invoke(gr)
    End Sub
    Private Sub mSender_PatternSent() Handles mSender.PatternSent
        If Not IsNothing(mWait) Then mWait.Abort()
        doBalloon(MLString.ml_string(1474, "Download Complete!"), 3)
        ' The download is recorded against DownloadSlot with the current name and today's short
        ' date.
        AddDownloadedPattern(DownloadSlot, txtName.Text, System.DateTime.Today.ToShortDateString)
    End Sub
    Private Sub txtNotes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNotes.KeyPress
        ' Marks Enter (13) and line feed (10) key presses as handled, so the notes box stays on a
        ' single line.
        If Asc(e.KeyChar) = 13 Or Asc(e.KeyChar) = 10 Then
            e.Handled = True
        End If
    End Sub
#End Region
#Region " __________________________ From drop Down _________________________ "
    Private Sub cboPatternsFolder_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If cboPatternsFolder.Text <> "" Then
            OpenPatternFromDropDown(cboPatternsFolder.SelectedIndex)
        End If
    End Sub

    Private Sub drpFStart_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles drpFStart.SelectedIndexChanged
        drpFStop.SelectedIndex = drpFStart.SelectedIndex
    End Sub
    Private Sub drpRStart_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles drpRStart.SelectedIndexChanged
        drpRStop.SelectedIndex = drpRStart.SelectedIndex
    End Sub
    Private Sub cboPatternArchive_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPatternArchive.SelectedIndexChanged
        If cboPatternArchive.Text <> "" Then
            ' The selected index is used against PatternArchive, the path list that ListPatterns
            ' fills alongside the combo, so the two must stay in the same order; the chosen path
            ' is kept in mPatternPath.
            OpenPatternFromDropDown(PatternArchive(cboPatternArchive.SelectedIndex))
            mPatternPath = PatternArchive(cboPatternArchive.SelectedIndex)
            System.Threading.Thread.Sleep(100)
        End If
    End Sub
    Private Sub cboPatternsFolder_SelectedIndexChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPatternsFolder.SelectedIndexChanged
        If cboPatternsFolder.Text <> "" Then
            ' Works like the archive handler, against the Patterns list.
            OpenPatternFromDropDown(Patterns(cboPatternsFolder.SelectedIndex))
            mPatternPath = Patterns(cboPatternsFolder.SelectedIndex)
            System.Threading.Thread.Sleep(100)
        End If
    End Sub

#End Region
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabling the timer first makes this a one-shot startup hint.
        Timer1.Enabled = False
        doBalloon(MLString.ml_string(1532, "TO BEGIN: Open Pattern from File Menu") & vbCr & MLString.ml_string(1533, "or Select Pattern In Patterns Folder") & vbCr & MLString.ml_string(1534, "or Select File-New Pattern") & vbCr & MLString.ml_string(1535, "or Read From Lane Machine."), 10)
    End Sub
    Private Sub mSender_PatternTimedOut() Handles mSender.PatternTimedOut
        If Not IsNothing(mWait) Then mWait.Abort()
        doBalloon(MLString.ml_string(1475, "Pattern Timed out"), 3)
    End Sub
    Private Sub mSender_GotError(ByVal msg As String) Handles mSender.GotError
        If Not IsNothing(mWait) Then mWait.Abort()
        ' Errors from mSender are shown in a message box with an empty caption.
        MessageBoxEx.Show(msg, "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
    End Sub
    Private Sub TransferBrushConversionToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransferBrushConversionToolStripMenuItem1.Click
        DoConversion()
    End Sub
#Region "______________Help Events______________"
    Private Sub Push_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PushCmdFAdd.Click, PushInitialSettings.Click, PushPatternName.Click, PushPatternDropDown.Click
        ' Turns off Timer1 so the startup hint cannot appear after a help button has been clicked;
        ' the sender's Name selects the help text.
        Timer1.Enabled = False
        Select Case CType(sender, NineRays.Windows.Forms.Magnetic.Push3DButton).Name
            Case "PushPatternName"
                doBalloon(MLString.ml_string(1536, "Step 1: Give your pattern a name.") & vbCr & MLString.ml_string(1537, "Then Proceed to Initial Pattern Values Grid."), 7)
            Case "PushInitialSettings"
                doBalloon(MLString.ml_string(1538, "Step 2: Edit Initial Pattern Values.") & vbCr & MLString.ml_string(1539, "Then Proceed to the Forward Load Screen "), 7)
            Case "PushCmdFAdd"
                doBalloon(MLString.ml_string(1540, "Step 3: Add Forward Load info using the combo boxes above the grid") & vbCr & MLString.ml_string(1541, " Then Proceed to Reverse Load Screen if needed."), 7)
            Case "PushPatternDropDown"
                doBalloon(MLString.ml_string(1542, "Click on the Patterns Folder combo box") & vbCr & MLString.ml_string(1543, "to open Patterns stored in C:\TALMERA\Patterns"), 7)
            Case "PushTransferType"
                doBalloon(MLString.ml_string(1544, "Fills Patterns Folder combo box with Patterns Named:") & vbCr & "Pattern.bru or Pattern.rol or Pattern.txt", 7)
        End Select
    End Sub
#End Region
    Private Sub InsertRowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertRowToolStripMenuItem.Click
        ' Only switches the forward load screen into Insert mode; the row is actually inserted
        ' when cmdFAdd_Click runs with the "Insert Load" caption. A negative selection row is
        ' rejected with a balloon, and any exception is ignored.
        Try
            If FpForward.ActiveSheet.GetSelection(0).Row < 0 Then
                doBalloon(MLString.ml_string(1484, "Invalid row selection"), 3)
                Exit Sub
            End If
            SetLoadScreenCombos(LoadScreenSelection.Forward)
            cmdFAdd.Text = "Insert Load"
            cmdFCancel.Enabled = True
        Catch ex As Exception
            'NOP
        End Try
    End Sub
    Private Sub InsertRowToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertRowToolStripMenuItem2.Click
        ' Reverse counterpart of the handler above; it exits silently when the selection row is
        ' negative.
        Try
            If FpReverse.ActiveSheet.GetSelection(0).Row < 0 Then Exit Sub
            SetLoadScreenCombos(LoadScreenSelection.Reverse)
            cmdRAdd.Text = "Insert Load"
            cmdRCancel.Enabled = True
        Catch ex As Exception

        End Try
    End Sub
    Private Sub DeleteRowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteRowToolStripMenuItem.Click
        ' Removes the selected forward screen, then redraws the grid, paint, composite graph and
        ' ratios; any exception is reported in a balloon.
        Try
            If FpForward.ActiveSheet.GetSelection(0).Row < 0 Then
                doBalloon(MLString.ml_string(1484, "Invalid row selection"), 3)
                Exit Sub
            End If
            mPattern.Forwards.Remove(FpForward.ActiveSheet.GetSelection(0).Row)
            SetGrid(FpForward, mPattern.Forwards)
            DoPaint()
            PopulateCompositeGraph()
            Ratios()
        Catch ex As Exception
            doBalloon(ex.Message, 3)
        End Try
    End Sub

End Class

' Keeps the pattern object mPattern in step with the initial-settings grid, where column 3 holds
' each row's value and -1 marks a row as unset. There is one setter per machine family: all three
' treat rows 0 to 2 (volume, forward distance, reverse distance) the same way and cross-check them
' against each other, while the higher rows copy straight into model-specific pattern properties.
' After a distance change, SetGrid redraws both load-screen grids from mPattern, and the
' mIsLoading flag stops that cascade while data is being filled in. The rest of the file adds menu
' hover tooltips, dock heights per tab, a trim of the last forward step, and emailing a saved
' pattern.
Imports C1.Win.C1Command
Imports C1.Win.C1Chart
Imports C1.Win.C1Chart3D
Partial Public Class Designer
    Inherits System.Windows.Forms.Form

    Private Delegate Sub LoadCompletedEventHandler()

    ''' <summary>
    ''' Chooses which load screen's combos EnableLoadScreenCombos turns on; the setters here pass
    ''' only Forward or Reverse, each after checking that the needed grid rows are set.
    ''' </summary>
    Public Enum LoadScreenSelection As Integer
        Forward = 0
        Reverse = 1
        Both = 2
    End Enum

    Public Delegate Sub delFillIntialSettingsGrid(ByVal dt As DataTable)

    '----------------------------------------------------------------------------------------------------
    ' When setting an initial value from the Grid, set the Pattern Objects correctly
    ' Factor in Machine Models, in regards to what sort of Brush Action that are available
    '
    '----------------------------------------------------------------------------------------------------
    Private Sub SetPatternValuesFromChangedGridKustZTR47(ByVal index As Integer)
        ' index is the grid row that changed. Rows 0 to 2 get cross-checks and a redraw, while
        ' rows 3 and 4 are copied into mPattern as they stand; CInt throws if the cell text is not
        ' numeric.
        Select Case index
            Case 0
                mPattern.FVPB = CInt(grdInitialSettings.Item(3, index).Value)
                ' The volume is also kept as the application default and saved right away, so it
                ' outlives the session even if the pattern is never saved.
                My.Settings.DefaultMicroliters = CStr(grdInitialSettings.Item(3, index).Value)
                My.Settings.Save()
                ' A direction's combos are enabled only when its distance row is set, so a volume
                ' entered before any distance leaves both screens locked.
                If CInt(grdInitialSettings.Item(3, 1).Value) <> -1 Then
                    EnableLoadScreenCombos(LoadScreenSelection.Forward)
                End If
                If CInt(grdInitialSettings.Item(3, 2).Value) <> -1 Then
                    EnableLoadScreenCombos(LoadScreenSelection.Reverse)
                End If
                ' Both grids are redrawn even while loading, unlike rows 1 and 2, which skip the
                ' redraw when mIsLoading is set.
                SetGrid(Me.FpForward, mPattern.Forwards)
                SetGrid(Me.FpReverse, mPattern.Reverses)
            Case 1
                ' An unset forward distance or a programmatic fill leaves the pattern untouched,
                ' so loading a pattern does not cancel edits or rewrite step footage.
                If CInt(grdInitialSettings.Item(3, index).Value) = -1 Or mIsLoading Then Exit Select
                ' The forward cancel button is clicked first so any forward edit in progress is
                ' settled before the travel and the last step change under it.
                cmdFCancel.PerformClick()
                Dim LastLS As Integer = mPattern.Forwards.Count() - 1
                ' The last forward step always ends at the pattern distance; with no steps, LastLS
                ' is -1 and this is skipped.
                If LastLS <> -1 Then mPattern.Forwards(LastLS).EndFootage = CInt(grdInitialSettings.Item(3, index).Value)
                mPattern.Travel = CInt(grdInitialSettings.Item(3, index).Value)
                If CInt(grdInitialSettings.Item(3, 0).Value) <> -1 Then
                    EnableLoadScreenCombos(LoadScreenSelection.Forward)
                End If
                ' Keeps reverse distance at least 5 below forward distance. For example, forward
                ' 40 with reverse 37 gives 40 - 37 = 3, which is under 5, so row 2 is rewritten to
                ' "35". An unset reverse (-1) is left alone.
                If CInt(grdInitialSettings.Item(3, 2).Value) <> -1 AndAlso CInt(grdInitialSettings.Item(3, index).Value) - CInt(grdInitialSettings.Item(3, 2).Value) < 5 Then grdInitialSettings.Item(3, 2).Value = (CInt(grdInitialSettings.Item(3, index).Value) - 5).ToString
                If Not mIsLoading Then
                    SetGrid(Me.FpForward, mPattern.Forwards)
                    SetGrid(Me.FpReverse, mPattern.Reverses)
                End If
            Case 2
                ' The reverse cancel click runs before the early exits, so a pending reverse edit
                ' is dropped even when the value turns out unchanged.
                cmdRCancel.PerformClick()
                ' Nothing more happens when the cell is empty, equals the current RTravel when
                ' compared as text, or the grid is loading.
                If grdInitialSettings.Item(3, index).Value Is Nothing Or CStr(grdInitialSettings.Item(3, index).Value) = mPattern.RTravel.ToString Or mIsLoading Then Exit Select
                ' Reverse distance needs a forward distance, so the user is warned and the cell
                ' goes back to the unset marker "-1".
                If CInt(grdInitialSettings.Item(3, 1).Value) = -1 Then
                    common.doBalloon(MLString.ml_string(1485, "You need to set a pattern distance first!"), 3)
                    grdInitialSettings.Item(3, index).Value = "-1"
                    Exit Select
                ElseIf CInt(grdInitialSettings.Item(3, index).Value) > CInt(grdInitialSettings.Item(3, 1).Value) Then
                    grdInitialSettings.Item(3, index).Value = grdInitialSettings.Item(3, 1).Value
                End If
                If CInt(grdInitialSettings.Item(3, index).Value) <> -1 Then
                    mPattern.RTravel = CInt(grdInitialSettings.Item(3, index).Value)
                    If CInt(grdInitialSettings.Item(3, 0).Value) <> -1 Then
                        EnableLoadScreenCombos(LoadScreenSelection.Reverse)
                    End If
                    ' A pattern with no reverse steps gets one step built from these fixed
                    ' arguments, so the reverse screen has a row to work on once a distance
                    ' exists.
                    If mPattern.Reverses.Count = 0 Then mPattern.Reverses.Add(2, 38, 0, 30, 2.0)
                    ' This runs only after RTravel is stored and a reverse step is sure to exist,
                    ' so it sees the new distance.
                    mPattern.CheckForwardsAndReverse()
                    If Not mIsLoading Then
                        SetGrid(Me.FpForward, mPattern.Forwards)
                        SetGrid(Me.FpReverse, mPattern.Reverses)
                    End If
                End If
            Case 3
                mPattern.StartBrush = CInt(grdInitialSettings.Item(3, index).Value)
            Case 4
                mPattern.DropBrushInReverse = CInt(grdInitialSettings.Item(3, index).Value)
        End Select
    End Sub
    ''' <summary>
    ''' Same row 0 to 2 handling as the routine above; rows 3 to 9 carry this family's extra
    ''' settings, and the meaning of row 3 depends on mModel.
    ''' </summary>
    Private Sub SetPatternValuesFromChangedGridStandardPXSMC(ByVal index As Integer)
        Select Case index
            Case 0
                mPattern.FVPB = grdInitialSettings.Item(3, index).Value
                ' The default volume is persisted here as well, so a new pattern can start from
                ' the last value entered.
                My.Settings.DefaultMicroliters = CInt(grdInitialSettings.Item(3, index).Value)
                My.Settings.Save()
                If CInt(grdInitialSettings.Item(3, 1).Value) <> -1 Then
                    EnableLoadScreenCombos(LoadScreenSelection.Forward)
                End If
                If CInt(grdInitialSettings.Item(3, 2).Value) <> -1 Then
                    EnableLoadScreenCombos(LoadScreenSelection.Reverse)
                End If
                SetGrid(Me.FpForward, mPattern.Forwards)
                SetGrid(Me.FpReverse, mPattern.Reverses)
            Case 1
                ' Skipped for an unset value or during loading, as in the other setters, so a fill
                ' from file does not cancel edits.
                If CInt(grdInitialSettings.Item(3, index).Value) = -1 Or mIsLoading Then Exit Select
                cmdFCancel.PerformClick()
                Dim LastLS As Integer = mPattern.Forwards.Count() - 1
                If LastLS <> -1 Then mPattern.Forwards(LastLS).EndFootage = CInt(grdInitialSettings.Item(3, index).Value)
                mPattern.Travel = CInt(grdInitialSettings.Item(3, index).Value)
                If CInt(grdInitialSettings.Item(3, 0).Value) <> -1 Then
                    EnableLoadScreenCombos(LoadScreenSelection.Forward)
                End If
                ' Same 5-unit gap rule: forward 20 with reverse 18 rewrites reverse to "15".
                If CInt(grdInitialSettings.Item(3, 2).Value) <> -1 AndAlso CInt(grdInitialSettings.Item(3, index).Value) - CInt(grdInitialSettings.Item(3, 2).Value) < 5 Then grdInitialSettings.Item(3, 2).Value = (CInt(grdInitialSettings.Item(3, index).Value) - 5).ToString
                If Not mIsLoading Then
                    SetGrid(Me.FpForward, mPattern.Forwards)
                    SetGrid(Me.FpReverse, mPattern.Reverses)
                End If
            Case 2
                cmdRCancel.PerformClick()
                If grdInitialSettings.Item(3, index).Value Is Nothing Or CStr(grdInitialSettings.Item(3, index).Value) = mPattern.RTravel.ToString Or mIsLoading Then Exit Select
                ' Without a forward distance, the reverse cell is reset to "-1" and nothing is
                ' stored.
                If CInt(grdInitialSettings.Item(3, 1).Value) = -1 Then
                    common.doBalloon(MLString.ml_string(1485, "You need to set a pattern distance first!"), 3)
                    grdInitialSettings.Item(3, index).Value = "-1"
                    Exit Select
                ElseIf CInt(grdInitialSettings.Item(3, index).Value) > CInt(grdInitialSettings.Item(3, 1).Value) Then
                    grdInitialSettings.Item(3, index).Value = grdInitialSettings.Item(3, 1).Value
                End If
                If CInt(grdInitialSettings.Item(3, index).Value) <> -1 Then
                    mPattern.RTravel = CInt(grdInitialSettings.Item(3, index).Value)
                    If CInt(grdInitialSettings.Item(3, 0).Value) <> -1 Then
                        EnableLoadScreenCombos(LoadScreenSelection.Reverse)
                    End If
                    ' Seeds one default reverse step when none exist, before the pattern's own
                    ' check runs.
                    If mPattern.Reverses.Count = 0 Then mPattern.Reverses.Add(2, 38, 0, 30, 2.0)
                    mPattern.CheckForwardsAndReverse()
                    If Not mIsLoading Then
                        SetGrid(Me.FpForward, mPattern.Forwards)
                        SetGrid(Me.FpReverse, mPattern.Reverses)
                    End If
                End If
            Case 3
                ' For the models listed, row 3 sets DropBrushInReverse; for any other model the
                ' same row sets OilOnlyDust, so the grid's row labels must follow the same model
                ' split.
                Select Case mModel
                    Case MachineAndModel.PXRMC, MachineAndModel.PXEMC, _
                        MachineAndModel.PXSMC, MachineAndModel.TXRMC, _
                        MachineAndModel.TX1MC, MachineAndModel.PXSMCB, _
                        MachineAndModel.TXSMC, MachineAndModel.TXSMCB, _
                        MachineAndModel.PXRMCB, MachineAndModel.TXRMCB, _
                        MachineAndModel.PXEMCB, MachineAndModel.TX1MCB
                        mPattern.DropBrushInReverse = CInt(grdInitialSettings.Item(3, index).Value)
                    Case Else
                        mPattern.OilOnlyDust = CInt(grdInitialSettings.Item(3, index).Value)
                End Select
            Case 4
                ' Rows 4 to 9 are copied straight into the pattern, with no range checks and no
                ' redraw.
                mPattern.CleanOilBoth = CInt(grdInitialSettings.Item(3, index).Value)
            Case 5
                mPattern.SimultaneousSeparate = CInt(grdInitialSettings.Item(3, index).Value)
            Case 6
                mPattern.StartCleaning = CInt(grdInitialSettings.Item(3, index).Value)
            Case 7
                mPattern.EndCleaning = CInt(grdInitialSettings.Item(3, index).Value)
            Case 8
                mPattern.BuffMed = CInt(grdInitialSettings.Item(3, index).Value)
            Case 9
                mPattern.BuffSlow = CInt(grdInitialSettings.Item(3, index).Value)
        End Select
    End Sub
    ''' <summary>
    ''' Same distance handling as the other setters; for this family, rows 3 to 9 hold cleaning and
    ''' spray settings instead of brush or buff settings.
    ''' </summary>
    Private Sub SetPatternValuesFromChangedGridPXSMB(ByVal index As Integer)
        Select Case index
            Case 0
                mPattern.FVPB = grdInitialSettings.Item(3, index).Value
                My.Settings.DefaultMicroliters = CStr(grdInitialSettings.Item(3, index).Value)
                My.Settings.Save()
                If CInt(grdInitialSettings.Item(3, 1).Value) <> -1 Then
                    EnableLoadScreenCombos(LoadScreenSelection.Forward)
                End If
                If CInt(grdInitialSettings.Item(3, 2).Value) <> -1 Then
                    EnableLoadScreenCombos(LoadScreenSelection.Reverse)
                End If
                SetGrid(Me.FpForward, mPattern.Forwards)
                SetGrid(Me.FpReverse, mPattern.Reverses)
            Case 1
                ' An unset value or an active load stops the forward update before any cancel
                ' click or footage change.
                If CInt(grdInitialSettings.Item(3, index).Value) = -1 Or mIsLoading Then Exit Select
                cmdFCancel.PerformClick()
                Dim LastLS As Integer = mPattern.Forwards.Count() - 1
                If LastLS <> -1 Then mPattern.Forwards(LastLS).EndFootage = CInt(grdInitialSettings.Item(3, index).Value)
                mPattern.Travel = CInt(grdInitialSettings.Item(3, index).Value)
                If CInt(grdInitialSettings.Item(3, 0).Value) <> -1 Then
                    EnableLoadScreenCombos(LoadScreenSelection.Forward)
                End If
                ' The reverse distance is pulled down to keep 5 units below the new forward
                ' distance, for example forward 50 and reverse 48 become reverse "45".
                If CInt(grdInitialSettings.Item(3, 2).Value) <> -1 AndAlso CInt(grdInitialSettings.Item(3, index).Value) - CInt(grdInitialSettings.Item(3, 2).Value) < 5 Then grdInitialSettings.Item(3, 2).Value = (CInt(grdInitialSettings.Item(3, index).Value) - 5).ToString
                If Not mIsLoading Then
                    SetGrid(Me.FpForward, mPattern.Forwards)
                    SetGrid(Me.FpReverse, mPattern.Reverses)
                End If
            Case 2
                cmdRCancel.PerformClick()
                If grdInitialSettings.Item(3, index).Value Is Nothing Or CStr(grdInitialSettings.Item(3, index).Value) = mPattern.RTravel.ToString Or mIsLoading Then Exit Select
                ' The reverse distance is rejected until row 1 holds a forward distance.
                If CInt(grdInitialSettings.Item(3, 1).Value) = -1 Then
                    common.doBalloon(MLString.ml_string(1485, "You need to set a pattern distance first!"), 3)
                    grdInitialSettings.Item(3, index).Value = "-1"
                    Exit Select
                ElseIf CInt(grdInitialSettings.Item(3, index).Value) > CInt(grdInitialSettings.Item(3, 1).Value) Then
                    grdInitialSettings.Item(3, index).Value = grdInitialSettings.Item(3, 1).Value
                End If
                If CInt(grdInitialSettings.Item(3, index).Value) <> -1 Then
                    mPattern.RTravel = CInt(grdInitialSettings.Item(3, index).Value)
                    If CInt(grdInitialSettings.Item(3, 0).Value) <> -1 Then
                        EnableLoadScreenCombos(LoadScreenSelection.Reverse)
                    End If
                    ' Adds the default reverse step only when the reverse list is empty, so steps
                    ' already there are kept.
                    If mPattern.Reverses.Count = 0 Then mPattern.Reverses.Add(2, 38, 0, 30, 2.0)
                    mPattern.CheckForwardsAndReverse()
                    If Not mIsLoading Then
                        SetGrid(Me.FpForward, mPattern.Forwards)
                        SetGrid(Me.FpReverse, mPattern.Reverses)
                    End If
                End If
            Case 3
                mPattern.CleanOilBoth = CInt(grdInitialSettings.Item(3, index).Value)
            Case 4
                mPattern.SimultaneousSeparate = CInt(grdInitialSettings.Item(3, index).Value)
            Case 5
                mPattern.StartCleaning = CInt(grdInitialSettings.Item(3, index).Value)
            Case 6
                mPattern.EndCleaning = CInt(grdInitialSettings.Item(3, index).Value)
            Case 7
                ' Rows 7 to 9 copy the spray settings with CInt, so empty or non-numeric text
                ' throws here.
                mPattern.SprayOn = CInt(grdInitialSettings.Item(3, index).Value)
            Case 8
                mPattern.SprayOff = CInt(grdInitialSettings.Item(3, index).Value)
            Case 9
                mPattern.LastSpray = CInt(grdInitialSettings.Item(3, index).Value)
        End Select
    End Sub

    ''' <summary>
    ''' Tooltips are built on every hover and only while ShowToolTips is on. AutoToolTip is switched
    ''' off so the item's own tooltip does not show on top of the C1SuperTooltip one.
    ''' GetToolTipStuff's first argument matches the number of non-empty detail texts passed: 1
    ''' here, 2 for Graphs and Excel, 3 for Show.
    ''' </summary>
    Private Sub mnuFile_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFile.MouseHover
        If ShowToolTips Then
            mnuFile.AutoToolTip = False
            Dim ToolTip As String = common.GetToolTipStuff(1, _
                                                  MLString.ml_string(190, "File"), _
                                                  MLString.ml_string(1547, "Start here to begin new pattern or open existing pattern"), _
                                                  "", "", "")
            C1SuperTooltip.SetToolTip(mnuFile, ToolTip)
        End If
    End Sub

    Private Sub mnuGraph_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGraph.MouseHover
        If ShowToolTips Then
            mnuGraph.AutoToolTip = False
            ' Two detail lines are passed, so the count argument is 2.
            Dim ToolTip As String = common.GetToolTipStuff(2, _
                                                  MLString.ml_string(1548, "Graphs"), _
                                                  MLString.ml_string(1549, "View graphs for displayed pattern"), _
                                                  MLString.ml_string(1550, "Reports are available from graph page"), _
                                                  "", "")
            C1SuperTooltip.SetToolTip(mnuGraph, ToolTip)
        End If
    End Sub

    Private Sub mnuSendtoMachine_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSendtoMachine.MouseHover
        If ShowToolTips Then
            mnuSendtoMachine.AutoToolTip = False
            ' One detail line; the trailing empty strings fill the unused slots.
            Dim ToolTip As String = common.GetToolTipStuff(1, _
                                                  MLString.ml_string(196, "Send to Lane Machine"), _
                                                  MLString.ml_string(1551, "Send displayed pattern to specified program slot"), _
                                                  "", "", "")
            C1SuperTooltip.SetToolTip(mnuSendtoMachine, ToolTip)
        End If
    End Sub

    Private Sub mnuReadFromMachine_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReadFromMachine.MouseHover
        If ShowToolTips Then
            mnuReadFromMachine.AutoToolTip = False
            ' One detail line, so the count argument is 1.
            Dim ToolTip As String = common.GetToolTipStuff(1, _
                                                  MLString.ml_string(1552, "Read From Lane Machine"), _
                                                  MLString.ml_string(1553, "Read pattern from specified program slot"), _
                                                  "", "", "")
            C1SuperTooltip.SetToolTip(mnuReadFromMachine, ToolTip)
        End If
    End Sub

    Private Sub mnuShow_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuShow.MouseHover
        If ShowToolTips Then
            mnuShow.AutoToolTip = False
            ' Show is the only menu with three detail lines, hence the count argument 3.
            Dim ToolTip As String = common.GetToolTipStuff(3, _
                                                MLString.ml_string(201, "Show"), _
                                                MLString.ml_string(1554, "Read only forward and reverse Load Screens"), _
                                                MLString.ml_string(1555, "Helpful when tweaking patterns"), _
                                                MLString.ml_string(1556, "Show pattern ratios and Composite graph"), _
                                                "")
            C1SuperTooltip.SetToolTip(mnuShow, ToolTip)
        End If
    End Sub

    Private Sub mnuHistory_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHistory.MouseHover
        If ShowToolTips Then
            mnuHistory.AutoToolTip = False
            ' One detail line describing the download history view.
            Dim ToolTip As String = common.GetToolTipStuff(1, _
                                                  MLString.ml_string(773, "Pattern Download History"), _
                                                  MLString.ml_string(1557, "History of patterns downloaded to specified program slots"), _
                                                  "", "", "")
            C1SuperTooltip.SetToolTip(mnuHistory, ToolTip)
        End If
    End Sub

    Private Sub mnuExcel_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExcel.MouseHover
        If ShowToolTips Then
            mnuExcel.AutoToolTip = False
            ' Two detail lines, the second listing what the export contains.
            Dim ToolTip As String = common.GetToolTipStuff(2, _
                                                  MLString.ml_string(1558, "Export to Excel"), _
                                                  MLString.ml_string(1559, "Export displayed pattern to Excel worksheet"), _
                                                  MLString.ml_string(1560, "Shows load screens, overhead and composite graphs"), _
                                                  "", "")
            C1SuperTooltip.SetToolTip(mnuExcel, ToolTip)
        End If
    End Sub

    Private Sub mnuHelpQ_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHelpQ.MouseHover
        If ShowToolTips Then
            mnuHelpQ.AutoToolTip = False
            ' One detail line for the quick help toggle.
            Dim ToolTip As String = common.GetToolTipStuff(1, _
                                                  MLString.ml_string(1561, "Quick help buttons"), _
                                                  MLString.ml_string(1562, "Enable/Disable green quick help buttons"), _
                                                  "", "", "")
            C1SuperTooltip.SetToolTip(mnuHelpQ, ToolTip)
        End If
    End Sub
    ''' <summary>
    ''' Shows the lane sheet's first column width and row height, then sets every column to width 5
    ''' and every row to height 6. It shows the new sizes and saves the sheet layout as an XML file
    ''' in the application folder.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("C: " & CStr(FpLane.Sheets(0).Columns(0).Width) & " R: " & CStr(FpLane.Sheets(0).Rows(0).Height))
        For cindex As Int32 = 0 To FpLane.Sheets(0).Columns.Count - 1
            FpLane.Sheets(0).Columns(cindex).Width = 5
            ' The row loop sits inside the column loop, so row heights are set again for each
            ' column, with the same final result.
            For rindex As Int32 = 0 To FpLane.Sheets(0).Rows.Count - 1
                FpLane.Sheets(0).Rows(rindex).Height = 6
            Next rindex
        Next cindex
        MsgBox("C: " & CStr(FpLane.Sheets(0).Columns(0).Width) & " R: " & CStr(FpLane.Sheets(0).Rows(0).Height))
        FpLane.Save(common.AppPath() & "fpLane_56.xml", False)
    End Sub

    Private Sub C1DockingTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1DockingTab.Click
        ' The dock is made taller (200) only while the tab at index 2 is selected; every other tab
        ' uses 174.
        Select Case C1DockingTab.SelectedIndex
            Case 2
                C1CommandDock1.Height = 200
            Case Else
                C1CommandDock1.Height = 174
        End Select
    End Sub
    Private Sub tbCompositeGraph_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbCompositeGraph.Click
        ' Clicking the composite graph tab goes back to the standard dock height of 174.
        C1CommandDock1.Height = 174
    End Sub

    ''' <summary>
    ''' Moves the end of the last forward step to EndFoot and mirrors it in grid row 1. Callers must
    ''' ensure at least one forward step exists, since lsIndex is -1 otherwise.
    ''' </summary>
    Private Sub ChangeForwardDistance(ByVal EndFoot As Integer)
        Dim lsIndex As Integer = mPattern.Forwards.Count - 1
        Dim StartFoot As Single = mPattern.Forwards.Item(lsIndex).StartFootage
        ' The end must be past the step's start. For example, with start 30, an end of 30 or less
        ' shows "Invalid Pattern" and changes nothing.
        If EndFoot <= StartFoot Then
            common.doBalloon(MLString.ml_string(948, "Invalid Pattern"), 3)
            Exit Sub
        End If
        ' Start, stop and speed are read first so that Edit rewrites the step with only its end
        ' footage changed.
        Dim start As Integer = mPattern.Forwards.Item(lsIndex).Start
        Dim hold As Integer = mPattern.Forwards.Item(lsIndex).Stop
        Dim speed As Integer = mPattern.Forwards.Item(lsIndex).Speed
        ' The grid's forward distance row is updated before the edit so the displayed distance
        ' matches the step.
        Me.grdInitialSettings.Item(3, 1).Value = EndFoot
        mPattern.Forwards.Edit(lsIndex, start, hold, 0, speed, EndFoot)
        FpForward.Refresh()
    End Sub

    Private Sub mnuEmailPattern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEmailPattern.Click
        ' The pattern must save successfully first, so the email form gets the file at
        ' mPatternPath in its current state. If the save fails, no form opens.
        If Not SavePattern() Then Exit Sub
        Dim EmailForm As New EmailPattern(mPatternPath)
        ' The email form is modal, so the designer waits until it closes.
        EmailForm.ShowDialog()

    End Sub
End Class

' Part of the DesignerCP1L form that moves values typed into the initial-settings grid onto
' mPattern and keeps the forward and reverse load screens in step with them. The grid keeps values
' in column 3 and uses -1 for "not set". Lubrication and the two distances check each other before
' EnableLoadScreenCombos is called, and SetGrid redraws FpForward and FpReverse afterwards. Menu
' hover handlers build rich tooltips through common.GetToolTipStuff and C1SuperTooltip, but only
' while ShowToolTips is on. Smaller handlers resize the command dock for each tab, move the last
' forward segment's end footage, and email a pattern once it has been saved.
Imports System.Threading.Thread
Imports KOSIComm
Imports C1.Win.C1Command
Imports TALMERA.Jalmeria
Imports TALMERA.BonusMonitoring

Partial Public Class DesignerCP1L
    Inherits System.Windows.Forms.Form

#Region " "
#End Region
#Region "Enums, Delegates and Sub Routines"
    Private Delegate Sub LoadCompletedEventHandler()

    ''' <summary>
    ''' Tells EnableLoadScreenCombos which load screen's combos to enable; this file passes only
    ''' Forward or Reverse.
    ''' </summary>
    Public Enum LoadScreenSelection As Integer
        Forward
        Reverse
        Both
    End Enum

    Public Delegate Sub delFillIntialSettingsGrid(dt As DataTable)

    ''' <summary>
    ''' Copies the value in column 3 of row index onto the matching mPattern member. Rows 0 to 2
    ''' look at each other's cells, so a load screen's combos are enabled only after lubrication and
    ''' that screen's distance are both set, in either order. Rows 3 to 9 are copied straight
    ''' through CInt, which throws on a non-numeric cell. An index outside 0 to 9 changes nothing.
    ''' </summary>
    Private Sub SetPatternValuesFromChangedGridPXSMB(index As Integer)
        'THESE VALUES ARE CHANGED IN THE GRID TO THE RIGHT OF THE
        'PATTERN PX SMB PICTURE BOX
        Select Case index
            ' FVPB takes the value even when it is -1, but only a set value is saved as
            ' DefaultMicroliters and enables the combos of whichever distances are already set.
            ' Both grids are redrawn in every case.
            Case 0
                'Default Lubrication
                mPattern.FVPB = CInt(grdInitialSettings.Item(3, index).Value)
                If CInt(grdInitialSettings.Item(3, index).Value) <> -1 Then
                    My.Settings.DefaultMicroliters = CStr(grdInitialSettings.Item(3, index).Value)
                    My.Settings.Save()

                    If CInt(grdInitialSettings.Item(3, 1).Value) <> -1 Then
                        EnableLoadScreenCombos(LoadScreenSelection.Forward)
                    End If
                    If CInt(grdInitialSettings.Item(3, 2).Value) <> -1 Then
                        EnableLoadScreenCombos(LoadScreenSelection.Reverse)
                    End If
                End If

                SetGrid(FpForward, mPattern.Forwards)
                SetGrid(FpReverse, mPattern.Reverses)

            ' The forward distance is ignored while it is -1 or while mIsLoading is set, so data
            ' loaded from a file is not rewritten.
            Case 1
                'set default forward distance
                If Not (CInt(grdInitialSettings.Item(3, index).Value) = -1 Or mIsLoading = True) Then

                    'Are Forwards in edit mode?
                    cmdFCancel.PerformClick() 'Yes, cancel edit. 

                    ' This is the index of the last forward segment. It is -1 when the list is
                    ' empty, and then only Travel changes.
                    Dim mCount As Integer = mPattern.Forwards.Count - 1
                    If mCount <> -1 Then
                        ' Moves the end of the last forward segment to the new pattern distance,
                        ' so the forward segments always end at Travel.
                        mPattern.Forwards(mCount).EndFootage = CInt(grdInitialSettings.Item(3, index).Value)
                    End If
                    mPattern.Travel = CInt(grdInitialSettings.Item(3, index).Value)

                    If CInt(grdInitialSettings.Item(3, 0).Value) <> -1 Then
                        EnableLoadScreenCombos(LoadScreenSelection.Forward)
                    End If

                    'patch:
                    'This is done since there were some pins changed in
                    'Pattern.Private Sub Forwards_ListItemChanged(ByVal Position As Integer) Handles Forwards.ListItemChanged
                    '7/16/2014
                    If CInt(grdInitialSettings.Item(3, 2).Value) <> -1 AndAlso (CInt(grdInitialSettings.Item(3, index).Value) - CInt(grdInitialSettings.Item(3, 2).Value)) < 5 Then
                        ' Keeps the reverse distance at least 5 below the forward distance. For
                        ' example, forward 40 and reverse 38 differ by 2, which is under 5, so
                        ' reverse becomes 35. A reverse of -1 is left alone.
                        grdInitialSettings.Item(3, 2).Value = (CInt(grdInitialSettings.Item(3, index).Value) - 5).ToString()
                    End If

                    If mIsLoading = False Then
                        SetGrid(FpForward, mPattern.Forwards)
                        SetGrid(FpReverse, mPattern.Reverses)
                    End If
                End If

            ' The reverse edit is cancelled first, even when the checks below end up skipping the
            ' change.
            Case 2
                'Set default reverse distance
                cmdRCancel.PerformClick()

                ' Nothing happens when the cell is empty, when it still matches RTravel, or while
                ' loading.
                If grdInitialSettings.Item(3, index).Value Is Nothing Or CStr(grdInitialSettings.Item(3, index).Value) = mPattern.RTravel.ToString Or mIsLoading = True Then
                Else
                    ' A reverse distance needs a forward distance to measure against, so without
                    ' one the entry is rejected.
                    If CInt(grdInitialSettings.Item(3, 1).Value) = -1 Then
                        'Forward Pattern Distance first!
                        common.doBalloon(MLString.ml_string(1485, "You need to set a pattern distance first!"), 3)
                        ' With no forward distance set, the entry is reset to -1 and mPattern.RTravel
                        ' keeps its old value.
                        grdInitialSettings.Item(3, index).Value = "-1"
                        Exit Sub
                    Else
                        ' Caps reverse at forward: forward 40 with reverse 45 becomes 40. The
                        ' 5-foot gap that row 1 enforces is not applied here.
                        If CInt(grdInitialSettings.Item(3, index).Value) > CInt(grdInitialSettings.Item(3, 1).Value) Then
                            grdInitialSettings.Item(3, index).Value = grdInitialSettings.Item(3, 1).Value
                        End If
                    End If

                    ' A -1 that reaches this point leaves RTravel and the reverse segments
                    ' untouched.
                    If CInt(grdInitialSettings.Item(3, index).Value) <> -1 Then
                        mPattern.RTravel = CInt(grdInitialSettings.Item(3, index).Value)

                        If CInt(grdInitialSettings.Item(3, 0).Value) <> -1 Then
                            EnableLoadScreenCombos(LoadScreenSelection.Reverse)
                        End If

                        ' Adds one reverse segment when there are none, so the reverse grid has a
                        ' row to show and to check against.
                        If mPattern.Reverses.Count = 0 Then
                            mPattern.Reverses.Add(2, 38, 0, 30, 2.0F)
                        End If

                        ' Runs only after RTravel and any added segment are in place, so the check
                        ' sees the new reverse distance.
                        mPattern.CheckForwardsAndReverse()

                        If mIsLoading = False Then
                            SetGrid(FpForward, mPattern.Forwards)
                            SetGrid(FpReverse, mPattern.Reverses)
                        End If
                    End If
                End If

            Case 3
                'Clean oil both
                mPattern.CleanOilBoth = CInt(grdInitialSettings.Item(3, index).Value)
            Case 4
                'Simultaneous separate
                mPattern.SimultaneousSeparate = CInt(grdInitialSettings.Item(3, index).Value)
            Case 5
                'Start Cleaning
                mPattern.StartCleaning = CInt(grdInitialSettings.Item(3, index).Value)
            Case 6
                'End Cleaning
                mPattern.EndCleaning = CInt(grdInitialSettings.Item(3, index).Value)
            Case 7
                'Spray On
                mPattern.SprayOn = CInt(grdInitialSettings.Item(3, index).Value)
            Case 8
                'Spray Off
                mPattern.SprayOff = CInt(grdInitialSettings.Item(3, index).Value)
            Case 9
                'Last Spray
                mPattern.LastSpray = CInt(grdInitialSettings.Item(3, index).Value)
        End Select

    End Sub

#End Region
#Region "Toolbar Tooltips"
    ''' <summary>
    ''' Each hover handler turns AutoToolTip off so the strip's plain tooltip does not compete with
    ''' C1SuperTooltip, and it rebuilds the text on every hover. When ShowToolTips is off nothing
    ''' changes, so any tooltip set earlier stays attached. In every handler the first
    ''' GetToolTipStuff argument equals the number of non-empty detail strings after the title.
    ''' </summary>
    Private Sub mnuFile_MouseHover(sender As Object, e As EventArgs) Handles mnuFile.MouseHover
        'First check option from setup menu item to see if the user wants them turned
        'on (makes them much easier to learn). 
        'In either case, set the setup->option->tooltips so if checked on pattern designer load,
        'and then set to unchecked the modify/check pattern option
        'will follow.
        If ShowToolTips = True Then
            Me.mnuFile.AutoToolTip = False
            Dim text As String = common.GetToolTipStuff(1, MLString.ml_string(190, "File"), MLString.ml_string(1547, "Start here to begin new pattern or open existing pattern"), "", "", "")
            C1SuperTooltip.SetToolTip(mnuFile, text)
        End If

    End Sub
    Private Sub mnuGraph_MouseHover(sender As Object, e As EventArgs) Handles mnuGraph.MouseHover
        If ShowToolTips = True Then
            Me.mnuGraph.AutoToolTip = False
            ' Two detail lines are passed here, so the count is 2.
            Dim text As String = common.GetToolTipStuff(2, MLString.ml_string(1548, "Graphs"), MLString.ml_string(1549, "View graphs for displayed pattern"), MLString.ml_string(1550, "Reports are available from graph page"), "", "")
            C1SuperTooltip.SetToolTip(mnuGraph, text)
        End If
    End Sub
    Private Sub mnuSendtoMachine_MouseHover(sender As Object, e As EventArgs) Handles mnuSendtoMachine.MouseHover
        If ShowToolTips = True Then
            Me.mnuSendtoMachine.AutoToolTip = False
            Dim text As String = common.GetToolTipStuff(1, MLString.ml_string(196, "Send to Lane Machine"), MLString.ml_string(1551, "Send displayed pattern to specified program slot"), "", "", "")
            C1SuperTooltip.SetToolTip(mnuSendtoMachine, text)
        End If
    End Sub
    Private Sub mnuReadFromMachine_MouseHover(sender As Object, e As EventArgs) Handles mnuReadFromMachine.MouseHover
        If ShowToolTips = True Then
            Me.mnuReadFromMachine.AutoToolTip = False
            Dim text As String = common.GetToolTipStuff(1, MLString.ml_string(1552, "Read From Lane Machine"), MLString.ml_string(1553, "Read pattern from specified program slot"), "", "", "")
            C1SuperTooltip.SetToolTip(mnuReadFromMachine, text)
        End If
    End Sub
    Private Sub mnuShow_MouseHover(sender As Object, e As EventArgs) Handles mnuShow.MouseHover
        If ShowToolTips = True Then
            Me.mnuShow.AutoToolTip = False
            ' This is the only handler with three detail lines, so it passes a count of 3.
            Dim text As String = common.GetToolTipStuff(3, MLString.ml_string(201, "Show"), MLString.ml_string(1554, "Read only forward and reverse Load Screens"), MLString.ml_string(1555, "Helpful when tweaking patterns"), MLString.ml_string(1556, "Show pattern ratios and Composite graph"), "")
            C1SuperTooltip.SetToolTip(mnuShow, text)
        End If

    End Sub
    Private Sub mnuHistory_MouseHover(sender As Object, e As EventArgs) Handles mnuHistory.MouseHover
        If ShowToolTips = True Then
            Me.mnuHistory.AutoToolTip = False
            Dim text As String = common.GetToolTipStuff(1, MLString.ml_string(773, "Pattern Download History"), MLString.ml_string(1557, "History of patterns downloaded to specified program slots"), "", "", "")
            C1SuperTooltip.SetToolTip(mnuHistory, text)
        End If

    End Sub
    Private Sub mnuExcel_MouseHover(sender As Object, e As EventArgs) Handles mnuExcel.MouseHover
        If ShowToolTips = True Then
            Me.mnuExcel.AutoToolTip = False
            Dim text As String = common.GetToolTipStuff(2, MLString.ml_string(1558, "Export to Excel"), MLString.ml_string(1559, "Export displayed pattern to Excel worksheet"), MLString.ml_string(1560, "Shows load screens, overhead and composite graphs"), "", "")
            C1SuperTooltip.SetToolTip(mnuExcel, text)
        End If

    End Sub

    Private Sub mnuHelpQ_MouseHover(sender As Object, e As EventArgs) Handles mnuHelpQ.MouseHover
        If ShowToolTips = True Then
            Me.mnuHelpQ.AutoToolTip = False
            Dim text As String = common.GetToolTipStuff(1, MLString.ml_string(1561, "Quick help buttons"), MLString.ml_string(1562, "Enable/Disable green quick help buttons"), "", "", "")
            C1SuperTooltip.SetToolTip(mnuHelpQ, text)
        End If

    End Sub

#End Region 'Toolbar Tooltips

    ''' <summary>
    ''' Shows the first column width and first row height, sets every column to width 5 and every
    ''' row to height 6, shows the sizes again, then saves the sheet as fpLane_56.xml under the
    ''' application path. The row loop runs again for each column, but the final heights are the
    ''' same 6.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs)
        MsgBox("C: " + CStr(FpLane.Sheets(0).Columns(0).Width) + " R: " + CStr(FpLane.Sheets(0).Rows(0).Height))
        For cnt As Integer = 0 To FpLane.Sheets(0).Columns.Count - 1
            FpLane.Sheets(0).Columns(cnt).Width = 5
            For cnt1 As Integer = 0 To FpLane.Sheets(0).Rows.Count - 1
                FpLane.Sheets(0).Rows(cnt1).Height = 6
            Next
        Next
        MsgBox("C: " + CStr(FpLane.Sheets(0).Columns(0).Width) + " R: " + CStr(FpLane.Sheets(0).Rows(0).Height))
        FpLane.Save(common.AppPath() & "fpLane_56.xml", False)
    End Sub

    Private Sub C1DockingTab_Click(sender As Object, e As EventArgs) Handles C1DockingTab.Click
        ' Tab index 2 gets a taller dock of 200, and every other tab uses 174.
        Select Case C1DockingTab.SelectedIndex
            Case 2
                C1CommandDock1.Height = 200
            Case Else
                C1CommandDock1.Height = 174
        End Select
    End Sub

    Private Sub tbCompositeGraph_Click(sender As Object, e As EventArgs) Handles tbCompositeGraph.Click
        ' Clicking the composite graph tab always puts the dock back to the standard height of
        ' 174.
        C1CommandDock1.Height = 174
    End Sub

    ''' <summary>
    ''' Moves the end of the last forward segment to EndFoot, keeping its start, stop and speed. The
    ''' new end must lie past that segment's StartFootage: with a start of 30, an EndFoot of 30 is
    ''' rejected and 45 is accepted. This assumes at least one forward segment exists.
    ''' </summary>
    Private Sub ChangeForwardDistance(EndFoot As Integer)
        Dim EndFootage As Single
        Dim mCount As Integer = mPattern.Forwards.Count - 1
        EndFootage = mPattern.Forwards.Item(mCount).StartFootage
        If EndFoot <= EndFootage Then
            common.doBalloon(MLString.ml_string(948, "Invalid Pattern"), 3)
            ' A rejected value leaves both the grid and the pattern unchanged and skips the
            ' refresh.
            Exit Sub
        Else
            Dim ltmpStart As Integer = mPattern.Forwards(mCount).Start
            Dim ltmpStop As Integer = mPattern.Forwards(mCount).Stop
            Dim ltmpSpeed As Integer = mPattern.Forwards(mCount).Speed
            ' The grid's forward distance cell is updated before the segment is edited, so the two
            ' always show the same value.
            grdInitialSettings.Item(3, 1).Value = EndFoot
            mPattern.Forwards.Edit(mCount, ltmpStart, ltmpStop, 0, ltmpSpeed, EndFoot)
        End If

        FpForward.Refresh()

    End Sub

    Private Sub mnuEmailPattern_Click(sender As Object, e As EventArgs) Handles mnuEmailPattern.Click
        ' The dialog opens only after SavePattern succeeds, so mPatternPath points at the file
        ' just written.
        If SavePattern() = True Then
            Dim ltmpEmailPattern As EmailPattern = New EmailPattern(mPatternPath)
            ltmpEmailPattern.ShowDialog()
        End If
    End Sub

End Class

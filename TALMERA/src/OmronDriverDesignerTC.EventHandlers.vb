' Event handlers for a form that edits mPattern, a lane oil pattern made of forward and reverse
' load rows plus a settings grid, and that draws the pattern as a per-board composite chart. Load
' rows come from the combo boxes into cmdFAdd_Click, which changes mPattern.Forwards or Reverses
' and then refreshes the grids, oil totals, painting, chart and ratios. Settings are edited in
' column 3 of grdTCSettings through a dialog opened by CellClick; writing the cell raises
' CellValueChanged, which copies the value into mPattern and rewrites the initial settings.
' mIsLoading suppresses these handlers while a pattern is being loaded, and mChanged marks unsaved
' edits. mSender events report pattern transfers and end any wait through mWait.
Imports C1.Win.C1Chart

Partial Public Class OmronDriverDesignerTC
    Inherits System.Windows.Forms.Form

#Region "Composite Graph"

    ''' <summary>
    ''' Sums MicsPerLoad times Loads over each row's board range, so overlapping rows add up. For
    ''' example, a forward row with boards 2 to 38, 40 per load and 3 loads adds 120 to each of
    ''' those boards. Series 0 holds the forward totals and series 1 the reverse totals. Slot 0 of
    ''' each array is never filled by the index loop, and Start and Stop must lie in 0 to 39 or the
    ''' range loop throws.
    ''' </summary>
    Public Sub PopulateCompositeGraph()
        Dim FYValue(39), RYValue(39), Index(39) As Single, sLabel(39) As String
        Dim mpl As Jalmeria.LoadScreenMicsPerLoad
        Dim mpb As Integer
        Dim mi As Integer

        For mi = 1 To 39
            Index(mi) = mi
        Next

        ' Rows with zero loads are skipped, so the default reverse rows added elsewhere in this
        ' file with 0 loads draw nothing.
        For Each mpl In mPattern.Forwards
            If mpl.Loads <> 0 Then
                mpb = mpl.MicsPerLoad
                Console.WriteLine("Fmicsperload " & mpb)

                For mi = mpl.Start To mpl.Stop
                    FYValue(mi) += mpb * mpl.Loads
                Next
            End If
        Next
        For Each mpl In mPattern.Reverses
            If mpl.Loads <> 0 Then
                mpb = mpl.MicsPerLoad
                Console.WriteLine("Rmicsperload " & mpb)

                For mi = mpl.Start To mpl.Stop
                    RYValue(mi) += mpb * mpl.Loads
                Next
            End If
        Next

        Chart.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList(0).Y.CopyDataIn(FYValue)
        Chart.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList(0).X.CopyDataIn(Index)
        Chart.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList(1).Y.CopyDataIn(RYValue)
        Chart.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList(1).X.CopyDataIn(Index)
        Dim ax As Axis

        ax = Chart.ChartArea.AxisX
        ' Labels count in from both edges toward board 20: positions 1 to 20 show 1 to 20, and
        ' positions 21 to 39 show 40 minus the position, so 39 shows 1 and 21 shows 19.
        For mi = 1 To 39
            If mi <= 20 Then
                ax.ValueLabels.Add(mi, mi.ToString)
            Else
                ax.ValueLabels.Add(mi, (40 - mi).ToString)
            End If
        Next
        ax.AnnoMethod = AnnotationMethodEnum.ValueLabels
    End Sub

#End Region

    ''' <summary>
    ''' Shared by the forward and reverse buttons; the fourth character of the button name ("F" in
    ''' cmdFAdd, "R" in cmdRAdd) picks the side. The first letter of the button text picks the mode:
    ''' "A" appends, "I" inserts after the selected grid row, and anything else edits the selected
    ''' row. A non-empty message returned by the collection is shown as an error, and then the grid
    ''' is not refreshed.
    ''' </summary>
    Private Sub cmdFAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFAdd.Click, cmdRAdd.Click
        Dim b As Button
        Dim retMsg As String

        b = CType(sender, Button)

        If b.Name.Substring(3, 1) = "F" Then
            If b.Text.Substring(0, 1) = "A" Then
                ' Each grid holds at most 15 rows. Exiting here also skips the totals, paint and
                ' chart refresh at the end.
                If FpForward.Sheets(0).Rows.Count = 15 Then Exit Sub
                ' Start board is the combo index plus 2, and stop board is 38 minus the combo
                ' index. Index 3 in both combos gives boards 5 to 35. The argument order is start,
                ' stop, loads, speed, end, mics per load.
                retMsg = mPattern.Forwards.Add(drpFStart.SelectedIndex + 2, 38 - drpFStop.SelectedIndex, CInt(Me.drpFLoads.Text), CInt(drpFSpeed.Text), CInt(drpFEnd.Text), CInt(drpFMicsPerLoad.Text))
            ElseIf b.Text.Substring(0, 1) = "I" Then
                retMsg = mPattern.Forwards.AddAt(FpForward.ActiveSheet.GetSelection(0).Row + 1, drpFStart.SelectedIndex + 2, 38 - drpFStop.SelectedIndex, CInt(Me.drpFLoads.Text), CInt(drpFSpeed.Text), CInt(drpFEnd.Text), CInt(drpFMicsPerLoad.Text))
                If Not IsNothing(retMsg) Then
                    ' retMsg is upper-cased before the search, so this only matches when the
                    ' looked-up text is also upper case. On a match, the entry at the selected row
                    ' index is removed from the collection.
                    If retMsg.ToUpper.IndexOf(ml_string(868, "ROW WILL NOT BE ADDED")) <> -1 Then mPattern.Forwards.Remove(FpForward.ActiveSheet.GetSelection(0).Row)
                End If
            Else
                retMsg = mPattern.Forwards.Edit(FpForward.ActiveSheet.GetSelection(0).Row, drpFStart.SelectedIndex + 2, 38 - drpFStop.SelectedIndex, CInt(Me.drpFLoads.Text), CInt(drpFSpeed.Text), CInt(drpFEnd.Text), CInt(drpFMicsPerLoad.Text))
                FpForward.Sheets(0).ClearSelection()
            End If
            If retMsg <> "" Then
                MessageBoxEx.Show(retMsg, ml_string(869, "Forward loads error"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
            Else
                SetGrid(Me.FpForward, mPattern.Forwards)
                ' After an insert or edit, the combos and the button go back to plain Add mode and
                ' Cancel is disabled.
                If b.Text.Substring(0, 1) <> "A" Then
                    SetLoadScreenCombos(0)
                    cmdFAdd.Text = "Add"
                    cmdFCancel.Enabled = False
                ElseIf (mPattern.Reverses.Count = 0 Or mPattern.Reverses.Count = 1) And mPattern.Travel = mPattern.Forwards.Item(mPattern.Forwards.Count - 1).EndFootage Then
                    msg = ml_string(870, "Will this pattern require reverse settings?")
                    If DoQuestionBalloon(msg) = DialogResult.No Then
                        mPattern.Reverses.Add(2, 38, 0, 14, 0, 40)
                        SetGrid(Me.FpReverse, mPattern.Reverses)
                    End If
                End If
            End If
        Else
            If b.Text.Substring(0, 1) = "A" Then
                If FpReverse.Sheets(0).Rows.Count = 15 Then Exit Sub
                retMsg = mPattern.Reverses.Add(drpRStart.SelectedIndex + 2, 38 - drpRStop.SelectedIndex, CInt(Me.drpRLoads.Text), CInt(Me.drpRSpeed.Text), CInt(drpREnd.Text), CInt(Me.drpRMicsPerLoad.Text))
            ElseIf b.Text.Substring(0, 1) = "I" Then
                retMsg = mPattern.Reverses.AddAt(FpReverse.ActiveSheet.GetSelection(0).Row + 1, drpRStart.SelectedIndex + 2, 38 - drpRStop.SelectedIndex, CInt(Me.drpRLoads.Text), CInt(drpRSpeed.Text), CInt(drpREnd.Text), CInt(drpRMicsPerLoad.Text))
                If Not IsNothing(retMsg) Then
                    If retMsg.ToUpper.IndexOf(ml_string(868, "ROW WILL NOT BE ADDED")) <> -1 Then mPattern.Reverses.Remove(FpReverse.ActiveSheet.GetSelection(0).Row)
                End If
            Else
                retMsg = mPattern.Reverses.Edit(FpReverse.ActiveSheet.GetSelection(0).Row, drpRStart.SelectedIndex + 2, 38 - drpRStop.SelectedIndex, CInt(Me.drpRLoads.Text), CInt(drpRSpeed.Text), CInt(drpREnd.Text), CInt(drpRMicsPerLoad.Text))
                FpReverse.Sheets(0).ClearSelection()
            End If
            If retMsg <> "" Then
                MessageBoxEx.Show(retMsg, ml_string(871, "Reverse loads error"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
            Else
                SetGrid(Me.FpReverse, mPattern.Reverses)
                If b.Text.Substring(0, 1) <> "A" Then
                    SetLoadScreenCombos(1)
                    cmdRAdd.Text = "Add"
                    cmdRCancel.Enabled = False
                End If
            End If
        End If

        ' Runs for both sides and for every mode, including when an error message was shown.
        CalculateOilTotals(rdON.Checked)
        DoPaint()
        PopulateCompositeGraph()
        Ratios()
    End Sub

    ''' <summary>
    ''' Uses the same name test as cmdFAdd_Click. It leaves the side's combos, Add button and Cancel
    ''' button in the same state as a completed insert or edit, and it also clears the grid
    ''' selection.
    ''' </summary>
    Private Sub cmdFCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFCancel.Click, cmdRCancel.Click
        Dim b As Button


        b = CType(sender, Button)

        If b.Name.Substring(3, 1) = "F" Then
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

    ''' <summary>
    ''' Row 1 of column 3 holds the forward travel and row 2 the reverse travel; both are passed to
    ''' the dialog so it can offer suitable values. Rows whose name is empty or the localized "Open"
    ''' are not editable.
    ''' </summary>
    Private Sub grdTCSettings_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdTCSettings.CellClick
        Dim settingName As String
        Dim curValue As String
        Dim rTravel, travel As Integer
        Dim settingForm As SetIntialPattern

        If grdTCSettings.Rows(e.RowIndex).IsNewRow Then Exit Sub
        settingName = grdTCSettings(0, e.RowIndex).Value.ToString
        curValue = grdTCSettings(3, e.RowIndex).Value.ToString
        travel = CInt(grdTCSettings(3, 1).Value)

        rTravel = CInt(grdTCSettings(3, 2).Value)
        Select Case settingName
            Case Is = "", ml_string(1806, "Open")
            Case Else
                settingForm = New SetIntialPattern(e.RowIndex, settingName, curValue, travel, rTravel)
                settingForm.ShowDialog()
                If settingForm.DialogResult = DialogResult.OK Then
                    ' Setting Value raises CellValueChanged, which stores the new value in
                    ' mPattern.
                    grdTCSettings(3, e.RowIndex).Value = settingForm.ComboValue
                    ' Row 16 (AdvanceBufferDrop) is tied to the travel. With EditDropBrush it
                    ' follows the travel exactly; otherwise it is only lowered. With travel set to
                    ' 35, a row 16 value of 40 becomes 35, while a value of 30 is kept.
                    If e.RowIndex = 1 Then
                        If EditDropBrush Then
                            grdTCSettings(3, 16).Value = settingForm.ComboValue
                        Else
                            If CInt(grdTCSettings(3, e.RowIndex).Value) < CInt(grdTCSettings(3, 16).Value) Then
                                grdTCSettings(3, 16).Value = grdTCSettings(3, e.RowIndex).Value
                            End If
                        End If
                    End If
                    grdTCSettings.Refresh()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Maps each grid row to one mPattern property. A value of -1 in rows 0 to 2 means the value
    ''' has not been set yet, and the load combos for a side are enabled only once its distance and
    ''' the row 0 volume are set.
    ''' </summary>
    Private Sub grdTCSettings_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdTCSettings.CellValueChanged
        If mIsLoading Then Exit Sub

        Select Case e.RowIndex
            Case 0
                mPattern.FVPB = CInt(grdTCSettings(3, e.RowIndex).Value)
                ' Row 0 also becomes the saved default volume for later patterns.
                My.Settings.DefaultMicroliters = grdTCSettings(3, e.RowIndex).Value
                My.Settings.Save()

                If CInt(grdTCSettings(3, 1).Value) <> -1 Then
                    EnableLoadScreenCombos(0)
                End If
                If CInt(grdTCSettings(3, 2).Value) <> -1 Then
                    EnableLoadScreenCombos(1)
                End If
                SetGrid(Me.FpForward, mPattern.Forwards)
                SetGrid(Me.FpReverse, mPattern.Reverses)

            Case 1
                If CInt(grdTCSettings(3, e.RowIndex).Value) = -1 Or mIsLoading Then Exit Sub
                ' Cancels any pending forward insert or edit, because the travel changes the end
                ' footage of the last row.
                cmdFCancel.PerformClick()
                Dim f As Integer
                f = mPattern.Forwards.Count - 1
                If f <> -1 Then mPattern.Forwards.Item(f).EndFootage = CInt(grdTCSettings(3, e.RowIndex).Value)
                mPattern.FVPB = CInt(grdTCSettings(3, 0).Value)
                mPattern.Travel = CInt(grdTCSettings(3, e.RowIndex).Value)

                If CInt(grdTCSettings(3, 0).Value) <> -1 Then
                    EnableLoadScreenCombos(0)
                End If
                If CInt(grdTCSettings(3, 2).Value) <> -1 Then
                    ' Keeps reverse travel at least 5 below forward travel. For example, travel 40
                    ' with reverse 38 gives a difference of 2, so reverse becomes 35. Writing row
                    ' 2 raises this handler again for row 2.
                    If CInt(grdTCSettings(3, e.RowIndex).Value) - CInt(grdTCSettings(3, 2).Value) < 5 Then

                        grdTCSettings(3, 2).Value = (CInt(grdTCSettings(3, e.RowIndex).Value) - 5).ToString

                    End If
                End If
                If Not mIsLoading Then
                    SetGrid(Me.FpForward, mPattern.Forwards)
                    SetGrid(Me.FpReverse, mPattern.Reverses)
                End If
                DoPaint()
                PopulateCompositeGraph()
                Ratios()
            Case 2
                cmdRCancel.PerformClick()
                ' Exits when the value is unchanged from mPattern.RTravel, which also stops the
                ' recursion caused by the row 1 adjustment.
                If grdTCSettings(3, e.RowIndex).Value Is Nothing Or CStr(grdTCSettings(3, e.RowIndex).Value) = mPattern.RTravel.ToString Or mIsLoading Then Exit Sub
                ' Reverse travel needs a forward travel first; the cell is reset to "-1", meaning
                ' not set.
                If CInt(grdTCSettings(3, 1).Value) = -1 Then
                    doBalloon(ml_string(1485, "You need to set a pattern distance first!"), 3)
                    grdTCSettings(3, e.RowIndex).Value = "-1"
                    Exit Sub
                End If
                ' Reverse travel is capped at the forward travel.
                If CInt(grdTCSettings(3, e.RowIndex).Value) > CInt(grdTCSettings(3, 1).Value) Then
                    grdTCSettings(3, e.RowIndex).Value = grdTCSettings(3, 1).Value
                End If
                If CInt(grdTCSettings(3, e.RowIndex).Value) = -1 Then Exit Sub
                mPattern.RTravel = CInt(grdTCSettings(3, e.RowIndex).Value)

                If CInt(grdTCSettings(3, 0).Value) <> -1 Then
                    EnableLoadScreenCombos(1)
                End If

                ' Ensures that at least one reverse row exists once a reverse travel is set:
                ' boards 2 to 38 with 0 loads.
                If mPattern.Reverses.Count = 0 Then mPattern.Reverses.Add(2, 38, 0, 30, 2, 40)
                mPattern.CheckForwardsAndReverse()
                If Not mIsLoading Then
                    SetGrid(Me.FpForward, mPattern.Forwards)
                    SetGrid(Me.FpReverse, mPattern.Reverses)
                End If
                DoPaint()
                PopulateCompositeGraph()
                Ratios()
            Case 3
                mPattern.CleanOilBoth = CInt(grdTCSettings(3, e.RowIndex).Value)
            Case 4
                mPattern.DistanceToEndOfLane = CInt(grdTCSettings(3, e.RowIndex).Value)
            Case 5
                mPattern.NoOilNearFouline = CInt(grdTCSettings(3, e.RowIndex).Value)
            Case 6
                mPattern.StartOil = CInt(grdTCSettings(3, e.RowIndex).Value)
            Case 7
                mPattern.StartCleaner = CInt(grdTCSettings(3, e.RowIndex).Value)
            Case 8
                mPattern.DropSqueegee = CInt(grdTCSettings(3, e.RowIndex).Value)
            Case 9
                mPattern.DropDuster = CInt(grdTCSettings(3, e.RowIndex).Value)
            Case 10
                mPattern.Open1 = CInt(grdTCSettings(3, e.RowIndex).Value)
            Case 11
                mPattern.LastCleanerSquirt = CInt(grdTCSettings(3, e.RowIndex).Value)
            Case 12
                mPattern.LiftDuster = CInt(grdTCSettings(3, e.RowIndex).Value)
            Case 13
                mPattern.StopDuster = CInt(grdTCSettings(3, e.RowIndex).Value)
            Case 14
                mPattern.CleaningDistance = CInt(grdTCSettings(3, e.RowIndex).Value)
            Case 15
                mPattern.BufferUpStopDelay = CInt(grdTCSettings(3, e.RowIndex).Value)
            Case 16
                mPattern.AdvanceBufferDrop = CInt(grdTCSettings(3, e.RowIndex).Value)
            Case 17
                mPattern.VacuumOnLocation = CInt(grdTCSettings(3, e.RowIndex).Value)
            Case 18
                mPattern.BackEndStripSpeedAdjustment = CInt(grdTCSettings(3, e.RowIndex).Value)
            Case 19
                mPattern.Open4 = CInt(grdTCSettings(3, e.RowIndex).Value)
            Case 20
                mPattern.Open5 = CInt(grdTCSettings(3, e.RowIndex).Value)
        End Select
        ' Reached for every row that did not exit early. CreateInitialPatternSettings is rewritten
        ' after each change, and any exception from it is reported as a file-permissions problem.
        Application.DoEvents()
        Try
            CreateInitialPatternSettings()
        Catch ex As Exception
            doBalloon("You may not have permissions to access this Initial Patterns file. Check with your administrator.", 4)
        End Try
        mChanged = True
    End Sub

    ''' <summary>
    ''' End footage can only be chosen when the first loads entry is selected. On the forward side
    ''' that entry also fills the end box with the pattern travel; otherwise the end box is reset to
    ''' its first entry and locked.
    ''' </summary>
    Private Sub drpLoads_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles drpFLoads.SelectedIndexChanged, drpRLoads.SelectedIndexChanged
        If CType(sender, ComboBox).Name.Substring(3, 1) = "F" Then
            If Me.drpFLoads.SelectedIndex <> 0 Then
                drpFEnd.SelectedIndex = 0
                drpFEnd.Enabled = False
            Else
                Me.drpFEnd.Text = mPattern.Travel.ToString
                drpFEnd.Enabled = True
            End If
        Else
            Me.drpREnd.SelectedIndex = 0
            drpREnd.Enabled = drpRLoads.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Line breaks can still arrive through pasting, so carriage returns and line feeds are removed
    ''' before the text is stored in Notes. The text box itself keeps them.
    ''' </summary>
    Private Sub txtNotes_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNotes.TextChanged
        If mIsLoading Then Exit Sub

        Dim s As Char
        Dim n As String
        n = ""
        For Each s In txtNotes.Text
            If Not Asc(s) = 10 And Not Asc(s) = 13 Then
                n = n & s.ToString
            End If
        Next
        mPattern.Notes = n
        mChanged = True
    End Sub

    ''' <summary>
    ''' A new balloon tooltip is created on each hover and stays up for 7 seconds.
    ''' </summary>
    Private Sub txtName_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.MouseHover
        Dim tooltip As New ToolTip()
        tooltip.AutoPopDelay = 7000
        tooltip.InitialDelay = 50
        tooltip.ReshowDelay = 50
        tooltip.UseAnimation = True
        tooltip.IsBalloon = True
        tooltip.SetToolTip(txtName, ml_string(1563, "Create or Edit Name ") & ml_string(1564, "Then Proceed to the Settings Grid ") & vbCr & ml_string(1565, " Set Oil Volume Forward Oil Distance Etc."))
    End Sub

    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        If Not mIsLoading Then
            mPattern.Pattern = txtName.Text
            mChanged = True
        End If
    End Sub

    ''' <summary>
    ''' SetMicsPerBoardUI is called directly, while the radio button change goes through Invoke onto
    ''' the form's thread.
    ''' </summary>
    Private Sub mSender_GotMicsPerBoardStatus(ByVal IsOn As Boolean) Handles mSender.GotMicsPerBoardStatus
        If IsOn Then
            SetMicsPerBoardUI(True)
            Me.Invoke(Sub()
                          rdON.Checked = True
                      End Sub)
        Else
            SetMicsPerBoardUI(False)
            Me.Invoke(Sub()
                          rdOFF.Checked = True
                      End Sub)
        End If
    End Sub

    ''' <summary>
    ''' Replaces the whole edited pattern with the received one and marks it changed. Any running
    ''' wait is aborted before mi and gr are invoked.
    ''' </summary>
    Private Sub mSender_GotPattern(ByVal pattern As PatternMicsPerLoad) Handles mSender.GotPattern
        mPattern = pattern
        mChanged = True
        If Not IsNothing(mWait) Then
            mWait.Abort()
        End If
        Me.Invoke(mi)
        Me.Invoke(gr)
    End Sub

    Private Sub mSender_PatternSent() Handles mSender.PatternSent
        If Not IsNothing(mWait) Then
            mWait.Abort()
        End If
        doBalloon(ml_string(1474, "Download Complete!"), 3)
        ' Records the download under DownloadSlot with the current name and today's short date.
        AddDownloadedPattern(DownloadSlot, txtName.Text, Date.Today.ToShortDateString)
    End Sub

    Private Sub mSender_PatternTimedOut() Handles mSender.PatternTimedOut
        mWait.Abort()
        doBalloon(ml_string(1475, "Pattern Timed out"), 3)
    End Sub
    Private Sub mSender_GotError(ByVal msg As String) Handles mSender.GotError
        If Not IsNothing(mWait) Then
            mWait.Abort()
        End If
        MessageBoxEx.Show(msg, "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
    End Sub

    ''' <summary>
    ''' Blocks Enter and line feed keys, so notes stay on one line, matching the stripping in
    ''' txtNotes_TextChanged.
    ''' </summary>
    Private Sub txtNotes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNotes.KeyPress


        If Asc(e.KeyChar) = 13 Or Asc(e.KeyChar) = 10 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Copying the index into the stop combo makes the range symmetric around board 20, because
    ''' start is index plus 2 and stop is 38 minus index. Index 5 gives boards 7 to 33.
    ''' </summary>
    Private Sub drpFStart_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles drpFStart.SelectedIndexChanged
        drpFStop.SelectedIndex = drpFStart.SelectedIndex
    End Sub
    Private Sub drpRStart_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles drpRStart.SelectedIndexChanged
        drpRStop.SelectedIndex = drpRStart.SelectedIndex
    End Sub

    Private Sub Push_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PushPatternName.Click, PushPatternDropDown.Click, PushInitialSettings.Click, PushCmdFAdd.Click
        ' The help buttons turn off the start-up hint timer, so that hint does not appear after
        ' the user has asked for help.
        Timer1.Enabled = False
        Select Case CType(sender, NineRays.Windows.Forms.Magnetic.Push3DButton).Name
            Case Is = "PushPatternName"
                doBalloon(ml_string(1536, "Step 1: Give your pattern a name.") & vbCr & ml_string(1537, "Then Proceed to Initial Pattern Values Grid."), 7)
            Case Is = "PushInitialSettings"
                doBalloon(ml_string(1566, "Step 2: Edit Initial Pattern Values Then Proceed to the Forward Load Screen "), 7)
            Case Is = "PushCmdFAdd"
                doBalloon(ml_string(1540, "Step 3: Add Forward Load info using the combo boxes above the grid") & vbCr & ml_string(1541, " Then Proceed to Reverse Load Screen if needed."), 7)
            Case Is = "PushPatternDropDown"
                doBalloon(ml_string(1542, "Click on the Patterns Folder combo box") & vbCr & ml_string(1543, "to open Patterns stored in C:\TALMERA\Patterns"), 7)
            Case Is = "PushTransferType"
                doBalloon(ml_string(1544, "Fills Patterns Folder combo box with Patterns Named:") & vbCr & "Pattern.bru or Pattern.rol or Pattern.txt", 7)
        End Select
    End Sub
    ''' <summary>
    ''' Fires once, because it disables itself before showing the start-up hint.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        doBalloon(ml_string(1532, "TO BEGIN: Open Pattern from File Menu") & vbCr & ml_string(1533, "or Select Pattern In Patterns Folder") & vbCr & ml_string(1534, "or Select File-New Pattern") & vbCr & ml_string(1535, "or Read From Lane Machine."), 10)
    End Sub
    Private Sub cboPatternsFolder_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPatternsFolder.SelectedIndexChanged
        If Me.cboPatternsFolder.Text <> "" Then
            ' Patterns is indexed by the combo's selected index, so it must stay in the same order
            ' as the combo items that ListPatterns fills.
            OpenPatternFromDropDown(Patterns(cboPatternsFolder.SelectedIndex))
            System.Threading.Thread.Sleep(100)
        End If
    End Sub
    Private Sub mnuNewPattern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewPattern.Click
        NewPattern()
    End Sub
    Private Sub mnuSaveToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim msg As String
        Dim f As SaveFileDialog
        Dim res As DialogResult

        ' Validate returns an empty string when the pattern can be saved; otherwise its text is
        ' shown as the error. Any exception from SaveAs is reported only as a failed save.
        msg = mPattern.Validate
        f = New SaveFileDialog
        If msg = "" Then
            f.Filter = "Pattern Files (*.txt)|*.txt|All Files|*.*"
            res = f.ShowDialog()
            If f.FileName <> "" And res = Windows.Forms.DialogResult.OK Then
                Try
                    mPattern.SaveAs(f.FileName, CurrentMachine)
                    doBalloon(ml_string(1476, "Pattern Saved"), 3)
                Catch ex As Exception
                    doBalloon(ml_string(1477, "Pattern couldn't be saved"), 3)
                End Try
            End If
        Else
            MessageBoxEx.Show(msg, ml_string(844, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
        End If
    End Sub
    Private Sub mnuSavePattern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSavePattern.Click
        ' After saving, both folder combos and their lists are rebuilt so the saved file appears.
        ' EditDropBrush is cleared, which stops row 16 from following every later travel edit.
        SavePattern()
        ListPatterns("Patterns", cboPatternsFolder, Patterns)
        ListPatterns("PatternArchive", cboPatternArchive, PatternArchive)
        EditDropBrush = False
    End Sub
    Private Sub mnuSavePatternAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSavePatternAs.Click
        SavePatternAs()
        EditDropBrush = False
    End Sub
    Private Sub mnuOpenPattern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpenPattern.Click
        OpenPattern()
    End Sub
    Private Sub TransferBrushConversionToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransferBrushConversionToolStripMenuItem1.Click
        DoConversion()
    End Sub
    ''' <summary>
    ''' The three graph menus pass True, False and 2 to DoGraphs.
    ''' </summary>
    Private Sub mnuOverheadGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOverheadGraph.Click
        DoGraphs(True)
    End Sub
    Private Sub muCompositeGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles muCompositeGraph.Click
        DoGraphs(False)
    End Sub
    Private Sub mnu3DGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3DGraph.Click
        DoGraphs(2)
    End Sub
    ''' <summary>
    ''' Shows the pattern history as a modal dialog.
    ''' </summary>
    Private Sub mnuHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHistory.Click
        Dim ph As PatternHistory

        ph = New PatternHistory

        ph.ShowDialog()
    End Sub

End Class

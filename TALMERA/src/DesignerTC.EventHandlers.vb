' Event handlers for the pattern designer form. Each value typed into column 3 of the settings
' grid is copied into the shared mPattern object, and changes to the first three rows also rebuild
' the forward and reverse load grids, the paint, the composite graph and the ratios. Menu items
' open, save, move, delete and export patterns and refresh both pattern combo boxes afterwards.
' Events from mSender deliver or confirm a pattern on the lane machine and stop the mWait thread.
' mIsLoading suppresses the write-back handlers while the form is being filled, and mChanged
' records unsaved edits for the closing check.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.IO
Imports C1.Win.C1Chart
Imports SkySof
Imports System.Threading
Imports NineRays.Windows.Forms.Magnetic
Imports TALMERA.Jalmeria
Partial Public Class DesignerTC
    Inherits System.Windows.Forms.Form

#Region "Grid Routines"

    ''' <summary>
    ''' Opens the SetIntialPattern dialog for the clicked settings row, passing the row index, its
    ''' caption, its current value and the current travel (row 1) and reverse (row 2) values. On OK
    ''' the chosen value is written to column 3, which raises CellValueChanged and stores it in the
    ''' pattern.
    ''' </summary>
    Private Sub grdTCSettings_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdTCSettings.CellClick

        'cell click was not detecting if the user clicks in a textbox
        'this doesn't work, (as cell value is changed in the grid)
        'and the change is not detected with the Text_Leave event as it is a drop down box
        'if you get focus on the textbox, a click will detect the change
        'the problem is that it doesn't work if clicking right on the textbox the first time you click on it from a different window

        If grdTCSettings.Rows(e.RowIndex).IsNewRow Then Exit Sub
        Dim caption As String = grdTCSettings.Item(0, e.RowIndex).Value.ToString
        Dim curValue As String = grdTCSettings.Item(3, e.RowIndex).Value.ToString
        ' Travel and reverse are always read from fixed rows 1 and 2, whichever row was clicked,
        ' so the dialog can limit any setting against the current distances.
        Dim travel As Integer = grdTCSettings.Item(3, 1).Value
        Dim rTravel As Integer = grdTCSettings.Item(3, 2).Value

        Select Case caption

            ' Rows with a blank caption or the localized "Open" caption are not editable through
            ' the dialog, so this case does nothing.
            Case "", MLString.ml_string(1806, "Open")

            Case Else
                Dim x As New SetIntialPattern(e.RowIndex, caption, curValue, travel, rTravel)
                x.ShowDialog()
                If x.DialogResult = Windows.Forms.DialogResult.OK Then
                    grdTCSettings.Item(3, e.RowIndex).Value = x.ComboValue
                    ' Row 16 (advanced buffer drop) depends on the travel distance. With
                    ' EditDropBrush on it follows travel exactly; otherwise it is only pulled
                    ' down: travel set to 40 with row 16 at 45 makes row 16 40, while travel 50
                    ' leaves 45 unchanged.
                    If e.RowIndex = 1 Then  'travel distance
                        If EditDropBrush Then ' changing it changes the drop brush
                            grdTCSettings.Item(3, 16).Value = x.ComboValue
                        Else
                            If CInt(grdTCSettings.Item(3, e.RowIndex).Value) < CInt(grdTCSettings.Item(3, 16).Value) Then
                                grdTCSettings.Item(3, 16).Value = grdTCSettings.Item(3, e.RowIndex).Value
                            End If
                        End If
                    End If
                    grdTCSettings.Refresh()
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Maps each settings row to one mPattern property. Rows 0 to 2 also rebuild the dependent
    ''' views. Every change that is not left early ends by rewriting the initial pattern settings
    ''' file and setting mChanged; rows 1 and 2 can exit first, which skips both.
    ''' </summary>
    Private Sub grdTCSettings_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grdTCSettings.CellValueChanged
        Dim MessageText As String
        ' While a pattern is being loaded into the grid, its own values must not be written back
        ' into mPattern or saved as defaults.
        If mIsLoading Then Exit Sub

        Select Case e.RowIndex
            Case 0
                mPattern.FVPB = grdTCSettings.Item(3, e.RowIndex).Value

                ' The oil volume is also saved as the user's default at once, so it survives a
                ' restart even if the pattern is never saved.
                My.Settings.DefaultMicroliters = grdTCSettings.Item(3, e.RowIndex).Value
                My.Settings.Save()

                ' -1 marks a distance not yet chosen; the forward load combos are enabled only
                ' once travel is set, and the reverse combos only once a reverse distance is set.
                If CInt(grdTCSettings.Item(3, 1).Value) <> -1 Then
                    EnableLoadScreenCombos(0)
                End If

                If CInt(grdTCSettings.Item(3, 2).Value) <> -1 Then
                    EnableLoadScreenCombos(1)
                End If

                ' Views are rebuilt from the pattern in this order: both load grids, oil totals,
                ' paint, composite graph, ratios. Only this row recalculates oil totals.
                SetGrid(FpForward, mPattern.Forwards)
                SetGrid(FpReverse, mPattern.Reverses)
                CalculateOilTotals()
                DoPaint()
                PopulateCompositeGraph()
                Ratios()
            Case 1 'travel distance #42 IND 1588
                If CInt(grdTCSettings.Item(3, e.RowIndex).Value) = -1 Or mIsLoading Then
                    Exit Sub
                End If

                ' Any pending forward load edit is abandoned before the last forward load is
                ' changed underneath it.
                cmdFCancel.PerformClick()


                ' Index of the last forward load; it is -1 when there are no forward loads, and
                ' then nothing is adjusted.
                Dim IN_Forward As Integer = mPattern.Forwards.Count - 1


                If IN_Forward <> -1 Then
                    ' The last forward load always ends at the new travel distance.
                    mPattern.Forwards.Item(IN_Forward).EndFootage = grdTCSettings.Item(3, e.RowIndex).Value
                End If


                mPattern.FVPB = grdTCSettings.Item(3, 0).Value  'FVPB
                mPattern.Travel = grdTCSettings.Item(3, e.RowIndex).Value   'dist (physical mm distance)

                If CInt(grdTCSettings.Item(3, 0).Value) <> -1 Then   'fvpb

                    'enabled manual editing of forward if oil per bin is latched on
                    EnableLoadScreenCombos(0)
                End If

                'keep oil at 5 below the distance
                If (CInt(grdTCSettings.Item(3, 2).Value) <> -1) Then   'oil at
                    ' Reverse is kept at least 5 below travel: travel 40 with reverse 38 gives 40
                    ' - 38 = 2, which is under 5, so reverse becomes 35. Writing row 2 raises this
                    ' event again and runs the row 2 case with the new value.
                    If ((CInt(grdTCSettings.Item(3, e.RowIndex).Value) - CInt(grdTCSettings.Item(3, 2).Value)) < 5) Then
                        grdTCSettings.Item(3, 2).Value = (CInt(grdTCSettings.Item(3, e.RowIndex).Value) - 5).ToString
                    End If
                End If
                If Not mIsLoading Then
                    SetGrid(FpForward, mPattern.Forwards)
                    SetGrid(FpReverse, mPattern.Reverses)
                End If
                DoPaint()
                PopulateCompositeGraph()
                Ratios()

            Case 2 'reverse #43 IND 1589
                ' Any pending reverse load edit is abandoned before the reverse distance changes.
                cmdRCancel.PerformClick()

                ' Leaves early when the cell is empty or already matches mPattern.RTravel. This
                ' stops the nested events raised by the writes below from repeating the work.
                If grdTCSettings.Item(3, e.RowIndex).Value Is Nothing Or _
                (CStr(grdTCSettings.Item(3, e.RowIndex).Value) = mPattern.RTravel.ToString) Or mIsLoading Then
                    Exit Sub
                End If


                ' -1 in column 3 marks a setting not yet chosen. A reverse distance without a
                ' travel distance is reset to -1 and the user is warned.
                If CInt(grdTCSettings.Item(3, 1).Value) = -1 Then
                    MessageText = MLString.ml_string(1485, "You need to set a pattern distance first!")
                    doBalloon(MessageText, 3)
                    grdTCSettings.Item(3, e.RowIndex).Value = "-1"
                    Exit Sub
                Else
                    ' Reverse may not exceed travel: reverse 50 with travel 40 becomes 40. The
                    ' write raises this event again for row 2.
                    If CInt(grdTCSettings.Item(3, e.RowIndex).Value) > CInt(grdTCSettings.Item(3, 1).Value) Then
                        grdTCSettings.Item(3, e.RowIndex).Value = grdTCSettings.Item(3, 1).Value
                    End If
                End If

                ' A reverse distance left at -1 is not stored in the pattern.
                If CInt(grdTCSettings.Item(3, e.RowIndex).Value) = -1 Then
                    Exit Sub
                End If

                mPattern.RTravel = grdTCSettings.Item(3, e.RowIndex).Value
                If CInt(grdTCSettings.Item(3, 0).Value) <> -1 Then
                    EnableLoadScreenCombos(1)
                End If

                ' When the first reverse distance is set and no reverse loads exist, one reverse
                ' load is added with these fixed arguments, so the reverse grid is never empty
                ' once reverse is in use.
                If (mPattern.Reverses.Count = 0) Then
                    mPattern.Reverses.Add(2, 38, 0, 30, 2)
                End If

                ' Called after both travel values and the reverse list are settled, so the check
                ' sees the final state.
                mPattern.CheckForwardsAndReverse()

                If Not mIsLoading Then
                    SetGrid(FpForward, mPattern.Forwards)
                    SetGrid(FpReverse, mPattern.Reverses)
                End If

                DoPaint()
                PopulateCompositeGraph()
                Ratios()

            ' Rows 3 to 20 only copy column 3 into one pattern property each. No view is redrawn
            ' for them, but the settings file is still rewritten below.
            Case 3 'Clean oil FB
                mPattern.CleanOilBoth = grdTCSettings.Item(3, e.RowIndex).Value
            Case 4 'dist to end of lane
                mPattern.DistanceToEndOfLane = grdTCSettings.Item(3, e.RowIndex).Value  '12-1412
            Case 5 'no oil near fw
                mPattern.NoOilNearFouline = grdTCSettings.Item(3, e.RowIndex).Value  '15-1415

            Case 6 'start oil 16-1416
                mPattern.StartOil = grdTCSettings.Item(3, e.RowIndex).Value
            Case 7 'start cleaner 17-1417
                mPattern.StartCleaner = grdTCSettings.Item(3, e.RowIndex).Value
            Case 8 'drop squeegee 18-1418
                mPattern.DropSqueegee = grdTCSettings.Item(3, e.RowIndex).Value
            Case 9 'drop duster 19-1419
                mPattern.DropDuster = grdTCSettings.Item(3, e.RowIndex).Value
            Case 10 'open1 20-1420
                mPattern.Open1 = grdTCSettings.Item(3, e.RowIndex).Value
            Case 11 'last cleaner squirt 21-1421
                mPattern.LastCleanerSquirt = grdTCSettings.Item(3, e.RowIndex).Value
            Case 12 'lift duster 22-1422
                mPattern.LiftDuster = grdTCSettings.Item(3, e.RowIndex).Value
            Case 13 'stop duster #23-1423
                mPattern.StopDuster = grdTCSettings.Item(3, e.RowIndex).Value
            Case 14 'cleaning dist 24-1424
                mPattern.CleaningDistance = grdTCSettings.Item(3, e.RowIndex).Value
            Case 15 'buffer up stop delay 25-1425
                mPattern.BufferUpStopDelay = grdTCSettings.Item(3, e.RowIndex).Value
            Case 16 'advanced buffer drop 26-1426
                ' Row 16 feeds two properties with the same value. CellClick keeps that value at
                ' or below the travel distance.
                mPattern.AdvanceBufferDrop = grdTCSettings.Item(3, e.RowIndex).Value
                mPattern.DropBrushInReverse = grdTCSettings.Item(3, e.RowIndex).Value
            Case 17 'vacuum on location 17-1517
                mPattern.VacuumOnLocation = grdTCSettings.Item(3, e.RowIndex).Value
            Case 18 'Back End Strip Speed Adjustment  34-1524
                mPattern.BackEndStripSpeedAdjustment = grdTCSettings.Item(3, e.RowIndex).Value
            Case 19 'Open 4
                mPattern.Open4 = grdTCSettings.Item(3, e.RowIndex).Value
            Case 20 'Open 5
                mPattern.Open5 = grdTCSettings.Item(3, e.RowIndex).Value

        End Select


        ' Processes pending window messages, such as the repaints requested above, before the
        ' settings file is written.
        Application.DoEvents()

        ' Any failure while writing the initial settings is reported as a permissions problem, and
        ' mChanged is still set afterwards.
        Try
            CreateInitialPatternSettings()
        Catch ex As Exception
            doBalloon("You may not have permissions to access this Initial Patterns file. Check with your administrator.", 4)
        End Try
        mChanged = True

    End Sub

#End Region

#Region "Controls"

    ''' <summary>
    ''' Shared by the forward and reverse Loads combos. The fourth character of the sender's name
    ''' tells them apart: "drpFLoads" has "F" at index 3. For forward, any Loads choice other than
    ''' the first resets End to its first item and disables it, while the first choice re-enables
    ''' End and fills it with the travel distance. For reverse, End is always reset and enabled only
    ''' at the first Loads item.
    ''' </summary>
    Private Sub drpLoads_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    drpFLoads.SelectedIndexChanged, drpRLoads.SelectedIndexChanged

        If DirectCast(sender, System.Windows.Forms.ComboBox).Name.Substring(3, 1) = "F" Then
            If drpFLoads.SelectedIndex <> 0 Then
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
    ''' Notes are stored without carriage returns or line feeds, so "a", CR, LF, "b" becomes "ab".
    ''' Pasted multi-line text therefore ends up on one line, which the KeyPress handler cannot
    ''' prevent on its own.
    ''' </summary>
    Private Sub txtNotes_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNotes.TextChanged
        Dim ch As Char
        Dim strStripCrLf As String
        If mIsLoading Then Exit Sub
        strStripCrLf = ""
        For Each ch In txtNotes.Text
            If Asc(ch) <> 10 And Asc(ch) <> 13 Then strStripCrLf = strStripCrLf & ch.ToString
        Next

        mPattern.Notes = strStripCrLf  '31-c1385-IND1622'pag7
        mChanged = True
    End Sub

    Private Sub txtName_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.MouseHover
        ' A new balloon tooltip is created on every hover. The text joins three localized strings
        ' with a carriage return before the third.
        Dim CustomToolTip As New ToolTip() With {
           .AutoPopDelay = 7000, .InitialDelay = 50,
           .ReshowDelay = 50, .UseAnimation = True,
            .IsBalloon = True}
        CustomToolTip.SetToolTip(txtName, MLString.ml_string(1563, "Create or Edit Name ") + MLString.ml_string(1564, "Then Proceed to the Settings Grid ") & Chr(13) &
                                 MLString.ml_string(1565, " Set Oil Volume Forward Oil Distance Etc."))
    End Sub

    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        ' During loading the name box is filled from the pattern, so the change must not mark the
        ' pattern as edited.
        If mIsLoading Then Exit Sub 'Me is called from Me_GotPattern Event
        mPattern.Pattern = txtName.Text
        mChanged = True
    End Sub

    ''' <summary>
    ''' CheckChanged decides whether closing may go ahead; a False result cancels it. The lane
    ''' machine connection is closed only when the form really closes and a sender exists.
    ''' </summary>
    Private Sub Designer_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        e.Cancel = Not CheckChanged()
        If Not e.Cancel AndAlso mSender IsNot Nothing Then
            mSender.PLC.Close()
        End If
    End Sub

#End Region

#Region "Pattern Load From PLC Routines"
    'Pattern load from lane machine
    Private Sub mSender_GotPattern(ByVal pattern As TALMERA.Jalmeria.Pattern) Handles mSender.GotPattern
        ' The received pattern replaces the edited one and starts out unchanged, so closing
        ' straight away does not prompt to save.
        mPattern = pattern
        mChanged = False

        ' Every mSender event stops the mWait thread first, if one was started, because the
        ' transfer it waits for has ended.
        If Not IsNothing(mWait) Then
            mWait.Abort()
        End If

        ' Me.Invoke runs both delegates on the form's thread, in this order, and waits for each to
        ' finish.
        Me.Invoke(mi)
        Me.Invoke(gr)

    End Sub

    ''' <summary>
    ''' After a successful download, the download slot, pattern name and today's date are recorded
    ''' through AddDownloadedPattern.
    ''' </summary>
    Private Sub mSender_PatternSent() Handles mSender.PatternSent

        If Not IsNothing(mWait) Then
            mWait.Abort()
        End If
        doBalloon(MLString.ml_string(1474, "Download Complete!"), 3)

        'Update did download label on home frm

        AddDownloadedPattern(DownloadSlot, txtName.Text, Date.Today.ToShortDateString)
    End Sub

    Private Sub mSender_PatternTimedOut() Handles mSender.PatternTimedOut

        If Not IsNothing(mWait) Then
            mWait.Abort()
        End If
        doBalloon(MLString.ml_string(1475, "Pattern Timed out"), 3)
    End Sub

    Private Sub mSender_GotError(ByVal msg As String) Handles mSender.GotError

        If Not IsNothing(mWait) Then
            mWait.Abort()
        End If

        ' The lane machine's error text is shown as is, with an error icon and the English
        ' language setting.
        MessageBoxEx.Show(msg, "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
    End Sub

#End Region

    Private Sub txtNotes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNotes.KeyPress
        ' Blocks Enter (character 13 or 10) in the notes box so notes stay on one line while
        ' typing.
        If Asc(e.KeyChar) = 13 Or Asc(e.KeyChar) = 10 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Picking a forward start moves the forward stop to the same index; the reverse pair below
    ''' works the same way.
    ''' </summary>
    Private Sub drpFStart_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles drpFStart.SelectedIndexChanged
        drpFStop.SelectedIndex = drpFStart.SelectedIndex
    End Sub

    Private Sub drpRStart_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles drpRStart.SelectedIndexChanged
        drpRStop.SelectedIndex = drpRStart.SelectedIndex
    End Sub

#Region "Toolstrip Tree"
    ''' <summary>
    ''' Help buttons show the balloon for their step. Timer1 is stopped first so the startup hint
    ''' cannot appear on top of it.
    ''' </summary>
    Private Sub Push_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles PushPatternName.Click, PushPatternDropDown.Click, PushInitialSettings.Click, PushCmdFAdd.Click
        Timer1.Enabled = False
        Select Case DirectCast(sender, NineRays.Windows.Forms.Magnetic.Push3DButton).Name
            Case "PushPatternName"
                doBalloon(MLString.ml_string(1536, "Step 1: Give your pattern a name.") & Chr(13) &
                          MLString.ml_string(1537, "Then Proceed to Initial Pattern Values Grid."), 7)
            Case "PushInitialSettings"
                doBalloon(MLString.ml_string(1566, "Step 2: Edit Initial Pattern Values Then Proceed to the Forward Load Screen "), 7)
            Case "PushCmdFAdd"
                doBalloon(MLString.ml_string(1540, "Step 3: Add Forward Load info using the combo boxes above the grid") & Chr(13) &
                          MLString.ml_string(1541, " Then Proceed to Reverse Load Screen if needed."), 7)
            Case "PushPatternDropDown"
                doBalloon(MLString.ml_string(1542, "Click on the Patterns Folder combo box") & Chr(13) &
                          MLString.ml_string(1543, "to open Patterns stored in C:\TALMERA\Patterns"), 7)


            Case "PushTransferType"
                doBalloon(MLString.ml_string(1544, "Fills Patterns Folder combo box with Patterns Named:") & Chr(13) &
                "Pattern.bru or Pattern.rol or Pattern.txt", 7)

        End Select
    End Sub

    ''' <summary>
    ''' Timer1 fires once: it disables itself on the first tick and then shows the starting hint for
    ''' 10.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        doBalloon(MLString.ml_string(1532, "TO BEGIN: Open Pattern from File Menu") & Chr(13) &
                  MLString.ml_string(1533, "or Select Pattern In Patterns Folder") & Chr(13) &
                  MLString.ml_string(1534, "or Select File-New Pattern") & Chr(13) &
                  MLString.ml_string(1535, "or Read From Lane Machine."), 10)

    End Sub
#End Region

#Region "Menu Items"
    ''' <summary>
    ''' The combo's selected index is also the index into Patterns, so the list and the combo items
    ''' must stay in the same order. The path is stored only after the pattern has been opened.
    ''' </summary>
    Private Sub cboPatternsFolder_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPatternsFolder.SelectedIndexChanged
        If cboPatternsFolder.Text <> "" Then
            OpenPatternFromDropDown(Patterns(cboPatternsFolder.SelectedIndex))
            mPatternPath = Patterns(cboPatternsFolder.SelectedIndex)
            Thread.Sleep(100)
        End If
    End Sub

    ''' <summary>
    ''' Same as the patterns folder combo, but reads from PatternArchive.
    ''' </summary>
    Private Sub cboPatternArchive_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPatternArchive.SelectedIndexChanged
        If cboPatternArchive.Text <> "" Then
            OpenPatternFromDropDown(PatternArchive(cboPatternArchive.SelectedIndex))
            mPatternPath = PatternArchive(cboPatternArchive.SelectedIndex)
            Thread.Sleep(100)
        End If
    End Sub

    Private Sub mnuNewPattern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewPattern.Click
        NewPattern()
    End Sub
    ''' <summary>
    ''' Validate returns an empty string for a complete pattern and an error message otherwise. The
    ''' file is written for CurrentMachine only when a name was chosen and the dialog returned OK;
    ''' any save exception only shows a balloon.
    ''' </summary>
    Private Sub mnuSaveToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim sDialogResultErrorMsg As String = mPattern.Validate()
        Dim x As SaveFileDialog = New SaveFileDialog()
        Dim y As DialogResult

        If sDialogResultErrorMsg = "" Then

            x.Filter = "Pattern Files (*.txt)|*.txt|All Files|*.*"
            y = x.ShowDialog()
            If (x.FileName <> "" And y = Windows.Forms.DialogResult.OK) Then
                Try
                    mPattern.SaveAs(x.FileName, CurrentMachine)
                    doBalloon(MLString.ml_string(1476, "Pattern Saved"), 3)
                Catch ex As Exception
                    doBalloon(MLString.ml_string(1477, "Pattern couldn't be saved"), 3)
                End Try
            End If
        Else
            MessageBoxEx.Show(sDialogResultErrorMsg, MLString.ml_string(844, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
        End If
    End Sub
    ''' <summary>
    ''' Both combo boxes are listed again so a newly saved file appears in them, and drop brush
    ''' editing is turned off.
    ''' </summary>
    Private Sub mnuSavePattern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSavePattern.Click
        SavePattern()
        ListPatterns("Patterns", cboPatternsFolder, Patterns)
        ListPatterns("PatternArchive", cboPatternArchive, PatternArchive)
        EditDropBrush = False
    End Sub
    Private Sub mnuSavePatternAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSavePatternAs.Click
        ' The literal text "Pattern Name" counts as unnamed, so Save As is refused.
        If Trim(txtName.Text) = "Pattern Name" Then
            doBalloon("Pattern Must Have a Name", 3)
        Else
            Dim x As New SaveAs(txtName.Text, mPattern.Path, mPattern)
            x.ShowDialog()
            ListPatterns("Patterns", cboPatternsFolder, Patterns)
            ListPatterns("PatternArchive", cboPatternArchive, PatternArchive)
            EditDropBrush = False
        End If

    End Sub
    ''' <summary>
    ''' The name box is copied into the pattern before Validate runs. After confirmation the file is
    ''' deleted only if it exists, but a new empty pattern is started in either case.
    ''' </summary>
    Private Sub mnuDeletePattern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeletePattern.Click
        mPattern.Pattern = (txtName.Text)

        If mPattern.Validate = "" Then
            If (DoQuestionBalloon("Are you sure you want to delete this pattern?" & Chr(13) & _
                                  "( it will be erased from your computer") = Windows.Forms.DialogResult.Yes) Then
                If Not mPattern Is Nothing Then
                    If IO.File.Exists(mPattern.Path) Then
                        IO.File.Delete(mPattern.Path)

                        ListPatterns("Patterns", cboPatternsFolder, Patterns)
                        ListPatterns("PatternArchive", cboPatternArchive, PatternArchive)
                    End If
                End If
                NewPattern()
            End If
        Else
            doBalloon("Pattern Incomplete", 5)
        End If

    End Sub
    ''' <summary>
    ''' Unless the move dialog is cancelled, both lists are refreshed and the pattern is reopened
    ''' from its new location, frm.MovePath.
    ''' </summary>
    Private Sub mnuMovePattern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMovePattern.Click
        mPattern.Pattern = (txtName.Text)

        If mPattern.Validate = "" Then
            Dim frm As New MovePattern(mPattern.Path)
            frm.ShowDialog()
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
    Private Sub TransferBrushConversionToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransferBrushConversionToolStripMenuItem1.Click
        DoConversion()
    End Sub
    Private Sub mnuOverheadGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOverheadGraph.Click
        DoGraphs(True)
    End Sub
    Private Sub muCompositeGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles muCompositeGraph.Click
        DoGraphs(False)
    End Sub
    Private Sub mnuHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHistory.Click
        Dim x As PatternHistory
        x = New PatternHistory
        x.ShowDialog()
    End Sub
    Private Sub mnuTapeGraphs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTapeGraphs.Click
        ' Enabled only while tapePathandName names the open pattern's tape file.
        Dim frm As New CompareTapes
        frm.TapePath = tapePathandName
        frm.ShowDialog()
    End Sub
    ''' <summary>
    ''' Exports the pattern to a copy of the Pattern.xls template saved as
    ''' Patterns\&lt;name&gt;.xls. An existing export is deleted first; if the delete fails, the
    ''' file is taken to be open elsewhere and the export stops. Nothing happens when there are no
    ''' forward loads.
    ''' </summary>
    Private Sub mnuExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExcel.Click
        Dim strBrush As String = ""
        Dim fo As Integer = 0
        Dim vo As Integer = 0
        Dim ro As Integer = 0

        If FpForward.Sheets(0).RowCount = 0 Then Exit Sub

        If IO.File.Exists(AppPath() & "Patterns\" & txtName.Text & ".xls") Then
            Try
                IO.File.Delete(AppPath() & "Patterns\" & txtName.Text & ".xls")
            Catch ex As Exception
                MsgBox(MLString.ml_string(1529, "A spreadsheet named ") & txtName.Text & MLString.ml_string(1530, " is already open.") & vbCr + _
       MLString.ml_string(1531, "Close the spreadsheet and export again"))

                Exit Sub
            End Try
        End If

        ' The template is opened and the cells about to be filled are cleared first, so values
        ' from an earlier export do not remain.
        oExcel.OpenWorkbook(Me, AppPath() & "Pattern.xls", "Pattern", False, "5658", "5658", False)
        With oExcel
            .ClearCells("G1:G1")
            .ClearCells("J8:J8")
            .ClearCells("C8:C8")
            .ClearCells("J29:J29")
            .ClearCells("B11:E25")
            .ClearCells("B32:E46")
            .ClearCells("H8:H8")
            .ClearCells("I8:I8")
            .SingleLineTextToExcel(txtName.Text, 1, SkySof.Excel.ColType.Menu)

            ' Travel (row 1) and reverse (row 2) go to sheet rows 8 and 29, and the oil volume
            ' (row 0) to row 8.
            .SingleLineTextToExcel(grdTCSettings.Item(3, 1).Value.ToString, 8, SkySof.Excel.ColType.TotalGallons)
            .SingleLineTextToExcel(grdTCSettings.Item(3, 2).Value.ToString, 29, SkySof.Excel.ColType.TotalGallons)

            .SingleLineTextToExcel(grdTCSettings.Item(3, 0).Value.ToString, 8, SkySof.Excel.ColType.Drums)

            ' Forward loads fill sheet rows from 11 and reverse loads from 32, with grid columns 0
            ' to 3 going to sheet columns 2 to 5.
            For row As Integer = 0 To FpForward.Sheets(0).RowCount - 1
                For col As Integer = 0 To 3
                    Dim lengthVar As Integer = Len(FpForward.Sheets(0).GetText(row, col))
                    If col <= 1 Then
                        ' Columns 0 and 1 lose their last character, so a 4-character cell text is
                        ' written as its first 3 characters.
                        strBrush = FpForward.Sheets(0).GetText(row, col).Substring(0, lengthVar - 1)
                        .SingleLineTextToExcel(strBrush, row + 11, col + 2)
                    Else
                        strBrush = FpForward.Sheets(0).GetText(row, col)
                        .SingleLineTextToExcel(strBrush, row + 11, col + 2)
                    End If
                Next
            Next
            For row As Integer = 0 To FpReverse.Sheets(0).RowCount - 1
                For col As Integer = 0 To 3
                    Dim lengthVar As Integer = Len(FpReverse.Sheets(0).GetText(row, col))
                    If col <= 1 Then
                        strBrush = FpReverse.Sheets(0).GetText(row, col).Substring(0, lengthVar - 1)
                        .SingleLineTextToExcel(strBrush, row + 32, col + 2)
                    Else
                        strBrush = FpReverse.Sheets(0).GetText(row, col)
                        .SingleLineTextToExcel(strBrush, row + 32, col + 2)
                    End If
                Next
            Next
            ' Counts forward rows whose column 2 is 0. At the second such row, column 6 of the row
            ' above goes to the Bin cell of row 8; at the third, it goes to the ItemNumber cell.
            ' With zeros at rows 3, 7 and 9, rows 6 and 8 supply the two values.
            For row As Integer = 0 To FpForward.Sheets(0).RowCount - 1

                If CInt(FpForward.Sheets(0).GetText(row, 2)) = 0 Then
                    fo += 1
                    If fo = 2 Then
                        vo = FpForward.Sheets(0).GetText(row - 1, 6)
                        .SingleLineTextToExcel(vo, 8, SkySof.Excel.ColType.Bin)
                    End If
                    If fo = 3 Then
                        ro = FpForward.Sheets(0).GetText(row - 1, 6)
                        .SingleLineTextToExcel(ro, 8, SkySof.Excel.ColType.ItemNumber)
                    End If
                End If

            Next

            .SaveWorkbook(AppPath() & "Patterns\" & txtName.Text & ".xls", "", "")
        End With
    End Sub
    ''' <summary>
    ''' Toggles help based on the menu's current text. The choice is saved to settings and shows or
    ''' hides all four help buttons together with ShowToolTips.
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
    Private Sub mnu3DGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3DGraph.Click
        DoGraphs(2)
    End Sub

#End Region

#Region "Context Menu"
    ''' <summary>
    ''' Needs a selected forward row. The forward combos are prepared and the Add button switches to
    ''' insert mode with Cancel enabled; any exception is ignored without a message.
    ''' </summary>
    Private Sub InsertRowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertRowToolStripMenuItem.Click
        Try
            If FpForward.ActiveSheet.GetSelection(0).Row < 0 Then
                doBalloon(MLString.ml_string(1484, "Invalid row selection"), 3)
                Exit Sub
            End If
            SetLoadScreenCombos(0)
            cmdFAdd.Text = "Insert Load"
            cmdFCancel.Enabled = True
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Prepares an insert into the reverse grid: the combos go back to their first items, Loads to
    ''' its second, and Add switches to insert mode. A missing selection simply leaves.
    ''' </summary>
    Private Sub InsertRowToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertRowToolStripMenuItem2.Click
        Try
            If FpReverse.ActiveSheet.GetSelection(0).Row < 0 Then Exit Sub
            drpRStart.SelectedIndex = 0
            drpRStop.SelectedIndex = 0
            drpRLoads.SelectedIndex = 1
            drpRSpeed.SelectedIndex = 0
            cmdRAdd.Text = "Insert Load"
            cmdRCancel.Enabled = True
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Removes the selected forward load from the pattern, then rebuilds the forward grid, paint,
    ''' composite graph and ratios. Any exception shows the invalid selection balloon.
    ''' </summary>
    Private Sub DeleteRowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteRowToolStripMenuItem.Click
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
            doBalloon(MLString.ml_string(1484, "Invalid row selection"), 3)
        End Try
    End Sub

#End Region


End Class

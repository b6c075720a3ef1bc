' Together these members edit a lane-machine pattern held in mPattern and keep the form's views of
' it in step. The slot menu handlers send the pattern to a PLC slot or read one back, but only
' after a firmware check passes. OpenPatternFromDropDown loads a file into mPattern and fills the
' settings grid, the four load spreads, the composite chart and the FpLane graphic. The load-entry
' buttons add, insert or edit forward and reverse loads, then redraw everything from mPattern.
' DoGraphs opens the graph dialog while a second thread shows a wait form, and the two share mWait
' and mMessage.
Imports Kjs.AppLife.Update.Controller
Imports System.Threading

Partial Public Class DesignerTC
    Inherits System.Windows.Forms.Form

#Region "dimension variables"
#End Region

#Region "ML"
#End Region

#Region "Menu Item Selection"

    'Thread Packet
    Public Sub mnu_Sendslot_ItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Sending stops unless the PLC check on "16100" passes. On refusal the thread in mWait,
        ' which DoGraphs starts to show the wait form, is aborted if one exists.
        If Not mSender.PLC.ReadThoughtware("16100", 3) Then
            doBalloon(ml_string(1487, "Thoughtware in Lane Machine and KOSI must Match"), 5)
            If Not IsNothing(mWait) Then mWait.Abort()
            Exit Sub
        End If

        ''send menu to PLC
        Dim MenuItemTextSelected As String = CType(sender, ToolStripMenuItem).Text

        Dim slotNum As Integer = 0
        Try
            ''slot number conversion
            For i As Integer = 0 To MenuItemTextSelected.Length - 1
                ' The slot number is taken from the first digit to the end of the menu text, so
                ' the digits must end the text or CInt throws and the Catch below reports it. For
                ' example, "Slot 3" gives CInt("0" & "3") = 3, and "Slot 12" gives 12 at the first
                ' digit.
                If Char.IsDigit(MenuItemTextSelected(i)) Then
                    slotNum = CInt(CStr(slotNum) & CStr(CInt(MenuItemTextSelected.Substring(i))))

                    ' DownloadSlot is rewritten as text each time a digit is parsed, so it holds
                    ' the same value that is passed to SendPattern.
                    DownloadSlot = slotNum.ToString

                    ' Leaving the loop once the number has two digits stops the next digit from
                    ' being appended. Without it, "Slot 12" would continue to "12" & "2" = 122.
                    If slotNum > 9 Then Exit For
                End If
            Next

            Dim ValidateResult As String

            ValidateResult = mPattern.Validate()
            ' Validate returns an empty string for a valid pattern and otherwise returns the
            ' message text that is shown to the user.
            If ValidateResult = "" Then
                ' The pattern arrays are filled from mPattern before SendPattern runs, so the PLC
                ' receives the current edits.
                PopulatePatternArrays()
                SendPattern(slotNum)
            Else
                MessageBox.Show(ValidateResult, ml_string(844, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As System.Exception
            ' This also catches conversion failures from the slot parsing above, and they are
            ' shown as a pattern error.
            MessageBox.Show(ex.Message, ml_string(844, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'Thread Packet
    Public Sub mnu_Readslot_ItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ''read menu from PLC
        If Not mSender.PLC.ReadThoughtware("16100", 3) Then
            ' This is the same firmware gate as for sending: a mismatch shows the balloon, aborts
            ' any wait thread and reads nothing.
            doBalloon(ml_string(1487, "Thoughtware in Lane Machine and KOSI must Match"), 5)
            If Not IsNothing(mWait) Then mWait.Abort()
            Exit Sub
        End If
        Dim MenuItemTextSelected As String = CType(sender, ToolStripMenuItem).Text
        Dim slotNum As Integer = 0
        Try
            ''slot number conversion
            For i As Integer = 0 To MenuItemTextSelected.Length - 1
                If Char.IsDigit(MenuItemTextSelected(i)) Then
                    ' The slot number is parsed the same way as in mnu_Sendslot_ItemClick, but
                    ' DownloadSlot is left unchanged.
                    slotNum = CInt(CStr(slotNum) & CStr(CInt(MenuItemTextSelected.Substring(i))))
                    If slotNum > 9 Then Exit For
                End If
            Next
            ' The read goes ahead when CheckChanged returns True, or otherwise when
            ' OpenNextPattern is True. OpenPatternFromDropDown uses the same gate before it
            ' replaces mPattern.
            If CheckChanged() Then
                ReadPattern(slotNum)
            Else
                If OpenNextPattern Then ReadPattern(slotNum)
            End If
        Catch ex As System.Exception
            MessageBox.Show(ex.Message, ml_string(844, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' All four spreads get the same nine column widths, indexed 0 to 8. Keep a width change
    ''' identical in all four so the editable and read-only spreads line up column for column.
    ''' </summary>
    Private Sub LoadForwardReverseGridWidths()
        ' Left spread (for writing to spreadsheet)
        FpForward.Sheets(0).Columns(0).Width = 38
        FpForward.Sheets(0).Columns(1).Width = 38
        FpForward.Sheets(0).Columns(2).Width = 40
        FpForward.Sheets(0).Columns(3).Width = 40
        FpForward.Sheets(0).Columns(4).Width = 52
        FpForward.Sheets(0).Columns(5).Width = 32
        FpForward.Sheets(0).Columns(6).Width = 32
        FpForward.Sheets(0).Columns(7).Width = 32
        FpForward.Sheets(0).Columns(8).Width = 40
        FpReverse.Sheets(0).Columns(0).Width = 38
        FpReverse.Sheets(0).Columns(1).Width = 38
        FpReverse.Sheets(0).Columns(2).Width = 40
        FpReverse.Sheets(0).Columns(3).Width = 40
        FpReverse.Sheets(0).Columns(4).Width = 52
        FpReverse.Sheets(0).Columns(5).Width = 32
        FpReverse.Sheets(0).Columns(6).Width = 32
        FpReverse.Sheets(0).Columns(7).Width = 32
        FpReverse.Sheets(0).Columns(8).Width = 40

        ' Right spread (Shown to operator)
        grdForwardReadOnly.Sheets(0).Columns(0).Width = 38
        grdForwardReadOnly.Sheets(0).Columns(1).Width = 38
        grdForwardReadOnly.Sheets(0).Columns(2).Width = 40
        grdForwardReadOnly.Sheets(0).Columns(3).Width = 40
        grdForwardReadOnly.Sheets(0).Columns(4).Width = 52
        grdForwardReadOnly.Sheets(0).Columns(5).Width = 32
        grdForwardReadOnly.Sheets(0).Columns(6).Width = 32
        grdForwardReadOnly.Sheets(0).Columns(7).Width = 32
        grdForwardReadOnly.Sheets(0).Columns(8).Width = 40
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
    ''' FpLane is painted in passes, and later passes overwrite earlier ones. Travel position t is
    ''' drawn on row 59 - t, and graph columns 2 to 38 are drawn on sheet columns 1 to 37.
    ''' </summary>
    Private Sub DoPaint()
        Dim red As Integer = 0
        Dim green As Integer = 0
        Dim Blue As Integer = 255
        'first paint the lane base
        'clear out old tape path data
        'Preview the tape path on Tactile machine graphic
        For r = 1 To 55
            For c As Integer = 1 To 37
                ' The base colour is applied to rows 59 down to 5 over columns 1 to 37, which
                ' clears any tape path painted earlier.
                FpLane.ActiveSheet.Cells(60 - r, c).BackColor = Color.FromArgb(253, 209, 119)
            Next
        Next
        'paint the cleaning path blue 
        For travel As Integer = 1 To mPattern.Travel

            ' Each step of travel adds 10 to red and green while blue stays at 255. Row 59 gets
            ' (10,10,255), row 58 gets (20,20,255), and from the 26th step on the colour is capped
            ' at (255,255,255). The green value here is never 0.
            green = green + 10
            red = red + 10

            For col As Integer = 1 To 37
                If green > 255 Then green = 255
                If red > 255 Then red = 255
                FpLane.ActiveSheet.Cells(60 - travel, col).BackColor = Color.FromArgb(red, green, Blue)
            Next
        Next
        'show graph setting on lane machine graphic
        For travel As Integer = 0 To mPattern.Travel
            'add cleaning lanes on lane machine
            For col As Integer = 2 To 38
                ' Every graph value from 1 to 3 is marked with pure blue (0,0,255) for now. Its
                ' zero green is the only way the gradient pass below finds graph cells, because
                ' neither the base colour nor the first gradient has green 0.
                Select Case mPattern.GetGraph(col, travel)
                    Case 1 'Liquid
                        FpLane.ActiveSheet.Cells(59 - travel, col - 1).BackColor = Color.FromArgb(0, 0, 255)
                    Case 2 'Liquid and transfer buffing
                        FpLane.ActiveSheet.Cells(59 - travel, col - 1).BackColor = Color.FromArgb(0, 0, 255)
                    Case 3 'transfer buffing
                        FpLane.ActiveSheet.Cells(59 - travel, col - 1).BackColor = Color.FromArgb(0, 0, 255)
                End Select
            Next
        Next

        'gradient bottom to top on cleaning path
        For col As Integer = 2 To 38
            For travel = 0 To mPattern.Travel
                red = 0
                green = 55
                Dim i As Double = (red - FpLane.ActiveSheet.Cells(59 - travel, col - 1).BackColor.R)
                Dim cellGreen As Double = FpLane.ActiveSheet.Cells(59 - travel, col - 1).BackColor.G
                Dim j As Double = (Blue - FpLane.ActiveSheet.Cells(59 - travel, col - 1).BackColor.B)
                Dim x As Double = FpLane.ActiveSheet.Cells(59 - travel - 1, col - 1).BackColor.R
                Dim y As Double = FpLane.ActiveSheet.Cells(59 - travel - 1, col - 1).BackColor.G
                Dim z As Double = FpLane.ActiveSheet.Cells(59 - travel - 1, col - 1).BackColor.B

                ' The pass triggers on a marked cell (green 0) whose cell one row up is not
                ' marked, which is the upper end of a run of graph cells. From there up to Travel,
                ' the column is repainted with a second gradient.
                If (y <> 0 And cellGreen = 0) Then
                    For t As Integer = travel To mPattern.Travel
                        ' The gradient restarts at red 0 and green 55 for each cell checked. The
                        ' first repainted cell is (7,62,255), then (14,69,255), and so on; green
                        ' caps at 255 after 29 steps and red after 37. Cells repainted here no
                        ' longer have green 0, so the same run does not trigger twice.
                        red = red + 7
                        green = green + 7

                        If red > 255 Then red = 255
                        If green > 255 Then green = 255
                        FpLane.ActiveSheet.Cells(59 - t, col - 1).BackColor = Color.FromArgb(red, green, 255)

                    Next
                End If
            Next
        Next


        For travel As Integer = 0 To mPattern.Travel   'add color
            For col As Integer = 2 To 38
                ' The final pass gives graph cells their real colours over the gradients: 1
                ' DarkTurquoise, 2 MediumBlue, 3 DarkBlue. Cells with any other value keep their
                ' gradient colour.
                Select Case mPattern.GetGraph(col, travel)
                    Case 1 'Liquid
                        FpLane.ActiveSheet.Cells(59 - travel, col - 1).BackColor = Color.DarkTurquoise
                    Case 2 'Liquid and transfer buffing
                        FpLane.ActiveSheet.Cells(59 - travel, col - 1).BackColor = Color.MediumBlue
                    Case 3 'transfer buffing
                        FpLane.ActiveSheet.Cells(59 - travel, col - 1).BackColor = Color.DarkBlue
                End Select
            Next
        Next
        'paint the check marks gray
        For col As Integer = 0 To 38
            ' Row 60 lies below the travel rows, and columns 0 to 38 there are painted gray.
            FpLane.ActiveSheet.Cells(60, col).BackColor = Color.Gray
        Next
    End Sub
    ''' <summary>
    ''' Loads a pattern file selected from the drop-down into mPattern, then rebuilds every view of
    ''' it on the form.
    ''' </summary>
    Private Sub OpenPatternFromDropDown(ByVal Path As String)
        If CheckChanged() = False And OpenNextPattern = False Then Exit Sub

        EditDropBrush = False
        grdTCSettings.Enabled = True
        mIsLoading = True

        Dim oTempPattern As Jalmeria.Pattern
        ' The file is first opened into a throwaway Pattern. If that throws, the balloon is shown
        ' and the method returns before mPattern or any grid is touched.
        Try
            oTempPattern = New Jalmeria.Pattern(mMath)
            oTempPattern.OpenPatternFromFile(Path, False)
        Catch ex As Exception
            If mIsLoading = True Then
                doBalloon(ml_string(1482, "Invalid Pattern File"), 3)
            End If
            mIsLoading = False
            Exit Sub
        End Try

        ' mPattern is only reloaded after the trial open has succeeded.
        mPattern.OpenPatternFromFile(Path, True)

        txtName.Text = mPattern.Pattern
        tapePathandName = AppPath() & "Tapes\" & txtName.Text & ".xml" 'preview tape path on graph page
        Dim tapeNAME As String = ""
        'check to see if saved tape exits
        'if it does then put path in 
        'else clear tape textbox
        If Not System.IO.File.Exists(tapePathandName) Then
            tapePathandName = ""
        Else
            ' The tape name is the file name after the last backslash with its four-character
            ' ".xml" suffix removed. For example, "...\Tapes\House.xml" gives "House", so it
            ' matches the pattern name when the pattern's tape file exists.
            Dim iStart As Integer = tapePathandName.LastIndexOf("\") + 1
            Dim iEnd As Integer = tapePathandName.LastIndexOf(".") + 1
            Dim ext As String = tapePathandName.Substring(iEnd)
            tapeNAME = tapePathandName.Substring(iStart)
            tapeNAME = tapeNAME.Substring(0, tapeNAME.Length - 4)
        End If
        'ENABLE MENU PER PATTERN
        'This will prevent graphing of another pattern tape path

        If mPattern.Pattern = tapeNAME Then
            ' Tape graphing is enabled only when this pattern's own tape file was found, so
            ' another pattern's tape path cannot be graphed.
            mnuTapeGraphs.Enabled = True

        Else
            mnuTapeGraphs.Enabled = False
            tapePathandName = "" 'reset tapePathandName variable for graphing tape path
        End If
        txtNotes.Text = mPattern.Notes
        ' Column 3 of rows 0 to 20 holds the pattern settings in this fixed order. Moving a row
        ' means changing every place that reads these cells by index.
        With Me.grdTCSettings
            .Item(3, 0).Value = mPattern.FVPB
            .Item(3, 1).Value = mPattern.Travel
            .Item(3, 2).Value = mPattern.RTravel
            .Item(3, 3).Value = mPattern.CleanOilBoth
            .Item(3, 4).Value = mPattern.DistanceToEndOfLane
            .Item(3, 5).Value = mPattern.NoOilNearFouline
            .Item(3, 6).Value = mPattern.StartOil
            .Item(3, 7).Value = mPattern.StartCleaner
            .Item(3, 8).Value = mPattern.DropSqueegee
            .Item(3, 9).Value = mPattern.DropDuster
            .Item(3, 10).Value = mPattern.Open1
            .Item(3, 11).Value = mPattern.LastCleanerSquirt
            .Item(3, 12).Value = mPattern.LiftDuster
            .Item(3, 13).Value = mPattern.StopDuster
            .Item(3, 14).Value = mPattern.CleaningDistance
            .Item(3, 15).Value = mPattern.BufferUpStopDelay
            .Item(3, 16).Value = mPattern.DropBrushInReverse
            .Item(3, 17).Value = mPattern.VacuumOnLocation
            .Item(3, 18).Value = mPattern.BackEndStripSpeedAdjustment
            .Item(3, 19).Value = mPattern.Open4
            .Item(3, 20).Value = mPattern.Open5
            .Refresh()
        End With

        ' The forward and reverse loads fill both the editable spreads and the read-only spreads
        ' shown to the operator.
        SetGrid(FpForward, mPattern.Forwards)
        SetGrid(FpReverse, mPattern.Reverses)

        ' populate buffing grid as well
        SetGrid(grdForwardReadOnly, mPattern.Forwards)
        SetGrid(grdReverseReadOnly, mPattern.Reverses)

        SetLoadScreenCombos(0)
        SetLoadScreenCombos(1)
        'redo label
        cmdFAdd.Text = "Add"
        EnableLoadScreenCombos(0)
        cmdFCancel.Enabled = False
        cmdRAdd.Text = "Add"
        EnableLoadScreenCombos(1)
        cmdRCancel.Enabled = False
        ' The flags are cleared only after every grid has been filled. Any change events raised
        ' while loading therefore run with mIsLoading set, and the freshly loaded pattern starts
        ' out unchanged.
        mIsLoading = False
        mChanged = False
        Ratios()
        'paint both lane and card machine composite graph data after pattern is loaded
        PopulateCompositeGraph()
        DoPaint()
        ' The path is saved at once, so the last opened pattern is recorded even if the form later
        ' closes abnormally.
        My.Settings.LastPatternOpened = Path
        My.Settings.Save()
        If Path.Contains("Patterns") Then
            lblPatternName.Text = "Pattern Name: from Patterns Folder"
        End If

        ' This check runs after the "Patterns" check, so a path containing both folder names shows
        ' the PatternArchive label.
        If Path.Contains("PatternArchive") Then
            lblPatternName.Text = "Pattern Name: from PatternArchive Folder"
        End If

        If Not (Path.Contains("Patterns") Or Path.Contains("PatternArchive")) Then
            lblPatternName.Text = "Pattern Name: from user Local Folder"
        End If
    End Sub

    ''' <summary>
    ''' The pattern is validated first. A background thread then shows the wait form while the
    ''' GraphsC dialog is built and shown modally. mMessage must be set before the thread starts,
    ''' because DoWait reads it. The thread object is handed to GraphsC, and overhead selects tab 0,
    ''' otherwise tab 1.
    ''' </summary>
    Private Sub DoGraphs(ByVal overhead As Boolean)
        Dim sErrorMessage As String = mPattern.Validate

        If sErrorMessage = "" Then
            Try
                mMessage = ml_string(865, "Calculating Graphs...")
                mWait = New Threading.Thread(AddressOf DoWait)
                mWait.Start()
                Dim frmGraph As New GraphsC(mPattern, overhead, mWait, txtNotes.Text, mMachine)

                If overhead Then
                    frmGraph.C1DockingTab.SelectedIndex = 0
                Else
                    frmGraph.C1DockingTab.SelectedIndex = 1
                End If
                frmGraph.ShowDialog()
                frmGraph.Dispose()
                frmGraph = Nothing
            Catch ex As Exception
                msg = ex.Message
                MessageBoxEx.Show(msg, "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
            End Try
        Else
            MessageBoxEx.Show(sErrorMessage, "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
        End If
    End Sub
    ''' <summary>
    ''' This overload works like the Boolean overload but passes an index instead of the machine and
    ''' always opens tab 2.
    ''' </summary>
    Private Sub DoGraphs(ByVal index As Integer)
        Dim sErrorMessage As String = mPattern.Validate

        If sErrorMessage = "" Then
            Try
                mMessage = ml_string(865, "Calculating Graphs...")
                mWait = New Threading.Thread(AddressOf DoWait)
                mWait.Start()
                Dim frmGraph As New GraphsC(mPattern, index, mWait, txtNotes.Text)
                frmGraph.C1DockingTab.SelectedIndex = 2
                frmGraph.ShowDialog()
                frmGraph.Dispose()
            Catch ex As Exception
                msg = ex.Message
                MessageBoxEx.Show(msg, "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
            End Try
        Else
            MessageBoxEx.Show(sErrorMessage, "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
        End If
    End Sub
    ''' <summary>
    ''' Runs on the thread started by DoGraphs. Its own modal wait form shows mMessage, and
    ''' ShowDialog keeps the thread alive until the form closes or the thread is aborted.
    ''' </summary>
    Private Sub DoWait()
        Dim frmWait As New Wait
        frmWait.CustomText = mMessage
        frmWait.ShowDialog()
    End Sub


    ''' <summary>
    ''' After the user confirms, the load speeds are rewritten by position. The first forward load
    ''' gets 10, indexes 1 to 3 get 14, indexes 4 to 6 get 18 and the last forward load gets 30,
    ''' with each band cut short when there are fewer loads. With five forward loads the speeds
    ''' become 10, 14, 14, 14, 30; with three they become 10, 14, 30. At least one forward and one
    ''' reverse load must exist.
    ''' </summary>
    Private Sub DoConversion()
        ' convert to slider new settings
        msg = ml_string(876, "This option will convert the current pattern to follow Transfer Brush speeds specifications") & vbLf & ml_string(866, "Do you want to continue with the conversion")
        If DoQuestionBalloon(msg) = Windows.Forms.DialogResult.No Then Exit Sub
        mPattern.Forwards(0).Speed = 10
        'set 3 forward loads to speed 14
        If mPattern.Forwards.Count > 4 Then
            For i As Integer = 1 To 3
                mPattern.Forwards(i).Speed = 14
            Next
        Else
            For i As Integer = 1 To mPattern.Forwards.Count - 1
                mPattern.Forwards(i).Speed = 14
            Next
        End If
        'set 3 forward loads to speed 18
        If mPattern.Forwards.Count > 7 Then
            For i As Integer = 4 To 6
                mPattern.Forwards(i).Speed = 18
            Next
        Else
            For i As Integer = 4 To mPattern.Forwards.Count - 1
                mPattern.Forwards(i).Speed = 18
            Next
        End If

        ' This is applied last, so it overrides whichever band the last forward load fell into.
        mPattern.Forwards(mPattern.Forwards.Count - 1).Speed = 30 'set last forward speed

        mPattern.Reverses(0).Speed = 30
        'set reverse loads starting at or before 10 to speed 10
        For i As Integer = 1 To mPattern.Reverses.Count - 1
            If mPattern.Reverses(i).StartFootage <= 10 Then
                mPattern.Reverses(i).Speed = 10
            End If
        Next
        'settings to display in grid view
        SetGrid(FpForward, mPattern.Forwards)
        SetGrid(FpReverse, mPattern.Reverses)
        ' Only the editable spreads are refreshed here. Setting mChanged marks the converted
        ' pattern as unsaved.
        mChanged = True

        'inform conversion is complete
        doBalloon(ml_string(1483, "Conversion Completed"), 3)
    End Sub


    Private Sub EnableDisableGridSettings()

        'Lock grid

        grdTCSettings.Enabled = True

    End Sub

#Region "Composite Graph"
    ''' <summary>
    ''' Builds the composite chart from mPattern. Series 0 is the forward total and series 1 the
    ''' reverse total for each position from 1 to 39, and X holds the position itself, with index 0
    ''' left at 0.
    ''' </summary>
    Public Sub PopulateCompositeGraph()
        Dim Freqs(39) As Single 'Single
        Dim Freqs_rev(39) As Single
        Dim pmRate_data(39) As Single
        Dim labels(39) As String
        Dim stop_pos As Integer

        ' Populate the Chart.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList(0).Y

        For i As Integer = 1 To 39
            pmRate_data(i) = i
        Next

        Dim lsLoad As Jalmeria.LoadScreen
        For Each lsLoad In mPattern.Forwards
            If lsLoad.Loads <> 0 Then
                ' Each load with non-zero Loads adds FVPB × Loads to every position from Start to
                ' Stop inclusive, and overlapping loads add up. For example, with FVPB 50, one
                ' load over 10 to 30 with Loads 2 and another over 20 to 30 with Loads 1 give 100
                ' at positions 10 to 19 and 150 at 20 to 30. Start and Stop come from the
                ' drop-downs as 2 to 38, within the arrays' 0 to 39 range.
                For x As Integer = lsLoad.Start To lsLoad.Stop
                    Freqs(x) += mPattern.FVPB * lsLoad.Loads
                Next
            End If
        Next

        For Each lsLoad In mPattern.Reverses
            If lsLoad.Loads <> 0 Then
                For x As Integer = lsLoad.Start To lsLoad.Stop
                    Freqs_rev(x) += mPattern.FVPB * lsLoad.Loads
                Next
            End If
        Next

        Chart.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList(0).Y.CopyDataIn(Freqs)
        Chart.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList(0).X.CopyDataIn(pmRate_data)
        Chart.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList(1).Y.CopyDataIn(Freqs_rev)
        Chart.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList(1).X.CopyDataIn(pmRate_data)

        Chart.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList(0).FillStyle.Color1 = System.Drawing.Color.DarkTurquoise
        Chart.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList(1).FillStyle.Color1 = System.Drawing.Color.Blue

        Dim axis As C1.Win.C1Chart.Axis = Chart.ChartArea.AxisX
        ' Axis labels count up to 20 and then back down: position 21 is labelled 19 and position
        ' 39 is labelled 1, so both ends of the axis read from 1.
        For i As Integer = 1 To 39
            If i > 20 Then
                stop_pos = 40 - i
                axis.ValueLabels.Add(i, stop_pos.ToString)
            Else
                axis.ValueLabels.Add(i, i.ToString)
            End If

        Next
        axis.AnnoMethod = C1.Win.C1Chart.AnnotationMethodEnum.ValueLabels

        axis = Nothing
    End Sub

#End Region

#Region "Load Screen Procedures"


    Private Sub cmdFAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdFAdd.Click, _
       cmdRAdd.Click
        Dim btn As Button = CType(sender, Button)
        Dim Err As String
        If btn.Name.Substring(3, 1) = "F" Then
            If btn.Text.Substring(0, 1) = "A" Then
                ' A spread that already has 15 rows ignores Add silently. This also skips the
                ' redraw at the end of the method.
                If FpForward.Sheets(0).Rows.Count = 15 Then
                    Exit Sub
                Else
                    ' The drop-down indexes are turned into positions: Start is index + 2 and Stop
                    ' is 38 - index. Start index 0 and Stop index 3 give positions 2 to 35.
                    Err = mPattern.Forwards.Add(drpFStart.SelectedIndex + 2, 38 - drpFStop.SelectedIndex, CInt(drpFLoads.Text), CInt(drpFSpeed.Text), CInt(drpFEnd.Text))
                End If
            ElseIf btn.Text.Substring(0, 1) = "I" Then
                ' Insert puts the new load after the selected row. If the returned message
                ' contains the translated "ROW WILL NOT BE ADDED" text, the entry at the selected
                ' row's own index is removed.
                Err = mPattern.Forwards.AddAt(FpForward.ActiveSheet.GetSelection(0).Row + 1, drpFStart.SelectedIndex + 2, 38 - drpFStop.SelectedIndex, CInt(drpFLoads.Text), CInt(drpFSpeed.Text), CInt(drpFEnd.Text))
                If Not IsNothing(Err) Then
                    If Err.ToUpper.IndexOf(ml_string(868, "ROW WILL NOT BE ADDED")) <> -1 Then
                        mPattern.Forwards.Remove(FpForward.ActiveSheet.GetSelection(0).Row)
                    End If
                End If
            Else

                Err = mPattern.Forwards.Edit(FpForward.ActiveSheet.GetSelection(0).Row, drpFStart.SelectedIndex + 2, 38 - drpFStop.SelectedIndex, CInt(drpFLoads.Text), CInt(drpFSpeed.Text), CInt(drpFEnd.Text))
                FpForward.Sheets(0).ClearSelection()
            End If
            ' VB treats a Nothing string as equal to "", so an Err of Nothing counts as success
            ' here.
            If Err <> "" Then
                MessageBoxEx.Show(Err, ml_string(869, "Forward loads error"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
            Else
                SetGrid(FpForward, mPattern.Forwards)
                If btn.Text.Substring(0, 1) <> "A" Then
                    SetLoadScreenCombos(0)
                    cmdFAdd.Text = "Add"
                    cmdFCancel.Enabled = False
                Else
                    ' After a normal Add, when there is at most one reverse load and the forward
                    ' loads end exactly at Travel, the user is asked whether reverse settings are
                    ' needed.
                    If (mPattern.Reverses.Count = 0 Or mPattern.Reverses.Count = 1) And mPattern.Travel = mPattern.Forwards.Item(mPattern.Forwards.Count - 1).EndFootage Then
                        msg = ml_string(870, "Will this pattern require reverse settings?")
                        Dim dlgResult As DialogResult = DoQuestionBalloon(msg)
                        If dlgResult = Windows.Forms.DialogResult.No Then
                            ' Answering No adds a default reverse load over positions 2 to 38 with
                            ' 0 loads, speed 14 and end 0, using the same argument order as the
                            ' Add calls above.
                            mPattern.Reverses.Add(2, 38, 0, 14, 0)
                            SetGrid(FpReverse, mPattern.Reverses)
                        End If
                    End If
                End If
            End If
        Else
            If btn.Text.Substring(0, 1) = "A" Then 'reverse
                If FpReverse.Sheets(0).Rows.Count = 15 Then
                    Exit Sub
                Else
                    Err = mPattern.Reverses.Add(drpRStart.SelectedIndex + 2, 38 - drpRStop.SelectedIndex, CInt(drpRLoads.Text), CInt(drpRSpeed.Text), CInt(drpREnd.Text))
                End If
            ElseIf btn.Text.Substring(0, 1) = "I" Then
                Err = mPattern.Reverses.AddAt(FpReverse.ActiveSheet.GetSelection(0).Row + 1, drpRStart.SelectedIndex + 2, 38 - drpRStop.SelectedIndex, CInt(drpRLoads.Text), CInt(drpRSpeed.Text), CInt(drpREnd.Text))
                If Not IsNothing(Err) Then
                    If Err.ToUpper.IndexOf(ml_string(868, "ROW WILL NOT BE ADDED")) <> -1 Then
                        mPattern.Reverses.Remove(FpReverse.ActiveSheet.GetSelection(0).Row)
                    End If
                End If
            Else

                Err = mPattern.Reverses.Edit(FpReverse.ActiveSheet.GetSelection(0).Row, drpRStart.SelectedIndex + 2, 38 - drpRStop.SelectedIndex, CInt(drpRLoads.Text), CInt(drpRSpeed.Text), CInt(drpREnd.Text))
                FpReverse.Sheets(0).ClearSelection()
            End If
            If Err <> "" Then
                MessageBoxEx.Show(Err, ml_string(871, "Reverse loads error"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
            Else
                SetGrid(FpReverse, mPattern.Reverses)
                If btn.Text.Substring(0, 1) <> "A" Then
                    SetLoadScreenCombos(1)
                    cmdRAdd.Text = "Add"
                    cmdRCancel.Enabled = False
                End If
            End If
        End If

        ' This shared redraw runs after any path that did not exit early, even when Err held an
        ' error. It recalculates oil totals, the lane graphic, the composite chart and the ratios
        ' from mPattern.
        CalculateOilTotals()
        DoPaint()
        'populate composite graph
        PopulateCompositeGraph()
        Ratios()


    End Sub

    ''' <summary>
    ''' Serves both Cancel buttons and uses the same name-character routing as the Add handler. It
    ''' leaves Insert or Edit mode by resetting the combos, restoring the "Add" label and clearing
    ''' the spread selection.
    ''' </summary>
    Private Sub cmdFCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdFCancel.Click, _
                cmdRCancel.Click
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

#End Region

End Class

' Saves, creates, reloads and transfers the lane pattern held in mPattern, and keeps the form's
' settings grid, load-screen grids, combo boxes and summary labels in step with it. SavePattern
' and CheckChanged guard edits through the shared mChanged flag, which the reload and new-pattern
' paths clear once the controls are filled. ReloadPattern and NewPattern follow a similar order:
' fill controls while mIsLoading is set, rebind the forward and reverse grids through SetGrid,
' reset the entry combos, then redraw and recompute the totals and zone ratios. SendPattern and
' ReadPattern confirm with the user, start a wait thread and hand the slot to mSender, and
' LoadProgramSlotMenus builds the per-slot menu entries for those two actions.
Imports System.IO
Imports System.Threading
Imports System.Globalization
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class DesignerTC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the pattern was written to disk. Validation runs first, and any error
    ''' text blocks the save. A pattern with no Path goes through a Save dialog, while one with a
    ''' Path is written in place. A dialog that is cancelled or returns an empty name falls through
    ''' to the final Return False.
    ''' </summary>
    Private Function SavePattern() As Boolean
        Dim Errors As String = mPattern.Validate()
        Dim fileSaver As New SaveFileDialog()

        ' An empty string from Validate means the pattern passed every check.
        If Errors = "" Then
            If mPattern.Path = "" Then
                Dim Result As DialogResult
                ' When no folder is remembered yet, or the remembered folder is the PreLoaded one,
                ' the dialog is pointed at Patterns instead and that choice is persisted, so later
                ' saves start there too.
                Select Case My.Settings.InitialDirectory
                    Case "", common.AppPath() + "PreLoaded"
                        fileSaver.InitialDirectory = common.AppPath() + "Patterns"
                        My.Settings.InitialDirectory = common.AppPath() + "Patterns"
                        My.Settings.Save()
                    Case Else
                        fileSaver.InitialDirectory = My.Settings.InitialDirectory
                End Select
                fileSaver.Filter = "Pattern Files (*.txt)|*.txt|All Files|*.*"
                fileSaver.DefaultExt = "txt"
                fileSaver.AddExtension = True
                ' The suggested file name is the trimmed pattern name with backslash, slash, dot
                ' and asterisk stripped, so "House 2.5" is offered as "House 25". Removing the dot
                ' also keeps DefaultExt from being overridden by a stray extension.
                fileSaver.FileName = Trim(txtName.Text)
                fileSaver.FileName = fileSaver.FileName.Replace("\", "")
                fileSaver.FileName = fileSaver.FileName.Replace("/", "")
                fileSaver.FileName = fileSaver.FileName.Replace(".", "")
                fileSaver.FileName = fileSaver.FileName.Replace("*", "")
                Result = fileSaver.ShowDialog
                ' And does not short-circuit, so both conditions are evaluated, but the save
                ' proceeds only when both hold.
                If fileSaver.FileName <> "" And Result = DialogResult.OK Then
                    Try
                        Dim FileToSave As New FileInfo(fileSaver.FileName)
                        ' The comparison is case-insensitive and matches only when the chosen
                        ' directory equals AppPath() followed directly by PRELOADED. A file picked
                        ' there is refused with a balloon and the method returns False.
                        If FileToSave.DirectoryName.ToUpper = common.AppPath.ToUpper() & "PRELOADED" Then
                            common.doBalloon(MLString.ml_string(1480, "Patterns can't be saved in the Preloaded Patterns folder"), 3)
                            Return False
                        Else
                            mPattern.SaveAsTC(fileSaver.FileName, common.CurrentMachine)
                            mChanged = False
                            ' Only the dialog path records the file as LastPatternOpened; the
                            ' in-place save branch below leaves that setting untouched.
                            My.Settings.LastPatternOpened = fileSaver.FileName
                            My.Settings.Save()
                            common.doBalloon(MLString.ml_string(1476, "Pattern Saved"), 3)
                        End If
                        Return True
                    Catch ex As Exception
                        common.doBalloon(MLString.ml_string(1477, "Pattern couldn't be saved"), 3)
                        Return False
                    End Try
                End If
            Else
                Try
                    Dim FileToSave As New FileInfo(mPattern.Path)
                    ' A pattern opened from the PreLoaded folder is written to the matching
                    ' Patterns path instead, for example "...\PreLoaded\House.txt" becomes
                    ' "...\Patterns\House.txt". Replace is case-sensitive and rewrites every
                    ' occurrence of "PreLoaded" in the path.
                    If FileToSave.DirectoryName.ToUpper = common.AppPath.ToUpper() & "PRELOADED" Then
                        Dim temppath As String = mPattern.Path
                        temppath = temppath.Replace("PreLoaded", "Patterns")
                        mPattern.SaveAsTC(temppath, common.CurrentMachine)
                    Else
                        mPattern.SaveAsTC(mPattern.Path, common.CurrentMachine)
                    End If
                    mChanged = False
                    common.doBalloon(MLString.ml_string(1476, "Pattern Saved"), 3)
                    Return True
                Catch ex As Exception
                    common.doBalloon(MLString.ml_string(1477, "Pattern couldn't be saved"), 3)
                    Return False
                End Try
            End If
        Else
            ' Validation errors are shown in full in a modal box. Nothing is written and the
            ' method returns False.
            MessageBoxEx.Show(Errors, MLString.ml_string(844, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
            Return False
        End If
        Return False
    End Function

    ''' <summary>
    ''' Pushes every value of the just-read mPattern into the form: settings grid column 3 rows 0 to
    ''' 20, the name and notes boxes, and both load-screen grids. It then redraws, refreshes the
    ''' derived displays and rewrites the initial-settings XML from the grid.
    ''' </summary>
    Private Sub ReloadPattern()
        ' mIsLoading stays True until every control is filled and is cleared again near the end.
        mIsLoading = True
        txtName.Text = mPattern.Pattern
        txtNotes.Text = mPattern.Notes
        With grdTCSettings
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

        ' Both entry panels are returned to their default selections and re-enabled, with Cancel
        ' off, so no half-made edit survives the reload.
        SetLoadScreenCombos(0)
        SetLoadScreenCombos(1)

        cmdFAdd.Text = "Add"
        EnableLoadScreenCombos(0)
        cmdFCancel.Enabled = False

        cmdRAdd.Text = "Add"
        SetGrid(FpForward, mPattern.Forwards)
        SetGrid(FpReverse, mPattern.Reverses)
        EnableLoadScreenCombos(1)
        cmdRCancel.Enabled = False

        ' mChanged is cleared after all controls are set, so a freshly loaded pattern does not
        ' trigger the save prompt in CheckChanged.
        mIsLoading = False
        mChanged = False

        common.doBalloon(MLString.ml_string(841, "Read Successful"), 4)

        DoPaint()
        PopulateCompositeGraph()
        Ratios()
        ' SetGrid has already called CalculateOilTotals, and this repeats it after Ratios.
        ' CreateInitialPatternSettings must come after the grid values above, because it copies
        ' them into the XML file.
        CalculateOilTotals()
        CreateInitialPatternSettings()
    End Sub

    ''' <summary>
    ''' Shows a modal name prompt and returns whatever text it holds. The result is read before
    ''' Dispose, so the value is captured while the dialog object is still intact.
    ''' </summary>
    Private Function SetPatternName() As String
        Dim dlg As myInputBox = New myInputBox("Enter Name For Pattern")

        dlg.ShowDialog()
        Dim name As String = dlg.InputResult
        dlg.Dispose()
        Return name
    End Function

    ''' <summary>
    ''' Starts a fresh pattern only if CheckChanged allows leaving the current one and the user
    ''' enters a non-blank name. A blank or cancelled name leaves the current pattern and controls
    ''' as they were.
    ''' </summary>
    Private Sub NewPattern()
        If CheckChanged() Then
            EditDropBrush = True
            grdTCSettings.Enabled = True

            Dim name As String = Trim(SetPatternName())


            If name <> "" Then
                mIsLoading = True
                'clear the pattern variable to prepare for storing new data.
                mPattern = New TALMERA.Jalmeria.Pattern(mMath)
                txtName.Text = name
                mPattern.Pattern = name

                If txtName.Text = "" Then
                    common.doBalloon("Pattern Must Have a Name", 3)
                End If
                txtNotes.Text = mPattern.Notes

                'Pattern values
                With mPattern
                    ' A blank DefaultMicroliters setting is seeded with 50 and saved. FVPB then
                    ' always comes from the setting, while the other settings come from the values
                    ' currently in grid column 3.
                    If My.Settings.DefaultMicroliters = "" Then
                        My.Settings.DefaultMicroliters = 50
                        My.Settings.Save()
                    End If
                    .FVPB = My.Settings.DefaultMicroliters
                    ' The rest are copied from whatever the settings grid already shows, so a new
                    ' pattern inherits the previous pattern's machine settings. Rows 10, 19 and 20
                    ' are not copied.
                    .Travel = grdTCSettings.Item(3, 1).Value
                    .RTravel = grdTCSettings.Item(3, 2).Value
                    .CleanOilBoth = grdTCSettings.Item(3, 3).Value
                    .DistanceToEndOfLane = grdTCSettings.Item(3, 4).Value
                    .NoOilNearFouline = grdTCSettings.Item(3, 5).Value
                    .StartOil = grdTCSettings.Item(3, 6).Value
                    .StartCleaner = grdTCSettings.Item(3, 7).Value
                    .DropSqueegee = grdTCSettings.Item(3, 8).Value
                    .DropDuster = grdTCSettings.Item(3, 9).Value
                    .LastCleanerSquirt = grdTCSettings.Item(3, 11).Value
                    .LiftDuster = grdTCSettings.Item(3, 12).Value
                    .StopDuster = grdTCSettings.Item(3, 13).Value
                    .CleaningDistance = grdTCSettings.Item(3, 14).Value
                    .BufferUpStopDelay = grdTCSettings.Item(3, 15).Value
                    ' Grid row 16 feeds both AdvanceBufferDrop and DropBrushInReverse.
                    .AdvanceBufferDrop = grdTCSettings.Item(3, 16).Value
                    .DropBrushInReverse = grdTCSettings.Item(3, 16).Value
                    .VacuumOnLocation = grdTCSettings.Item(3, 17).Value
                    .BackEndStripSpeedAdjustment = grdTCSettings.Item(3, 18).Value
                End With
                SetGrid(FpForward, mPattern.Forwards)
                SetGrid(FpReverse, mPattern.Reverses)

                SetLoadScreenCombos(0)
                SetLoadScreenCombos(1)

                cmdFAdd.Text = "Add"
                EnableLoadScreenCombos(0)
                cmdFCancel.Enabled = False

                cmdRAdd.Text = "Add"
                EnableLoadScreenCombos(1)
                cmdRCancel.Enabled = False

                ' The total labels are zeroed directly here. Oil values use the "00.00" format and
                ' board-crossed counts use "0".
                lblOVF.Text = "00.00"
                lblBCF.Text = "0"
                lblOVR.Text = "00.00"
                lblBCR.Text = "0"
                lblOVT.Text = "00.00"
                lblBCT.Text = "0"

                mIsLoading = False
                mChanged = False

                DoPaint()
                PopulateCompositeGraph()
                Ratios()

                ' "None" marks that the pattern on screen has no file yet.
                My.Settings.LastPatternOpened = "None"
                My.Settings.Save()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then shows a wait indicator on its own thread and passes the slot and
    ''' the whole current pattern to mSender. Nothing in this method stops mWait, and the outcome of
    ''' the transfer is not handled here.
    ''' </summary>
    Private Sub SendPattern(ByVal slot As Integer)
        'Send the current pattern to the machine.
        msg = MLString.ml_string(845, "Download ") & _
            mPattern.Pattern & _
            MLString.ml_string(846, " to slot #") & _
            slot.ToString & _
            vbCr & _
            MLString.ml_string(847, " in lane machine?")
        If common.DoQuestionBalloon(msg) = DialogResult.Yes Then
            ' The message is stored in mMessage before the thread running DoWait is started.
            mMessage = MLString.ml_string(848, "Sending Pattern...")
            mWait = New Thread(AddressOf DoWait)
            mWait.Start()
            mSender.SendPattern(slot, mPattern)
        End If
    End Sub

    ''' <summary>
    ''' Confirms, then starts the same wait thread and asks mSender to read the given slot. The
    ''' uploaded pattern is not applied to the form here.
    ''' </summary>
    Private Sub ReadPattern(ByVal slot As Integer)
        msg = MLString.ml_string(852, "Upload from slot #") & _
              slot.ToString & _
              MLString.ml_string(853, " to current display?")
        If common.DoQuestionBalloon(msg) = DialogResult.Yes Then
            mMessage = MLString.ml_string(854, "Reading Pattern...")
            mWait = New Thread(AddressOf DoWait)
            mWait.Start()

            mSender.ReadPattern(slot)
        End If
    End Sub

    ''' <summary>
    ''' Reads InitialNewWalkerPatternSettingsDMs.xml from the application folder and copies the
    ''' settings grid's column 3 values into the Value column of its first table, then writes the
    ''' file back in place. The table must have at least RowCount - 1 rows, or the Rows lookup
    ''' throws.
    ''' </summary>
    Private Sub CreateInitialPatternSettings()
        Dim datapath As String
        Dim myData As New DataSet

        datapath = common.AppPath() + "InitialNewWalkerPatternSettingsDMs.xml"
        myData.ReadXml(datapath)

        ' The loop stops one row short of the grid's last row. With the 21 rows filled by
        ' ReloadPattern, rows 0 to 19 are visited and row 20 is never written.
        For item As Integer = 0 To grdTCSettings.RowCount - 2
            Dim row As DataRow = myData.Tables(0).Rows(item)
            Select Case item
                ' Rows 3 and 16 fall into empty cases, so their stored values are left unchanged
                ' in the file.
                Case 3
                Case 16
                Case Else
                    row("Value") = grdTCSettings.Item(3, item).Value
            End Select
        Next

        myData.WriteXml(datapath)
        myData.Dispose()

    End Sub

    ''' <summary>
    ''' 0 resets the forward entry combos, 1 resets the reverse ones, and 2 resets both plus
    ''' drpREnd. Loads defaults to the second entry (index 1) and the others to the first, and any
    ''' other value does nothing.
    ''' </summary>
    Private Sub SetLoadScreenCombos(ByVal LoadScreen As Integer)
        'Set the combo boxes to a default.
        Select Case LoadScreen
            Case 0
                drpFStart.SelectedIndex = 0
                drpFStop.SelectedIndex = 0
                drpFLoads.SelectedIndex = 1
                drpFSpeed.SelectedIndex = 0
            Case 1
                drpRStart.SelectedIndex = 0
                drpRStop.SelectedIndex = 0
                drpRLoads.SelectedIndex = 1
                drpRSpeed.SelectedIndex = 0
            Case 2
                drpFStart.SelectedIndex = 0
                drpFStop.SelectedIndex = 0
                drpFLoads.SelectedIndex = 1
                drpFSpeed.SelectedIndex = 0

                drpRStart.SelectedIndex = 0
                drpRStop.SelectedIndex = 0
                drpRLoads.SelectedIndex = 1
                drpRSpeed.SelectedIndex = 0

                drpREnd.SelectedIndex = 0
        End Select
    End Sub

    ''' <summary>
    ''' Enables the combos and the Add button for the forward panel (0) or the reverse panel (1). No
    ''' value of LoadScreen disables anything here.
    ''' </summary>
    Private Sub EnableLoadScreenCombos(ByVal LoadScreen As Integer)
        'Enable/Disable the combo boxes
        Select Case LoadScreen
            Case 0
                drpFStart.Enabled = True
                drpFStop.Enabled = True
                drpFLoads.Enabled = True
                drpFSpeed.Enabled = True
                cmdFAdd.Enabled = True
            Case 1
                drpRStart.Enabled = True
                drpRStop.Enabled = True
                drpRLoads.Enabled = True
                drpRSpeed.Enabled = True
                cmdRAdd.Enabled = True
        End Select
    End Sub

    ''' <summary>
    ''' Binds a load-screen collection to a Spread grid and sets up its columns, labels, formats and
    ''' selection rules, then refreshes the oil and crossed totals. It clears mChanged, so rebinding
    ''' never counts as an edit.
    ''' </summary>
    Private Sub SetGrid(ByVal fpData As FarPoint.Win.Spread.FpSpread, ByVal dataSource As TALMERA.Jalmeria.PatternLoadScreens)
        Dim Ftext As New GeneralCellType
        Dim Fprov As New NumberFormatInfo

        mChanged = False

        ' One shared cell type shows the three footage columns as numbers with one decimal place,
        ' for example 12.25 displays as 12.3.
        Fprov.NumberDecimalDigits = 1
        Ftext.NumberFormat = Fprov
        Ftext.FormatString = "n"

        Application.DoEvents()

        ' Setting DataSource to Nothing first forces the sheet to rebind even when the same
        ' collection object is passed again.
        fpData.Sheets(0).DataSource = Nothing
        fpData.Sheets(0).DataSource = dataSource

        fpData.Sheets(0).Columns(0).DataField = "StartText"
        fpData.Sheets(0).Columns(1).DataField = "StopText"
        fpData.Sheets(0).Columns(2).DataField = "Loads"
        fpData.Sheets(0).Columns(3).DataField = "Speed"
        fpData.Sheets(0).Columns(4).DataField = "Crossed"
        fpData.Sheets(0).Columns(5).DataField = "StartFootage"
        fpData.Sheets(0).Columns(5).CellType = Ftext
        fpData.Sheets(0).Columns(6).DataField = "EndFootage"
        fpData.Sheets(0).Columns(6).CellType = Ftext
        fpData.Sheets(0).Columns(7).DataField = "FeetTravel"
        fpData.Sheets(0).Columns(7).CellType = Ftext
        fpData.Sheets(0).Columns(8).DataField = "TotalOil"
        ' The column count is set after the field mappings and cuts the sheet to exactly the nine
        ' mapped columns.
        fpData.Sheets(0).Columns.Count = 9
        fpData.Sheets(0).Rows.Default.Height = 15

        fpData.Sheets(0).Columns(0).Label = MLString.ml_string(328, "Start")
        fpData.Sheets(0).Columns(1).Label = MLString.ml_string(327, "Stop")
        fpData.Sheets(0).Columns(2).Label = MLString.ml_string(326, "Loads")
        fpData.Sheets(0).Columns(3).Label = MLString.ml_string(325, "Speed")
        fpData.Sheets(0).Columns(4).Label = MLString.ml_string(859, "Crossed")
        fpData.Sheets(0).Columns(5).Label = MLString.ml_string(328, "Start")
        fpData.Sheets(0).Columns(6).Label = MLString.ml_string(324, "End")
        fpData.Sheets(0).Columns(7).Label = MLString.ml_string(861, "Feet")
        fpData.Sheets(0).Columns(8).Label = MLString.ml_string(862, "T.Oil")

        ' The grid is display-only and selects one whole row at a time. Edits go through the entry
        ' combos instead.
        fpData.Sheets(0).OperationMode = OperationMode.[ReadOnly]
        fpData.Sheets(0).SelectionPolicy = Model.SelectionPolicy.Single
        fpData.Sheets(0).SelectionUnit = Model.SelectionUnit.Row

        fpData.Sheets(0).Columns(0).Width = 38
        fpData.Sheets(0).Columns(1).Width = 38
        fpData.Sheets(0).Columns(2).Width = 40
        fpData.Sheets(0).Columns(3).Width = 40
        fpData.Sheets(0).Columns(4).Width = 52
        fpData.Sheets(0).Columns(5).Width = 32
        fpData.Sheets(0).Columns(6).Width = 32
        fpData.Sheets(0).Columns(7).Width = 32
        fpData.Sheets(0).Columns(8).Width = 40


        CalculateOilTotals()
    End Sub

    ''' <summary>
    ''' Shows per-direction oil in mL and board-crossed counts, plus their sums, all taken from
    ''' mPattern at the moment of the call.
    ''' </summary>
    Private Sub CalculateOilTotals()
        lblOVF.Text = mPattern.TotalOil(Direction.Forward).ToString & " mL"
        lblOVR.Text = mPattern.TotalOil(Direction.Reverse).ToString & " mL"
        lblOVT.Text = (mPattern.TotalOil(Direction.Forward) + mPattern.TotalOil(Direction.Reverse)).ToString & " mL"

        lblBCF.Text = mPattern.TotalCrossed(Direction.Forward).ToString
        lblBCR.Text = mPattern.TotalCrossed(Direction.Reverse).ToString
        lblBCT.Text = (mPattern.TotalCrossed(Direction.Forward) + mPattern.TotalCrossed(Direction.Reverse)).ToString
    End Sub

    ''' <summary>
    ''' Builds per-board oil totals for 40 boards (indices 0 to 39) in each direction, adding FVPB ×
    ''' Loads to every board from Start to Stop inclusive. Start and Stop must stay within 0 to 39,
    ''' or the array access throws. From these totals it derives zone averages and
    ''' track-to-crossover ratios for the two summary grids.
    ''' </summary>
    Private Sub Ratios()
        Dim fArray(39) As Single
        Dim rArray(39) As Single

        For Each ls As TALMERA.Jalmeria.LoadScreen In mPattern.Forwards
            If ls.Loads <> 0 Then
                For x As Integer = ls.Start To ls.Stop
                    ' With FVPB 50, a forward screen from 2 to 10 with 3 loads adds 150 to each of
                    ' boards 2 through 10. NoLo then becomes (150 × 4) / 4 = 150 from the forward
                    ' side alone.
                    fArray(x) += (mPattern.FVPB * ls.Loads)
                Next
            End If
        Next
        For Each ls As TALMERA.Jalmeria.LoadScreen In mPattern.Reverses
            If ls.Loads <> 0 Then
                For x As Integer = ls.Start To ls.Stop
                    rArray(x) += (mPattern.FVPB * ls.Loads)
                Next
            End If
        Next

        ' Each zone sum covers both directions and is divided by the zone's board count. MeHi and
        ' Hi each take half of board 20 and divide by 4.5, so that board is split between the two
        ' zones.
        Dim NoLo As Double = (fArray(2) + fArray(3) + fArray(4) + fArray(5) + rArray(2) + rArray(3) + rArray(4) + rArray(5)) / 4
        Dim Lo As Double = (fArray(6) + fArray(7) + fArray(8) + fArray(9) + fArray(10) + rArray(6) + rArray(7) + rArray(8) + rArray(9) + rArray(10)) / 5
        Dim MeLo As Double = (fArray(11) + fArray(12) + fArray(13) + fArray(14) + fArray(15) + rArray(11) + rArray(12) + rArray(13) + rArray(14) + rArray(15)) / 5
        Dim MeHi As Double = (fArray(16) + fArray(17) + fArray(18) + fArray(19) + (fArray(20) / 2) + rArray(16) + rArray(17) + rArray(18) + rArray(19) + (rArray(20) / 2)) / 4.5
        Dim Hi As Double = (fArray(21) + fArray(22) + fArray(23) + fArray(24) + (fArray(20) / 2) + rArray(21) + rArray(22) + rArray(23) + rArray(24) + (rArray(20) / 2)) / 4.5
        Dim HiHi As Double = (fArray(25) + fArray(26) + fArray(27) + fArray(28) + fArray(29) + rArray(25) + rArray(26) + rArray(27) + rArray(28) + rArray(29)) / 5
        Dim CC As Double = (fArray(30) + fArray(31) + fArray(32) + fArray(33) + fArray(34) + rArray(30) + rArray(31) + rArray(32) + rArray(33) + rArray(34)) / 5
        Dim BER As Double = (fArray(35) + fArray(36) + fArray(37) + fArray(38) + rArray(35) + rArray(36) + rArray(37) + rArray(38)) / 4

        ' Boom is the raw oil total on boards 18 to 22 in both directions. Each CC_ value below is
        ' the raw total over another five-board window.
        Dim Boom As Double = fArray(18) + fArray(19) + fArray(20) + fArray(21) + fArray(22) + rArray(18) + rArray(19) + rArray(20) + rArray(21) + rArray(22)

        Dim CC_NoLo As Double = fArray(3) + fArray(4) + fArray(5) + fArray(6) + fArray(7) + rArray(3) + rArray(4) + rArray(5) + rArray(6) + rArray(7)
        Dim CC_Lo As Double = fArray(8) + fArray(9) + fArray(10) + fArray(11) + fArray(12) + rArray(8) + rArray(9) + rArray(10) + rArray(11) + rArray(12)
        Dim CC_MeLo As Double = fArray(13) + fArray(14) + fArray(15) + fArray(16) + fArray(17) + rArray(13) + rArray(14) + rArray(15) + rArray(16) + rArray(17)

        Dim CC_MeHi As Double = fArray(23) + fArray(24) + fArray(25) + fArray(26) + fArray(27) + rArray(23) + rArray(24) + rArray(25) + rArray(26) + rArray(27)
        Dim CC_Hi As Double = fArray(28) + fArray(29) + fArray(30) + fArray(31) + fArray(32) + rArray(28) + rArray(29) + rArray(30) + rArray(31) + rArray(32)
        Dim CC_HiHi As Double = fArray(33) + fArray(34) + fArray(35) + fArray(36) + fArray(37) + rArray(33) + rArray(34) + rArray(35) + rArray(36) + rArray(37)

        ' These are Double divisions, so an empty window yields Infinity or NaN rather than an
        ' exception. For example, one forward screen over all boards at 50 gives Boom = 250 and
        ' CC_NoLo = 250, so BCNL = 1.
        Dim BCNL As Double = Boom / CC_NoLo
        Dim BCL As Double = Boom / CC_Lo
        Dim BCM As Double = Boom / CC_MeLo

        Dim BCMH As Double = Boom / CC_MeHi
        Dim BCH As Double = Boom / CC_Hi
        Dim BCHH As Double = Boom / CC_HiHi

        ' CInt throws on NaN, Infinity or out-of-range values. The empty Catch leaves Level
        ' unchanged in that case.
        Try
            Level.Value = CInt(BCNL)
        Catch
        End Try

        grdTrackZone.Sheets(0).SetText(1, 1, FormatNumber(BCNL, 2))
        grdTrackZone.Sheets(0).SetText(1, 2, FormatNumber(BCL, 2))
        grdTrackZone.Sheets(0).SetText(1, 3, FormatNumber(BCM, 2))
        grdTrackZone.Sheets(0).SetText(1, 4, FormatNumber(BCMH, 2))
        grdTrackZone.Sheets(0).SetText(1, 5, FormatNumber(BCH, 2))
        grdTrackZone.Sheets(0).SetText(1, 6, FormatNumber(BCHH, 2))

        grdArrowZone.Sheets(0).SetText(0, 1, NoLo.ToString)
        grdArrowZone.Sheets(0).SetText(0, 2, Lo.ToString)
        grdArrowZone.Sheets(0).SetText(0, 3, MeLo.ToString)
        grdArrowZone.Sheets(0).SetText(0, 4, MeHi.ToString)
        grdArrowZone.Sheets(0).SetText(0, 5, Hi.ToString)
        grdArrowZone.Sheets(0).SetText(0, 6, HiHi.ToString)
        grdArrowZone.Sheets(0).SetText(0, 7, CC.ToString)
        grdArrowZone.Sheets(0).SetText(0, 8, BER.ToString)

        ' Ratios in row 1 of the arrow grid compare MeHi, or Hi for the later columns, against
        ' each zone average, rounded to two places.
        Dim NoLoH As Double = MeHi / NoLo
        Dim LoH As Double = MeHi / Lo
        Dim MeLoH As Double = MeHi / MeLo
        Dim HiH As Double = MeHi / Hi
        Dim HiMH As Double = Hi / MeHi
        Dim HiHIH As Double = Hi / HiHi
        Dim HiCH As Double = Hi / CC
        Dim HiBH As Double = Hi / BER

        grdArrowZone.Sheets(0).SetText(1, 1, FormatNumber(NoLoH.ToString, 2))
        grdArrowZone.Sheets(0).SetText(1, 2, FormatNumber(LoH.ToString, 2))
        grdArrowZone.Sheets(0).SetText(1, 3, FormatNumber(MeLoH.ToString, 2))
        grdArrowZone.Sheets(0).SetText(1, 4, FormatNumber(HiH.ToString, 2))
        grdArrowZone.Sheets(0).SetText(1, 5, FormatNumber(HiMH.ToString, 2))
        grdArrowZone.Sheets(0).SetText(1, 6, FormatNumber(HiHIH.ToString, 2))
        grdArrowZone.Sheets(0).SetText(1, 7, FormatNumber(HiCH.ToString, 2))
        grdArrowZone.Sheets(0).SetText(1, 8, FormatNumber(HiBH.ToString, 2))
    End Sub

    ''' <summary>
    ''' Returns True when the caller may replace the current pattern. If there are unsaved edits,
    ''' the user chooses Yes to save, No to discard or Cancel to stay. Validate runs even when
    ''' nothing changed, but its result is only used after a Yes answer.
    ''' </summary>
    Private Function CheckChanged() As Boolean
        Dim Errors As String = mPattern.Validate()

        'does the pattern need to be saved before doing anything else?
        If mChanged Then
            msg = MLString.ml_string(864, "Pattern has changed, do you want to Save changes?")
            Dim Result As DialogResult = common.DoQuestionBalloon(msg)

            ' A Yes answer proceeds only if the pattern is valid and SavePattern succeeds. A
            ' validation failure shows just a short balloon here, not the full error text.
            If Result = DialogResult.Yes Then
                If Errors = "" Then
                    If SavePattern() Then
                        OpenNextPattern = True
                        Return True
                    Else
                        OpenNextPattern = False
                        Return False
                    End If
                Else
                    common.doBalloon(MLString.ml_string(844, "Pattern Error"), 3)
                    OpenNextPattern = False
                    Return False
                End If
            ElseIf Result = DialogResult.Cancel Then
                OpenNextPattern = False
                Return False
            ElseIf Result = DialogResult.No Then
                OpenNextPattern = True
                Return True
            Else
                Return True
            End If
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Adds one Send entry and one Read entry per slot, numbered from 1 to mSlots, each wired to
    ''' its shared click handler. The slot number appears only in the item text. Each call appends
    ''' items without clearing earlier ones. When mDisableReadSendMenu is set, both parent menus are
    ''' hidden instead.
    ''' </summary>
    Private Sub LoadProgramSlotMenus()
        If Not mDisableReadSendMenu Then
            For x As Integer = 1 To mSlots
                With mnuSendtoMachine.DropDownItems.Add(MLString.ml_string(846, " to slot #") & " " & x.ToString)
                    AddHandler .Click, AddressOf mnu_Sendslot_ItemClick
                End With
            Next
        Else
            mnuSendtoMachine.Visible = False
        End If
        If Not mDisableReadSendMenu Then
            For x As Integer = 1 To mSlots
                With mnuReadFromMachine.DropDownItems.Add(MLString.ml_string(852, "Upload from slot #") & " " & x.ToString)
                    AddHandler .Click, AddressOf mnu_Readslot_ItemClick
                End With
            Next
        Else
            mnuReadFromMachine.Visible = False
        End If
    End Sub

End Class

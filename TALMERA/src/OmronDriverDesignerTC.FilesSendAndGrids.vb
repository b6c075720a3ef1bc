' Loads, saves, creates and transfers bowling-lane oil patterns for this designer form, and binds
' their forward and reverse load screens to FarPoint spreads. Opening a file, reloading and
' creating a new pattern all follow the same order: fill column 3 of grdTCSettings from mPattern,
' bind FpForward and FpReverse through SetGrid, reset the load-screen combos, then clear mChanged
' last, because SetGrid sets it to True. mIsLoading is held True while controls are being filled.
' My.Settings.InitialDirectory and LastPatternOpened are shared by the open and save paths and are
' saved straight away. SendPattern and ReadPattern start a DoWait thread and then hand the slot to
' mSender.
Imports TALMERA.Jalmeria

Partial Public Class OmronDriverDesignerTC
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Fills Dropdown with bare file names from AppPath() + Folder in three passes: all .txt files,
    ''' then .bru, then .rol. The extension test is an exact lowercase match, so "A.TXT" is not
    ''' listed. strArray must be large enough for every file in the folder. After the call,
    ''' strArray(k) holds the full path of the k-th item in Dropdown.
    ''' </summary>
    Private Sub ListPatterns(ByVal Folder As String, ByVal Dropdown As ComboBox, ByVal strArray() As String)
        Dim pointPosition As Integer, fileNamePosition As Integer
        Dim filePath As String
        Dim tempName As String

        Dropdown.Items.Clear()

        ' index counts listed files across all three passes and is reset here, so each call
        ' refills strArray from slot 0.
        index = 0

        For Each filePath In System.IO.Directory.GetFiles(AppPath() + Folder)

            ' The path is written before the extension test, so a file that doesn't match only
            ' holds this slot until the next matching file overwrites it; index moves only on a
            ' match.
            strArray(index) = filePath
            fileNamePosition = filePath.LastIndexOf("\") + 1
            ' With no dot, LastIndexOf gives -1 and this becomes 0, so the extension test compares
            ' the whole path and fails.
            pointPosition = filePath.LastIndexOf(".") + 1
            'Load only the Pattern files (*.txt)
            If filePath.Substring(pointPosition) = "txt" Then
                tempName = filePath.Substring(fileNamePosition)

                Dropdown.Items.Add(tempName)
                index += 1
            End If
        Next


        ' Second pass over the same folder, appending the .bru files after the .txt entries so
        ' that the dropdown and strArray stay aligned.
        For Each filePath In System.IO.Directory.GetFiles(AppPath() + Folder)

            strArray(index) = filePath
            fileNamePosition = filePath.LastIndexOf("\") + 1
            pointPosition = filePath.LastIndexOf(".") + 1
            'Load only the Brushing Files (*.bru)
            If filePath.Substring(pointPosition) = "bru" Then
                tempName = filePath.Substring(fileNamePosition)

                Dropdown.Items.Add(tempName)
                index += 1
            End If
        Next


        ' Third pass, appending the .rol files last.
        For Each filePath In System.IO.Directory.GetFiles(AppPath() + Folder)

            strArray(index) = filePath
            fileNamePosition = filePath.LastIndexOf("\") + 1
            pointPosition = filePath.LastIndexOf(".") + 1
            'Load only the Rollering Files (*.rol)
            If filePath.Substring(pointPosition) = "rol" Then
                tempName = filePath.Substring(fileNamePosition)

                Dropdown.Items.Add(tempName)
                index += 1
            End If
        Next

    End Sub

    ''' <summary>
    ''' Opens a pattern file chosen by the user into mPattern and refreshes every part of the
    ''' screen. It goes ahead when CheckChanged() returns True or OpenNextPattern is set. Or does
    ''' not short-circuit, so CheckChanged runs in both cases.
    ''' </summary>
    Private Sub OpenPattern()

        ' declare file system objects
        Using dlg As New OpenFileDialog

        'If CheckChanged or OpenNextPattern is True then open a pattern.
        If CheckChanged() = True Or OpenNextPattern = True Then

            'Reset flag for editing section to drop brush on back of strip, since open pattern will have changed section setups.
            EditDropBrush = False
            'Enable the load screen setup datagridview on open pattern
            grdTCSettings.Enabled = True
            ' set options for dialog box
            If My.Settings.InitialDirectory = "" Then
                ' With no remembered folder, the dialog starts in the application's Patterns
                ' folder.
                dlg.InitialDirectory = AppPath() + "Patterns"
            Else
                dlg.InitialDirectory = My.Settings.InitialDirectory
            End If
            ' The first three filter entries match the three extensions that ListPatterns shows.
            dlg.Filter = ml_string(874, "Pattern Files (*.txt) |*.txt|Transfer Brush Files (*.bru) |*.bru|Transfer Roller Files (*.rol) |*.rol|All Files|*.*")
            dlg.DefaultExt = "*.*"
            dlg.RestoreDirectory = True

            ' show dialog to user
            If dlg.ShowDialog = DialogResult.OK Then
                ' mIsLoading is cleared again on the invalid-file exit below as well as at the end
                ' of a normal load.
                mIsLoading = True

                Dim result As String
                ' The file is parsed first into a throwaway Pattern. If that throws, the method
                ' exits before mPattern is touched, so the pattern on screen stays as it was.
                Try
                    ' import into pattern
                    Dim importPattern As Pattern = New Pattern(mMath)
                    importPattern.OpenPatternFromFile(dlg.FileName, False)

                    ' set new directory
                    Dim backslash As Integer = dlg.FileName.LastIndexOf("\") ' find last backslash in folder name
                    ' The folder is kept without its trailing backslash: "C:\P\House.txt" gives
                    ' "C:\P". This becomes the start folder for the next open or save.
                    Dim strDirectory As String = dlg.FileName.Substring(0, backslash)
                    My.Settings.InitialDirectory = strDirectory
                    My.Settings.LastPatternOpened = dlg.FileName
                    My.Settings.Save()
                Catch ex As Exception
                    ' invalid file; exit
                    doBalloon(ml_string(1482, "Invalid Pattern File"), 3)
                    mIsLoading = False
                    Exit Sub
                End Try

                ' The file is parsed a second time, now into mPattern, and only after it has
                ' passed the check above.
                mPattern.OpenPatternFromFile(dlg.FileName, True)

                'Populate labels
                txtName.Text = mPattern.Pattern

                'V2.1 populate graphs button on the tape graph form view
                'Same as in TPMachinePatternReadWrite

                tapePathandName = AppPath() + "Tapes\" + txtName.Text + ".xml"
                ' result stays empty unless a tape file named after the pattern exists under
                ' Tapes.
                result = ""
                ' VB applies = before Not, so this reads Not (Exists = False), which is True
                ' exactly when the tape file exists.
                If Not System.IO.File.Exists(tapePathandName) = False Then


                    Dim fileNamePosition1, pointPosition1 As Integer


                    fileNamePosition1 = tapePathandName.LastIndexOf("\") + 1
                    pointPosition1 = tapePathandName.LastIndexOf(".") + 1
                    Dim filekind1 As String = tapePathandName.Substring(pointPosition1)

                    result = tapePathandName.Substring(fileNamePosition1)
                    ' Strips ".xml". For example, "C:\App\Tapes\House.xml" gives "House.xml" on
                    ' the line above and "House" here.
                    result = result.Substring(0, result.Length - 4)
                Else
                    tapePathandName = ""
                End If

                ' The tape path was built from txtName.Text, which was just set to
                ' mPattern.Pattern. So the Tape Graphs menu is enabled when the tape file exists.
                ' Otherwise the menu is disabled and the path is cleared.
                If mPattern.Pattern = result Then
                    mnuTapeGraphs.Enabled = True
                Else
                    mnuTapeGraphs.Enabled = False
                    tapePathandName = ""
                End If


                'End Of V2.1******

                txtNotes.Text = mPattern.Notes

                ' Rows 0–20 of column 3 hold the pattern's setup values in a fixed order.
                ' ReloadPattern writes the same mapping, and NewPattern and
                ' CreateInitialPatternSettings read it back.
                With grdTCSettings

                    .Item(3, 0).Value = mPattern.FVPB
                    .Item(3, 1).Value = mPattern.Travel
                    'V1.8.1.3 - Add Reverse travel to the form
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
                    .Item(3, 16).Value = mPattern.AdvanceBufferDrop
                    '****** V1.8 - Add new value to screen "Cleaning Threshold" Run 3 points before the roller up (down) on forwards (reverse) stroke *******
                    .Item(3, 17).Value = mPattern.VacuumOnLocation
                    '****** Add New Parameter BackEndStripSpeedAdgustment *******
                    .Item(3, 18).Value = mPattern.BackEndStripSpeedAdjustment
                    .Item(3, 19).Value = mPattern.Open4
                    .Item(3, 20).Value = mPattern.Open5
                    .Refresh()
                End With

                ' SetGrid sets mChanged to True and recalculates the oil totals, so it has to run
                ' before mChanged is cleared below.
                SetGrid(FpForward, mPattern.Forwards)
                SetGrid(FpReverse, mPattern.Reverses)

                SetLoadScreenCombos(Direction.Forward)
                SetLoadScreenCombos(Direction.Reverse)

                cmdFAdd.Text = "Add"
                EnableLoadScreenCombos(Direction.Forward)
                cmdFCancel.Enabled = False

                cmdRAdd.Text = "Add"
                EnableLoadScreenCombos(Direction.Reverse)
                cmdRCancel.Enabled = False

                mIsLoading = False
                ' Cleared last, after every control has been refilled, so a freshly opened pattern
                ' does not count as an unsaved change.
                mChanged = False
                ' Clears the selection in the pattern-folder combo, so that no listed file appears
                ' selected.
                cboPatternsFolder.SelectedIndex = -1
                Ratios()
                DoPaint()
                PopulateCompositeGraph()
            End If
        End If
        End Using

    End Sub

    'added March 2017
    Private Sub SavePatternAs()

        ' Always shows a Save As dialog for a valid pattern. On success it writes mPattern in TC
        ' format, remembers the folder and file, and relists the Patterns and PatternArchive
        ' combos.
        Dim result As DialogResult
        Dim msg As String

        ' check for errors
        msg = mPattern.Validate
        ' DefaultExt and AddExtension are what add ".txt" to a name typed without an extension.
        Dim saver As New System.Windows.Forms.SaveFileDialog

        ' set options
        saver.Filter = "Pattern Files (*.txt)|*.txt|All Files|*.*"
        ' DefaultExt and AddExtension (set further down) add ".txt" to a name typed without an
        ' extension.
        saver.DefaultExt = "txt"

        ' set to default directory, never to the preloaded directory
        Dim startFolder As String = My.Settings.InitialDirectory
        saver.InitialDirectory = startFolder
        ' An empty remembered folder, or exactly the PreLoaded folder, is replaced with Patterns,
        ' and that choice is saved to the settings right away.
        Select Case startFolder
            Case "", AppPath() + "PreLoaded"
                saver.InitialDirectory = AppPath() + "Patterns"
                My.Settings.InitialDirectory = AppPath() + "Patterns"
                My.Settings.Save()
        End Select

        ' The dialog is shown only when Validate returns an empty string; otherwise the message
        ' text is shown and nothing is saved.
        If msg = "" Then

            saver.FileName = txtName.Text
            saver.AddExtension = True


            ' get file name
            result = saver.ShowDialog()
        Else
            ' show form indicating invalid pattern

            MessageBoxEx.Show(msg, ml_string(1297, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Error _
           , MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")

            Return
        End If

        ' save file
        If saver.FileName <> "" And result = Windows.Forms.DialogResult.OK Then
            ' And does not short-circuit, so both tests are evaluated. A cancelled dialog fails
            ' the DialogResult test.
            Try

                'check to be sure pattern isn't saved back into the preloaded directory.
                Dim patternFile As New IO.FileInfo(saver.FileName)
                ' The comparison is case-insensitive and matches only when the chosen folder is
                ' the PreLoaded folder itself, not a subfolder of it.
                If patternFile.DirectoryName.ToUpper = AppPath().ToUpper + "PRELOADED" Then
                    'Deny attempt if in a Pre Loaded folder

                    doBalloon(ml_string(1486, "Patterns can't be saved in the preloaded patterns folder"), 3)
                    Return
                End If


                mPattern.SaveAsTC(saver.FileName, CurrentMachine)

                mChanged = False

                ' The combos are relisted after the write so that the new file appears in them.
                ListPatterns("Patterns", cboPatternsFolder, Patterns)
                ListPatterns("PatternArchive", cboPatternArchive, PatternArchive)
                ' show success message
                My.Settings.InitialDirectory = patternFile.DirectoryName
                My.Settings.LastPatternOpened = saver.FileName
                My.Settings.Save()
                doBalloon(ml_string(1476, "Pattern Saved"), 3)
            Catch ex As Exception
                ' error; show message
                doBalloon(ml_string(1477, "Pattern couldn't be saved"), 3)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Saves mPattern and returns True only when the file was written. Validation failure, a
    ''' cancelled dialog, a PreLoaded target chosen in the dialog and any write exception all return
    ''' False. A pattern with no Path goes through a Save dialog; one with a Path is written back
    ''' without asking.
    ''' </summary>
    Private Function SavePattern() As Boolean

        Dim result As DialogResult
        Dim msg As String

        ' check for errors
        msg = mPattern.Validate
        Dim saver As New System.Windows.Forms.SaveFileDialog
        If msg = "" Then

            ' prompt if no filename
            If mPattern.Path = "" Then
                ' set to default directory, never to the preloaded directory
                Dim startFolder As String = My.Settings.InitialDirectory
                saver.InitialDirectory = startFolder
                Select Case startFolder
                    Case "", AppPath() + "PreLoaded"
                        saver.InitialDirectory = AppPath() + "Patterns"
                        My.Settings.InitialDirectory = AppPath() + "Patterns"
                        My.Settings.Save()
                End Select

                saver.Filter = "Pattern Files (*.txt)|*.txt|All Files|*.*"
                saver.DefaultExt = "txt"
                saver.AddExtension = True
                saver.FileName = Trim(txtName.Text)
                ' Separators, dots and asterisks are stripped from the suggested name:
                ' "House.Shot*" becomes "HouseShot", and AddExtension then gives "HouseShot.txt".
                saver.FileName = saver.FileName.Replace("\", "")
                saver.FileName = saver.FileName.Replace("/", "")
                saver.FileName = saver.FileName.Replace(".", "")
                saver.FileName = saver.FileName.Replace("*", "")

                result = saver.ShowDialog()

                ' save file
                If saver.FileName <> "" And result = Windows.Forms.DialogResult.OK Then
                    Try
                        'check to be sure pattern isn't saved back into the preloaded directory.
                        Dim patternFile As New IO.FileInfo(saver.FileName)
                        ' A folder picked in the dialog is refused when it is the PreLoaded
                        ' folder. An existing PreLoaded path in the branch below is redirected
                        ' instead.
                        If patternFile.DirectoryName.ToUpper = AppPath().ToUpper + "PRELOADED" Then
                            'Deny attempt if in a Pre Loaded folder

                            doBalloon(ml_string(1480, "Patterns can't be saved in the Preloaded Patterns folder"), 3)
                            Return False
                        End If


                        mPattern.SaveAsTC(saver.FileName, CurrentMachine)
                        mChanged = False
                        My.Settings.LastPatternOpened = saver.FileName
                        My.Settings.Save()

                        ' show success message
                        doBalloon(ml_string(1476, "Pattern Saved"), 3)
                        Return True

                    Catch ex As Exception
                        ' error; show message
                        doBalloon(ml_string(1477, "Pattern couldn't be saved"), 3)
                        Return False
                    End Try
                Else
                    Return False
                End If

            Else

                ' Saves to the pattern's existing Path without showing a dialog.
                Try
                    'check to be sure pattern isn't saved back into the preloaded directory.
                    Dim patternFile As New IO.FileInfo(mPattern.Path)
                    If patternFile.DirectoryName.ToUpper = AppPath().ToUpper + "PRELOADED" Then
                        'save pattern in pre-loaded as txt file in patterns folder

                        Dim patternpath As String
                        patternpath = mPattern.Path
                        ' Replace is case-sensitive and changes every "PreLoaded" in the path,
                        ' e.g. "C:\App\PreLoaded\Sport.txt" becomes "C:\App\Patterns\Sport.txt",
                        ' so preloaded files are never overwritten.
                        patternpath = patternpath.Replace("PreLoaded", "Patterns")

                        mPattern.SaveAsTC(patternpath, CurrentMachine)

                    Else
                        mPattern.SaveAsTC(mPattern.Path, CurrentMachine)

                    End If

                    mChanged = False

                    ' show success message
                    doBalloon(ml_string(1476, "Pattern Saved"), 3)
                    Return True

                Catch ex As Exception
                    ' error; show message
                    doBalloon(ml_string(1477, "Pattern couldn't be saved"), 3)
                    Return False
                End Try
            End If

        Else
            ' show form indicating invalid pattern

            MessageBoxEx.Show(msg, ml_string(844, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Error _
           , MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
            Return False
        End If

    End Function
    ''' <summary>
    ''' Refreshes the name, notes, setup grid, both load-screen spreads and the totals from the
    ''' current mPattern, then announces "Read Successful". It uses the same load order as
    ''' OpenPattern but does not touch the Tape Graphs menu.
    ''' </summary>
    Private Sub ReloadPattern()

        mIsLoading = True
        txtName.Text = mPattern.Pattern   'V2.1
        txtNotes.Text = mPattern.Notes   'V2.1

        With grdTCSettings
            .Item(3, 0).Value = mPattern.FVPB
            .Item(3, 1).Value = mPattern.Travel
            'V1.8.1.3 - Add Reverse travel to the form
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
            .Item(3, 16).Value = mPattern.AdvanceBufferDrop
            '****** V1.8 - Add new value to screen "Cleaning Threshold" Run 3 points before the roller up (down) on forwards (reverse) stroke *******
            .Item(3, 17).Value = mPattern.VacuumOnLocation
            '****** Add New Parameter BackEndStripSpeedAdgustment *******
            .Item(3, 18).Value = mPattern.BackEndStripSpeedAdjustment
            .Item(3, 19).Value = mPattern.Open4
            .Item(3, 20).Value = mPattern.Open5
            .Refresh()
        End With

        SetLoadScreenCombos(Direction.Forward)
        SetLoadScreenCombos(Direction.Reverse)

        cmdFAdd.Text = "Add"
        EnableLoadScreenCombos(Direction.Forward)
        cmdFCancel.Enabled = False

        cmdRAdd.Text = "Add"

        ' SetGrid sets mChanged to True, which is cleared further down once both grids are bound.
        SetGrid(FpForward, mPattern.Forwards)
        SetGrid(FpReverse, mPattern.Reverses)

        EnableLoadScreenCombos(Direction.Reverse)
        cmdRCancel.Enabled = False

        mIsLoading = False
        mChanged = False

        doBalloon(ml_string(841, "Read Successful"), 4)
        DoPaint()
        PopulateCompositeGraph()
        Ratios()
        ' CalculateOilTotals already ran inside each SetGrid call; this final call uses the
        ' current rdON state after the graphs and ratios have been refreshed.
        CalculateOilTotals(rdON.Checked)
    End Sub

    ''' <summary>
    ''' Shows a modal input box and returns its text as typed. The box is disposed only after
    ''' InputResult has been read.
    ''' </summary>
    Private Function SetPatternName() As String


        Dim newForm As myInputBox
        newForm = New myInputBox("Enter Name For Pattern")
        newForm.ShowDialog()
        Dim inputText As String = newForm.InputResult
        newForm.Dispose()
        Return inputText

    End Function 'SetPatternName


    ''' <summary>
    ''' Builds a new PatternMicsPerLoad after CheckChanged allows it and the user gives a non-blank
    ''' name. Cancelling or entering only spaces leaves the current pattern in place.
    ''' </summary>
    Private Sub NewPattern()

        Dim patternName As String

        ' prompt if needed
        If CheckChanged() Then

            'Set flag for editing section to drop brush on back of strip for the new pattern.
            EditDropBrush = True
            'Also enable the load screen setup datagridview
            grdTCSettings.Enabled = True

            ' create new pattern
            patternName = Trim(SetPatternName)
            If patternName <> "" Then
                mIsLoading = True
                ' mIsLoading stays True while the new pattern and the controls are being filled.
                mPattern = New PatternMicsPerLoad

                txtName.Text = patternName
                mPattern.Pattern = patternName

                If txtName.Text = "" Then
                    doBalloon("Pattern Must Have a Name", 3)
                End If
                txtNotes.Text = mPattern.Notes


                ' Apart from FVPB, the new pattern takes its values from column 3 of
                ' grdTCSettings, so it inherits the setup currently on screen. Rows 10, 19 and 20
                ' are not copied.
                With mPattern
                    'These values set new default values for micarons per load and travel.
                    If My.Settings.DefaultMicroliters = "" Then
                        ' The default is stored only when the setting is empty, so it becomes 50
                        ' once and keeps any value the user set later.
                        My.Settings.DefaultMicroliters = 50
                        My.Settings.Save()
                    End If
                    .FVPB = My.Settings.DefaultMicroliters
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
                    .AdvanceBufferDrop = grdTCSettings.Item(3, 16).Value
                    .DropBrushInReverse = grdTCSettings.Item(3, 16).Value
                    .VacuumOnLocation = grdTCSettings.Item(3, 17).Value
                    '****** Add New Parameter BackEndStripSpeedAdgustment *******
                    .BackEndStripSpeedAdjustment = grdTCSettings.Item(3, 18).Value
                End With
                ' Binds the new pattern's load-screen lists. SetGrid also writes the totals
                ' labels, which are zeroed further down.
                SetGrid(FpForward, mPattern.Forwards)
                SetGrid(FpReverse, mPattern.Reverses)
                ' setup load screen
                SetLoadScreenCombos(Direction.Forward)
                SetLoadScreenCombos(Direction.Reverse)

                cmdFAdd.Text = "Add"
                EnableLoadScreenCombos(Direction.Forward)
                cmdFCancel.Enabled = False


                cmdRAdd.Text = "Add"
                EnableLoadScreenCombos(Direction.Reverse)
                cmdRCancel.Enabled = False

                ' Overwrites the totals that SetGrid just wrote, showing zero oil and zero
                ' crossings for the new pattern.
                lblOVF.Text = "00.00"
                lblBCF.Text = "0"
                lblOVR.Text = "00.00"
                lblBCR.Text = "0"
                lblOVT.Text = "00.00"
                lblBCT.Text = "0"
                mIsLoading = False
                ' Cleared after SetGrid so that the new, unedited pattern does not count as
                ' changed.
                mChanged = False
                DoPaint()
                PopulateCompositeGraph()
                Ratios()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Asks for confirmation, then starts the wait display on its own thread and passes the slot
    ''' and mPattern to mSender. Answering anything but Yes sends nothing.
    ''' </summary>
    Private Sub SendPattern(ByVal slot As Integer)

        ' Chr(13) breaks the question onto a second line.
        msg = ml_string(845, "Download ") + mPattern.Pattern + ml_string(846, " to slot #") + slot.ToString + Chr(13) _
                + ml_string(847, " in lane machine?")
        If DoQuestionBalloon(msg) = Windows.Forms.DialogResult.Yes Then
            'wait form
            mMessage = ml_string(848, "Sending Pattern...")
            mWait = New System.Threading.Thread(AddressOf DoWait)
            mWait.Start()

            'send pattern
            mSender.OmronWritePattern(slot, mPattern)
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation, shows the wait display, then asks mSender to read the given slot.
    ''' Nothing in this method writes to mPattern or the screen.
    ''' </summary>
    Private Sub ReadPattern(ByVal slot As Integer)

        msg = ml_string(852, "Upload from slot #") + slot.ToString + ml_string(853, " to current display?")
        If DoQuestionBalloon(msg) = Windows.Forms.DialogResult.Yes Then
            'wait form
            mMessage = ml_string(854, "Reading Pattern...")
            mWait = New System.Threading.Thread(AddressOf DoWait)
            mWait.Start()

            'read pattern
            mSender.OmronReadPattern(slot)
        End If
    End Sub


    ''' <summary>
    ''' Copies column 3 of grdTCSettings, from row 0 to row RowCount-2, into the "Value" column of
    ''' the same rows of the settings XML's first table, then writes the file back. For example, a
    ''' 22-row grid copies rows 0–20. The XML must already have at least that many rows.
    ''' </summary>
    Private Sub CreateInitialPatternSettings()
        '2.5.10 Rewrote to make changes easier, and set DataSet properly, and close properly 11/02/2015

        Dim myDataSet1 As New System.Data.DataSet

        myDataSet1.ReadXml(AppPath() + "InitialNewWalkerPatternSettingsDMs.xml")

        ' The grid's last row is skipped.
        For i As Integer = 0 To grdTCSettings.RowCount - 2
            myDataSet1.Tables(0).Rows(i)("Value") = grdTCSettings.Item(3, i).Value
        Next

        myDataSet1.WriteXml(AppPath() + "InitialNewWalkerPatternSettingsDMs.xml")
        myDataSet1.Dispose()

    End Sub 'CreateInitialPatternSettings

    ''' <summary>
    ''' Puts the start, stop and speed combos at their first entry and the loads combo at its
    ''' second. Both also resets drpREnd, and any other value changes nothing.
    ''' </summary>
    Private Sub SetLoadScreenCombos(ByVal LoadScreen As Integer)

        Select Case LoadScreen

            Case Direction.Forward
                drpFStart.SelectedIndex = 0
                drpFStop.SelectedIndex = 0
                drpFLoads.SelectedIndex = 1
                drpFSpeed.SelectedIndex = 0

            Case Direction.Reverse
                drpRStart.SelectedIndex = 0
                drpRStop.SelectedIndex = 0
                drpRLoads.SelectedIndex = 1
                drpRSpeed.SelectedIndex = 0

            Case Direction.Both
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
    ''' Enables one side's combos and its Add button. Only Forward and Reverse are handled, so Both
    ''' enables nothing.
    ''' </summary>
    Private Sub EnableLoadScreenCombos(ByVal LoadScreen As Integer)

        Select Case LoadScreen
            Case Direction.Forward
                drpFStart.Enabled = True
                drpFStop.Enabled = True
                drpFLoads.Enabled = True
                drpFSpeed.Enabled = True
                cmdFAdd.Enabled = True
            Case Direction.Reverse
                drpRStart.Enabled = True
                drpRStop.Enabled = True
                drpRLoads.Enabled = True
                drpRSpeed.Enabled = True
                cmdRAdd.Enabled = True
        End Select
    End Sub

    ''' <summary>
    ''' Rebinds a spread's first sheet to one direction's load screens, maps the ten columns to
    ''' their fields, sets labels and widths, makes it read-only with whole-row selection, and
    ''' recalculates the totals. It always sets mChanged to True, so callers that load a pattern
    ''' clear that flag afterwards.
    ''' </summary>
    Private Sub SetGrid(ByVal fpData As FarPoint.Win.Spread.FpSpread, _
                        ByVal dataSource As PatternLoadScreensMicsPerLoad)

        Dim footageCellType As New FarPoint.Win.Spread.CellType.GeneralCellType
        Dim nfi As System.Globalization.NumberFormatInfo

        ' set changed flag
        mChanged = True

        ' set numeric formatting
        nfi = New System.Globalization.NumberFormatInfo
        ' One decimal with the "n" format, so a footage of 12.34 is shown as 12.3.
        nfi.NumberDecimalDigits = 1
        footageCellType.NumberFormat = nfi
        footageCellType.FormatString = "n"

        ' set data source
        Application.DoEvents()
        ' Setting the source to Nothing first makes the sheet rebind even when the same collection
        ' is passed again.
        fpData.Sheets(0).DataSource = Nothing
        fpData.Sheets(0).DataSource = dataSource

        ' set fields
        fpData.Sheets(0).Columns(0).DataField = "StartText"
        fpData.Sheets(0).Columns(1).DataField = "StopText"
        fpData.Sheets(0).Columns(2).DataField = "Loads"
        fpData.Sheets(0).Columns(3).DataField = "MicsPerLoad"
        fpData.Sheets(0).Columns(4).DataField = "Speed"
        fpData.Sheets(0).Columns(5).DataField = "Crossed"
        fpData.Sheets(0).Columns(6).DataField = "StartFootage"
        fpData.Sheets(0).Columns(6).CellType = footageCellType
        fpData.Sheets(0).Columns(7).DataField = "EndFootage"
        fpData.Sheets(0).Columns(7).CellType = footageCellType
        fpData.Sheets(0).Columns(8).DataField = "FeetTravel"
        fpData.Sheets(0).Columns(8).CellType = footageCellType
        ' Column 9 follows rdON: per-board totals when it is checked, plain totals otherwise,
        ' matching CalculateOilTotals.
        If rdON.Checked Then
            fpData.Sheets(0).Columns(9).DataField = "TotalOilMicsPerBoard"
        Else
            fpData.Sheets(0).Columns(9).DataField = "TotalOil"
        End If

        ' set widths
        fpData.Sheets(0).Columns.Count = 10
        fpData.Sheets(0).Rows.Default.Height = 15
        fpData.Sheets(0).Columns(0).Label = ml_string(328, "Start")
        fpData.Sheets(0).Columns(1).Label = ml_string(327, "Stop")
        fpData.Sheets(0).Columns(2).Label = ml_string(326, "Loads")
        fpData.Sheets(0).Columns(3).Label = "Mics"
        fpData.Sheets(0).Columns(4).Label = ml_string(325, "Speed")
        fpData.Sheets(0).Columns(5).Label = ml_string(859, "Crossed")
        fpData.Sheets(0).Columns(6).Label = ml_string(328, "Start")
        fpData.Sheets(0).Columns(7).Label = ml_string(324, "End")
        fpData.Sheets(0).Columns(8).Label = ml_string(861, "Feet")
        fpData.Sheets(0).Columns(9).Label = ml_string(862, "T.Oil")
        fpData.Sheets(0).OperationMode = FarPoint.Win.Spread.OperationMode.[ReadOnly]
        fpData.Sheets(0).SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
        fpData.Sheets(0).SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Row

        fpData.Sheets(0).Columns(0).Width = 38
        fpData.Sheets(0).Columns(1).Width = 38
        fpData.Sheets(0).Columns(2).Width = 40
        fpData.Sheets(0).Columns(3).Width = 40
        fpData.Sheets(0).Columns(4).Width = 40
        fpData.Sheets(0).Columns(5).Width = 52
        fpData.Sheets(0).Columns(6).Width = 32
        fpData.Sheets(0).Columns(7).Width = 32
        fpData.Sheets(0).Columns(8).Width = 32

        fpData.Sheets(0).Columns(9).Width = 40
        CalculateOilTotals(rdON.Checked)

    End Sub

    ''' <summary>
    ''' Fills the forward, reverse and combined oil labels (with " mL" added) and crossing counts
    ''' from mPattern. MicPerBoard only chooses between TotalOilMicsPerBoard and TotalOil; the
    ''' crossing counts are the same in both branches.
    ''' </summary>
    Private Sub CalculateOilTotals(ByVal MicPerBoard As Boolean)
        If MicPerBoard = True Then
            lblOVF.Text = mPattern.TotalOilMicsPerBoard(Direction.Forward).ToString + " mL"
            lblOVR.Text = mPattern.TotalOilMicsPerBoard(Direction.Reverse).ToString + " mL"
            ' The combined total is the sum of the two directions, each read separately.
            lblOVT.Text = (mPattern.TotalOilMicsPerBoard(Direction.Forward) + mPattern.TotalOilMicsPerBoard(Direction.Reverse)).ToString + " mL"

            lblBCF.Text = mPattern.TotalCrossed(Direction.Forward).ToString
            lblBCR.Text = mPattern.TotalCrossed(Direction.Reverse).ToString
            lblBCT.Text = (mPattern.TotalCrossed(Direction.Forward) + mPattern.TotalCrossed(Direction.Reverse)).ToString

        Else
            lblOVF.Text = mPattern.TotalOil(Direction.Forward).ToString + " mL"
            lblOVR.Text = mPattern.TotalOil(Direction.Reverse).ToString + " mL"
            lblOVT.Text = (mPattern.TotalOil(Direction.Forward) + mPattern.TotalOil(Direction.Reverse)).ToString + " mL"

            lblBCF.Text = mPattern.TotalCrossed(Direction.Forward).ToString
            lblBCR.Text = mPattern.TotalCrossed(Direction.Reverse).ToString
            lblBCT.Text = (mPattern.TotalCrossed(Direction.Forward) + mPattern.TotalCrossed(Direction.Reverse)).ToString
        End If

    End Sub

End Class

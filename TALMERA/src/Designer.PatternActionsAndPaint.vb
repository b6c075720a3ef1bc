' Creates, opens, reloads, saves and sends lane patterns for the designer form, and paints the
' lane grid from the current pattern. NewPattern, ReloadPattern and OpenPatternFromDropDown follow
' the same order. They set mIsLoading, refill the name, notes, forward and reverse grids and
' load-screen combos, and reset the Add and Cancel buttons. Then they clear mIsLoading and
' mChanged and redraw through DoPaint, PopulateCompositeGraph and Ratios. Both save paths run
' mPattern.Validate first, write through SaveAsTC, clear mChanged, and keep writes out of the
' PreLoaded folder by refusing or redirecting them. My.Settings carries LastPatternOpened and
' InitialDirectory between these actions.
Option Explicit On

Partial Public Class Designer
    Inherits System.Windows.Forms.Form

    Private Sub NewPattern()
        ' When CheckChanged returns False, nothing on the form or in mPattern is touched.
        If Not CheckChanged() Then Exit Sub

        grdInitialSettings.Enabled = True
        mIsLoading = True
        Dim sNewPatternName As String

        ' An empty or all-blank name cancels the new pattern, so mPattern keeps the previous
        ' pattern and the loading flag is dropped again.
        sNewPatternName = Trim(SetPatternName)
        If sNewPatternName = "" Then
            mIsLoading = False
            Exit Sub

        Else
            mPattern = New Jalmeria.Pattern(mMath)
            txtName.Text = sNewPatternName
            mPattern.Pattern = sNewPatternName
            If txtName.Text = "" Then
                common.doBalloon("Pattern Must Have a Name", 3)
            End If
            txtNotes.Text = mPattern.Notes

            ' The microliter default is written and saved only when the setting is empty, so every
            ' later new pattern reads the stored value into FVPB.
            If My.Settings.DefaultMicroliters = "" Then
                My.Settings.DefaultMicroliters = 50
                My.Settings.Save()
            End If

            mPattern.FVPB = My.Settings.DefaultMicroliters

            ' This copies column 3 of grdInitialSettings into the new pattern row by row. Which
            ' property a row feeds depends on the machine and model group. For example, the first
            ' model group reads rows 1–4 as Travel, RTravel, StartBrush and DropBrushInReverse,
            ' while the Standard group reads rows 1–9. Changing the grid's row layout for a model
            ' means changing the matching Case here.
            Select Case mMachine
                Case Machine.Kustodian, Machine.KustodianPlus, Machine.KustodianION
                    Select Case mModel

                        Case MachineAndModel.Kustodian9E, MachineAndModel.Kustodian9F, MachineAndModel.Kustodian9G, MachineAndModel.Kustodian9H, MachineAndModel.KustodianPlus9W, _
                        MachineAndModel.KustodianPlus9X, MachineAndModel.KustodianPlus9Y, MachineAndModel.KustodianPlus9Z, MachineAndModel.KustodianPlusA1, _
                        MachineAndModel.KustodianIONI20, MachineAndModel.KustodianIONI21, MachineAndModel.KustodianIONI22
                            mPattern.Travel = grdInitialSettings.Item(3, 1).Value
                            mPattern.RTravel = grdInitialSettings.Item(3, 2).Value
                            mPattern.StartBrush = grdInitialSettings.Item(3, 3).Value
                            mPattern.DropBrushInReverse = grdInitialSettings.Item(3, 4).Value

                        Case MachineAndModel.Kustodian7P, MachineAndModel.Kustodian8L, MachineAndModel.Kustodian8K, MachineAndModel.Kustodian7R, MachineAndModel.Kustodian8R, MachineAndModel.Kustodian9A
                            mPattern.Travel = grdInitialSettings.Item(3, 1).Value
                            mPattern.RTravel = grdInitialSettings.Item(3, 2).Value
                            mPattern.OilOnlyDust = grdInitialSettings.Item(3, 3).Value
                            mPattern.StartCleaning = grdInitialSettings.Item(3, 4).Value

                        Case Else
                            mPattern.Travel = grdInitialSettings.Item(3, 1).Value
                            mPattern.RTravel = grdInitialSettings.Item(3, 2).Value
                            mPattern.OilOnlyDust = grdInitialSettings.Item(3, 3).Value
                            mPattern.StartBrush = grdInitialSettings.Item(3, 4).Value
                    End Select

                Case Machine.Standard, Machine.PhoenixSModelC
                    Select Case mModel
                        Case MachineAndModel.PhoenixSModelCRB322C, MachineAndModel.PhoenixSModelCRB342C, MachineAndModel.PhoenixSModelCRB844, _
                        MachineAndModel.PhoenixSModelCRB845, MachineAndModel.PhoenixSModelCRB846, MachineAndModel.PhoenixSModelCRB659, _
                        MachineAndModel.PhoenixSModelCZTR604, MachineAndModel.PhoenixSModelCZTR1019, MachineAndModel.PhoenixSModelCZTR818
                            mPattern.Travel = grdInitialSettings.Item(3, 1).Value
                            mPattern.RTravel = grdInitialSettings.Item(3, 2).Value
                            mPattern.DropBrushInReverse = grdInitialSettings.Item(3, 3).Value
                            mPattern.CleanOilBoth = grdInitialSettings.Item(3, 4).Value
                            mPattern.SimultaneousSeparate = grdInitialSettings.Item(3, 5).Value
                            mPattern.StartCleaning = grdInitialSettings.Item(3, 6).Value
                            mPattern.EndCleaning = grdInitialSettings.Item(3, 7).Value
                            mPattern.BuffMed = grdInitialSettings.Item(3, 8).Value
                            mPattern.BuffSlow = grdInitialSettings.Item(3, 9).Value
                        Case Else
                            mPattern.Travel = grdInitialSettings.Item(3, 1).Value
                            mPattern.RTravel = grdInitialSettings.Item(3, 2).Value
                            mPattern.OilOnlyDust = grdInitialSettings.Item(3, 3).Value
                            mPattern.CleanOilBoth = grdInitialSettings.Item(3, 4).Value
                            mPattern.SimultaneousSeparate = grdInitialSettings.Item(3, 5).Value
                            mPattern.StartCleaning = grdInitialSettings.Item(3, 6).Value
                            mPattern.EndCleaning = grdInitialSettings.Item(3, 7).Value
                            mPattern.BuffMed = grdInitialSettings.Item(3, 8).Value
                            mPattern.BuffSlow = grdInitialSettings.Item(3, 9).Value
                    End Select
                Case Machine.PhoenixSModelB
                    Select Case mModel
                        Case MachineAndModel.PhoenixSModelBPRC904, MachineAndModel.PhoenixSModelBPRC205
                            mPattern.Travel = grdInitialSettings.Item(3, 1).Value
                            mPattern.RTravel = grdInitialSettings.Item(3, 2).Value
                            mPattern.DropBrushInReverse = grdInitialSettings.Item(3, 3).Value
                            mPattern.CleanOilBoth = grdInitialSettings.Item(3, 4).Value
                            mPattern.SimultaneousSeparate = grdInitialSettings.Item(3, 5).Value
                            mPattern.StartCleaning = grdInitialSettings.Item(3, 6).Value
                            mPattern.EndCleaning = grdInitialSettings.Item(3, 7).Value
                            mPattern.BuffMed = grdInitialSettings.Item(3, 8).Value
                            mPattern.BuffSlow = grdInitialSettings.Item(3, 9).Value
                        Case Else
                            mPattern.Travel = grdInitialSettings.Item(3, 1).Value
                            mPattern.RTravel = grdInitialSettings.Item(3, 2).Value
                            mPattern.CleanOilBoth = grdInitialSettings.Item(3, 3).Value
                            mPattern.SimultaneousSeparate = grdInitialSettings.Item(3, 4).Value
                            mPattern.StartCleaning = grdInitialSettings.Item(3, 5).Value
                            mPattern.EndCleaning = grdInitialSettings.Item(3, 6).Value
                            mPattern.SprayOn = grdInitialSettings.Item(3, 7).Value
                            mPattern.SprayOff = grdInitialSettings.Item(3, 8).Value
                            mPattern.LastSpray = grdInitialSettings.Item(3, 9).Value
                    End Select

                ' Walker models outside the listed groups, and machines not listed above, copy
                ' nothing from the grid and keep the values New Jalmeria.Pattern gave them.
                Case Machine.KustodianWalker
                    Select Case mModel
                        Case MachineAndModel.KustodianWalkerZTR40, MachineAndModel.KustodianWalkerZTR41, MachineAndModel.KustodianWalkerZTR42, MachineAndModel.KustodianWalkerZTR39, MachineAndModel.KustodianWalkerZTR43
                            mPattern.Travel = grdInitialSettings.Item(3, 1).Value
                            mPattern.RTravel = grdInitialSettings.Item(3, 2).Value
                            mPattern.StartBrush = grdInitialSettings.Item(3, 3).Value
                        Case MachineAndModel.KustodianWalkerZTR44, MachineAndModel.KustodianWalkerZTR45, MachineAndModel.KustodianWalkerZTR46
                            mPattern.Travel = grdInitialSettings.Item(3, 1).Value
                            mPattern.RTravel = grdInitialSettings.Item(3, 2).Value
                            mPattern.DropBrushInReverse = grdInitialSettings.Item(3, 3).Value
                        Case MachineAndModel.KustodianWalkerZTR47
                            mPattern.Travel = grdInitialSettings.Item(3, 1).Value
                            mPattern.RTravel = grdInitialSettings.Item(3, 2).Value
                            mPattern.StartBrush = grdInitialSettings.Item(3, 3).Value
                            mPattern.DropBrushInReverse = grdInitialSettings.Item(3, 4).Value
                    End Select

            End Select


            ' The grids and combos are filled from the freshly built pattern's Forwards and
            ' Reverses, so a new pattern starts with whatever entries the Pattern constructor
            ' supplies.
            SetGrid(FpForward, mPattern.Forwards)
            SetGrid(FpReverse, mPattern.Reverses)

            SetLoadScreenCombos(LoadScreenSelection.Forward)
            SetLoadScreenCombos(LoadScreenSelection.Reverse)

            cmdFAdd.Text = "Add"
            EnableLoadScreenCombos(LoadScreenSelection.Forward)
            cmdFCancel.Enabled = False

            cmdRAdd.Text = "Add"
            EnableLoadScreenCombos(LoadScreenSelection.Reverse)
            cmdRCancel.Enabled = False

            ' The forward, reverse and total oil and count labels are reset to zero here rather
            ' than recomputed.
            lblOVF.Text = "00.00"
            lblBCF.Text = "0"
            lblOVR.Text = "00.00"
            lblBCR.Text = "0"

            lblOVT.Text = "00.00"
            lblBCT.Text = "0"

            ' mChanged is cleared only after all the control updates, so the blank pattern does
            ' not count as unsaved edits.
            mIsLoading = False
            mChanged = False

            DoPaint()
            PopulateCompositeGraph()
            Ratios()
            ' "None" is stored so the last-opened setting no longer points at the file that was
            ' open before.
            My.Settings.LastPatternOpened = "None"
            My.Settings.Save()

        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the pattern validated and SaveAsTC completed. A validation message, a
    ''' cancelled dialog, a PreLoaded target or any exception from the save all return False with a
    ''' message to the user.
    ''' </summary>
    Private Function SavePattern() As Boolean

        Dim msg As String

        msg = mPattern.Validate

        Dim fDialog As New SaveFileDialog

        If msg = "" Then

            ' An empty Path means the pattern has never been saved, so a file dialog is needed.
            ' Otherwise the pattern is written back to its own file.
            If mPattern.Path = "" Then

                Dim sInitialFolder As String
                Dim result As DialogResult


                sInitialFolder = My.Settings.InitialDirectory

                fDialog.InitialDirectory = sInitialFolder

                ' An empty folder setting, or one pointing at PreLoaded, is replaced with the
                ' Patterns folder and persisted, so the dialog never opens in the read-only preset
                ' folder.
                Select Case sInitialFolder
                    Case "", common.AppPath & "PreLoaded"
                        fDialog.InitialDirectory = common.AppPath & "Patterns"
                        My.Settings.InitialDirectory = common.AppPath & "Patterns"
                        My.Settings.Save()
                End Select


                fDialog.Filter = "Pattern Files (*.txt)|*.txt|All Files|*.*"
                fDialog.DefaultExt = "txt"
                fDialog.AddExtension = True
                fDialog.FileName = Trim(txtName.Text)

                ' Backslash, slash, dot and asterisk are stripped from the suggested file name.
                ' For example, "Sport 4.2" becomes "Sport 42", and AddExtension then appends
                ' ".txt".
                fDialog.FileName = fDialog.FileName.Replace("\", "")
                fDialog.FileName = fDialog.FileName.Replace("/", "")
                fDialog.FileName = fDialog.FileName.Replace(".", "")
                fDialog.FileName = fDialog.FileName.Replace("*", "")

                result = fDialog.ShowDialog
                If fDialog.FileName <> "" And result = DialogResult.OK Then

                    Try
                        Dim info As New IO.FileInfo(fDialog.FileName)
                        ' Both sides are upper-cased and the PreLoaded path is made full, so the
                        ' folder comparison ignores case and relative segments.
                        If info.DirectoryName.ToUpper = IO.Path.GetFullPath(common.AppPath & "PreLoaded").ToUpper Then

                            common.doBalloon(MLString.ml_string(1480, "Patterns can't be saved in the Preloaded Patterns folder"), 3)
                            Return False
                        End If
                        mPattern.SaveAsTC(fDialog.FileName, common.CurrentMachine)
                        mChanged = False

                        My.Settings.LastPatternOpened = fDialog.FileName
                        My.Settings.Save()

                        common.doBalloon(MLString.ml_string(1476, "Pattern Saved"), 3) 'Pattern Saved

                        Return True

                    Catch ex As Exception

                        common.doBalloon(MLString.ml_string(1477, "Pattern couldn't be saved"), 3) 'Pattern couldn't be saved"

                        Return False

                    End Try

                Else  ' as cancel so get out
                    Return False
                End If

            Else

                Try
                    Dim info As New IO.FileInfo(mPattern.Path)
                    ' A pattern opened from PreLoaded is not refused here. Instead, every
                    ' "PreLoaded" in its path is replaced with "Patterns", so
                    ' AppPath\PreLoaded\House.txt is written as AppPath\Patterns\House.txt. The
                    ' replacement is case-sensitive.
                    If info.DirectoryName.ToUpper = IO.Path.GetFullPath(common.AppPath & "PreLoaded").ToUpper Then
                        Dim spath As String
                        spath = mPattern.Path

                        spath = spath.Replace("PreLoaded", "Patterns")

                        mPattern.SaveAsTC(spath, common.CurrentMachine)
                    Else
                        mPattern.SaveAsTC(mPattern.Path, common.CurrentMachine)
                    End If

                    mChanged = False

                    common.doBalloon(MLString.ml_string(1476, "Pattern Saved"), 3) 'Pattern Saved

                    Return True

                Catch ex As Exception

                    common.doBalloon(MLString.ml_string(1477, "Pattern couldn't be saved"), 3) 'Pattern couldn't be saved"

                    Return False

                End Try

            End If


        Else

            MessageBoxEx.Show(msg, MLString.ml_string(844, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")

            Return False
        End If

    End Function


    ''' <summary>
    ''' Unlike SavePattern, this always shows the dialog. On success it renames the pattern after
    ''' the chosen file, refreshes both pattern lists, and remembers the chosen folder.
    ''' </summary>
    Private Sub SavePatternAs()

        Dim msg As String

        msg = mPattern.Validate

        Dim fDialog As New SaveFileDialog
        fDialog.Filter = "Pattern Files (*.txt)|*.txt|All Files|*.*"
        fDialog.DefaultExt = "txt"

        Dim result As DialogResult

        Dim sInitialFolder As String
        Dim info As IO.FileInfo


        sInitialFolder = My.Settings.InitialDirectory

        fDialog.InitialDirectory = sInitialFolder

        ' This folder correction runs before validation is checked, so the InitialDirectory
        ' setting can be rewritten even when the save stops on a validation error.
        Select Case sInitialFolder
            Case "", common.AppPath & "PreLoaded"
                fDialog.InitialDirectory = common.AppPath & "Patterns"
                My.Settings.InitialDirectory = common.AppPath & "Patterns"
                My.Settings.Save()
        End Select

        fDialog.RestoreDirectory = True

        If msg = "" Then

            ' The suggested file name is the text box contents as typed, without the trimming and
            ' character stripping that SavePattern applies.
            fDialog.FileName = txtName.Text
            fDialog.AddExtension = True
            result = fDialog.ShowDialog

            If fDialog.FileName <> "" And result = DialogResult.OK Then
                Try
                    info = New IO.FileInfo(fDialog.FileName)

                    If info.DirectoryName.ToUpper = IO.Path.GetFullPath(common.AppPath & "PreLoaded").ToUpper Then
                        common.doBalloon(MLString.ml_string(1486, "Patterns can't be saved in the preloaded patterns folder"), 3)
                        Exit Sub
                    End If
                    ' The pattern's name is taken from the chosen file name before saving, so the
                    ' name stored in the file matches the file actually written.
                    mPattern.Pattern = common.GetOnlyPatternNameFromFilePath(fDialog.FileName)
                    mPattern.SaveAsTC(fDialog.FileName, common.CurrentMachine)
                    mChanged = False
                    ' Both folder lists are rebuilt, so a file saved into either folder appears in
                    ' its drop-down at once.
                    ListPatterns("Patterns", cboPatternsFolder, Patterns)
                    ListPatterns("PatternArchive", cboPatternArchive, PatternArchive)
                    My.Settings.InitialDirectory = info.DirectoryName

                    My.Settings.LastPatternOpened = fDialog.FileName
                    My.Settings.Save()
                    common.doBalloon(MLString.ml_string(1476, "Pattern Saved"), 3)
                Catch ex As Exception
                    common.doBalloon(MLString.ml_string(1477, "Pattern couldn't be saved"), 3)
                End Try

            End If

        Else

            MessageBoxEx.Show(msg, MLString.ml_string(1297, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")

        End If


    End Sub



    ''' <summary>
    ''' Rebuilds every control from mPattern as it stands, without reading any file. mIsLoading is
    ''' held True while the grids and combos are rewritten. Unlike NewPattern, this also runs
    ''' CalculateOilTotals after the redraw.
    ''' </summary>
    Private Sub ReloadPattern()

        mIsLoading = True

        txtName.Text = mPattern.Pattern
        txtNotes.Text = mPattern.Notes
        SetGridDataOnOpenPattern()
        SetLoadScreenCombos(LoadScreenSelection.Forward)
        SetLoadScreenCombos(LoadScreenSelection.Reverse)

        cmdFAdd.Text = "Add"
        EnableLoadScreenCombos(LoadScreenSelection.Forward)
        cmdFCancel.Enabled = False

        cmdRAdd.Text = "Add"
        SetGrid(FpForward, mPattern.Forwards)
        SetGrid(FpReverse, mPattern.Reverses)

        EnableLoadScreenCombos(LoadScreenSelection.Reverse)
        cmdRCancel.Enabled = False

        mIsLoading = False
        mChanged = False

        common.doBalloon(MLString.ml_string(841, "Read Successful"), 4)
        DoPaint()
        PopulateCompositeGraph()
        Ratios()
        CalculateOilTotals()

    End Sub

    Private Sub SendPattern(ByVal slot As Integer)
        ' The confirmation text is assembled from three localized pieces with the pattern name and
        ' slot number between them. Nothing is sent unless the answer is Yes.
        msg = MLString.ml_string(845, "Download ") & mPattern.Pattern & MLString.ml_string(846, " to slot #") & slot.ToString & vbLf & MLString.ml_string(847, " in lane machine?")

        If common.DoQuestionBalloon(msg) = Windows.Forms.DialogResult.Yes Then
            mMessage = MLString.ml_string(848, "Sending Pattern...")
            ' The DoWait thread is started before the send call, so it runs while
            ' mSender.SendPattern works on this thread. The last argument is True only when mMath
            ' is MathType.Old_Math.
            mWait = New System.Threading.Thread(AddressOf DoWait)

            mWait.Start()

            mSender.SendPattern(slot, mPattern, mMath = MathType.Old_Math)

        End If

    End Sub

    ''' <summary>
    ''' Paints the FpLane sheet in five passes, and later passes overwrite earlier ones. Rows count
    ''' upward from 59 as the distance j grows, and columns 1–37 correspond to graph boards 2–38.
    ''' Row 60 is the gray foul line.
    ''' </summary>
    Private Sub DoPaint()

        Dim c As Integer = 0
        Dim d As Integer = 0
        Dim b As Integer = 255
        Dim i As Integer
        Dim j As Integer

        ' This is the base pass: rows 59 down to 5, columns 1–37, are all painted one fixed color
        ' before any pattern data is drawn.
        For i = 1 To 55
            For j = 1 To 37
                FpLane.ActiveSheet.Cells(60 - i, j).BackColor = Color.FromArgb(253, 209, 119)
            Next
        Next

        ' Oiled length gets a gradient that lightens by 10 per row from (10,10,255). For example,
        ' row i=5 is (50,50,255), and from i=26 on both values are capped at 255, giving white.
        For i = 1 To mPattern.Travel

            d = d + 10
            c = c + 10

            For j = 1 To 37

                If d > 255 Then d = 255

                If c > 255 Then c = 255

                FpLane.ActiveSheet.Cells(60 - i, j).BackColor = Color.FromArgb(c, d, b)
            Next
        Next

        For j = 0 To mPattern.Travel

            For i = 2 To 38

                ' Graph cells are first drawn pure blue or purple, both with green 0. The next
                ' pass relies on this to find them, because every base and gradient color has a
                ' nonzero green.
                Select Case mPattern.GetGraph(i, j)
                    Case 1
                        FpLane.ActiveSheet.Cells(59 - j, i - 1).BackColor = Color.Purple

                    Case 2
                        FpLane.ActiveSheet.Cells(59 - j, i - 1).BackColor = Color.FromArgb(0, 0, 255)

                    Case 3
                        FpLane.ActiveSheet.Cells(59 - j, i - 1).BackColor = Color.FromArgb(0, 0, 255)
                End Select

            Next

        Next

        For i = 2 To 38

            For j = 0 To mPattern.Travel
                c = 0
                d = 55
                Dim red, green, blue, nextGreen As Integer
                red = FpLane.ActiveSheet.Cells(59 - j, i - 1).BackColor.R
                green = FpLane.ActiveSheet.Cells(59 - j, i - 1).BackColor.G
                blue = FpLane.ActiveSheet.Cells(59 - j, i - 1).BackColor.B

                red = FpLane.ActiveSheet.Cells(59 - j - 1, i - 1).BackColor.R
                nextGreen = FpLane.ActiveSheet.Cells(59 - j - 1, i - 1).BackColor.G
                blue = FpLane.ActiveSheet.Cells(59 - j - 1, i - 1).BackColor.B

                ' This finds a graph cell whose neighbour one row further down-lane is not a graph
                ' cell. From that row to Travel, the column is repainted with its own gradient
                ' starting at (7,62,255) and rising by 7 per row. Because c and d reset for each
                ' j, each fill starts dark again. A fill also overwrites any later graph cells in
                ' the column, so they no longer trigger a fill.
                If nextGreen <> 0 And green = 0 Then
                    Dim k2 As Integer
                    For k2 = j To mPattern.Travel

                        c = c + 7
                        d = d + 7
                        If c > 255 Then c = 255
                        If d > 255 Then d = 255
                        FpLane.ActiveSheet.Cells(59 - k2, i - 1).BackColor = Color.FromArgb(c, d, 255)
                    Next
                End If

            Next

        Next

        ' Graph cells are repainted last in their final shades, so the gradient fills cannot hide
        ' them. Value 1 is purple, 2 is medium blue and 3 is dark blue.
        For j = 0 To mPattern.Travel
            For i = 2 To 38

                Select Case mPattern.GetGraph(i, j)
                    Case 1
                        FpLane.ActiveSheet.Cells(59 - j, i - 1).BackColor = Color.Purple

                    Case 2
                        FpLane.ActiveSheet.Cells(59 - j, i - 1).BackColor = Color.MediumBlue

                    Case 3
                        FpLane.ActiveSheet.Cells(59 - j, i - 1).BackColor = Color.DarkBlue

                End Select

            Next

        Next

        For i = 0 To 38
            FpLane.ActiveSheet.Cells(60, i).BackColor = Color.Gray
        Next

    End Sub

    Private Sub OpenPatternFromDropDown(ByVal Path As String)


        ' Both conditions are always evaluated because VB's And does not short-circuit. The open
        ' is abandoned only when CheckChanged returns False and OpenNextPattern is also False.
        If Not CheckChanged() And Not OpenNextPattern Then

            Exit Sub

        End If

        grdInitialSettings.Enabled = True
        mIsLoading = True
        Try
            ' The file is parsed first into a throwaway Pattern. An unreadable file therefore
            ' raises its error before mPattern is touched, and the current pattern stays intact.
            Dim testPattern As New Jalmeria.Pattern(mMath)
            testPattern.OpenPatternFromFile(Path, False)
        Catch e As Exception
            common.doBalloon(MLString.ml_string(1482, "Invalid Pattern File"), 3)
            mIsLoading = False
            Exit Sub
        End Try

        mPattern.OpenPatternFromFile(Path, True)
        txtName.Text = mPattern.Pattern
        ' A tape file is looked up as Tapes\<pattern name>.xml under the application path. The
        ' tape-graph menu is enabled only when that file exists and its name equals the loaded
        ' pattern name. Otherwise tapePathandName is cleared.
        tapePathandName = common.AppPath & "Tapes\" & txtName.Text & ".xml"
        Dim tapename As String = ""
        If Not System.IO.File.Exists(tapePathandName) Then
            tapePathandName = ""
        Else

            Dim startChar As Integer = tapePathandName.LastIndexOf("\") + 1
            Dim endChar As Integer = tapePathandName.LastIndexOf(".") + 1
            ' This cuts the name back out of the path: the text after the last backslash, minus
            ' its four-character ".xml". It equals txtName.Text whenever the file exists and the
            ' name holds no backslash.
            tapename = tapePathandName.Substring(startChar)
            tapename = tapename.Substring(0, tapename.Length - 4)


        End If
        If mPattern.Pattern = tapename Then
            mnuTapeGraphs.Enabled = True
        Else
            mnuTapeGraphs.Enabled = False
            tapePathandName = ""
        End If

        SetGridDataOnOpenPattern()
        txtNotes.Text = mPattern.Notes

        SetGrid(FpForward, mPattern.Forwards)
        SetGrid(FpReverse, mPattern.Reverses)

        ' Unlike NewPattern and ReloadPattern, this also fills the two read-only grids.
        SetGrid(grdForwardReadOnly, mPattern.Forwards)
        SetGrid(grdReverseReadOnly, mPattern.Reverses)

        SetLoadScreenCombos(LoadScreenSelection.Forward)
        SetLoadScreenCombos(LoadScreenSelection.Reverse)

        cmdFAdd.Text = "Add"
        EnableLoadScreenCombos(LoadScreenSelection.Forward)
        cmdFCancel.Enabled = False

        cmdRAdd.Text = "Add"
        EnableLoadScreenCombos(LoadScreenSelection.Reverse)
        cmdRCancel.Enabled = False

        mIsLoading = False
        mChanged = False
        Ratios()
        DoPaint()
        PopulateCompositeGraph()

        My.Settings.LastPatternOpened = Path
        My.Settings.Save()
        ' These Contains checks are case-sensitive and run in order. "PatternArchive" does not
        ' contain "Patterns", so each label case is distinct. A path containing both strings ends
        ' with the archive label, and a path containing neither is labelled as a local folder.
        If Path.Contains("Patterns") Then lblPatternName.Text = "Pattern Name: from Patterns Folder"
        If Path.Contains("PatternArchive") Then lblPatternName.Text = "Pattern Name: from PatternArchive Folder"
        If Not Path.Contains("Patterns") And Not Path.Contains("PatternArchive") Then lblPatternName.Text = "Pattern Name: from user Local Folder"
    End Sub

End Class

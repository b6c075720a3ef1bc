' Opens lane pattern files into the shared mPattern, either from a file dialog or from a path the
' caller supplies, and redraws every view of that pattern. Both open paths first run CheckChanged
' to deal with unsaved edits, then parse the file into a throwaway Pattern. Only if that parse
' succeeds do they load mPattern, look for a matching tape file, and bind the load-screen grids
' through SetGrid. They then reset the entry combos and refresh the summaries with Ratios, DoPaint
' and PopulateCompositeGraph. mIsLoading is True while the controls are filled, and mChanged is
' cleared last so the fresh pattern counts as unedited. Sending and reading ask for confirmation,
' start DoWait on its own thread and pass the slot number to mSenderCP1L.
Imports System
Imports System.IO
Imports System.Xml
Imports System.Drawing
Imports System.Threading
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Resources

Imports System.Globalization
Imports System.Threading.Thread

Imports FarPoint.CalcEngine
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Fields

Imports C1.Win.C1Chart
Imports C1.Win.C1Sizer
Imports C1.Win.C1Report
Imports C1.Win.C1Command
Imports C1.Win.C1SuperTooltip


Imports TouchControlsSuite
Imports TouchControlsSuite.WPFControls.ControlTools
Imports TouchControlsSuite.WPFControls.TouchControlsWrapper
Imports TouchControlsSuite.WPFControls.Controls ' contains usercontrols of components
Imports TouchControlsSuite.ControlsWL
Imports TouchControlsSuite.Classes


Imports TALMERA.KOSIComm


Imports OpenNETCF.IO.Ports.SerialPort
Imports OpenNETCF.Desktop.Communication


Imports Kjs.AppLife.Update
Imports Kjs.AppLife.Update.Controller

Partial Public Class DesignerCP1L
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the editor from the mPattern already in memory, without reading a file, and then
    ''' shows the read-success balloon. Unlike the open paths, it leaves the read-only grids, the
    ''' tape menu and the stored settings untouched.
    ''' </summary>
    Private Sub ReloadPattern()

        ' mIsLoading stays True until every grid and combo below has been filled, and is cleared
        ' only just before mChanged is reset.
        mIsLoading = True

        txtName.Text = mPattern.Pattern    ' Pattern Create/Edit page
        txtNotes.Text = mPattern.Notes

        SetGridDataOnOpenPattern()

        ' Index 0 resets the forward combos and index 1 the reverse ones; index 2 would reset both
        ' and also drpREnd.
        SetLoadScreenCombos(0)
        SetLoadScreenCombos(1)

        ' Restoring the "Add" caption and disabling Cancel puts the forward entry panel back into
        ' its not-editing state.
        cmdFAdd.Text = "Add"
        EnableLoadScreenCombos(0)
        cmdFCancel.Enabled = False

        cmdRAdd.Text = "Add"
        ' Each SetGrid call also resets mChanged and recalculates the oil totals.
        SetGrid(FpForward, mPattern.Forwards)

        SetGrid(FpReverse, mPattern.Reverses)
        EnableLoadScreenCombos(1)
        cmdRCancel.Enabled = False

        mIsLoading = False

        ' This is cleared after the SetGrid calls, so CheckChanged will not prompt to save a
        ' pattern that was only reloaded.
        mChanged = False    ' initilize the incomming pattern verification
        common.doBalloon(MLString.ml_string(841, "Read Successful"), 4)

        ' The lane picture, composite graph, ratio grids and oil labels are all derived from
        ' mPattern, so they are recomputed only after it is fully displayed.
        DoPaint()

        PopulateCompositeGraph()
        Ratios()
        CalculateOilTotals()

    End Sub

    ''' <summary>
    ''' Nothing happens unless the user answers Yes. On Yes, the wait thread is started first and
    ''' the send then runs on the calling thread.
    ''' </summary>
    Private Sub SendPattern(ByVal slot As Integer)

        msg = MLString.ml_string(845, "Download ") & mPattern.Pattern & MLString.ml_string(846, " to slot #") & slot.ToString & vbLf & MLString.ml_string(847, " in lane machine?")

        If common.DoQuestionBalloon(msg) = DialogResult.Yes Then   'Question

            mMessage = MLString.ml_string(848, "Sending Pattern...")

            ' A new thread runs DoWait alongside the send, and the reference kept in mWait is
            ' replaced on every call.
            mWait = New Thread(AddressOf DoWait)
            mWait.Start()

            mSenderCP1L.SendPattern(slot, mPattern)
        End If

    End Sub

    ''' <summary>
    ''' Paints the FpLane sheet in layers. First a base colour, then a white-to-blue gradient over
    ''' the travel rows, then the GetGraph marks. Next comes a fading trail above each mark, then
    ''' the marks again in their final colours, and last a gray bottom row. Graph row i always maps
    ''' to sheet row 59 - i, so travel is drawn upward from row 59.
    ''' </summary>
    Private Sub DoPaint()


        'Background

        Dim c1 As Integer = 0
        ' c1 and c2 rise by 10 per travel row while blue stays at 255. Row 59 gets (10,10,255),
        ' row 58 gets (20,20,255), and so on; from the 26th row both clamp at 255, giving white.
        Dim c2 As Integer = 0
        Dim c3 As Integer = 255


        ' Sheet rows 5 to 59 in columns 1 to 37 get the base colour: i = 1 paints row 59 and i =
        ' 55 paints row 5.
        For i As Integer = 1 To 55
            For j As Integer = 1 To 37
                FpLane.ActiveSheet.Cells(60 - i, j).BackColor = System.Drawing.Color.FromArgb(253, 209, 119)
            Next
        Next


        For i As Integer = 1 To mPattern.Travel
            c2 = c2 + 10
            c1 = c1 + 10

            For j As Integer = 1 To 37
                If c2 > 255 Then c2 = 255
                If c1 > 255 Then c1 = 255

                FpLane.ActiveSheet.Cells(60 - i, j).BackColor = System.Drawing.Color.FromArgb(c1, c2, c3)
            Next
        Next


        'Line Paint

        For i As Integer = 0 To mPattern.Travel
            ' Graph columns 2 to 38 map to sheet columns 1 to 37. In this first pass values 2 and
            ' 3 are both pure blue, and Purple also has zero green, so every marked cell has G =
            ' 0, which the next pass uses to find marks.
            For j As Integer = 2 To 38
                Select Case mPattern.GetGraph(j, i)

                    Case 1
                        FpLane.ActiveSheet.Cells(59 - i, j - 1).BackColor = Color.Purple
                    Case 2
                        FpLane.ActiveSheet.Cells(59 - i, j - 1).BackColor = Color.FromArgb(0, 0, 255)
                    Case 3
                        FpLane.ActiveSheet.Cells(59 - i, j - 1).BackColor = Color.FromArgb(0, 0, 255)
                    Case Else

                End Select
            Next
        Next

        ' For each column the pass scans up from row 59. Where a cell has zero green but the cell
        ' above it does not, it repaints that cell and every row above it up to Travel with (c1,
        ' c2, 255). The colour starts at (7,62,255) and rises by 7 per row, so green reaches 255
        ' after 29 rows.
        Dim c As Integer
        For j As Integer = 2 To 38

            For i As Integer = 0 To mPattern.Travel

                c1 = 0 : c2 = 55

                Dim R As Integer = FpLane.ActiveSheet.Cells(59 - i, j - 1).BackColor.R
                Dim g As Integer = FpLane.ActiveSheet.Cells(59 - i, j - 1).BackColor.G
                Dim b As Integer = FpLane.ActiveSheet.Cells(59 - i, j - 1).BackColor.B

                Dim R2 As Integer = FpLane.ActiveSheet.Cells(59 - i - 1, j - 1).BackColor.R
                Dim g2 As Integer = FpLane.ActiveSheet.Cells(59 - i - 1, j - 1).BackColor.G
                Dim b2 As Integer = FpLane.ActiveSheet.Cells(59 - i - 1, j - 1).BackColor.B

                If g2 <> 0 And g = 0 Then
                    For c = i To mPattern.Travel
                        c1 += 7
                        c2 = c2 + 7

                        If c1 > 255 Then c1 = 255
                        If c2 > 255 Then c2 = 255

                        FpLane.ActiveSheet.Cells(59 - c, j - 1).BackColor = System.Drawing.Color.FromArgb(c1, c2, 255)


                    Next

                End If
            Next


        Next

        ' Marks are repainted last in Purple, MediumBlue and DarkBlue, so the fade pass cannot
        ' leave its colour over them and values 2 and 3 become distinct.
        For i As Integer = 0 To mPattern.Travel
            For j As Integer = 2 To 38
                Select Case mPattern.GetGraph(j, i)

                    Case 1
                        FpLane.ActiveSheet.Cells(59 - i, j - 1).BackColor = Color.Purple
                    Case 2
                        FpLane.ActiveSheet.Cells(59 - i, j - 1).BackColor = Color.MediumBlue
                    Case 3
                        FpLane.ActiveSheet.Cells(59 - i, j - 1).BackColor = Color.DarkBlue
                    Case Else

                End Select
            Next
        Next


        ' Row 60, columns 0 to 38, is painted gray as a base line below the lane.
        For i As Integer = 0 To 38
            FpLane.ActiveSheet.Cells(60, i).BackColor = Color.Gray
        Next

    End Sub

    ''' <summary>
    ''' Opens the pattern at Path with the same steps as OpenPattern, minus the dialog. It does not
    ''' set mPatternPath or clear cboPatternsFolder, and it calls Ratios before DoPaint.
    ''' </summary>
    Private Sub OpenPatternFromDropDown(ByVal Path As String)

        ' VB's Or evaluates both sides, so CheckChanged always runs (and may prompt) before
        ' OpenNextPattern is read, and it may have just set that flag.
        If CheckChanged() = True Or OpenNextPattern = True Then
            grdInitialSettings.Enabled = True

            mIsLoading = True

            ' Read the txt file in the Patterns folder

            Try
                ' The file is parsed first into a scratch Pattern with False as the second
                ' argument. If that throws, a balloon is shown and the method returns with
                ' mPattern untouched.
                Dim p As Jalmeria.Pattern = New Jalmeria.Pattern(mMath)
                p.OpenPatternFromFile(Path, False)

            Catch ex As Exception
                common.doBalloon(MLString.ml_string(1482, "Invalid Pattern File"), 3)
                mIsLoading = False
                Return
            End Try

            ' mPattern is loaded only after the trial parse has succeeded.
            mPattern.OpenPatternFromFile(Path, True)         ' This is the real pattern

            txtName.Text = mPattern.Pattern


            '****   Tape

            tapePathandName = common.AppPath() + "Tapes\" + txtName.Text + ".xml"

            Dim result As String = ""
            ' The tape file is looked for as Tapes\<pattern name>.xml. If it exists, the name is
            ' cut back out of the path: for "...\Tapes\Sport.xml" the text after the last
            ' backslash is "Sport.xml", and dropping four characters gives "Sport".
            If Not File.Exists(tapePathandName) Then
                tapePathandName = ""
            Else
                ' strip and store pattern name for comming compare sequence
                Dim index1 As Integer = tapePathandName.LastIndexOf("\") + 1
                Dim index2 As Integer = tapePathandName.LastIndexOf(".") + 1
                Dim extension As String = tapePathandName.Substring(index2)
                result = tapePathandName.Substring(index1)
                result = result.Substring(0, result.Length - 4)      ' this is the pattern name
            End If

            ' The tape menu is enabled only when the file exists and its name matches the pattern
            ' name; otherwise tapePathandName is cleared. When the file is missing, result stays
            ' empty and the path has already been cleared.
            If mPattern.Pattern = result Then
                mnuTapeGraphs.Enabled = True
            Else
                mnuTapeGraphs.Enabled = False
                tapePathandName = ""
            End If


            ' ***** Tape


            SetGridDataOnOpenPattern()


            txtNotes.Text = mPattern.Notes     ' Pattern Create/Edit page

            ' The same Forwards and Reverses collections are bound to both the editable grids and
            ' the read-only grids.
            SetGrid(FpForward, mPattern.Forwards)

            SetGrid(FpReverse, mPattern.Reverses)

            SetGrid(grdForwardReadOnly, mPattern.Forwards)          ' Selected Pattern read-only page
            SetGrid(grdReverseReadOnly, mPattern.Reverses)

            SetLoadScreenCombos(0)
            SetLoadScreenCombos(1)

            cmdFAdd.Text = "Add"
            EnableLoadScreenCombos(0)
            cmdFCancel.Enabled = False

            cmdRAdd.Text = "Add"
            EnableLoadScreenCombos(1)
            cmdRCancel.Enabled = False

            mIsLoading = False

            ' This is reset after all SetGrid calls, so the newly opened pattern is treated as
            ' unedited.
            mChanged = False    ' initilize the incomming pattern verification

            Ratios()
            DoPaint()
            PopulateCompositeGraph()      ' Graphic

            ' The path is saved to the settings right away, so it persists even if the application
            ' is not closed normally.
            My.Settings.LastPatternOpened = Path
            My.Settings.Save()

            ' *** update pattern name label on the toolbar

            If Path.Contains("Patterns") Then

                lblPatternName.Text = "Pattern Name: from Patterns Folder"

            End If

            ' These are plain substring tests. "PatternArchive" does not contain "Patterns", and a
            ' path containing both names gets the archive label because this test runs later. A
            ' path containing neither name gets the local folder label.
            If Path.Contains("PatternArchive") Then

                lblPatternName.Text = "Pattern Name: from PatternArchive Folder"

            End If

            If Not Path.Contains("Patterns") And Not Path.Contains("PatternArchive") Then

                lblPatternName.Text = "Pattern Name: from user Local Folder"

            End If
            ' *** update pattern name label on the toolbar

        End If

    End Sub
    ''' <summary>
    ''' Lets the user pick a pattern file, and loads it the same way as OpenPatternFromDropDown. It
    ''' also records the chosen folder, the full path and mPatternPath, and clears the folder
    ''' drop-down selection. The Using block disposes the dialog on every exit, including the Return
    ''' inside the Catch.
    ''' </summary>
    Private Sub OpenPattern()

        Using openFileDialog1 As New OpenFileDialog
        If CheckChanged() = True Or OpenNextPattern = True Then
            grdInitialSettings.Enabled = True
            ' Read the txt file in the Patterns folder

            If My.Settings.InitialDirectory = "" Then
                ' An empty InitialDirectory setting means no folder has been saved yet, so the
                ' application's Patterns folder is used.
                openFileDialog1.InitialDirectory = common.AppPath() + "Patterns"
            Else
                openFileDialog1.InitialDirectory = My.Settings.InitialDirectory
            End If

            ' The filter is localized text; each pair of entries is a label followed by a
            ' wildcard, covering .txt, .bru, .rol and all files.
            openFileDialog1.Filter = MLString.ml_string(874, "Pattern Files (*.txt) |*.txt|Transfer Brush Files (*.bru) |*.bru|Transfer Roller Files (*.rol) |*.rol|All Files|*.*")
            openFileDialog1.DefaultExt = "*.*"

            openFileDialog1.RestoreDirectory = True

            ' Cancelling the dialog leaves mPattern and every display as they were.
            If openFileDialog1.ShowDialog() = DialogResult.OK Then

                mIsLoading = True

                ' Read the txt file in the Patterns folder

                Try
                    Dim p As Jalmeria.Pattern = New Jalmeria.Pattern(mMath)
                    p.OpenPatternFromFile(openFileDialog1.FileName, False)
                    ' The folder is the text before the last directory separator: for
                    ' C:\Data\Pat\A.txt it is C:\Data\Pat. Both settings are saved inside the Try,
                    ' so a file that fails the trial parse updates neither.
                    Dim ind As Integer = openFileDialog1.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar)
                    Dim dir As String = openFileDialog1.FileName.Substring(0, ind)
                    My.Settings.InitialDirectory = dir                                      '// Save last used folder
                    My.Settings.LastPatternOpened = openFileDialog1.FileName                ' This is the complete path and ffilename
                    My.Settings.Save()

                Catch ex As Exception
                    common.doBalloon(MLString.ml_string(1482, "Invalid Pattern File"), 3)
                    mIsLoading = False
                    Return
                End Try

                mPattern.OpenPatternFromFile(openFileDialog1.FileName, True)         ' This is the real pattern
                ' Only this dialog path records mPatternPath.
                mPatternPath = openFileDialog1.FileName

                txtName.Text = mPattern.Pattern



                '****   Tape

                tapePathandName = common.AppPath() + "Tapes\" + txtName.Text + ".xml"

                Dim result As String = ""
                If Not File.Exists(tapePathandName) Then
                    tapePathandName = ""
                Else
                    ' strip and store pattern name for comming compare sequence
                    Dim index1 As Integer = tapePathandName.LastIndexOf("\") + 1
                    Dim index2 As Integer = tapePathandName.LastIndexOf(".") + 1
                    Dim extension As String = tapePathandName.Substring(index2)
                    result = tapePathandName.Substring(index1)
                    result = result.Substring(0, result.Length - 4)      ' this is the pattern name
                End If

                If mPattern.Pattern = result Then
                    mnuTapeGraphs.Enabled = True
                Else
                    mnuTapeGraphs.Enabled = False
                    tapePathandName = ""
                End If


                ' ***** Tape


                SetGridDataOnOpenPattern()

                txtNotes.Text = mPattern.Notes     ' Pattern Create/Edit page

                SetGrid(FpForward, mPattern.Forwards)

                SetGrid(FpReverse, mPattern.Reverses)

                SetGrid(grdForwardReadOnly, mPattern.Forwards)          ' Selected Pattern read-only page
                SetGrid(grdReverseReadOnly, mPattern.Reverses)


                SetLoadScreenCombos(0)
                SetLoadScreenCombos(1)

                cmdFAdd.Text = "Add"
                EnableLoadScreenCombos(0)
                cmdFCancel.Enabled = False

                cmdRAdd.Text = "Add"
                EnableLoadScreenCombos(1)
                cmdRCancel.Enabled = False

                mIsLoading = False

                mChanged = False    ' initilize the incomming pattern verification
                ' Clearing the drop-down selection stops it from showing an entry that differs
                ' from the pattern just opened.
                cboPatternsFolder.SelectedIndex = -1

                Ratios()
                PopulateCompositeGraph()      ' Graphic
                DoPaint()

                ' *** update pattern name label on the toolbar
                Dim s As String = openFileDialog1.FileName
                If s.Contains("Patterns") Then
                    lblPatternName.Text = "Pattern Name: from Patterns Folder"
                End If
                If s.Contains("PatternArchive") Then
                    lblPatternName.Text = "Pattern Name: from PatternArchive Folder"
                End If
                If Not s.Contains("Patterns") And Not s.Contains("PatternArchive") Then
                    lblPatternName.Text = "Pattern Name: from user Local Folder"
                End If
                ' *** update pattern name label on the toolbar

            End If

        End If
        End Using

    End Sub

    ''' <summary>
    ''' Asks for confirmation, then starts the wait thread and requests the upload from the given
    ''' slot. This method only starts the request and does not change the display itself.
    ''' </summary>
    Private Sub ReadPattern(ByVal slot As Integer)

        msg = MLString.ml_string(852, "Upload from slot #") & slot.ToString & MLString.ml_string(853, " to current display?")

        If common.DoQuestionBalloon(msg) = DialogResult.Yes Then

            mMessage = MLString.ml_string(854, "Reading Pattern...")

            mWait = New Thread(AddressOf DoWait)
            mWait.Start()

            mSenderCP1L.ReadPattern(slot)

        End If

    End Sub

    ''' <summary>
    ''' For a forward (0) or reverse (1) panel, Start, Stop and Speed go to their first entry and
    ''' Loads to its second. Value 2 resets both panels plus drpREnd; any other value does nothing.
    ''' </summary>
    Private Sub SetLoadScreenCombos(ByVal LoadScreen As Integer)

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
    ''' This only enables controls; values other than 0 and 1 change nothing, and nothing here
    ''' disables them.
    ''' </summary>
    Private Sub EnableLoadScreenCombos(ByVal LoadScreen As Integer)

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
    ''' Binds the first sheet of fpData to a load-screen collection and maps nine columns to its
    ''' properties by name. It gives the three footage columns one decimal place, sets the labels,
    ''' selection mode and widths, and finally recalculates the oil totals. It also clears mChanged
    ''' on every call.
    ''' </summary>
    Private Sub SetGrid(ByVal fpData As FarPoint.Win.Spread.FpSpread, ByVal dataSource As Jalmeria.PatternLoadScreens)
        '*****
        ' omit code when for the showpattern grid as it's read only. only set the data source
        '*******

        Dim generalCellType1 As FarPoint.Win.Spread.CellType.GeneralCellType
        Dim numberFormat1 As System.Globalization.NumberFormatInfo

        generalCellType1 = New FarPoint.Win.Spread.CellType.GeneralCellType
        numberFormat1 = New System.Globalization.NumberFormatInfo()
        mChanged = False

        ' One decimal digit with the "n" format shows a footage of 12.345 as "12.3".
        numberFormat1.NumberDecimalDigits = 1
        generalCellType1.NumberFormat = numberFormat1
        generalCellType1.FormatString = "n"
        Application.DoEvents()

        ' Setting the source to Nothing first makes the sheet rebind even when the same collection
        ' is passed again.
        fpData.Sheets(0).DataSource = Nothing
        fpData.Sheets(0).DataSource = dataSource

        fpData.Sheets(0).Columns(0).DataField = "StartText"
        fpData.Sheets(0).Columns(1).DataField = "StopText"
        fpData.Sheets(0).Columns(2).DataField = "Loads"
        fpData.Sheets(0).Columns(3).DataField = "Speed"
        fpData.Sheets(0).Columns(4).DataField = "Crossed"         ' not visible, checked by Validator
        fpData.Sheets(0).Columns(5).DataField = "StartFootage"
        fpData.Sheets(0).Columns(5).CellType = generalCellType1
        fpData.Sheets(0).Columns(6).DataField = "EndFootage"
        fpData.Sheets(0).Columns(6).CellType = generalCellType1
        fpData.Sheets(0).Columns(7).DataField = "FeetTravel"
        fpData.Sheets(0).Columns(7).CellType = generalCellType1
        fpData.Sheets(0).Columns(8).DataField = "TotalOil"      ' not visible, checked by Validator
        ' The column count is set after the mappings, trimming the sheet to exactly these nine
        ' columns.
        fpData.Sheets(0).Columns.Count = 9


        fpData.Sheets(0).Rows.Default.Height = 15   ' don't change this number about, it effects the row height 
        ' display layout when the col width changes.

        fpData.Sheets(0).Columns(0).Label = MLString.ml_string(328, "Start")
        fpData.Sheets(0).Columns(1).Label = MLString.ml_string(327, "Stop")
        fpData.Sheets(0).Columns(2).Label = MLString.ml_string(326, "Loads")
        fpData.Sheets(0).Columns(3).Label = MLString.ml_string(325, "Speed")
        fpData.Sheets(0).Columns(4).Label = MLString.ml_string(859, "Crossed")
        fpData.Sheets(0).Columns(5).Label = MLString.ml_string(328, "Start")
        fpData.Sheets(0).Columns(6).Label = MLString.ml_string(324, "End")
        fpData.Sheets(0).Columns(7).Label = MLString.ml_string(861, "Feet")
        fpData.Sheets(0).Columns(8).Label = MLString.ml_string(862, "T.Oil")

        ' The grid cannot be edited in place; a click selects exactly one whole row.
        fpData.Sheets(0).OperationMode = OperationMode.[ReadOnly]      '****  Selection
        fpData.Sheets(0).SelectionPolicy = Model.SelectionPolicy.Single
        fpData.Sheets(0).SelectionUnit = Model.SelectionUnit.Row

        '  Set grid's widths, but first, note ActiveSheet.Columns
        ' is 0-based, whereas ActiveSheet.Cells subscripts
        ' begin with row 1, column 1

        fpData.Sheets(0).Columns(0).Width = 38
        fpData.Sheets(0).Columns(1).Width = 38
        fpData.Sheets(0).Columns(2).Width = 40
        fpData.Sheets(0).Columns(3).Width = 40
        fpData.Sheets(0).Columns(4).Width = 52
        fpData.Sheets(0).Columns(5).Width = 32
        fpData.Sheets(0).Columns(6).Width = 32
        fpData.Sheets(0).Columns(7).Width = 32
        fpData.Sheets(0).Columns(8).Width = 40

        ' Because every SetGrid call ends here, opening a pattern recalculates the totals once per
        ' bound grid.
        CalculateOilTotals()

    End Sub

    ''' <summary>
    ''' Fills the forward, reverse and combined labels from mPattern: oil volume with an " mL"
    ''' suffix, and crossed counts as plain numbers. Each combined value is the sum of the two
    ''' directions.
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
    ''' Builds per-board oil sums, indices 1 to 39, for each direction. Every load screen with
    ''' non-zero Loads adds FVPB * Loads to each board from Start to Stop inclusive. For example,
    ''' Start 3, Stop 5, Loads 2 and FVPB 50 add 100 to boards 3, 4 and 5.
    ''' </summary>
    Private Sub Ratios()
        '*** for Ratios report  ***
        ' loop through each LS, accumulating the oil into 
        ' array cells (1) to (39)

        Dim f(39) As Single     '0-39 Single(cell values (0 not used))
        Dim r(39) As Single

        For Each ls As Jalmeria.LoadScreen In mPattern.Forwards
            ' Load screens with zero loads add nothing, so they are skipped.
            If ls.Loads <> 0 Then
                For i As Integer = ls.Start To ls.Stop
                    f(i) += mPattern.FVPB * ls.Loads
                Next
            End If
        Next

        For Each ls As Jalmeria.LoadScreen In mPattern.Reverses
            If ls.Loads <> 0 Then
                For i As Integer = ls.Start To ls.Stop
                    r(i) += mPattern.FVPB * ls.Loads
                Next
            End If
        Next

        ' Each zone value is the combined forward and reverse oil of its boards divided by the
        ' number of boards. Board 20 is split in half between fd and rd, which is why those two
        ' divide by 4.5. For example, a total of 900 over boards 16 to 19 plus half of board 20
        ' gives fd = 200.
        Dim fa As Double = (f(2) + f(3) + f(4) + f(5) + r(2) + r(3) + r(4) + r(5)) / 4                                                            ' Start
        Dim fb As Double = (f(6) + f(7) + f(8) + f(9) + f(10) + r(6) + r(7) + r(8) + r(9) + r(10)) / 5                                          ' Surface
        Dim fc As Double = (f(11) + f(12) + f(13) + f(14) + f(15) + r(11) + r(12) + r(13) + r(14) + r(15)) / 5                                    ' End
        Dim fd As Double = (f(16) + f(17) + f(18) + f(19) + f(20) / 2 + r(16) + r(17) + r(18) + r(19) + r(20) / 2) / 4.5            ' rh Depth
        Dim rd As Double = (f(21) + f(22) + f(23) + f(24) + f(20) / 2 + r(21) + r(22) + r(23) + r(24) + r(20) / 2) / 4.5        ' lh Depth
        Dim fs As Double = (f(25) + f(26) + f(27) + f(28) + f(29) + r(25) + r(26) + r(27) + r(28) + r(29)) / 5           ' rh Surface
        Dim rs As Double = (f(30) + f(31) + f(32) + f(33) + f(34) + r(30) + r(31) + r(32) + r(33) + r(34)) / 5           ' lh Surface
        Dim fe As Double = (f(35) + f(36) + f(37) + f(38) + r(35) + r(36) + r(37) + r(38)) / 4                                            ' End
        '

        Dim tot As Double = f(18) + f(19) + f(20) + f(21) + f(22) + r(18) + r(19) + r(20) + r(21) + r(22)
        ' tot is the oil on boards 18 to 22 in both directions, and sa to sf are the sums of
        ' five-board windows on either side of it. Each sTrack value is tot divided by one window:
        ' tot 200 over sa 100 gives 2.00.
        Dim sa As Double = f(3) + f(4) + f(5) + f(6) + f(7) + r(3) + r(4) + r(5) + r(6) + r(7)
        Dim sb As Double = f(8) + f(9) + f(10) + f(11) + f(12) + r(8) + r(9) + r(10) + r(11) + r(12)
        Dim sc As Double = f(13) + f(14) + f(15) + f(16) + f(17) + r(13) + r(14) + r(15) + r(16) + r(17)
        Dim sd As Double = f(23) + f(24) + f(25) + f(26) + f(27) + r(23) + r(24) + r(25) + r(26) + r(27)
        Dim se As Double = f(28) + f(29) + f(30) + f(31) + f(32) + r(28) + r(29) + r(30) + r(31) + r(32)
        Dim sf As Double = f(33) + f(34) + f(35) + f(36) + f(37) + r(33) + r(34) + r(35) + r(36) + r(37)

        Dim sTracka As Double = tot / sa
        Dim sTrackb As Double = tot / sb
        Dim sTrackc As Double = tot / sc
        Dim sTrackd As Double = tot / sd
        Dim sTracke As Double = tot / se
        Dim sTrackf As Double = tot / sf

        Try
            ' CInt rounds sTracka. Any exception from the conversion or from setting Level is
            ' swallowed, and Level keeps its old value.
            Level.Value = CInt(sTracka)
        Catch ex As Exception
        End Try


        ' Row 1, columns 1 to 6, receives the six track ratios rounded to two decimals.
        grdTrackZone.Sheets(0).SetText(1, 1, FormatNumber(sTracka, 2))
        grdTrackZone.Sheets(0).SetText(1, 2, FormatNumber(sTrackb, 2))
        grdTrackZone.Sheets(0).SetText(1, 3, FormatNumber(sTrackc, 2))
        grdTrackZone.Sheets(0).SetText(1, 4, FormatNumber(sTrackd, 2))
        grdTrackZone.Sheets(0).SetText(1, 5, FormatNumber(sTracke, 2))
        grdTrackZone.Sheets(0).SetText(1, 6, FormatNumber(sTrackf, 2))

        ' Row 0 shows the raw zone averages without any rounding.
        grdArrowZone.Sheets(0).SetText(0, 1, fa.ToString)
        grdArrowZone.Sheets(0).SetText(0, 2, fb.ToString)
        grdArrowZone.Sheets(0).SetText(0, 3, fc.ToString)
        grdArrowZone.Sheets(0).SetText(0, 4, fd.ToString)
        grdArrowZone.Sheets(0).SetText(0, 5, rd.ToString)
        grdArrowZone.Sheets(0).SetText(0, 6, fs.ToString)
        grdArrowZone.Sheets(0).SetText(0, 7, rs.ToString)
        grdArrowZone.Sheets(0).SetText(0, 8, fe.ToString)

        ' The first four ratios compare zones with fd and the last four with rd, so Track_fd and
        ' Track_rd are reciprocals: fd 200 and rd 100 give 2 and 0.5.
        Dim Track_fa As Double = fd / fa
        Dim Track_fb As Double = fd / fb
        Dim Track_fc As Double = fd / fc
        Dim Track_fd As Double = fd / rd
        Dim Track_rd As Double = rd / fd
        Dim Track_fs As Double = rd / fs
        Dim Track_rs As Double = rd / rs
        Dim Track_fe As Double = rd / fe

        ' FormatNumber converts the ratio's string form back to a number and shows it with two
        ' decimals.
        grdArrowZone.Sheets(0).SetText(1, 1, FormatNumber(Track_fa.ToString, 2))
        grdArrowZone.Sheets(0).SetText(1, 2, FormatNumber(Track_fb.ToString, 2))
        grdArrowZone.Sheets(0).SetText(1, 3, FormatNumber(Track_fc.ToString, 2))
        grdArrowZone.Sheets(0).SetText(1, 4, FormatNumber(Track_fd.ToString, 2))
        grdArrowZone.Sheets(0).SetText(1, 5, FormatNumber(Track_rd.ToString, 2))
        grdArrowZone.Sheets(0).SetText(1, 6, FormatNumber(Track_fs.ToString, 2))
        grdArrowZone.Sheets(0).SetText(1, 7, FormatNumber(Track_rs.ToString, 2))
        grdArrowZone.Sheets(0).SetText(1, 8, FormatNumber(Track_fe.ToString, 2))

    End Sub


    ''' <summary>
    ''' Returns True when the caller may replace the current pattern. With no edits, it returns True
    ''' and leaves OpenNextPattern alone. On Yes with a valid pattern, the result follows
    ''' SavePattern; on Yes with an invalid pattern, it shows an error and returns False. Cancel
    ''' returns False, and any other answer returns True, discarding the edits.
    ''' </summary>
    Private Function CheckChanged() As Boolean

        Dim ret As Boolean
        Dim s As String = ""
        msg = ""


        ' Validate returns an empty string for a valid pattern, otherwise error text. It runs
        ' before the prompt, so its result is ready for the Yes branch.
        s = mPattern.Validate
        If mChanged = True Then   ' Check to see if file has changed

            msg = MLString.ml_string(864, "Pattern has changed, do you want to Save changes?")
            Dim resp = common.DoQuestionBalloon(msg)
            If resp = DialogResult.Yes Then

                If s = "" Then
                    If SavePattern() Then
                        OpenNextPattern = True
                        ret = True
                    Else
                        OpenNextPattern = False
                        ret = False
                    End If
                Else
                    common.doBalloon(MLString.ml_string(844, "Pattern Error"), 3)
                    OpenNextPattern = False
                    ret = False
                End If
            ElseIf resp = DialogResult.Cancel Then
                ' Every False result clears OpenNextPattern; a successful save sets it.
                OpenNextPattern = False
                ret = False
            Else
                ' Any answer other than Yes or Cancel lets the open go ahead without saving.
                ret = True
            End If
        Else
            ret = True
        End If

        Return ret

    End Function

    ''' <summary>
    ''' Adds one send item and one read item per slot, 1 to mSlots, to the two machine menus, each
    ''' wired to its click handler. When mDisableReadSendMenu is set, both menus are hidden instead.
    ''' Items are appended to whatever the drop-downs already hold.
    ''' </summary>
    Private Sub LoadMenus()

        If Not mDisableReadSendMenu Then

            For mCount As Integer = 1 To mSlots

                ' The item text is the localized " to slot #" prefix plus the slot number, and the
                ' click handler recovers the number from the first digit onward. The prefix
                ' therefore must contain no digits.
                AddHandler CType(mnuSendtoMachine.DropDownItems.Add(MLString.ml_string(846, " to slot #") & " " & mCount.ToString), ToolStripMenuItem).Click, AddressOf mnu_Sendslot_ItemClick

            Next

        Else
            mnuSendtoMachine.Visible = False
        End If

        '*************************************************
        ' READ
        '*************************************************
        If Not mDisableReadSendMenu Then
            For mCount2 As Integer = 1 To mSlots

                ' Read items carry the localized upload prefix plus the slot number and are
                ' handled by mnu_Readslot_ItemClick.
                AddHandler CType(mnuReadFromMachine.DropDownItems.Add(MLString.ml_string(852, "Upload from slot #") & " " & mCount2.ToString), ToolStripMenuItem).Click, AddressOf mnu_Readslot_ItemClick

            Next
        Else
            mnuReadFromMachine.Visible = False
        End If

    End Sub


    ''' <summary>
    ''' Handles a send-menu click: it reads the slot number from the item text, stores it in
    ''' common.DownloadSlot, and sends the pattern only if it validates. Any exception along the way
    ''' is shown in an error box.
    ''' </summary>
    Sub mnu_Sendslot_ItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim mItemSent As String
        Dim mItemNumber As Integer = 0

        ' Assume exactuly one digit at TopLevel
        mItemSent = DirectCast(sender, ToolStripMenuItem).Text

        '*** this loop to extract the  number off of the menu item 

        Try
            For i As Integer = 0 To mItemSent.Length - 1

                If [Char].IsDigit(mItemSent(i)) Then

                    ' Everything from the first digit to the end is converted: " to slot # 12"
                    ' yields "12" and slot 12. A non-digit after it makes CInt throw, which the
                    ' Catch below reports.
                    mItemNumber = CInt(mItemSent.Substring(i))
                    common.DownloadSlot = mItemNumber.ToString
                    Exit For

                End If

            Next

            Dim s As String = mPattern.Validate
            ' Only a valid pattern reaches PopulatePatternArrays and SendPattern; otherwise the
            ' validation text is shown and nothing is sent.
            If s = "" Then
                PopulatePatternArrays()
                SendPattern(mItemNumber)
            Else
                MessageBox.Show(s, MLString.ml_string(844, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, MLString.ml_string(844, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


End Class

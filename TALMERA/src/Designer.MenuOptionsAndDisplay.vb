' Lets the pattern designer form open, inspect, rebalance and hand off oil patterns. OpenPattern
' first parses the chosen file into a throwaway Pattern, and only then loads it into mPattern,
' binds the forward and reverse load-screen lists to four Spread grids through SetGrid and
' refreshes the totals, the zone ratios, the composite graph and the paint. CheckChanged gates
' every action that would replace the current pattern, offering to save unsaved edits first. The
' slot menus built by LoadMenus carry the slot number in their text, which the click handlers
' parse back before sending or reading. The graph and read actions show a Wait dialog on a
' separate thread, which reads the shared mMessage field, so that field must be set before the
' thread starts.
Imports TALMERA.Jalmeria
Imports System.ComponentModel
Imports FarPoint.Win.Spread.CellType
Imports System.Threading
Imports TALMERA.DefaultSettings
Imports System.IO

Partial Public Class Designer
  Inherits System.Windows.Forms.Form

#Region "Menu Options"
  'Handles  Designer Menus

  Private Sub OpenPattern()
    Using openFileDialog As OpenFileDialog = New OpenFileDialog()
    Dim result As DialogResult
    Dim lastDelimiter As Integer

    ' Every path in CheckChanged that returns False also clears OpenNextPattern, so this returns
    ' exactly when CheckChanged declines. Because the operator is And rather than AndAlso,
    ' CheckChanged always runs.
    If CheckChanged() = False And OpenNextPattern = False Then Return
    grdInitialSettings.Enabled = True
    If My.MySettings.Default.InitialDirectory = "" Then
      openFileDialog.InitialDirectory = AppPath() & "Patterns"
    Else
      openFileDialog.InitialDirectory = My.MySettings.Default.InitialDirectory
    End If
    openFileDialog.Filter = MLString.ml_string(874, "Pattern Files (*.txt) |*.txt|Transfer Brush Files (*.bru) |*.bru|Transfer Roller Files (*.rol) |*.rol|All Files|*.*")
    openFileDialog.DefaultExt = "*.*"
    openFileDialog.RestoreDirectory = True

    result = openFileDialog.ShowDialog()

    If result = DialogResult.OK Then
      mIsLoading = True
      'Try to open the pattern file and make sure that it can be read. If not an exception will be thrown and will 
      'be handled by the catch at the end of this method
      Try
        ' The file is parsed into a throwaway Pattern first, so a bad file raises here and leaves
        ' mPattern and the screen untouched.
        Dim temp As Pattern = New Pattern(mMath)
        temp.OpenPatternFromFile(openFileDialog.FileName, False)
        ' Everything before the last path separator is kept as the next start directory.
        lastDelimiter = openFileDialog.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar)
        Dim newDirectory As String = openFileDialog.FileName.Substring(0, lastDelimiter)
        My.MySettings.Default.InitialDirectory = newDirectory
        My.MySettings.Default.LastPatternOpened = openFileDialog.FileName
        My.MySettings.Default.Save()
      Catch ex As Exception

        doBalloon(MLString.ml_string(1482, "Invalid Pattern File"), 3)
        mIsLoading = False
        Exit Sub

      End Try

      ' The trial parse succeeded, so the same file is now parsed into the live pattern.
      mPattern.OpenPatternFromFile(openFileDialog.FileName, True)
      mPatternPath = openFileDialog.FileName

      txtName.Text = mPattern.Pattern
      ' A tape file is looked for by pattern name. Example: a pattern named Sport gives
      ' Tapes\Sport.xml, and the text after the last backslash minus its last four characters
      ' gives back Sport.
      tapePathandName = AppPath() & "Tapes\" & txtName.Text & ".xml"
      Dim patt_name As String = ""
      If Not File.Exists(tapePathandName) Then
        tapePathandName = ""
      Else
        Dim slashPosition As Integer = 1 + tapePathandName.LastIndexOf("\")
        Dim dotPosition As Integer = 1 + tapePathandName.LastIndexOf(".")
        Dim ext As String = tapePathandName.Substring(dotPosition)
        patt_name = tapePathandName.Substring(slashPosition)
        patt_name = patt_name.Substring(0, patt_name.Length - 4)
      End If

      ' The tape graphs menu is enabled, and the tape path kept, only when the name recovered from
      ' an existing tape file equals the pattern name.
      If mPattern.Pattern = patt_name Then
        mnuTapeGraphs.Enabled = True
      Else
        mnuTapeGraphs.Enabled = False
        tapePathandName = ""
      End If

      ' SetGrid clears mChanged and recalculates the oil totals on each call, so the four bindings
      ' also refresh the total labels.
      SetGridDataOnOpenPattern()
      txtNotes.Text = mPattern.Notes
      SetGrid(FpForward, mPattern.Forwards)
      SetGrid(FpReverse, mPattern.Reverses)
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
      ' Both flags are reset only after all bindings and combo resets have run. This way the
      ' changes made while populating the screen do not leave the freshly opened pattern marked as
      ' modified.
      mIsLoading = False
      mChanged = False
      cboPatternsFolder.SelectedIndex = -1
      Ratios()      ' Computes the data for the Forward and reverse stroke ratios
      PopulateCompositeGraph()
      DoPaint()

      Dim fname As String = openFileDialog.FileName


      If fname.Contains("Patterns") Then lblPatternName.Text = "Pattern Name: from Patterns Folder"

      If fname.Contains("PatternArchive") Then lblPatternName.Text = "Pattern Name: from PatternArchive Folder"

      If Not fname.Contains("Patterns") And Not fname.Contains("PatternArchive") Then lblPatternName.Text = "Pattern Name: from user Local Folder"

    End If
    End Using
  End Sub

  Private Sub ReadPattern(ByVal slot As Integer)
    Dim result As DialogResult
    ' The user confirms before anything is read. Any answer other than Yes does nothing.
    msg = MLString.ml_string(852, "Upload from slot #") & slot.ToString & MLString.ml_string(853, " to current display?")
    result = doQuestionBalloon(msg)
    If result = DialogResult.Yes Then
      mMessage = MLString.ml_string(854, "Reading Pattern...")
      ' mMessage is assigned before the wait thread starts because DoWait reads it to caption the
      ' dialog.
      mWait = New Thread(AddressOf DoWait)
      mWait.Start()
      ' The second argument is True only when the current math mode is Old_Math.
      mSender.ReadPattern(slot, mMath = MathType.Old_Math)
    End If
  End Sub

 
#End Region

#Region "UI Display Methods"
  ''' <summary>
  ''' Resets the selection of each start, stop, loads and speed combo. Loads goes to index 1, and
  ''' the others go to index 0. Case 2 resets both sides plus drpREnd. Any other value changes
  ''' nothing.
  ''' </summary>
  Private Sub SetLoadScreenCombos(ByVal LoadScreen As Integer)
    'Handles Combos in the Designer when a pattern is opened

    Select Case LoadScreen
      Case 0 'Forwards
        drpFStart.SelectedIndex = 0
        drpFStop.SelectedIndex = 0
        drpFLoads.SelectedIndex = 1
        drpFSpeed.SelectedIndex = 0
      Case 1 'Reverses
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
  ''' Only values 0 and 1 enable a side's combos and its Add button. Any other value leaves the
  ''' controls as they are.
  ''' </summary>
  Private Sub EnableLoadScreenCombos(ByVal LoadScreen As Integer)
    Select Case LoadScreen
      Case 0 'Forwards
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
  ''' Rebinds one grid to a load-screen list and fixes its nine columns, their labels, widths and
  ''' read-only single-row selection. Because it clears mChanged, callers that mean to mark a change
  ''' must set mChanged afterwards.
  ''' </summary>
  Private Sub SetGrid(ByVal fpData As FarPoint.Win.Spread.FpSpread, ByVal dataSource As TALMERA.Jalmeria.PatternLoadScreens)
    Dim genCell As GeneralCellType
    Dim numInfo As System.Globalization.NumberFormatInfo
    mChanged = False
    genCell = New GeneralCellType
    numInfo = New System.Globalization.NumberFormatInfo
    ' Columns 5 to 7 share this cell type. With the "n" format and one decimal digit, a footage of
    ' 12.46 displays as 12.5.
    numInfo.NumberDecimalDigits = 1

    genCell.NumberFormat = numInfo
    genCell.FormatString = "n"
    Application.DoEvents()
    'If this isn't reset, SpreadDisplay won't automatically update
    fpData.Sheets(0).DataSource = Nothing
    fpData.Sheets(0).DataSource = dataSource
    fpData.Sheets(0).Columns(0).DataField = "StartText"
    fpData.Sheets(0).Columns(1).DataField = "StopText"
    fpData.Sheets(0).Columns(2).DataField = "Loads"
    fpData.Sheets(0).Columns(3).DataField = "Speed"
    fpData.Sheets(0).Columns(4).DataField = "Crossed"
    fpData.Sheets(0).Columns(5).DataField = "StartFootage"
    fpData.Sheets(0).Columns(5).CellType = genCell
    fpData.Sheets(0).Columns(6).DataField = "EndFootage"
    fpData.Sheets(0).Columns(6).CellType = genCell
    fpData.Sheets(0).Columns(7).DataField = "FeetTravel"
    fpData.Sheets(0).Columns(7).CellType = genCell
    fpData.Sheets(0).Columns(8).DataField = "TotalOil"


    ' The column count is set after binding, so only the nine mapped columns remain visible.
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
    fpData.Sheets(0).OperationMode = FarPoint.Win.Spread.OperationMode.ReadOnly
    fpData.Sheets(0).SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
    fpData.Sheets(0).SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Row
    ' These widths match LoadGridWidths, so any change must be made in both places.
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
  ''' Each side's oil and crossed counts come from mPattern, and the third label of each row is the
  ''' sum of forward and reverse.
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
  ''' Spreads each screen's oil over the boards it covers, then writes zone averages and ratios into
  ''' the two zone grids. Start and Stop must lie within 0 to 39, the bounds of both arrays.
  ''' </summary>
  Private Sub Ratios()
    Dim ForwardStart(39) As Single
    Dim ReverseStart(39) As Single
    For Each S As TALMERA.Jalmeria.LoadScreen In mPattern.Forwards
      If S.Loads <> 0 Then
        ' Every index from Start to Stop inclusive gets FVPB times Loads. Example: Start 2, Stop
        ' 5, Loads 3 and FVPB 50 add 150 to each of indices 2, 3, 4 and 5.
        For i As Integer = S.Start To S.Stop
          ForwardStart(i) += (mPattern.FVPB * S.Loads)
        Next
      End If
    Next
    For Each S As TALMERA.Jalmeria.LoadScreen In mPattern.Reverses
      If S.Loads <> 0 Then
        For i As Integer = S.Start To S.Stop
          ReverseStart(i) += (mPattern.FVPB * S.Loads)
        Next
      End If
    Next
    '******************************************************************************
    Dim fw4to7 As Double = (ForwardStart(2) + ForwardStart(3) + ForwardStart(4) + ForwardStart(5) + ReverseStart(2) + ReverseStart(3) + ReverseStart(4) + ReverseStart(5)) / 4
    ' Each zone value adds forward and reverse amounts over its indices and divides by the number
    ' of indices. For example, fw4to7 covers indices 2 to 5 and divides by 4. If every index holds
    ' 10 in each direction, every zone comes out as 20.
    Dim fw8to12 As Double = (ForwardStart(6) + ForwardStart(7) + ForwardStart(8) + ForwardStart(9) + ForwardStart(10) + ReverseStart(6) + ReverseStart(7) + ReverseStart(8) + ReverseStart(9) + ReverseStart(10)) / 5
    Dim fw13to17 As Double = (ForwardStart(11) + ForwardStart(12) + ForwardStart(13) + ForwardStart(14) + ForwardStart(15) + ReverseStart(11) + ReverseStart(12) + ReverseStart(13) + ReverseStart(14) + ReverseStart(15)) / 5
    ' Index 20 is shared between this zone and rev22to26, counting as half in each. That is why
    ' both divide by 4.5, the four full indices plus the half. With 10 per index in each
    ' direction, (40+5+40+5)/4.5 gives 20.
    Dim fw18to22 As Double = (ForwardStart(16) + ForwardStart(17) + ForwardStart(18) + ForwardStart(19) + ForwardStart(20) / 2 + ReverseStart(16) + ReverseStart(17) + ReverseStart(18) + ReverseStart(19) + ReverseStart(20) / 2) / 4.5
    Dim rev22to26 As Double = (ForwardStart(21) + ForwardStart(22) + ForwardStart(23) + ForwardStart(24) + ForwardStart(20) / 2 + ReverseStart(21) + ReverseStart(22) + ReverseStart(23) + ReverseStart(24) + ReverseStart(20) / 2) / 4.5
    Dim rev26to30 As Double = (ForwardStart(25) + ForwardStart(26) + ForwardStart(27) + ForwardStart(28) + ForwardStart(29) + ReverseStart(25) + ReverseStart(26) + ReverseStart(27) + ReverseStart(28) + ReverseStart(29)) / 5
    Dim rev31to35 As Double = (ForwardStart(30) + ForwardStart(31) + ForwardStart(32) + ForwardStart(33) + ForwardStart(34) + ReverseStart(30) + ReverseStart(31) + ReverseStart(32) + ReverseStart(33) + ReverseStart(34)) / 5
    Dim rev36to39 As Double = (ForwardStart(35) + ForwardStart(36) + ForwardStart(37) + ForwardStart(38) + ReverseStart(35) + ReverseStart(36) + ReverseStart(37) + ReverseStart(38)) / 4
    '***************************************************************************************************
    Dim fiveareasodd As Double = (ForwardStart(18) + ForwardStart(19) + ForwardStart(20) + ForwardStart(21) + ForwardStart(22) + ReverseStart(18) + ReverseStart(19) + ReverseStart(20) + ReverseStart(21) + ReverseStart(22))
    ' Each block sums five indices in both directions without averaging. fiveareasodd covers
    ' indices 18 to 22, and the others cover the five-index runs on either side.
    Dim fiveareas1 As Double = (ForwardStart(3) + ForwardStart(4) + ForwardStart(5) + ForwardStart(6) + ForwardStart(7) + ReverseStart(3) + ReverseStart(4) + ReverseStart(5) + ReverseStart(6) + ReverseStart(7))
    Dim fiveareas2 As Double = (ForwardStart(8) + ForwardStart(9) + ForwardStart(10) + ForwardStart(11) + ForwardStart(12) + ReverseStart(8) + ReverseStart(9) + ReverseStart(10) + ReverseStart(11) + ReverseStart(12))
    Dim fiveareas3 As Double = (ForwardStart(13) + ForwardStart(14) + ForwardStart(15) + ForwardStart(16) + ForwardStart(17) + ReverseStart(13) + ReverseStart(14) + ReverseStart(15) + ReverseStart(16) + ReverseStart(17))
    Dim fiveareaseven As Double = (ForwardStart(23) + ForwardStart(24) + ForwardStart(25) + ForwardStart(26) + ForwardStart(27) + ReverseStart(23) + ReverseStart(24) + ReverseStart(25) + ReverseStart(26) + ReverseStart(27))
    Dim fiveareas4 As Double = (ForwardStart(28) + ForwardStart(29) + ForwardStart(30) + ForwardStart(31) + ForwardStart(32) + ReverseStart(28) + ReverseStart(29) + ReverseStart(30) + ReverseStart(31) + ReverseStart(32))
    Dim fiveareas5 As Double = (ForwardStart(33) + ForwardStart(34) + ForwardStart(35) + ForwardStart(36) + ForwardStart(37) + ReverseStart(33) + ReverseStart(34) + ReverseStart(35) + ReverseStart(36) + ReverseStart(37))


    ' Each lv value divides the middle block by another block, so a uniform pattern yields 1.00
    ' everywhere. A zero block gives infinity or NaN rather than an exception, because these are
    ' Double divisions.
    Dim lv1 As Double = fiveareasodd / fiveareas1
    Dim lv2 As Double = fiveareasodd / fiveareas2
    Dim lv3 As Double = fiveareasodd / fiveareas3
    Dim lv4 As Double = fiveareasodd / fiveareaseven
    Dim lv5 As Double = fiveareasodd / fiveareas4
    Dim lv6 As Double = fiveareasodd / fiveareas5

    ' CInt rounds half to even, so 2.5 becomes 2. It throws on NaN or out-of-range values, which
    ' the empty Catch absorbs, leaving Level unchanged.
    Try
      Level.Value = CInt(lv1)
    Catch ex As Exception

    End Try



    ' Row 1, columns 1 to 6, of the track zone grid shows the six ratios to two decimals.
    grdTrackZone.Sheets(0).SetText(1, 1, FormatNumber(lv1, 2))
    grdTrackZone.Sheets(0).SetText(1, 2, FormatNumber(lv2, 2))
    grdTrackZone.Sheets(0).SetText(1, 3, FormatNumber(lv3, 2))
    grdTrackZone.Sheets(0).SetText(1, 4, FormatNumber(lv4, 2))
    grdTrackZone.Sheets(0).SetText(1, 5, FormatNumber(lv5, 2))
    grdTrackZone.Sheets(0).SetText(1, 6, FormatNumber(lv6, 2))

    ' Row 0 of the arrow zone grid shows the raw zone averages, unformatted.
    grdArrowZone.Sheets(0).SetText(0, 1, fw4to7.ToString)
    grdArrowZone.Sheets(0).SetText(0, 2, fw8to12.ToString)
    grdArrowZone.Sheets(0).SetText(0, 3, fw13to17.ToString)
    grdArrowZone.Sheets(0).SetText(0, 4, fw18to22.ToString)
    grdArrowZone.Sheets(0).SetText(0, 5, rev22to26.ToString)
    grdArrowZone.Sheets(0).SetText(0, 6, rev26to30.ToString)
    grdArrowZone.Sheets(0).SetText(0, 7, rev31to35.ToString)
    grdArrowZone.Sheets(0).SetText(0, 8, rev36to39.ToString)

    ' The lf ratios divide fw18to22 by the other zones, and the lr ratios divide rev22to26 by the
    ' others. This makes lf4 and lr1 reciprocals of each other.
    Dim lf1 As Double = fw18to22 / fw4to7
    Dim lf2 As Double = fw18to22 / fw8to12
    Dim lf3 As Double = fw18to22 / fw13to17
    Dim lf4 As Double = fw18to22 / rev22to26
    Dim lr1 As Double = rev22to26 / fw18to22
    Dim lr2 As Double = rev22to26 / rev26to30
    Dim lr3 As Double = rev22to26 / rev31to35
    Dim lr4 As Double = rev22to26 / rev36to39

    grdArrowZone.Sheets(0).SetText(1, 1, FormatNumber(lf1.ToString, 2))
    grdArrowZone.Sheets(0).SetText(1, 2, FormatNumber(lf2.ToString, 2))
    grdArrowZone.Sheets(0).SetText(1, 3, FormatNumber(lf3.ToString, 2))
    grdArrowZone.Sheets(0).SetText(1, 4, FormatNumber(lf4.ToString, 2))
    grdArrowZone.Sheets(0).SetText(1, 5, FormatNumber(lr1.ToString, 2))
    grdArrowZone.Sheets(0).SetText(1, 6, FormatNumber(lr2.ToString, 2))
    grdArrowZone.Sheets(0).SetText(1, 7, FormatNumber(lr3.ToString, 2))
    grdArrowZone.Sheets(0).SetText(1, 8, FormatNumber(lr4.ToString, 2))

  End Sub

#End Region

#Region " Open/Save Dialogs "
  ''' <summary>
  ''' Returns True when the caller may replace the current pattern. It returns False when the user
  ''' cancels, the save fails or the pattern fails validation.
  ''' </summary>
  Private Function CheckChanged() As Boolean
    Dim answer As DialogResult
    Dim patErr As String

    ' Validation runs on every call, but its result matters only when the user chooses to save.
    patErr = mPattern.Validate()

    'Check to see if current pattern was modified
    If mChanged Then
      'If changes were made to the current pattern then ask to see if they want to be saved
      msg = MLString.ml_string(864, "Pattern has changed, do you want to Save changes?")
      answer = doQuestionBalloon(msg)
      Select Case answer
        Case DialogResult.Yes
          If patErr = "" Then
            'Return true so that the new pattern will be loaded
            If SavePattern() = True Then
              OpenNextPattern = True

              Return True
            Else
              OpenNextPattern = False
              Return False
            End If
          Else
            ' Present the error message before closing the application
            doBalloon(MLString.ml_string(844, "Pattern Error"), 3)
            OpenNextPattern = False
            Return False
          End If
        Case DialogResult.Cancel
          'Return false so that the new pattern won't be read in
          OpenNextPattern = False

          Return False
        ' This branch covers No and any other answer except Yes and Cancel. It proceeds without
        ' saving and leaves OpenNextPattern unchanged.
        Case Else
          'Don't save changes just load in the new pattern
          Return True

      End Select
    Else
      Return True
    End If
  End Function

  ''' <summary>
  ''' Builds one send item and one read item per slot, from 1 to mSlots, with the slot number placed
  ''' at the end of each caption for the click handlers to parse. When mSlots is below 1, no items
  ''' are added. When mDisableReadSendMenu is set, both menus are hidden instead.
  ''' </summary>
  Private Sub LoadMenus()
    Dim i As Integer
    Dim Bitem As ToolStripMenuItem
    Dim Xitem As ToolStripMenuItem
    If Not mDisableReadSendMenu Then
      For i = 1 To mSlots
        Bitem = mnuSendtoMachine.DropDownItems.Add(MLString.ml_string(846, " to slot #") & " " & i.ToString)
        AddHandler Bitem.Click, AddressOf mnu_Sendslot_ItemClick
      Next
    Else
      mnuSendtoMachine.Visible = False
    End If
    If Not mDisableReadSendMenu Then
      For i = 1 To mSlots
        Xitem = mnuReadFromMachine.DropDownItems.Add(MLString.ml_string(852, "Upload from slot #") & " " & i.ToString)
        AddHandler Xitem.Click, AddressOf mnu_Readslot_ItemClick
      Next
    Else
      mnuReadFromMachine.Visible = False
    End If

  End Sub


  Public Sub mnu_Sendslot_ItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
    Dim stext As String
    Dim slot As Integer = 0
    Dim patErr As String

    ' The slot comes from the digits at the end of the caption that LoadMenus built. For " to slot
    ' # 3" it is 3, and DownloadSlot receives "3".
    stext = CType(sender, ToolStripMenuItem).Text

    Try
      For i As Integer = 0 To stext.Length - 1
        If Char.IsDigit(stext(i)) Then
          slot = CInt(stext.Substring(i))
          DownloadSlot = slot.ToString
        End If
      Next

      ' The pattern must validate before PopulatePatternArrays fills the arrays that SendPattern
      ' is then given. A failed validation shows its message and sends nothing.
      patErr = mPattern.Validate()
      If patErr = "" Then
        PopulatePatternArrays()
        SendPattern(slot)
      Else
        MessageBox.Show(patErr, MLString.ml_string(844, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Stop)
      End If
    Catch ex As Exception
      ' This also catches parse failures from the caption and any exception from the send, showing
      ' the exception's message.
      MessageBox.Show(ex.Message, MLString.ml_string(844, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Stop)
    End Try
  End Sub

  Public Sub mnu_Readslot_ItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
    Dim stext As String
    Dim slot As Integer = 0

    ' The slot is parsed the same way as in the send handler.
    stext = CType(sender, ToolStripMenuItem).Text

    Try
      For i As Integer = 0 To stext.Length - 1
        If Char.IsDigit(stext(i)) Then
          slot = CInt(stext.Substring(i))
        End If
      Next
      ' Reading replaces the displayed pattern, so unsaved edits go through CheckChanged first.
      If CheckChanged() = True Then
        ReadPattern(slot)
      End If

    Catch ex As Exception
      MessageBox.Show(ex.Message, MLString.ml_string(844, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Stop)
    End Try
  End Sub

  ''' <summary>
  ''' Applies the same nine column widths that SetGrid sets to all four pattern grids.
  ''' </summary>
  Private Sub LoadGridWidths()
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
  ''' Opens the graphs dialog after validation, on tab 0 when overhead is True and tab 1 otherwise.
  ''' A Boolean argument selects this overload, and an Integer argument selects the
  ''' load-distribution one.
  ''' </summary>
  Private Sub DoGraphs(ByVal overhead As Boolean)
    Dim Graphs As GraphsC
    Dim ErrorMessage As String
    ErrorMessage = mPattern.Validate()
    If ErrorMessage = "" Then
      Try
        mMessage = MLString.ml_string(865, "Calculating Graphs...")
        ' The wait thread is started before GraphsC is built and is passed into it along with the
        ' pattern and notes.
        mWait = New Thread(AddressOf DoWait)
        mWait.Start()
        Graphs = New GraphsC(mPattern, overhead, mWait, txtNotes.Text, mMachine)
        'Load the Overhead Graph from the start
        If overhead Then
          Graphs.C1DockingTab.SelectedIndex = 0

        Else
          Graphs.C1DockingTab.SelectedIndex = 1

        End If

        ' ShowDialog blocks until the graphs window closes, and only then is it disposed.
        Graphs.ShowDialog()
        Graphs.Dispose()
        Graphs = Nothing
      Catch ex As Exception
        msg = ex.Message
        MessageBoxEx.Show(msg, "", MessageBoxButtons.OK, MessageBoxIcon.Error, _
          MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
      End Try
    Else
      MessageBoxEx.Show(ErrorMessage, "", MessageBoxButtons.OK, MessageBoxIcon.Error, _
          MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
    End If
  End Sub

  ''' <summary>
  ''' Same flow as the Boolean overload, but the index is handed to GraphsC, mMachine is not passed,
  ''' and the dialog always opens on the LoadDistribution tab.
  ''' </summary>
  Private Sub DoGraphs(ByVal index As Integer)
    Dim Graphs As GraphsC
    Dim ErrorMessage As String
    ErrorMessage = mPattern.Validate()
    If ErrorMessage = "" Then
      Try
        mMessage = MLString.ml_string(865, "Calculating Graphs...")
        mWait = New Thread(AddressOf DoWait)
        mWait.Start()
        Graphs = New GraphsC(mPattern, index, mWait, txtNotes.Text)
        Graphs.C1DockingTab.SelectedIndex = Jalmeria.Pattern.GraphType.LoadDistribution
        Graphs.ShowDialog()
        Graphs.Dispose()
      Catch ex As Exception
        msg = ex.Message
        MessageBoxEx.Show(msg, "", MessageBoxButtons.OK, MessageBoxIcon.Error, _
          MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
      End Try
    Else
      MessageBoxEx.Show(ErrorMessage, "", MessageBoxButtons.OK, MessageBoxIcon.Error, _
          MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
    End If
  End Sub

  ''' <summary>
  ''' Runs on the thread started by its callers and shows the Wait dialog modally on that thread,
  ''' captioned with whatever mMessage held when it ran.
  ''' </summary>
  Private Sub DoWait()
    Dim wForm As Wait
    wForm = New Wait
    wForm.CustomText = mMessage
    wForm.ShowDialog()
  End Sub

  ''' <summary>
  ''' Requires at least one forward and one reverse screen, since both first entries are written
  ''' unconditionally.
  ''' </summary>
  Private Sub DoConversion()
    ' The purpose of this routine is to assign the speed 10 to the initial Backrest position
    ' and Speed 14 to the first three Forward screens ( The Skirt and First two Backrest Screens )
    ' and also convert all the remaining back rest screens to the high TB Speed of 30, These
    ' pattern conversions need to be done up front because later screens may cross
    ' areas crossed by earlier screens, and the speed needs to be determined
    ' at the beginning so that is is known where the crossings actually will occur

    Dim i As Integer
    msg = MLString.ml_string(876, "This option will convert the current pattern to follow Transfer Brush speeds specifications") & vbLf _
            & MLString.ml_string(866, "Do you want to continue with the conversion")
    ' Only an explicit No cancels. Any other answer goes ahead.
    If doQuestionBalloon(msg) = DialogResult.No Then Exit Sub

    mPattern.Forwards(0).Speed = 10
    ' Indices 1 to 3 get speed 14, or only those that exist when there are four or fewer screens.
    ' With 3 screens, indices 1 and 2 are set.
    If mPattern.Forwards.Count > 4 Then
      For i = 1 To 3
        mPattern.Forwards(i).Speed = 14
      Next
    Else
      For i = 1 To mPattern.Forwards.Count - 1
        mPattern.Forwards(i).Speed = 14
      Next
    End If

    ' Indices 4 to 6 get speed 18 where they exist. With five or fewer screens, this loop runs
    ' zero or one times.
    If mPattern.Forwards.Count > 7 Then
      For i = 4 To 6
        mPattern.Forwards(i).Speed = 18
      Next
    Else
      For i = 4 To mPattern.Forwards.Count - 1
        mPattern.Forwards(i).Speed = 18
      Next
    End If

    ' The last forward screen is set to 30 afterwards, overriding any earlier value. With 5
    ' screens, index 4 goes from 18 to 30. With 3 screens, index 2 goes from 14 to 30.
    mPattern.Forwards(mPattern.Forwards.Count - 1).Speed = 30


    ' The first reverse screen always gets 30. The loop below starts at index 1, so it never
    ' alters it.
    mPattern.Reverses(0).Speed = 30

    ' A later reverse screen drops to speed 10 only when its StartFootage is 10.0 or less. Other
    ' screens keep their speed.
    For i = 1 To mPattern.Reverses.Count - 1
      If mPattern.Reverses(i).StartFootage <= 10.0 Then
        mPattern.Reverses(i).Speed = 10
      End If
    Next
    ' Rebinding makes the grids show the new speeds and clears mChanged, so it is set after.
    SetGrid(FpForward, mPattern.Forwards)
    SetGrid(FpReverse, mPattern.Reverses)
    mChanged = True
    doBalloon(MLString.ml_string(1483, "Conversion Completed"), 3)
  End Sub

#End Region

End Class

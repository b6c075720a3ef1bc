' Builds the form's summary views from the loaded pattern in mPattern. Ratios turns per-index load
' totals into zone averages and ratios, and DoPaint draws the lane map in FpLane. Menu handlers
' send the pattern to slot 30 or read it back, writing or reading the H26.05 flag through mSender
' around the transfer. OpenPatternFromDropDown first asks CheckChanged, which sets
' OpenNextPattern, then reloads mPattern and refreshes the settings grid, load-screen grids,
' ratios, composite graph and paint, in that order. DoGraphs opens the graphs dialog while DoWait
' shows a wait box on a second thread, and DoConversion rewrites the load-screen speeds.
Imports System
Imports System.Threading
Imports System.Drawing.Image
Imports System.Object
Imports FarPoint.Win.Spread

Partial Public Class OmronDriverDesignerTC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills grdTrackZone and grdArrowZone from mPattern only, so it must run after mPattern is
    ''' loaded; OpenPatternFromDropDown calls it once the load-screen grids are set.
    ''' </summary>
    Private Sub Ratios()
        ' Totals indexed 0 to 39, one slot per index a load screen's Start..Stop range can cover;
        ' forward and reverse passes are kept apart here but always added together below.
        Dim tLanes(39) As Single
        Dim tLanesReverse(39) As Single

        Dim ls As Jalmeria.LoadScreenMicsPerLoad
        ' Each load screen adds MicsPerLoad * Loads to every index from Start to Stop inclusive,
        ' so Start 3, Stop 5, 10 mics and 2 loads adds 20 to indexes 3, 4 and 5.
        For Each ls In mPattern.Forwards
            Dim micsPerLoad As Integer = ls.MicsPerLoad
            Dim f As Integer
            For f = ls.Start To ls.Stop
                tLanes(f) += micsPerLoad * ls.Loads
            Next
        Next
        For Each ls In mPattern.Reverses
            ' Entries with zero loads would add nothing anyway, so skipping them does not change
            ' the totals.
            If ls.Loads <> 0 Then
                Dim micsPerLoad As Integer = ls.MicsPerLoad
                Dim f As Integer
                For f = ls.Start To ls.Stop
                    tLanesReverse(f) += micsPerLoad * ls.Loads
                Next
            End If
        Next
        ' Each arrow value is the forward-plus-reverse total averaged over its indexes, so the
        ' divisor equals the number of indexes in the group (2..5 is four).
        Dim CCWForwardLongArrow As Double = (tLanes(2) + tLanes(3) + tLanes(4) + tLanes(5) + tLanesReverse(2) + tLanesReverse(3) + tLanesReverse(4) + tLanesReverse(5)) / 4
        Dim CCWAisleArrow As Double = (tLanes(6) + tLanes(7) + tLanes(8) + tLanes(9) + tLanes(10) + tLanesReverse(6) + tLanesReverse(7) + tLanesReverse(8) + tLanesReverse(9) + tLanesReverse(10)) / 5
        Dim CCWMidArrow As Double = (tLanes(11) + tLanes(12) + tLanes(13) + tLanes(14) + tLanes(15) + tLanesReverse(11) + tLanesReverse(12) + tLanesReverse(13) + tLanesReverse(14) + tLanesReverse(15)) / 5
        ' Index 20 is shared by the two CW groups: each takes half of it and divides by 4.5. With
        ' indexes 16 to 20 each totalling 100, the result is (400 + 50) / 4.5 = 100.
        Dim CWForwardLongArrow As Double = (tLanes(16) + tLanes(17) + tLanes(18) + tLanes(19) + tLanes(20) / 2 + tLanesReverse(16) + tLanesReverse(17) + tLanesReverse(18) + tLanesReverse(19) + tLanesReverse(20) / 2) / 4.5
        Dim CWAisleArrow As Double = (tLanes(21) + tLanes(22) + tLanes(23) + tLanes(24) + tLanes(20) / 2 + tLanesReverse(21) + tLanesReverse(22) + tLanesReverse(23) + tLanesReverse(24) + tLanesReverse(20) / 2) / 4.5
        Dim CWMidArrow As Double = (tLanes(25) + tLanes(26) + tLanes(27) + tLanes(28) + tLanes(29) + tLanesReverse(25) + tLanesReverse(26) + tLanesReverse(27) + tLanesReverse(28) + tLanesReverse(29)) / 5
        Dim PatternFit As Double = (tLanes(30) + tLanes(31) + tLanes(32) + tLanes(33) + tLanes(34) + tLanesReverse(30) + tLanesReverse(31) + tLanesReverse(32) + tLanesReverse(33) + tLanesReverse(34)) / 5
        Dim TotalArrow As Double = (tLanes(35) + tLanes(36) + tLanes(37) + tLanes(38) + tLanesReverse(35) + tLanesReverse(36) + tLanesReverse(37) + tLanesReverse(38)) / 4

        ' totalL is a plain five-index sum (18 to 22), not an average, and is the numerator of
        ' every ComC ratio below; the six zone sums are also five-index windows, so the ratios
        ' compare equal widths.
        Dim totalL As Double = (tLanes(18) + tLanes(19) + tLanes(20) + tLanes(21) + tLanes(22) + tLanesReverse(18) + tLanesReverse(19) + tLanesReverse(20) + tLanesReverse(21) + tLanesReverse(22))
        Dim FFA As Double = (tLanes(3) + tLanes(4) + tLanes(5) + tLanes(6) + tLanes(7) + tLanesReverse(3) + tLanesReverse(4) + tLanesReverse(5) + tLanesReverse(6) + tLanesReverse(7))
        Dim FA As Double = (tLanes(8) + tLanes(9) + tLanes(10) + tLanes(11) + tLanes(12) + tLanesReverse(8) + tLanesReverse(9) + tLanesReverse(10) + tLanesReverse(11) + tLanesReverse(12))
        Dim AP As Double = (tLanes(13) + tLanes(14) + tLanes(15) + tLanes(16) + tLanes(17) + tLanesReverse(13) + tLanesReverse(14) + tLanesReverse(15) + tLanesReverse(16) + tLanesReverse(17))
        Dim Lv As Double = (tLanes(23) + tLanes(24) + tLanes(25) + tLanes(26) + tLanes(27) + tLanesReverse(23) + tLanesReverse(24) + tLanesReverse(25) + tLanesReverse(26) + tLanesReverse(27))
        Dim IF6 As Double = (tLanes(28) + tLanes(29) + tLanes(30) + tLanes(31) + tLanes(32) + tLanesReverse(28) + tLanesReverse(29) + tLanesReverse(30) + tLanesReverse(31) + tLanesReverse(32))
        Dim TCC As Double = (tLanes(33) + tLanes(34) + tLanes(35) + tLanes(36) + tLanes(37) + tLanesReverse(33) + tLanesReverse(34) + tLanesReverse(35) + tLanesReverse(36) + tLanesReverse(37))

        ' These are Double divisions, so a zone total of zero gives Infinity or NaN rather than an
        ' exception.
        Dim fa1ComC As Double = (totalL / FFA)
        Dim ComC2 As Double = (totalL / FA)
        Dim ComC3 As Double = (totalL / AP)
        Dim ComC4 As Double = (totalL / Lv)
        Dim ComC5 As Double = (totalL / IF6)
        Dim ComC6 As Double = (totalL / TCC)

        ' CInt throws OverflowException for Infinity or NaN, and any exception from setting Level
        ' is dropped here, so the grid updates below still run.
        Try
            Level.Value = CInt(fa1ComC)
        Catch ex1 As Exception

        End Try

        ' Row 1, columns 1 to 6 of grdTrackZone get the six ratios rounded to two decimals, in the
        ' same order they are computed.
        grdTrackZone.Sheets(0).SetText(1, 1, FormatNumber(fa1ComC, 2))
        grdTrackZone.Sheets(0).SetText(1, 2, FormatNumber(ComC2, 2))
        grdTrackZone.Sheets(0).SetText(1, 3, FormatNumber(ComC3, 2))
        grdTrackZone.Sheets(0).SetText(1, 4, FormatNumber(ComC4, 2))
        grdTrackZone.Sheets(0).SetText(1, 5, FormatNumber(ComC5, 2))
        grdTrackZone.Sheets(0).SetText(1, 6, FormatNumber(ComC6, 2))

        ' Row 0 gets the raw averages with default Double formatting, without rounding.
        grdArrowZone.Sheets(0).SetText(0, 1, CCWForwardLongArrow.ToString)
        grdArrowZone.Sheets(0).SetText(0, 2, CCWAisleArrow.ToString)
        grdArrowZone.Sheets(0).SetText(0, 3, CCWMidArrow.ToString)
        grdArrowZone.Sheets(0).SetText(0, 4, CWForwardLongArrow.ToString)
        grdArrowZone.Sheets(0).SetText(0, 5, CWAisleArrow.ToString)
        grdArrowZone.Sheets(0).SetText(0, 6, CWMidArrow.ToString)
        grdArrowZone.Sheets(0).SetText(0, 7, PatternFit.ToString)
        grdArrowZone.Sheets(0).SetText(0, 8, TotalArrow.ToString)

        ' The first four ratios use CWForwardLongArrow as the numerator and the last four use
        ' CWAisleArrow. CWAisleArrowRatio is therefore the inverse of CWForwardLongArrowRatio:
        ' with 100 and 50 they come out 2 and 0.5.
        Dim CCWForwardLongArrowRatio As Double = (CWForwardLongArrow / CCWForwardLongArrow)
        Dim CCWAisleArrowRatio As Double = (CWForwardLongArrow / CCWAisleArrow)
        Dim CCWMidArrowRatio As Double = (CWForwardLongArrow / CCWMidArrow)
        Dim CWForwardLongArrowRatio As Double = (CWForwardLongArrow / CWAisleArrow)
        Dim CWAisleArrowRatio As Double = (CWAisleArrow / CWForwardLongArrow)
        Dim CWMidArrowRatio As Double = (CWAisleArrow / CWMidArrow)
        Dim PatternFitRatio As Double = (CWAisleArrow / PatternFit)
        Dim TotalArrowRatio As Double = (CWAisleArrow / TotalArrow)

        ' Each ratio goes to a string and back through FormatNumber, which rounds it to two
        ' decimals for row 1.
        grdArrowZone.Sheets(0).SetText(1, 1, FormatNumber(CCWForwardLongArrowRatio.ToString, 2))
        grdArrowZone.Sheets(0).SetText(1, 2, FormatNumber(CCWAisleArrowRatio.ToString, 2))
        grdArrowZone.Sheets(0).SetText(1, 3, FormatNumber(CCWMidArrowRatio.ToString, 2))
        grdArrowZone.Sheets(0).SetText(1, 4, FormatNumber(CWForwardLongArrowRatio.ToString, 2))
        grdArrowZone.Sheets(0).SetText(1, 5, FormatNumber(CWAisleArrowRatio.ToString, 2))
        grdArrowZone.Sheets(0).SetText(1, 6, FormatNumber(CWMidArrowRatio.ToString, 2))
        grdArrowZone.Sheets(0).SetText(1, 7, FormatNumber(PatternFitRatio.ToString, 2))
        grdArrowZone.Sheets(0).SetText(1, 8, FormatNumber(TotalArrowRatio.ToString, 2))
    End Sub

    ''' <summary>
    ''' Return False if we are to cancel the operation
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckChanged() As Boolean
        ' Validation runs even when nothing changed, but its result only matters when the user
        ' answers Yes: an invalid pattern is then not saved and the caller is told to stop.
        Dim errors As String = mPattern.Validate
        ' An unchanged pattern skips the question and returns True without touching
        ' OpenNextPattern.
        If mChanged Then
            msg = MLString.ml_string(864, "Pattern has changed, do you want to Save changes?")

            Dim ans As System.Windows.Forms.DialogResult = common.DoQuestionBalloon(msg)
            If ans = DialogResult.Yes Then
                If errors = "" Then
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
            ElseIf ans = Windows.Forms.DialogResult.Cancel Then
                OpenNextPattern = False
                Return False
            ElseIf ans = Windows.Forms.DialogResult.No Then
                OpenNextPattern = True
                Return True
            Else
                ' Any other dialog result also continues, but OpenNextPattern keeps whatever value
                ' it had before.
                Return True 'forward to read pattern
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Adds exactly one item to each menu because the loops run only for slot 30. Each call appends
    ''' new items, and the click handlers read the slot number back from the item text.
    ''' </summary>
    Private Sub LoadProgramSlotMenus()
        If Not mDisableReadSendMenu Then
            For i As Integer = 30 To 30
                ' The text is the localized prefix, a space and the slot number, so the digits are
                ' the last thing in the text.
                Dim m As ToolStripMenuItem = CType(mnuSendtoMachine.DropDownItems.Add(MLString.ml_string(846, " to slot #") + " " + i.ToString), ToolStripMenuItem)
                AddHandler m.Click, AddressOf mnu_Sendslot_ItemClick
            Next
        Else
            mnuSendtoMachine.Visible = False
        End If

        If Not mDisableReadSendMenu Then
            For i As Integer = 30 To 30
                Dim m As ToolStripMenuItem = CType(mnuReadFromMachine.DropDownItems.Add(MLString.ml_string(852, "Upload from slot #") + " " + i.ToString), ToolStripMenuItem)
                AddHandler m.Click, AddressOf mnu_Readslot_ItemClick
            Next
        Else
            mnuReadFromMachine.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Validates, fills the slot arrays, writes the H26.05 flag, then sends the pattern. Any
    ''' exception in these steps is shown as a Pattern Error message.
    ''' </summary>
    Sub mnu_Sendslot_ItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mnu As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim itemText As String = mnu.Text
        Dim P As Integer = 0
        Try
            ' The first digit found starts a substring that CInt parses whole: for text ending "#
            ' 30", P becomes "0" & "30", converted back to 30. Since 30 > 9 the loop stops, and
            ' common.DownloadSlot is "30".
            For z = 0 To itemText.Length - 1
                If Char.IsDigit(itemText(z)) Then
                    P = CStr(P) + CStr(CInt(itemText.Substring(z)))
                    common.DownloadSlot = P.ToString
                    If P > 9 Then Exit For
                End If
            Next

            Dim errors As String = mPattern.Validate
            If errors = "" Then 'jic
                PopulatePatternArrays() 'put arraylist into arrays for slot write

                ' The flag is 1 when the UseMicsPerLoad setting is on and 0 otherwise. It is
                ' written on the UI thread through Invoke before SendPattern runs.
                If My.Settings.UseMicsPerLoad Then

                    Me.Invoke(Sub() Me.mSender.WriteData("H26.05", 1))

                Else

                    Me.Invoke(Sub() Me.mSender.WriteData("H26.05", 0))

                End If

                ' The slot sent is the literal 30, whatever P holds.
                SendPattern(30) 'send it to machine.

            Else
                MessageBox.Show(errors, MLString.ml_string(844, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, MLString.ml_string(844, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Reading goes through CheckChanged first, so unsaved edits can be saved or the read cancelled
    ''' before ReadPattern replaces them.
    ''' </summary>
    Sub mnu_Readslot_ItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mnu As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim itemText As String = mnu.Text
        Dim P As Integer = 0
        Try
            For z = 0 To itemText.Length - 1
                If Char.IsDigit(itemText(z)) Then
                    P = CStr(P) + CStr(CInt(itemText.Substring(z)))
                    If P > 9 Then Exit For
                End If
            Next

            ' The H26.05 flag is read before the pattern data.
            If CheckChanged() Then
                ' Invoke runs the flag read on the UI thread and returns before ReadPattern
                ' starts.
                Me.Invoke(Sub() Me.mSender.ReadAny("H26.05"))
                ReadPattern(30)

            Else
                If OpenNextPattern = True Then
                    Me.Invoke(Sub() Me.mSender.ReadAny("H26.05"))
                    ReadPattern(30)
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, MLString.ml_string(844, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Gives FpForward and FpReverse the same nine column widths so the two grids line up.
    ''' </summary>
    Private Sub LoadForwardReverseGridWidths()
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
    End Sub

    ''' <summary>
    ''' Paints FpLane in layers, each overwriting the last: background, travel gradient, plain arrow
    ''' marks, a per-column gradient triggered by those marks, final arrow shades, and a gray bottom
    ''' row. The later steps depend on the colors the earlier ones leave.
    ''' </summary>
    Private Sub DoPaint()
        Dim red As Integer = 0
        Dim green As Integer = 0
        Dim blue As Integer = 255
        Dim k As Integer
        ' Rows 59 down to 5 and columns 1 to 37 are reset to the sand color first, so a previous
        ' pattern's colors do not remain.
        For j As Integer = 1 To 55
            For k = 1 To 37
                FpLane.ActiveSheet.Cells(60 - j, k).BackColor = Color.FromArgb(253, 209, 119)
            Next
        Next
        ' first do the travel
        Dim i As Integer
        ' Each travel row, from row 59 up, gets 10 more red and green with blue fixed at 255: row
        ' 59 is (10,10,255), and from the 26th row red and green clamp at 255.
        For i = 1 To mPattern.Travel
            green += 10
            red += 10
            For k = 1 To 37
                If green > 255 Then green = 255
                If red > 255 Then red = 255
                FpLane.ActiveSheet.Cells(60 - i, k).BackColor = Color.FromArgb(red, green, blue)
            Next
        Next
        'Do the arrows in blue
        For j As Integer = 0 To mPattern.Travel
            ' Marks use column k - 1, so pattern columns 2 to 38 map to grid columns 1 to 37.
            ' Values 1 to 3 all paint pure blue (green 0) here, which the next pass detects.
            For k = 2 To 38
                Select Case mPattern.GetGraph(k, j)
                    Case 1
                        FpLane.ActiveSheet.Cells(59 - j, k - 1).BackColor = Color.FromArgb(0, 0, 255)
                    Case 2
                        FpLane.ActiveSheet.Cells(59 - j, k - 1).BackColor = Color.FromArgb(0, 0, 255)
                    Case 3
                        FpLane.ActiveSheet.Cells(59 - j, k - 1).BackColor = Color.FromArgb(0, 0, 255)
                End Select
            Next
        Next
        'Now do the distance graph in diff blues
        For k = 2 To 38
            ' Scanning up a column, a cell with green 0 (a blue mark) under a cell with green not
            ' zero starts a gradient. The sand and travel colors always have green above zero, so
            ' only marks trigger it.
            For j As Integer = 0 To mPattern.Travel
                red = 0
                blue = 55
                Dim cellRed As Integer = FpLane.ActiveSheet.Cells(59 - j, k - 1).BackColor.R
                Dim cellGreen As Integer = FpLane.ActiveSheet.Cells(59 - j, k - 1).BackColor.G
                Dim cellBlue As Integer = FpLane.ActiveSheet.Cells(59 - j, k - 1).BackColor.B
                Dim nextCellRed As Integer = FpLane.ActiveSheet.Cells((59 - j) - 1, k - 1).BackColor.R
                Dim nextCellGreen As Byte = FpLane.ActiveSheet.Cells((59 - j) - 1, k - 1).BackColor.G
                Dim nextCellBlue As Integer = FpLane.ActiveSheet.Cells((59 - j) - 1, k - 1).BackColor.B
                If nextCellGreen <> 0 And cellGreen = 0 Then
                    ' The gradient repaints from that row to the travel end, starting at
                    ' (7,62,255) and adding 7 to red and green per row. The variable named blue
                    ' feeds the green channel. Because every repainted cell then has green above
                    ' zero, each column triggers at most once.
                    For l As Integer = j To mPattern.Travel
                        red += 7
                        blue += 7
                        If red > 255 Then red = 255
                        If blue > 255 Then blue = 255
                        FpLane.ActiveSheet.Cells(59 - l, k - 1).BackColor = (Color.FromArgb(red, blue, 255))
                    Next
                End If
            Next
        Next
        'Do the arrows in blue Again
        For j As Integer = 0 To mPattern.Travel
            ' The marks are painted again over the gradient in three shades: 1 is DarkTurquoise, 2
            ' MediumBlue and 3 DarkBlue.
            For k = 2 To 38
                Select Case mPattern.GetGraph(k, j)
                    Case 1
                        FpLane.ActiveSheet.Cells(59 - j, k - 1).BackColor = Color.DarkTurquoise
                    Case 2
                        FpLane.ActiveSheet.Cells(59 - j, k - 1).BackColor = Color.MediumBlue
                    Case 3
                        FpLane.ActiveSheet.Cells(59 - j, k - 1).BackColor = Color.DarkBlue
                End Select
            Next
        Next
        ' Row 60 sits below the rows painted above and is set gray across columns 0 to 38.
        For j As Integer = 0 To 38
            FpLane.ActiveSheet.Cells(60, j).BackColor = Color.Gray
        Next

    End Sub

    Private Sub OpenPatternFromDropDown(ByVal Path As String)
        ' Continues when CheckChanged returns True, or when it returns False with OpenNextPattern
        ' True; otherwise the current pattern is kept.
        If CheckChanged() = False And OpenNextPattern = False Then Exit Sub
        EditDropBrush = False 'permette di editare di nuovo il DropBrush
        grdTCSettings.Enabled = True
        mIsLoading = True
        Try
            ' The file is first opened into a throwaway object, so an unreadable file is reported
            ' before mPattern is touched.
            Dim p As New PatternMicsPerLoad
            p.OpenPatternFromFile(Path, False)
        Catch ex As Exception

            common.doBalloon(MLString.ml_string(1482, "Invalid Pattern File"), 3)
            mIsLoading = False
            Exit Sub
        End Try

        mPattern.OpenPatternFromFile(Path, True)
        txtName.Text = mPattern.Pattern

        ' The tape file is looked for under the application's Tapes folder, using the pattern name
        ' with ".xml".
        tapePathandName = common.AppPath() & "Tapes\" & txtName.Text & ".xml"

        Dim tapeName As String = ""
        If Not IO.File.Exists(tapePathandName) Then
            tapePathandName = ""
        Else
            Dim start As Integer = tapePathandName.LastIndexOf("\") + 1
            Dim startExt As Integer = tapePathandName.LastIndexOf(".") + 1
            Dim extrapart = tapePathandName.Substring(startExt)

            ' Strip the folder and the last four characters (".xml"), so "Tapes\House.xml" gives
            ' "House"; when no tape exists tapeName stays "" and the graph menu is disabled.
            tapeName = tapePathandName.Substring(start)
            tapeName = tapeName.Substring(0, tapeName.Length - 4)
        End If
        ' tapeName comes from the path built from the pattern name, so it matches when the tape
        ' file exists. Otherwise the menu is disabled and the path cleared.
        If mPattern.Pattern = tapeName Then
            mnuTapeGraphs.Enabled = True
        Else
            mnuTapeGraphs.Enabled = False
            tapePathandName = ""
        End If

        txtNotes.Text = mPattern.Notes
        ' Column 3, rows 0 to 20, show the pattern's settings in a fixed order; changing a row
        ' index here moves which value the user sees.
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
            .Item(3, 16).Value = mPattern.AdvanceBufferDrop
            .Item(3, 17).Value = mPattern.VacuumOnLocation
            .Item(3, 18).Value = mPattern.BackEndStripSpeedAdjustment
            .Item(3, 19).Value = mPattern.Open4
            .Item(3, 20).Value = mPattern.Open5
            .Refresh()
        End With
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
        ' mIsLoading is cleared and mChanged reset only after every control is filled, so the
        ' freshly opened pattern counts as unchanged for CheckChanged.
        mIsLoading = False

        mChanged = False

        ' The summaries and painting run last because they read the mPattern just loaded.
        Ratios()
        PopulateCompositeGraph()

        DoPaint()

        My.Settings.LastPatternOpened = Path
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' A validation error is shown instead of opening the graphs. The overhead flag picks tab 0
    ''' when True and tab 1 otherwise.
    ''' </summary>
    Private Sub DoGraphs(ByVal overhead As Boolean)
        Dim errors As String = mPattern.Validate
        Dim form As GraphsCMicsPerLoad
        If errors = "" Then
            Try
                mMessage = MLString.ml_string(865, "Calculating Graphs...")
                ' mMessage is set before the thread starts because DoWait reads it. The running
                ' thread is passed to the graphs form.
                mWait = New Thread(AddressOf DoWait)
                mWait.Start()

                form = New GraphsCMicsPerLoad(mPattern, overhead, mWait, txtNotes.Text, mMachine)
                If overhead Then
                    form.C1DockingTab.SelectedIndex = 0
                Else
                    form.C1DockingTab.SelectedIndex = 1
                End If
                form.ShowDialog()
                form.Dispose()
                form = Nothing
            Catch ex As Exception
                msg = ex.Message
                MessageBoxEx.Show(msg, "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
            End Try
        Else
            MessageBoxEx.Show(errors, "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
        End If
    End Sub

    ''' <summary>
    ''' Overload for a numbered graph: passes index instead of the flag and mMachine, and always
    ''' opens tab 2.
    ''' </summary>
    Private Sub DoGraphs(ByVal index As Integer)
        Dim errors As String = mPattern.Validate
        If errors = "" Then
            Try
                mMessage = MLString.ml_string(865, "Calculating Graphs...")
                mWait = New Thread(AddressOf DoWait)
                mWait.Start()

                Dim form As New GraphsCMicsPerLoad(mPattern, index, mWait, txtNotes.Text)
                form.C1DockingTab.SelectedIndex = 2
                form.ShowDialog()
                form.Dispose()
            Catch ex As Exception
                msg = ex.Message
                MessageBoxEx.Show(msg, "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
            End Try
        Else
            MessageBoxEx.Show(errors, "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
        End If
    End Sub

    ''' <summary>
    ''' Runs on the mWait thread. ShowDialog blocks that thread until the Wait form is closed.
    ''' </summary>
    Private Sub DoWait()
        Dim w As New Wait
        w.CustomText = mMessage
        w.ShowDialog()
    End Sub

    ''' <summary>
    ''' Any answer except No, Cancel included, applies the conversion. Forwards(0) and Reverses(0)
    ''' are read directly, so both lists need at least one entry.
    ''' </summary>
    Private Sub DoConversion() '(Copy Old pattern to new using transfer up rules)
        msg = MLString.ml_string(876, "This option will convert the current pattern to follow Transfer Brush speeds specifications") + Chr(10) + MLString.ml_string(866, "Do you want to continue with the conversion")

        Dim ans As System.Windows.Forms.DialogResult = common.DoQuestionBalloon(msg)
        If ans <> Windows.Forms.DialogResult.No Then
            mPattern.Forwards(0).Speed = 10
            ' Indexes 1 to 3 get 14 and 4 to 6 get 18, each capped at the list's end. The last
            ' forward entry is then set to 30, overriding these: with six entries the speeds are
            ' 10, 14, 14, 14, 18, 30.
            If mPattern.Forwards.Count > 4 Then
                For x As Integer = 1 To 3
                    mPattern.Forwards(x).Speed = 14
                Next
            Else
                For x As Integer = 1 To mPattern.Forwards.Count - 1
                    mPattern.Forwards(x).Speed = 14
                Next
            End If
            If mPattern.Forwards.Count > 7 Then
                For x As Integer = 4 To 6
                    mPattern.Forwards(x).Speed = 18
                Next
            Else
                For x As Integer = 4 To mPattern.Forwards.Count - 1
                    mPattern.Forwards(x).Speed = 18
                Next
            End If
            mPattern.Forwards(mPattern.Forwards.Count - 1).Speed = 30
            mPattern.Reverses(0).Speed = 30
            ' After the first reverse is set to 30, later reverse entries starting at footage 10
            ' or less are set to 10 and the rest keep their speed.
            For x As Integer = 1 To mPattern.Reverses.Count - 1
                If mPattern.Reverses(x).StartFootage <= 10 Then mPattern.Reverses(x).Speed = 10
            Next
            ' The grids are rebuilt from mPattern so the new speeds are shown.
            SetGrid(FpForward, mPattern.Forwards)
            SetGrid(FpReverse, mPattern.Reverses)
            common.doBalloon(MLString.ml_string(1483, "Conversion Completed"), 3)
        End If
    End Sub

    Private Sub EnableDisableGridSettings()
        grdTCSettings.Enabled = True
    End Sub

End Class

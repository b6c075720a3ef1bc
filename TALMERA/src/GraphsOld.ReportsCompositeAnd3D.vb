' Builds the report and chart views for a lane oil pattern held in mPattern.
' PopulateCompositeGraph adds each board's oil for the forward and reverse passes, writes zone
' averages and ratios into grdArrowZone and grdTrackZone, and feeds both series to Chart.
' Graph3DForward and Graph3DReverse fill the shared Units grid for the Lane3D surface, and the
' order matters: Forward assigns cells with "=", Reverse adds with "+=", so Forward must run
' first. The two report routines capture the live controls as images, so those controls must be
' filled in before a report is built. The legend labels' BackColor values also act as keys for the
' lane tooltips and are passed to the report preview.
Imports System.Math
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports C1.C1Zip
Imports System.IO
Imports C1.Win.C1Chart
Imports TALMERA.Jalmeria
Imports TALMERA.Common


Partial Public Class GraphsOld
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the 3D report. It shows each source control in turn, saves a bitmap of it to a file
    ''' in AppPath, reads the files back as byte arrays, and puts them with the pattern totals into
    ''' a single "Pic" row.
    ''' </summary>
    Private Sub DoReport3D()
        Dim fp As New StandardReport
        ' Switching sheet or tab, then calling DoEvents and pausing, lets the control repaint
        ' before the capture; otherwise the bitmap can still show the previous sheet.
        fpData.ActiveSheetIndex = 0
        TabControl1.SelectedIndex = 0
        Application.DoEvents()
        System.Threading.Thread.Sleep(250)
        ' Using disposes each bitmap once it is saved, so the file can be reopened right after for
        ' reading.
        Using b As Bitmap = Hardcopy.CreateBitmap(fpData)
            b.Save(AppPath() & "forward.jpg")
        End Using

        System.Threading.Thread.Sleep(250)
        fpData.ActiveSheetIndex = 1
        Application.DoEvents()
        Using b As Bitmap = Hardcopy.CreateBitmap(fpData)
            b.Save(AppPath() & "reverse.jpg")
        End Using
        System.Threading.Thread.Sleep(250)
        Application.DoEvents()
        ' Tab 2 shows Lane3D, and this report uses that chart as the overhead image.
        TabControl1.SelectedIndex = 2
        Application.DoEvents()
        System.Threading.Thread.Sleep(250)
        Using b As Bitmap = Hardcopy.CreateBitmap(Lane3D)
            b.Save(AppPath() & "lane.jpg")
        End Using
        System.Threading.Thread.Sleep(250)
        ' Each array is declared with upper bound Length - 1, so it holds exactly Length bytes,
        ' the whole file.
        Dim f As New FileStream(AppPath() & "lane.jpg", FileMode.Open, FileAccess.Read)
        Dim r As DataRow
        Dim lane(f.Length - 1) As Byte
        f.Read(lane, 0, lane.Length)
        f.Close()
        Dim f2 As New FileStream(AppPath() & "forward.jpg", FileMode.Open, FileAccess.Read)
        Dim forward(f2.Length - 1) As Byte
        f2.Read(forward, 0, forward.Length)
        f2.Close()
        Dim f3 As New FileStream(AppPath() & "reverse.jpg", FileMode.Open, FileAccess.Read)
        Dim reverse(f3.Length - 1) As Byte
        f3.Read(reverse, 0, reverse.Length)
        f3.Close()
        ' Puts the form back on the first tab after showing the 3D tab for the capture.
        If TabControl1.SelectedIndex = 2 Then
            TabControl1.SelectedIndex = 0
        End If
        r = fp.Tables("Pic").NewRow()
        r("Overhead") = lane
        ' The 3D report has no composite, arrow zone or track zone images, so those columns get
        ' vbNullString.
        r("Composite") = vbNullString
        r("Forward") = forward
        r("Reverse") = reverse
        r("ArrowZone") = vbNullString
        r("TrackZone") = vbNullString
        r("Notes") = txtNotes.Text
        r("Conditioner") = "Conditioner: " & cboConditioner.Text
        r("TransferType") = "TransferType: " & cboTransferType.Text
        r("PatternName") = mPattern.Pattern
        r("OilPerBoard") = mPattern.FVPB & " uL"
        r("PatternDistance") = mPattern.Travel & " Feet"
        ' Totals add the forward and reverse values and are stored as text with their unit
        ' appended, e.g. 12.5 + 10 gives "22.5 mL".
        r("TotalVolOil") = (mPattern.TotalOil(Direction.Forward) + mPattern.TotalOil(Direction.Reverse)).ToString & " mL"
        r("TotalBoardsCrossed") = (mPattern.TotalCrossed(Direction.Forward) + mPattern.TotalCrossed(Direction.Reverse)).ToString & " Boards"
        r("ForwardOilTotal") = mPattern.TotalOil(Direction.Forward).ToString & " mL"
        r("ForwardBoardsCrossed") = mPattern.TotalCrossed(Direction.Forward).ToString & " Boards"
        r("ReverseOilTotal") = mPattern.TotalOil(Direction.Reverse).ToString & " mL"
        r("ReverseBoardsCrossed") = mPattern.TotalCrossed(Direction.Reverse).ToString & " Boards"
        ' The color columns stay empty; the legend colors reach the report through the preview's
        ' constructor instead.
        r("ReverseColor") = ""
        r("ForwardColor") = ""
        r("CombinedColor") = ""
        r("BuffColor") = ""
        fp.Tables("Pic").Rows.Add(r)
        ' The "3D" argument selects the layout; ShowDialog blocks until the preview closes, and
        ' both objects are disposed afterwards.
        Dim a As New C1ReportPreview(fp, lblForward.BackColor, lblReverse.BackColor, lblCombined.BackColor, lblBuff.BackColor, "3D")
        a.ShowDialog()
        a.Dispose()
        fp.Dispose()
    End Sub
    ''' <summary>
    ''' Builds the standard report. It captures six images (FpLane, both fpData sheets, Chart and
    ''' the two zone grids) and fills every image column of the "Pic" row.
    ''' </summary>
    Private Sub DoReportWithPressReport()
        Dim fp As New StandardReport
        Dim i As Integer
        fpData.ActiveSheetIndex = 0
        TabControl1.SelectedIndex = 0
        Application.DoEvents()
        System.Threading.Thread.Sleep(250)
        ' Unlike the 3D report, the overhead image here comes from the FpLane grid.
        Using b As Bitmap = Hardcopy.CreateBitmap(FpLane)
            b.Save(AppPath() & "lane.jpg")
        End Using
        System.Threading.Thread.Sleep(100)
        Using b As Bitmap = Hardcopy.CreateBitmap(fpData)
            b.Save(AppPath() & "forward.jpg")
        End Using
        System.Threading.Thread.Sleep(100)
        fpData.ActiveSheetIndex = 1
        Application.DoEvents()
        Using b As Bitmap = Hardcopy.CreateBitmap(fpData)
            b.Save(AppPath() & "reverse.jpg")
        End Using
        Application.DoEvents()
        ' Chart sits on tab 1. It is raised and about 50 messages are pumped with 1 ms pauses so
        ' it finishes drawing, then it is sent back once captured.
        TabControl1.SelectedIndex = 1
        Chart.BringToFront()
        For i = 1 To 50
            System.Threading.Thread.Sleep(1)
            Application.DoEvents()
        Next
        Chart.SendToBack()
        Using b As Bitmap = Hardcopy.CreateBitmap(Chart)
            b.Save(AppPath() & "comp.jpg")
        End Using
        System.Threading.Thread.Sleep(100)
        ' Both zone grids show whatever PopulateCompositeGraph last wrote to them.
        Using b As Bitmap = Hardcopy.CreateBitmap(grdArrowZone)
            b.Save(AppPath() & "arrowzone.jpg")
        End Using
        System.Threading.Thread.Sleep(100)
        Application.DoEvents()
        Using b As Bitmap = Hardcopy.CreateBitmap(grdTrackZone)
            b.Save(AppPath() & "trackzone.jpg")
        End Using
        Dim f As New FileStream(AppPath() & "lane.jpg", FileMode.Open, FileAccess.Read)
        Dim r As DataRow
        Dim lane(f.Length - 1) As Byte
        f.Read(lane, 0, lane.Length)
        f.Close()

        Dim f3 As New FileStream(AppPath() & "comp.jpg", FileMode.Open, FileAccess.Read)
        Dim comp(f3.Length - 1) As Byte
        f3.Read(comp, 0, comp.Length)
        f3.Close()

        Dim f2 As New FileStream(AppPath() & "forward.jpg", FileMode.Open, FileAccess.Read)
        Dim forward(f2.Length - 1) As Byte
        f2.Read(forward, 0, forward.Length)
        f2.Close()

        Dim f4 As New FileStream(AppPath() & "reverse.jpg", FileMode.Open, FileAccess.Read)
        Dim reverse(f4.Length - 1) As Byte
        f4.Read(reverse, 0, reverse.Length)
        f4.Close()

        Dim f5 As New FileStream(AppPath() & "arrowzone.jpg", FileMode.Open, FileAccess.Read)
        Dim arrowzone(f5.Length - 1) As Byte
        f5.Read(arrowzone, 0, arrowzone.Length)
        f5.Close()

        Dim f6 As New FileStream(AppPath() & "trackzone.jpg", FileMode.Open, FileAccess.Read)
        Dim trackzone(f6.Length - 1) As Byte
        f6.Read(trackzone, 0, trackzone.Length)
        f6.Close()
        ' Returns to the first tab if the composite tab is still selected.
        If TabControl1.SelectedIndex = 1 Then
            TabControl1.SelectedIndex = 0
        End If
        r = fp.Tables("Pic").NewRow()
        r("Overhead") = lane
        ' All six image columns are filled here; the rest of the row matches the 3D report.
        r("Composite") = comp
        r("Forward") = forward
        r("Reverse") = reverse
        r("ArrowZone") = arrowzone
        r("TrackZone") = trackzone
        r("Notes") = txtNotes.Text
        r("Conditioner") = "Conditioner: " & cboConditioner.Text
        r("TransferType") = "TransferType: " & cboTransferType.Text
        r("PatternName") = mPattern.Pattern
        r("OilPerBoard") = mPattern.FVPB & " uL"
        r("PatternDistance") = mPattern.Travel & " Feet"
        r("TotalVolOil") = (mPattern.TotalOil(Direction.Forward) + mPattern.TotalOil(Direction.Reverse)).ToString & " mL"
        r("TotalBoardsCrossed") = (mPattern.TotalCrossed(Direction.Forward) + mPattern.TotalCrossed(Direction.Reverse)).ToString & " Boards"
        r("ForwardOilTotal") = mPattern.TotalOil(Direction.Forward).ToString & " mL"
        r("ForwardBoardsCrossed") = mPattern.TotalCrossed(Direction.Forward).ToString & " Boards"
        r("ReverseOilTotal") = mPattern.TotalOil(Direction.Reverse).ToString & " mL"
        r("ReverseBoardsCrossed") = mPattern.TotalCrossed(Direction.Reverse).ToString & " Boards"
        r("ReverseColor") = ""
        r("ForwardColor") = ""
        r("CombinedColor") = ""
        r("BuffColor") = ""
        fp.Tables("Pic").Rows.Add(r)
        ' "Standard" selects the layout.
        Dim a As New C1ReportPreview(fp, lblForward.BackColor, lblReverse.BackColor, lblCombined.BackColor, lblBuff.BackColor, "Standard")
        a.ShowDialog()
        a.Dispose()
        fp.Dispose()
    End Sub
    ''' <summary>
    ''' Adds oil per board for each direction, derives zone averages and ratios for the two grids,
    ''' plots both directions on Chart, and fills the summary labels.
    ''' </summary>
    Public Sub PopulateCompositeGraph()

        ' Board numbers index these arrays directly (0 to 39), so a Start or Stop outside that
        ' range raises IndexOutOfRangeException.
        Dim fsum(39), rsum(39) As Double
        Dim irows(39) As Single
        Dim sp As TALMERA.Jalmeria.LoadScreen
        Dim i As Integer

        Dim fsp2 As Double
        Dim fsp3 As Double
        Dim fsp4 As Double
        Dim fsp5 As Double
        Dim fsp6 As Double
        Dim fsp7 As Double
        Dim fsp8 As Double
        Dim fsp9 As Double

        Dim tz2020 As Double
        Dim tz0420 As Double
        Dim tz1620 As Double
        Dim tz2620 As Double
        Dim tz3220 As Double
        Dim tz3720 As Double
        Dim tz4220 As Double


        ' irows(0) stays 0, so each series has 40 points starting at x = 0 and carries the board
        ' number as its x value.
        For i = 1 To 39
            irows(i) = i
        Next

        ' Each screen with nonzero Loads adds FVPB times Loads to every board from Start to Stop
        ' inclusive; for example, FVPB 50 and 3 loads over boards 10 to 30 add 150 to each of
        ' those boards.
        For Each sp In mPattern.Forwards
            If sp.Loads <> 0 Then


                For i = sp.Start To sp.Stop
                    fsum(i) += (mPattern.FVPB * sp.Loads)
                Next i
            End If

        Next
        For Each sp In mPattern.Reverses
            If sp.Loads <> 0 Then


                For i = sp.Start To sp.Stop
                    rsum(i) += (mPattern.FVPB * sp.Loads)
                Next i
            End If

        Next
        ' Each zone average adds both directions over its boards and divides by the board count,
        ' giving combined oil per board; with fsum 30 and rsum 20 on every board, fsp2 = (120 +
        ' 80) / 4 = 50.
        fsp2 = fsum(2) + fsum(3) + fsum(4) + fsum(5) + rsum(2) + rsum(3) + rsum(4) + rsum(5)
        fsp2 /= 4

        fsp3 = fsum(6) + fsum(7) + fsum(8) + fsum(9) + fsum(10) + rsum(6) + rsum(7) + rsum(8) + rsum(9) + rsum(10)
        fsp3 /= 5

        fsp4 = fsum(11) + fsum(12) + fsum(13) + fsum(14) + fsum(15) + rsum(11) + rsum(12) + rsum(13) + rsum(14) + rsum(15)
        fsp4 /= 5

        ' Board 20 is split: half goes to this zone and half to the next, so each divides by 4.5;
        ' with the same 30/20 values, (135 + 90) / 4.5 = 50.
        fsp5 = fsum(16) + fsum(17) + fsum(18) + fsum(19) + fsum(20) / 2 + rsum(16) + rsum(17) + rsum(18) + rsum(19) + rsum(20) / 2
        fsp5 /= 4.5

        fsp6 = fsum(21) + fsum(22) + fsum(23) + fsum(24) + fsum(20) / 2 + rsum(21) + rsum(22) + rsum(23) + rsum(24) + rsum(20) / 2
        fsp6 /= 4.5

        fsp7 = fsum(25) + fsum(26) + fsum(27) + fsum(28) + fsum(29) + rsum(25) + rsum(26) + rsum(27) + rsum(28) + rsum(29)
        fsp7 /= 5
        fsp8 = fsum(30) + fsum(31) + fsum(32) + fsum(33) + fsum(34) + rsum(30) + rsum(31) + rsum(32) + rsum(33) + rsum(34)
        fsp8 /= 5
        fsp9 = fsum(35) + fsum(36) + fsum(37) + fsum(38) + rsum(35) + rsum(36) + rsum(37) + rsum(38)
        fsp9 /= 4

        ' Track zones are five-board sums of both directions; tz2020 covers boards 18 to 22 and is
        ' the numerator of every ratio below.
        tz2020 = fsum(18) + fsum(19) + fsum(20) + fsum(21) + fsum(22) + rsum(18) + rsum(19) + rsum(20) + rsum(21) + rsum(22)
        tz0420 = fsum(3) + fsum(4) + fsum(5) + fsum(6) + fsum(7) + rsum(3) + rsum(4) + rsum(5) + rsum(6) + rsum(7)
        tz1620 = fsum(8) + fsum(9) + fsum(10) + fsum(11) + fsum(12) + rsum(8) + rsum(9) + rsum(10) + rsum(11) + rsum(12)
        tz2620 = fsum(13) + fsum(14) + fsum(15) + fsum(16) + fsum(17) + rsum(13) + rsum(14) + rsum(15) + rsum(16) + rsum(17)
        tz3220 = fsum(23) + fsum(24) + fsum(25) + fsum(26) + fsum(27) + rsum(23) + rsum(24) + rsum(25) + rsum(26) + rsum(27)
        tz3720 = fsum(28) + fsum(29) + fsum(30) + fsum(31) + fsum(32) + rsum(28) + rsum(29) + rsum(30) + rsum(31) + rsum(32)
        tz4220 = fsum(33) + fsum(34) + fsum(35) + fsum(36) + fsum(37) + rsum(33) + rsum(34) + rsum(35) + rsum(36) + rsum(37)

        ' These are Double divisions, so a zone with no oil gives Infinity or NaN rather than an
        ' exception.
        Dim tz02 As Double = tz2020 / tz0420
        Dim tz04 As Double = tz2020 / tz1620
        Dim tz08 As Double = tz2020 / tz2620
        Dim tz10 As Double = tz2020 / tz3220
        Dim tz13 As Double = tz2020 / tz3720
        Dim tz15 As Double = tz2020 / tz4220
        ' Row 1, columns 1 to 6 of the track zone grid take the ratios rounded to two decimals.
        grdTrackZone.Sheets(0).SetText(1, 1, FormatNumber(tz02, 2))
        grdTrackZone.Sheets(0).SetText(1, 2, FormatNumber(tz04, 2))
        grdTrackZone.Sheets(0).SetText(1, 3, FormatNumber(tz08, 2))
        grdTrackZone.Sheets(0).SetText(1, 4, FormatNumber(tz10, 2))
        grdTrackZone.Sheets(0).SetText(1, 5, FormatNumber(tz13, 2))
        grdTrackZone.Sheets(0).SetText(1, 6, FormatNumber(tz15, 2))

        ' Row 0 holds the raw zone averages without rounding; row 1 gets the ratios.
        grdArrowZone.Sheets(0).SetText(0, 1, fsp2.ToString)
        grdArrowZone.Sheets(0).SetText(0, 2, fsp3.ToString)
        grdArrowZone.Sheets(0).SetText(0, 3, fsp4.ToString)
        grdArrowZone.Sheets(0).SetText(0, 4, fsp5.ToString)
        grdArrowZone.Sheets(0).SetText(0, 5, fsp6.ToString)
        grdArrowZone.Sheets(0).SetText(0, 6, fsp7.ToString)
        grdArrowZone.Sheets(0).SetText(0, 7, fsp8.ToString)
        grdArrowZone.Sheets(0).SetText(0, 8, fsp9.ToString)

        ' The first four ratios compare the zone left of board 20 (fsp5) with the zones further
        ' out on one side. The last four compare the zone right of board 20 (fsp6) with fsp5 and
        ' with the zones further out on the other side.
        Dim fz02 As Double = (fsp5 / fsp2)
        Dim fz04 As Double = fsp5 / fsp3
        Dim fz08 As Double = fsp5 / fsp4
        Dim fz10 As Double = fsp5 / fsp6
        Dim fz02b As Double = fsp6 / fsp5
        Dim fz04b As Double = fsp6 / fsp7
        Dim fz08b As Double = fsp6 / fsp8
        Dim fz10b As Double = fsp6 / fsp9

        ' FormatNumber receives the ratio as text, converts it back to a number and rounds it to
        ' two decimals.
        grdArrowZone.Sheets(0).SetText(1, 1, (FormatNumber(fz02.ToString, 2)))
        grdArrowZone.Sheets(0).SetText(1, 2, (FormatNumber(fz04.ToString, 2)))
        grdArrowZone.Sheets(0).SetText(1, 3, (FormatNumber(fz08.ToString, 2)))
        grdArrowZone.Sheets(0).SetText(1, 4, (FormatNumber(fz10.ToString, 2)))
        grdArrowZone.Sheets(0).SetText(1, 5, (FormatNumber(fz02b.ToString, 2)))
        grdArrowZone.Sheets(0).SetText(1, 6, (FormatNumber(fz04b.ToString, 2)))
        grdArrowZone.Sheets(0).SetText(1, 7, (FormatNumber(fz08b.ToString, 2)))
        grdArrowZone.Sheets(0).SetText(1, 8, (FormatNumber(fz10b.ToString, 2)))

        ' Series 0 plots forward oil and series 1 plots reverse oil against the same board
        ' numbers.
        Chart.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList(0).Y.CopyDataIn(fsum)
        Chart.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList(0).X.CopyDataIn(irows)
        Chart.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList(1).Y.CopyDataIn(rsum)
        Chart.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList(1).X.CopyDataIn(irows)
        ' Labels count up to 20 and then back down, so x = 25 is labeled "15" and x = 39 is
        ' labeled "1".
        With Chart.ChartArea.AxisX
            For i = 1 To 39
                If i > 20 Then
                    .ValueLabels.Add(i, (40 - i).ToString)
                Else
                    .ValueLabels.Add(i, i.ToString)
                End If
            Next
            .AnnoMethod = C1.Win.C1Chart.AnnotationMethodEnum.ValueLabels

        End With
        ' The summary labels repeat the report's totals in the same text forms.
        lblVTO.Text = (mPattern.TotalOil(Direction.Forward) + mPattern.TotalOil(Direction.Reverse)).ToString & " mL"
        lblFTO.Text = mPattern.TotalOil(Direction.Forward).ToString & " mL"
        lblRTO.Text = mPattern.TotalOil(Direction.Reverse).ToString & " mL"
        lblPattern.Text = mPattern.Pattern
        lblOXB.Text = mPattern.FVPB & " uL"
        lblDistance.Text = mPattern.Travel & " Feet"

    End Sub

    ''' <summary>
    ''' Lets the user pick a new color for the clicked label and repaints with DoPaint; a cancelled
    ''' dialog leaves the color as it was.
    ''' </summary>
    Private Sub lblColors2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim lab As Label = sender
        Dim cd As New ColorDialog 'Lets the user set the label color
        If cd.ShowDialog <> DialogResult.Cancel Then
            lab.BackColor = cd.Color ' sets the label color to cd color
            DoPaint()
        End If

    End Sub

    ''' <summary>
    ''' Builds the hover text for a lane cell. It matches the cell's BackColor against the legend
    ''' labels in a fixed order (forward, reverse, combined, buff), and the first match wins.
    ''' </summary>
    Private Sub FpLane_TextTipFetch(sender As Object, e As FarPoint.Win.Spread.TextTipFetchEventArgs)

        ' Row 60 is always reported as the foul line, whatever its color.
        If e.Row = 60 Then
            e.TipText = MLString.ml_string(951, "Foul Line")
        ElseIf FpLane.ActiveSheet.Cells(e.Row, e.Column).BackColor.Equals(lblForward.BackColor) Then
            ' Addition binds tighter than "&", so the board is Column + 1 and the distance is 60 -
            ' Row; row 45, column 9 reads "Board 10" and "15 Feet".
            e.TipText = MLString.ml_string(458, "Forward Oil") & vbLf & MLString.ml_string(953, "Board ") & e.Column + 1 & vbLf & 60 - e.Row & MLString.ml_string(954, " Feet")
        ElseIf FpLane.ActiveSheet.Cells(e.Row, e.Column).BackColor.Equals(lblReverse.BackColor) Then
            e.TipText = MLString.ml_string(457, "Reverse Oil") & vbLf & MLString.ml_string(953, "Board ") & e.Column + 1 & vbLf & 60 - e.Row & MLString.ml_string(954, " Feet")
        ElseIf FpLane.ActiveSheet.Cells(e.Row, e.Column).BackColor.Equals(lblCombined.BackColor) Then
            e.TipText = MLString.ml_string(596, "Combined Oil") & vbLf & MLString.ml_string(953, "Board ") & e.Column + 1 & vbLf & 60 - e.Row & MLString.ml_string(954, " Feet")
        ElseIf FpLane.ActiveSheet.Cells(e.Row, e.Column).BackColor.Equals(lblBuff.BackColor) Then
            e.TipText = MLString.ml_string(594, "Buff Area") & vbLf & MLString.ml_string(953, "Board ") & e.Column + 1 & vbLf & 60 - e.Row & MLString.ml_string(954, " Feet")
        Else
            e.TipText = MLString.ml_string(958, "No Oil Applied") & vbLf & MLString.ml_string(959, "Board: ") & e.Column + 1 & vbLf & 60 - e.Row & MLString.ml_string(954, " Feet")
        End If
        e.ShowTip = True
        e.WrapText = True

    End Sub

    ''' <summary>
    ''' Recolors lblFTO or lblRTO on double-click and gives the matching Chart series the same line
    ''' color. A name equal to the ml_string(1637) result selects series 0 (forward); any other
    ''' label selects series 1.
    ''' </summary>
    Private Sub lblColors_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRTO.DoubleClick, lblFTO.DoubleClick
        Dim lab As Label = sender
        Dim cd As New ColorDialog 'Lets the user set the label color
        If cd.ShowDialog <> DialogResult.Cancel Then
            lab.BackColor = cd.Color ' sets the label color to cd color
            If lab.Name = MLString.ml_string(1637, "lblFTO") Then
                Chart.ChartGroups(0).ChartData(0).LineStyle.Color = cd.Color
            Else
                Chart.ChartGroups(0).ChartData(1).LineStyle.Color = cd.Color
            End If
            Chart.Refresh()
        End If
    End Sub
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    ''' <summary>
    ''' Shows the wait dialog modally, so the call returns only after the dialog closes.
    ''' </summary>
    Private Sub DoWait()
        Dim w As New Wait
        w.CustomText = MLString.ml_string(960, "Generating Report...")
        w.ShowDialog()
    End Sub
    ''' <summary>
    ''' Builds the forward part of the Lane3D surface. Loaded entries set 339 / speed over their
    ''' boards and feet, and each board's final foot gets 1.5 times its total loads. Then each
    ''' board's cells between its last oiled foot and that final foot are stepped in proportion to
    ''' 12 / speed per foot.
    ''' </summary>
    Private Sub Graph3DForward()
        'This we will try to make this a generic.  We will know the number of speeds/loads in a pattern.
        'So thinking that we have three speeds we know where everything should start.  
        'I am going to start at the fawl line an work backwards.
        'Oh this thought is useless as we don't know how high the bars need to go.
        '50 increments looks pretty good.  Using this I want to cycle through the speeds.  I the first
        'check the length of the speed from stop to start- then you need to work out the bar heights for each board
        'again 50 increments.  I am going to keep track of he total increments that I go through
        'If the current increment position is greater than the total number of increments to this point then 
        'this speed ends.  However because of rounding errors the next speed might not start where the totals 
        'equal.  We will not worry about rounding differences.

        Dim startBoard, stopBoard, loads, speed, endFoot As Integer
        Dim boardst(38) As Single
        Dim i As Integer = 0
        Dim j As Integer

        Dim l As Integer
        Dim w As Integer
        Dim u As Integer
        Dim p As Integer
        Dim ratio(38) As Single
        Dim Stop2(38) As Integer
        Dim total(38) As Integer
        Dim totspeed(60) As Integer
        ' Sets the axis titles before the grid values are written.
        With Lane3D.ChartArea 'This is used to set up the 3d Chart.  Titles and labels and such
            .AxisX.Title = MLString.ml_string(961, "Boards")
            .AxisY.Title = MLString.ml_string(962, "Distance (feet)")
            .AxisZ.Title = MLString.ml_string(963, "Units")

        End With
        ' i is the first foot not yet covered; each entry covers feet i to its EndFootage, and i
        ' then moves past it.
        For j = 0 To mPattern.Forwards.Count - 1
            startBoard = mPattern.Forwards.Item(j).Start
            stopBoard = mPattern.Forwards.Item(j).Stop
            loads = mPattern.Forwards.Item(j).Loads
            speed = mPattern.Forwards.Item(j).Speed
            endFoot = mPattern.Forwards.Item(j).EndFootage
            ' In a loaded entry, every covered foot of each board in range gets 339 / speed, so
            ' slower entries give taller bars. Stop2 records the last oiled foot for each board,
            ' and total collects the loads once, at the entry's last foot.
            If loads > 0 Then

                For l = i To endFoot
                    For p = startBoard To stopBoard
                        Units(p, l) = 339 / speed
                        Lane3D.ChartGroups.Group0.ChartData.SetGrid.SetValue(p, l, Units(p, l))
                        Stop2(p) = endFoot
                        totspeed(l) = speed
                        If l = endFoot Then
                            total(p) += loads
                        End If
                    Next
                    ' Boards outside this entry's range collect 12 * feet / speed for the feet it
                    ' covers; a 10-foot entry at speed 14 adds about 8.57.
                    For w = 2 To 38
                        If l = endFoot AndAlso (w < startBoard Or w > stopBoard) Then
                            boardst(w) += 12 * ((endFoot - i) + 1) / speed
                        End If
                    Next
                Next
                i = endFoot + 1
            Else
                ' An entry without loads adds that same per-foot weight to every board from 2 to
                ' 38. Boards never oiled so far get this entry's first foot as their Stop2.
                For u = 2 To 38
                    boardst(u) += 12 * ((endFoot - i) + 1) / speed
                    If Stop2(u) = 0 Then Stop2(u) = i
                Next
                ' totspeed keeps each foot's speed so the interpolation below can weight each
                ' foot.
                For p = i To endFoot
                    totspeed(p) = speed
                Next
                i = endFoot + 1

            End If
        Next
        ' Boards 0, 1 and 39 are skipped here, just as in the boardst loops.
        For p = 2 To 38
            ' endFoot here is the EndFootage of the last forward entry, so the final row gets 1.5
            ' times the loads each board collected: 12 loads give 18.
            Units(p, endFoot) = total(p) * 1.5
            Lane3D.ChartGroups.Group0.ChartData.SetGrid.SetValue(p, endFoot, Units(p, endFoot))
            ' ratio spreads the difference between the end value and the value at Stop2 over
            ' boardst; start 24, end 18 and boardst 20 give -0.3.
            ratio(p) = (Units(p, Stop2(p)) - Units(p, endFoot)) / (-boardst(p))
            ' Each foot adds ratio * 12 / speed, so at speed 12 the example above falls by 0.3 per
            ' foot.
            For l = Stop2(p) + 1 To endFoot - 1
                Units(p, l) = Units(p, l - 1) + ratio(p) / (totspeed(l) / 12)
                Lane3D.ChartGroups.Group0.ChartData.SetGrid.SetValue(p, l, Units(p, l))
            Next
        Next

    End Sub
    ''' <summary>
    ''' Adds reverse oil onto the Units grid, walking from higher feet down toward foot 0. The board
    ''' range and the next starting foot (endft) carry over from one entry to the next.
    ''' </summary>
    Private Sub Graph3DReverse()
        Dim loads, speed, endFoot As Integer
        Dim i As Single
        Dim j As Integer
        Dim l As Integer
        Dim start, stop2, endft As Integer


        For j = 0 To mPattern.Reverses.Count - 1
            loads = mPattern.Reverses.Item(j).Loads
            speed = mPattern.Reverses.Item(j).Speed
            endFoot = mPattern.Reverses.Item(j).EndFootage
            ' The board range changes only for loaded entries that end before Travel; other
            ' entries keep the previous range, which starts as 0 to 0.
            If loads > 0 AndAlso endFoot < mPattern.Travel Then
                start = mPattern.Reverses.Item(j).Start
                stop2 = mPattern.Reverses.Item(j).Stop
            End If
            ' For an unloaded entry with EndFootage above 0, this value is replaced by EndFootage
            ' - 1 in the Else branch below.
            If loads = 0 AndAlso endFoot > 0 Then
                endft = mPattern.Travel
            End If


            ' Feet endft down to EndFootage get 339 / speed added on the current boards; with
            ' endft 39 and EndFootage 20, feet 39 to 20 are filled and the next entry starts at
            ' 19.
            If loads > 0 Then
                For i = endft To endFoot Step -1
                    For l = start To stop2
                        Units(l, i) += 339 / speed
                        Lane3D.ChartGroups.Group0.ChartData.SetGrid.SetValue(l, i, Units(l, i))
                    Next
                Next
                endft = endFoot - 1
            Else
                ' An unloaded entry ending at foot 0 fills the remaining feet down to 0 using the
                ' last loaded board range and its own speed.
                If endFoot = 0 Then
                    For i = endft To endFoot Step -1
                        For l = start To stop2
                            Units(l, i) += 339 / speed
                            Lane3D.ChartGroups.Group0.ChartData.SetGrid.SetValue(l, i, Units(l, i))
                        Next
                    Next

                Else
                    ' Any other unloaded entry only moves the starting foot for the next entry.
                    endft = endFoot - 1
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Compares x / 2 with its floor, so 7 gives True, 4 and 0 give False, and -3 gives True
    ''' because Int(-1.5) is -2.
    ''' </summary>
    Public Function IsOdd(ByVal x As Integer) As Boolean
        If x / 2 = Int(x / 2) Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Sets a fixed Lane3D view and shows the three rotation angles in TextBox4 to TextBox6.
    ''' </summary>
    Private Sub BtnRight90_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnRight90.Click
        Lane3D.ChartArea.View.RotationX = 90
        Lane3D.ChartArea.View.RotationY = 0
        Lane3D.ChartArea.View.RotationZ = -90
        TextBox4.Text = 90
        TextBox5.Text = 0
        TextBox6.Text = -90
    End Sub

End Class

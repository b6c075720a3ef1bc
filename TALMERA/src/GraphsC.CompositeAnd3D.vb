' Turns mPattern's forward and reverse load entries into the form's composite line chart, its 3D
' lane surface, two ratio grids and a set of summary labels. Most builders first add FVPB × Loads
' to every board from Start to Stop for each entry with a non-zero load, so the sums are indexed
' by board. Custom3D, Custom3DV2 and the Graph3DForward/Graph3DReverse pair each fill the Lane3D
' grid in their own way. Graph3DForward assigns into the shared Units array, while Graph3DReverse
' adds to whatever Units already holds, so running forward first and then reverse stacks the
' reverse oil on top. Handlers recolour legend labels and series, build lane tooltips from cell
' colours, and set fixed 3D view angles.
Imports C1.Win.C1Chart
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Drawing.Printing


Partial Public Class GraphsC
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Draws a straight fall-off for each board, from almost the full combined amount at distance 0
  ''' down to zero at Travel−1. Example: Combined 100 and Travel 40 give (100 − 1/40·100) / (339/18)
  ''' = 97.5 / 18.83 ≈ 5.18 at y = 0, and 0 at y = 39.
  ''' </summary>
  Private Sub Custom3D()

    Dim Forward(39) As Double, Reverse(39) As Double, Combined() As Double
    Dim AxisZvalues(39) As Single
    Dim newLoad As TALMERA.Jalmeria.LoadScreen
    For xyz As Integer = 1 To 39
      AxisZvalues(xyz) = xyz
    Next
    ' Start and Stop index arrays sized 0..39, so any board outside that range throws
    ' IndexOutOfRangeException.
    For Each newLoad In mPattern.Forwards
      If newLoad.Loads <> 0 Then
        For y As Integer = newLoad.Start To newLoad.Stop
          Forward(y) += mPattern.FVPB * newLoad.Loads
        Next
      End If
    Next
    For Each newLoad In mPattern.Reverses
      If newLoad.Loads <> 0 Then
        For y As Integer = newLoad.Start To newLoad.Stop
          Reverse(y) += mPattern.FVPB * newLoad.Loads
        Next
      End If
    Next

    ReDim Combined(39)
    For x As Integer = 0 To 39
      Combined(x) = Forward(x) + Reverse(x)
    Next
    Dim Travel As Single = mPattern.Travel
    Dim Boards As Integer = 18

    ' Each board's column depends only on its own combined total, so boards with no oil stay flat
    ' at zero.
    For x As Integer = 0 To 39
      For y As Integer = 0 To Travel - 1 Step 1
        Lane3D.ChartGroups.Group0.ChartData.SetGrid(x, y) = (Combined(x) - ((y + 1) / Travel * Combined(x))) / CSng(339 / Boards)

      Next
    Next
  End Sub


  ''' <summary>
  ''' Fills series 0 with the forward per-board sums and series 1 with the reverse sums, both
  ''' plotted against x = 0..39. It then colours the series and fixes the axis labels and range.
  ''' </summary>
  Public Sub PopulateCompositeGraph()
    Dim Forward(39) As Single, Reverse(39) As Single
    Dim AxisZvalues(39) As Single
    Dim newLoad As TALMERA.Jalmeria.LoadScreen
    For xyz As Integer = 0 To 39
      AxisZvalues(xyz) = xyz
    Next

    ' Board 0 starts at −1 rather than 0, so the accumulation below adds onto −1 if any load range
    ' includes board 0.
    Reverse(0) = -1
    Forward(0) = -1

    For Each newLoad In mPattern.Forwards
      If newLoad.Loads <> 0 Then
        For x As Integer = newLoad.Start To newLoad.Stop
          Forward(x) += mPattern.FVPB * newLoad.Loads
        Next
      End If
    Next
    For Each newLoad In mPattern.Reverses
      If newLoad.Loads <> 0 Then
        For x As Integer = newLoad.Start To newLoad.Stop
          Reverse(x) += mPattern.FVPB * newLoad.Loads
        Next
      End If
    Next

    ' CopyDataIn replaces the series values, so each call redraws from fresh sums instead of
    ' adding to earlier data.
    Chart.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList(0).Y.CopyDataIn(Forward)
    Chart.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList(0).X.CopyDataIn(AxisZvalues)
    Chart.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList(1).Y.CopyDataIn(Reverse)
    Chart.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList(1).X.CopyDataIn(AxisZvalues)

    Chart.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList(0).FillStyle.Color1 = System.Drawing.Color.DarkTurquoise
    Chart.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList(1).FillStyle.Color1 = System.Drawing.Color.Blue

    With Chart.ChartArea.AxisX
      ' The labels mirror around the middle: positions 0–20 read 0–20, while 21–40 read 40−x, so
      ' 21 shows 19 and 40 shows 0.
      For x As Integer = 0 To 40
        If x > 20 Then
          .ValueLabels.Add(x, (40 - x).ToString)
        Else
          .ValueLabels.Add(x, x.ToString)
        End If
      Next

      .AnnoMethod = C1.Win.C1Chart.AnnotationMethodEnum.ValueLabels
      .Font = New System.Drawing.Font("Microsoft Sans Serif", 10)
      .Compass = CompassEnum.North

    End With
    Chart.Header.Visible = False
    Chart.Footer.Visible = False
    With Chart.ChartArea.AxisY
      ' The Y range is fixed at 0–1500, so larger sums fall outside the visible plot.
      .Max = 1500
      .Min = 0
      .Font = New System.Drawing.Font("Microsoft Sans Serif", 10, System.Drawing.FontStyle.Bold)
    End With

  End Sub

  ''' <summary>
  ''' Computes zone averages and zone-to-centre ratios from the combined per-board sums and writes
  ''' them to grdTrackZone and grdArrowZone. It then fills the total-oil and pattern labels.
  ''' </summary>
  Public Sub Populate_Ratios()
    Dim Forward(39) As Single, Reverse(39) As Single
    Dim newLoad As TALMERA.Jalmeria.LoadScreen


    For Each newLoad In mPattern.Forwards
      If newLoad.Loads <> 0 Then
        For x As Integer = newLoad.Start To newLoad.Stop
          Forward(x) += mPattern.FVPB * newLoad.Loads
        Next
      End If
    Next
    For Each newLoad In mPattern.Reverses
      If newLoad.Loads <> 0 Then
        For x As Integer = newLoad.Start To newLoad.Stop
          Reverse(x) += mPattern.FVPB * newLoad.Loads
        Next
      End If
    Next

    ' Each Ratio is a mean of forward+reverse per board over a zone: Ratio1 covers boards 2–5 (4
    ' boards) and Ratio2 covers 6–10 (5 boards).
    Dim Ratio1 As Double = (Forward(2) + Forward(3) + Forward(4) + Forward(5) + Reverse(2) + Reverse(3) + Reverse(4) + Reverse(5)) / 4
    Dim Ratio2 As Double = (Forward(6) + Forward(7) + Forward(8) + Forward(9) + Forward(10) + Reverse(6) + Reverse(7) + Reverse(8) + Reverse(9) + Reverse(10)) / 5
    Dim Ratio3 As Double = (Forward(11) + Forward(12) + Forward(13) + Forward(14) + Forward(15) + Reverse(11) + Reverse(12) + Reverse(13) + Reverse(14) + Reverse(15)) / 5
    ' Board 20 is split half into Ratio4 (boards 16–19) and half into Ratio5 (boards 21–24), so
    ' both divide by 4.5 rather than 5.
    Dim Ratio4 As Double = (Forward(16) + Forward(17) + Forward(18) + Forward(19) + Forward(20) / 2 + Reverse(16) + Reverse(17) + Reverse(18) + Reverse(19) + Reverse(20) / 2) / 4.5
    Dim Ratio5 As Double = (Forward(21) + Forward(22) + Forward(23) + Forward(24) + Forward(20) / 2 + Reverse(21) + Reverse(22) + Reverse(23) + Reverse(24) + Reverse(20) / 2) / 4.5
    Dim Ratio6 As Double = (Forward(25) + Forward(26) + Forward(27) + Forward(28) + Forward(29) + Reverse(25) + Reverse(26) + Reverse(27) + Reverse(28) + Reverse(29)) / 5
    Dim Ratio7 As Double = (Forward(30) + Forward(31) + Forward(32) + Forward(33) + Forward(34) + Reverse(30) + Reverse(31) + Reverse(32) + Reverse(33) + Reverse(34)) / 5
    Dim Ratio8 As Double = (Forward(35) + Forward(36) + Forward(37) + Forward(38) + Reverse(35) + Reverse(36) + Reverse(37) + Reverse(38)) / 4
    ' Unit1 is the five-board block 18–22. Unit2–Unit7 are the five-board blocks 3–7, 8–12, 13–17,
    ' 23–27, 28–32 and 33–37, so boards 0–2 and 38–39 fall in none of them.
    Dim Unit1 As Double = Forward(18) + Forward(19) + Forward(20) + Forward(21) + Forward(22) + Reverse(18) + Reverse(19) + Reverse(20) + Reverse(21) + Reverse(22)
    Dim Unit2 As Double = Forward(3) + Forward(4) + Forward(5) + Forward(6) + Forward(7) + Reverse(3) + Reverse(4) + Reverse(5) + Reverse(6) + Reverse(7)
    Dim Unit3 As Double = Forward(8) + Forward(9) + Forward(10) + Forward(11) + Forward(12) + Reverse(8) + Reverse(9) + Reverse(10) + Reverse(11) + Reverse(12)
    Dim Unit4 As Double = Forward(13) + Forward(14) + Forward(15) + Forward(16) + Forward(17) + Reverse(13) + Reverse(14) + Reverse(15) + Reverse(16) + Reverse(17)
    Dim Unit5 As Double = Forward(23) + Forward(24) + Forward(25) + Forward(26) + Forward(27) + Reverse(23) + Reverse(24) + Reverse(25) + Reverse(26) + Reverse(27)
    Dim Unit6 As Double = Forward(28) + Forward(29) + Forward(30) + Forward(31) + Forward(32) + Reverse(28) + Reverse(29) + Reverse(30) + Reverse(31) + Reverse(32)
    Dim Unit7 As Double = Forward(33) + Forward(34) + Forward(35) + Forward(36) + Forward(37) + Reverse(33) + Reverse(34) + Reverse(35) + Reverse(36) + Reverse(37)

    ' Double division does not throw when a block is empty: x/0 gives Infinity and 0/0 gives NaN.
    Dim Track1 As Double = Unit1 / Unit2
    Dim Track2 As Double = Unit1 / Unit3
    Dim Track3 As Double = Unit1 / Unit4
    Dim Track4 As Double = Unit1 / Unit5
    Dim Track5 As Double = Unit1 / Unit6
    Dim Track6 As Double = Unit1 / Unit7

    With grdTrackZone

      ' Row 1, columns 1–6 hold Track1–Track6 rounded to two decimals.
      .Sheets.Item(0).SetText(1, 1, FormatNumber(Track1, 2)) '(row,column,"Text")
      .Sheets.Item(0).SetText(1, 2, FormatNumber(Track2, 2))
      .Sheets.Item(0).SetText(1, 3, FormatNumber(Track3, 2))
      .Sheets.Item(0).SetText(1, 4, FormatNumber(Track4, 2))
      .Sheets.Item(0).SetText(1, 5, FormatNumber(Track5, 2))
      .Sheets.Item(0).SetText(1, 6, FormatNumber(Track6, 2))
    End With

    ' Row 0 shows the raw Ratio values unrounded, while row 1 below gets rounded ratios.
    With grdArrowZone
      .Sheets.Item(0).SetText(0, 1, Ratio1.ToString)
      .Sheets.Item(0).SetText(0, 2, Ratio2.ToString)
      .Sheets.Item(0).SetText(0, 3, Ratio3.ToString)
      .Sheets.Item(0).SetText(0, 4, Ratio4.ToString)
      .Sheets.Item(0).SetText(0, 5, Ratio5.ToString)
      .Sheets.Item(0).SetText(0, 6, Ratio6.ToString)
      .Sheets.Item(0).SetText(0, 7, Ratio7.ToString)
      .Sheets.Item(0).SetText(0, 8, Ratio8.ToString)
      ' Columns 1–4 compare Ratio4 against Ratios 1, 2, 3 and 5, and columns 5–8 compare Ratio5
      ' against Ratios 4, 6, 7 and 8. That makes columns 4 and 5 reciprocals of each other.
      Dim Insight1 As Double = Ratio4 / Ratio1
      Dim Insight2 As Double = Ratio4 / Ratio2
      Dim Insight3 As Double = Ratio4 / Ratio3
      Dim Insight4 As Double = Ratio4 / Ratio5
      Dim Insight6 As Double = Ratio5 / Ratio4
      Dim Insight7 As Double = Ratio5 / Ratio6
      Dim Insight8 As Double = Ratio5 / Ratio7
      Dim Insight9 As Double = Ratio5 / Ratio8

      .Sheets.Item(0).SetText(1, 1, FormatNumber(Insight1.ToString, 2))
      .Sheets.Item(0).SetText(1, 2, FormatNumber(Insight2.ToString, 2))
      .Sheets.Item(0).SetText(1, 3, FormatNumber(Insight3.ToString, 2))
      .Sheets.Item(0).SetText(1, 4, FormatNumber(Insight4.ToString, 2))
      .Sheets.Item(0).SetText(1, 5, FormatNumber(Insight6.ToString, 2))
      .Sheets.Item(0).SetText(1, 6, FormatNumber(Insight7.ToString, 2))
      .Sheets.Item(0).SetText(1, 7, FormatNumber(Insight8.ToString, 2))
      .Sheets.Item(0).SetText(1, 8, FormatNumber(Insight9.ToString, 2))
    End With

    lblVTO.Text = mPattern.TotalOil(TALMERA.Direction.Forward) + mPattern.TotalOil(TALMERA.Direction.Reverse) & " mL"
    lblFTO.Text = mPattern.TotalOil(TALMERA.Direction.Forward) & " mL"
    lblRTO.Text = mPattern.TotalOil(TALMERA.Direction.Reverse) & " mL"
    lblPattern.Text = mPattern.Pattern
    lblOXB.Text = mPattern.FVPB & " uL"
    lblDistance.Text = mPattern.Travel & " Feet"
  End Sub
  ''' <summary>
  ''' Has no Handles clause, so it runs only if wired up elsewhere. The sender must be a Label or
  ''' the assignment throws InvalidCastException.
  ''' </summary>
  Private Sub lblColors2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Dim Labelo As Label = sender
    Dim dialog As New ColorDialog()
    If dialog.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
      Labelo.BackColor = dialog.Color
      DoPaint()
    End If
  End Sub
  ''' <summary>
  ''' Describes a lane cell by matching its background colour against the legend labels' BackColor.
  ''' Cells and labels must therefore share identical colours for the right tip to appear.
  ''' </summary>
  Private Sub FpLane_TextTipFetch(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.TextTipFetchEventArgs) Handles FpLane.TextTipFetch
    ' Row 60 is the foul line. Other rows convert to feet as 60 − row, so row 50 reads 10 feet,
    ' and columns are shown 1-based as boards.
    If e.Row = 60 Then
      e.TipText = ml_string(951, "Foul Line")
    ElseIf FpLane.ActiveSheet.Cells(e.Row, e.Column).BackColor.Equals(lblForward.BackColor) Then
      e.TipText = ml_string(458, "Forward Oil") & vbLf & ml_string(953, "Board ") & e.Column + 1 & vbLf & (60 - e.Row) & ml_string(954, " Feet")
    ElseIf FpLane.ActiveSheet.Cells(e.Row, e.Column).BackColor.Equals(lblReverse.BackColor) Then
      e.TipText = ml_string(457, "Reverse Oil") & vbLf & ml_string(953, "Board ") & e.Column + 1 & vbLf & (60 - e.Row) & ml_string(954, " Feet")
    ElseIf FpLane.ActiveSheet.Cells(e.Row, e.Column).BackColor.Equals(lblCombined.BackColor) Then
      e.TipText = ml_string(596, "Combined Oil") & vbLf & ml_string(953, "Board ") & e.Column + 1 & vbLf & (60 - e.Row) & ml_string(954, " Feet")
    ElseIf FpLane.ActiveSheet.Cells(e.Row, e.Column).BackColor.Equals(lblCombined.BackColor) Then
      e.TipText = ml_string(594, "Buff Area") & vbLf & ml_string(953, "Board ") & e.Column + 1 & vbLf & (60 - e.Row) & ml_string(954, " Feet")
    Else
      e.TipText = ml_string(958, "No Oil Applied") & vbLf & ml_string(959, "Board: ") & e.Column + 1 & vbLf & (60 - e.Row) & ml_string(954, " Feet")
    End If
    e.ShowTip = True
    e.WrapText = True
  End Sub

''' <summary>
''' Recolours the double-clicked total label and the matching chart series line. Series 0 is used
''' when the name matches the lblFTO lookup, otherwise series 1.
''' </summary>
Private Sub lblColors_Click(sender As Object, e As EventArgs) Handles lblRTO.DoubleClick, lblFTO.DoubleClick
        Dim Labelo As Label = sender
        Dim Dialog As New ColorDialog()
        If Dialog.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            Labelo.BackColor = Dialog.Color
            If Labelo.Name = ml_string(1637, "lblFTO") Then
                Chart.ChartGroups(0).ChartData(0).LineStyle.Color = Dialog.Color
            Else
                Chart.ChartGroups(0).ChartData(1).LineStyle.Color = Dialog.Color
            End If
            ' Refresh forces the chart to repaint with the new line colour straight away.
            Chart.Refresh()
        End If
    End Sub

  Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Me.Close()
  End Sub
  ''' <summary>
  ''' ShowDialog is modal, so the caller blocks here until the Wait form closes.
  ''' </summary>
  Private Sub DoWait()
    Dim g As New Wait
    g.CustomText = ml_string(960, "Generating Report...")
    g.ShowDialog()
  End Sub
  ''' <summary>
  ''' Builds the 3D surface from mPattern.GetGraph codes per board and foot. It then reshapes each
  ''' board from its first drop in value onward into a linear fall toward the end of the travel.
  ''' </summary>
  Private Sub Custom3DV2()

    Dim Travel As Integer = mPattern.Travel

    ' The second dimension runs 0..Travel inclusive, so reading y+1 with y ≤ Travel−1 below stays
    ' in bounds.
    Dim Unitsa(39, Travel) As Single
    For y As Integer = 0 To Travel
      For x As Integer = 0 To 39
        ' Boards 0–2 and 39 are forced to zero and skipped by the reshaping pass.
        If x <= 2 Or x > 38 Then
          Unitsa(x, y) = 0
        Else
          ' Code 0 and any code not listed leave the cell at its default 0. Codes 1 and 2 give one
          ' FVPB and code 3 gives two.
          Select Case mPattern.GetGraph(x, y)
            Case 0
            Case 1, 2
              Unitsa(x, y) = mPattern.FVPB
            Case 3
              Unitsa(x, y) = mPattern.FVPB * 2
          End Select
          Console.WriteLine("x:" & x & " " & y & " : " & Unitsa(x, y))
        End If
      Next
    Next

    'the following code remove the last white gradient

    For x As Integer = 0 To 39    'start on board 1
      Dim CountDistance As Integer = 1
      For y As Integer = 0 To Travel - 1       ' Travel On the Board
        If x > 2 Then
          If Not x > 38 Then
            Dim CurrentValue As Single = Unitsa(x, y)
            Dim NextValue As Single = Unitsa(x, y + 1)
            Dim UnitValue As Single = CurrentValue - NextValue
            Console.WriteLine("X: " & x & " Dist: " & y & " curVal: " & CurrentValue & " nextval " & NextValue)
            ' Only a drop triggers reshaping; rises and flat runs are left alone.
            If NextValue < CurrentValue Then
              CountDistance = y 'Start Counting when UnitValue changes
              For XX As Integer = y To Travel
                'this will spread value till finish pattern
                Dim NewVal As Single
                ' Each foot falls by CurrentValue/UnitValue. Example: a drop from 100 to 50 at y =
                ' 10 gives 100 − 10/50·100 = 80, then 78, 76 and so on. The value reaches 0 where
                ' CountDistance equals UnitValue and continues below zero after that.
                NewVal = CurrentValue - (CountDistance / UnitValue * CurrentValue)
                Unitsa(x, XX) = NewVal
                CountDistance += 1
              Next
              ' This leaves only the y loop, so the next board is still processed.
              Exit For 'only need to do it Once
            End If
          End If 'x >38
        End If 'x >2
      Next 'y
    Next 'x


    For x As Integer = 0 To 39
      For y As Integer = 0 To Travel Step 1
        Lane3D.ChartGroups.Group0.ChartData.SetGrid(x, y) = Unitsa(x, y)
      Next
    Next

  End Sub

  ''' <summary>
  ''' Fills the shared Units array from the forward entries in order. Loaded segments get 339/speed
  ''' on their boards, and every board 2–38 is then sloped from its StartFoot to the final end
  ''' footage.
  ''' </summary>
  Private Sub Graph3DForward()
    Dim Slope(38) As Single


    Dim spos, startingboard, endingboard, speed, load, newendingfootage, oldendingfootage, RunningTotal As Integer

    RunningTotal = 0
    ' Loads, StartFoot and UnitDistance are indexed by board (0..38) and SpeedSave by foot
    ' (0..60). A board above 38 or an EndFootage above 60 throws.
    Dim Loads(38) As Integer, StartFoot(38) As Integer
    Dim UnitDistance(38) As Single
    Dim SpeedSave(60) As Integer

    With Lane3D.ChartArea
      .AxisX.Title = ml_string(961, "Boards")
      .AxisY.Title = ml_string(962, "Distance (feet)")
      .AxisZ.Title = ml_string(963, "Units")
    End With

    ' RunningTotal is the first foot not yet covered, so each entry covers RunningTotal through
    ' its EndFootage, and entries must be in increasing footage order.
    For I As Integer = 0 To mPattern.Forwards.Count - 1
      startingboard = mPattern.Forwards(I).Start
      endingboard = mPattern.Forwards(I).Stop
      load = mPattern.Forwards(I).Loads
      speed = mPattern.Forwards(I).Speed
      newendingfootage = mPattern.Forwards(I).EndFootage
      If load > 0 Then
        For Y As Integer = RunningTotal To newendingfootage
          For X As Integer = startingboard To endingboard
            ' Speed is an Integer, but 339/speed is floating division, so speed 20 gives 16.95.
            Units(X, Y) = 339 / speed
            Console.WriteLine("Units " & Units(X, Y))
            Lane3D.ChartGroups.Group0.ChartData.SetGrid.SetValue(X, Y, Units(X, Y))

            StartFoot(X) = newendingfootage
            SpeedSave(Y) = speed
            ' At a segment's last foot, each board in range adds the entry's load to its total,
            ' which later sets that board's end value.
            If Y = newendingfootage Then Loads(X) += load
          Next X


          ' Boards outside the loaded range accumulate travel distance of 12 × feet ÷ speed.
          ' Example: 10 feet at speed 24 adds 5.
          For X As Integer = 2 To 38
            If Y = newendingfootage Then
              If X < startingboard Or X > endingboard Then
                UnitDistance(X) += 12 * (newendingfootage - RunningTotal + 1) / speed
              End If
            End If
          Next X
        Next Y
        RunningTotal = newendingfootage + 1
      Else
        ' Unloaded entries add the same distance to every board 2–38. They also record their start
        ' foot on boards that have not been loaded yet.
        For X As Integer = 2 To 38
          UnitDistance(X) += 12 * (newendingfootage - RunningTotal + 1) / speed
          ' Nothing on an Integer is 0, so a board whose StartFoot was set to footage 0 looks
          ' unset and is overwritten here.
          If StartFoot(X) = Nothing Then
            StartFoot(X) = RunningTotal
          End If
        Next X

        For Y As Integer = RunningTotal To newendingfootage
          SpeedSave(Y) = speed
        Next Y
        RunningTotal = newendingfootage + 1
      End If
    Next I
    ' After the loop, newendingfootage holds the last entry's end footage, which becomes the
    ' common end foot for every board.
    For X As Integer = 2 To 38
      Units(X, newendingfootage) = Loads(X) * 1.5
      Lane3D.ChartGroups.Group0.ChartData.SetGrid.SetValue(X, newendingfootage, Units(X, newendingfootage))
      ' Example: a start value of 10, an end value of 4 loads × 1.5 = 6 and a UnitDistance of 20
      ' give (10 − 6) / −20 = −0.2. A UnitDistance of 0 yields Infinity or NaN.
      Slope(X) = (Units(X, StartFoot(X)) - Units(X, newendingfootage)) / (-UnitDistance(X))
      For Y As Integer = StartFoot(X) + 1 To newendingfootage - 1
        ' Each foot's step is scaled by the speed recorded for that foot. At speed 24 a slope of
        ' −0.2 adds −0.2 / 2 = −0.1.
        Units(X, Y) = Units(X, Y - 1) + (Slope(X) / (SpeedSave(Y) / 12))
        Lane3D.ChartGroups.Group0.ChartData.SetGrid.SetValue(X, Y, Units(X, Y))
      Next Y
    Next X
  End Sub

  ''' <summary>
  ''' Walks the reverse entries, adding 339/speed to Units from oldendingfootage down to each
  ''' entry's EndFootage. This stacks reverse oil onto whatever Graph3DForward left there.
  ''' </summary>
  Private Sub Graph3DReverse()
    Dim startingboard, endingboard, speed, load, newendingfootage, oldendingfootage As Integer
    For I As Integer = 0 To mPattern.Reverses.Count - 1
      load = mPattern.Reverses(I).Loads
      speed = mPattern.Reverses(I).Speed
      newendingfootage = mPattern.Reverses(I).EndFootage
      ' The board range is only updated by a loaded entry ending before Travel; otherwise the
      ' previous range is reused.
      If load > 0 Then
        If newendingfootage < mPattern.Travel Then
          startingboard = mPattern.Reverses(I).Start
          endingboard = mPattern.Reverses(I).Stop
        End If
      End If
      If load = 0 Then
        If newendingfootage > 0 Then oldendingfootage = mPattern.Travel
      End If
      If load > 0 Then
        ' With Step −1 the loop runs from higher to lower feet. If oldendingfootage is below
        ' newendingfootage, it does nothing.
        For Y As Integer = oldendingfootage To newendingfootage Step -1
          For X As Integer = startingboard To endingboard
            ' The existing value gains 339 / speed. Example: 10 at speed 20 becomes 10
            ' + 16.95 = 26.95.
            Units(X, Y) = Units(X, Y) + 339 / speed
            Lane3D.ChartGroups.Group0.ChartData.SetGrid.SetValue(X, Y, Units(X, Y))
          Next
        Next
        ' The next segment starts one foot below this one. Example: covering 40 down to 30 sets
        ' the next start at 29.
        oldendingfootage = newendingfootage - 1
      Else
        ' An unloaded entry ending at foot 0 still applies its speed down to 0, using the last
        ' loaded entry's board range.
        If newendingfootage = 0 Then
          For Y As Integer = oldendingfootage To newendingfootage Step -1
            For X As Integer = startingboard To endingboard
              Units(X, Y) = Units(X, Y) + 339 / speed
              Lane3D.ChartGroups.Group0.ChartData.SetGrid.SetValue(X, Y, Units(X, Y))
            Next
          Next
        Else
          oldendingfootage = newendingfootage - 1
        End If
      End If
    Next
  End Sub

    Function IsOdd(ByVal x As Integer) As Boolean
        ' Dividing by 2 gives a Double and Int rounds it down, so they match only for even x. For
        ' 7, 3.5 ≠ 3 and the result is True; for −3, −1.5 ≠ −2 and it is also True.
        If x / 2 = Int(x / 2) Then IsOdd = False Else IsOdd = True
    End Function

  ''' <summary>
  ''' Each view preset sets all three rotations, so the result does not depend on the previous view.
  ''' The Left and Right presets differ only in the sign of RotationZ.
  ''' </summary>
  Private Sub BtnRight90_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRight90.Click
    Lane3D.ChartArea.View.RotationX = 90
    Lane3D.ChartArea.View.RotationY = 0
    Lane3D.ChartArea.View.RotationZ = -90
  End Sub

  Private Sub BtnLeft90_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLeft90.Click
    Lane3D.ChartArea.View.RotationX = 90
    Lane3D.ChartArea.View.RotationY = 0
    Lane3D.ChartArea.View.RotationZ = 90
  End Sub

  Private Sub BtnRight45_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRight45.Click
    Lane3D.ChartArea.View.RotationX = 75
    Lane3D.ChartArea.View.RotationY = 0
    Lane3D.ChartArea.View.RotationZ = -45
  End Sub

  Private Sub BtnLeft45_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLeft45.Click
    Lane3D.ChartArea.View.RotationX = 75
    Lane3D.ChartArea.View.RotationY = 0
    Lane3D.ChartArea.View.RotationZ = 45
  End Sub

  Private Sub BtnFront0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFront0.Click
    Lane3D.ChartArea.View.RotationX = 90
    Lane3D.ChartArea.View.RotationY = 0
    Lane3D.ChartArea.View.RotationZ = 0
  End Sub

  Private Sub BtnFront45_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFront45.Click
    Lane3D.ChartArea.View.RotationX = 80
    Lane3D.ChartArea.View.RotationY = 0
    Lane3D.ChartArea.View.RotationZ = -20
  End Sub

  Private Sub BtnOverhead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOverhead.Click
    Lane3D.ChartArea.View.RotationX = 15
    Lane3D.ChartArea.View.RotationY = 0
    Lane3D.ChartArea.View.RotationZ = -75
  End Sub

  ''' <summary>
  ''' The menu handlers only pass control to the report routines.
  ''' </summary>
  Private Sub mnuNewPattern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewPattern.Click
    DoReport()
  End Sub


  Private Sub mnuStandard3D_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStandard3D.Click
    DoReport3D()
  End Sub

End Class

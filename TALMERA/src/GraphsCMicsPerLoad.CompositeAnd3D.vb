' Fills the mics-per-load form's composite line chart, its two summary grids and its total labels
' from the pattern in mPattern, and builds height grids for the 3D lane chart Lane3D.
' PopulateCompositeGraph sums forward and reverse oil per board into two 40-slot arrays. It then
' averages and compares fixed board zones and plots both arrays as chart series 0 and 1.
' Graph3DForward and Graph3DReverse write into the two-dimensional Units grid and copy each value
' into Lane3D, with the reverse pass adding onto whatever Units already holds. Custom3DV2 instead
' builds its own local grid from mPattern.GetGraph. The remaining handlers recolour labels and
' chart lines, build lane-cell tooltips and apply fixed 3D view rotations.
Imports C1.Win.C1Chart
Imports FarPoint.Win.Spread
Imports System.Windows.Forms
Imports System.Drawing
Imports C1.Win.C1Report
Imports System.Security.Cryptography
Imports C1.Win.C1Chart3D
Partial Public Class GraphsCMicsPerLoad
    Inherits System.Windows.Forms.Form

#Region "Member Variables"

#End Region

    ''' <summary>
    ''' Board totals go in slots 1 to 39 and slot 0 is never filled by the loops below. For example,
    ''' a forward entry with Start 10, Stop 12, MicsPerLoad 50 and Loads 3 adds 150 to array(10),
    ''' array(11) and array(12).
    ''' </summary>
    Public Sub PopulateCompositeGraph()
        Dim array(39) As Double
        Dim incomingReversereversearray(39) As Double
        Dim MPL(39) As Single
        Dim labels(39) As String
        Dim tempPattern As String
        Dim q As Integer

        ' X values for both chart series; MPL(0) stays 0, so each series also plots a point at x =
        ' 0.
        For q = 1 To 39
            MPL(q) = q
        Next

        ' Start and Stop of every entry must lie within 0 to 39 or the indexing throws; entries
        ' with zero loads add nothing.
        For Each t As TALMERA.Jalmeria.LoadScreenMicsPerLoad In mPattern.Forwards
            Dim oz As Integer = t.MicsPerLoad
            For q = t.Start To t.Stop
                array(q) += (oz * t.Loads)
            Next
        Next
        For Each t As TALMERA.Jalmeria.LoadScreenMicsPerLoad In mPattern.Reverses
            ' A zero-load reverse entry is skipped, which gives the same totals as adding its zero
            ' product.
            If t.Loads = 0 Then
            Else
                Dim oz As Integer = t.MicsPerLoad
                For q = t.Start To t.Stop
                    incomingReversereversearray(q) += (oz * t.Loads)
                Next
            End If
        Next

        ' Each zone average adds forward and reverse totals over its boards and divides by the
        ' board count: boards 2 to 5 here, 6 to 10, 11 to 15 and so on. Board 20 is split, half
        ' into zone 4 and half into zone 5, so those two divide by 4.5; if every board from 16 to
        ' 24 totals 100, avg4Forward = (400 + 50) / 4.5 = 100.
        Dim avg1Forward As Double = (array(2) + array(3) + array(4) + array(5) + incomingReversereversearray(2) + incomingReversereversearray(3) + incomingReversereversearray(4) + incomingReversereversearray(5)) / 4
        Dim avg2Forward As Double = (array(6) + array(7) + array(8) + array(9) + array(10) + incomingReversereversearray(6) + incomingReversereversearray(7) + incomingReversereversearray(8) + incomingReversereversearray(9) + incomingReversereversearray(10)) / 5
        Dim avg3Forward As Double = (array(11) + array(12) + array(13) + array(14) + array(15) + incomingReversereversearray(11) + incomingReversereversearray(12) + incomingReversereversearray(13) + incomingReversereversearray(14) + incomingReversereversearray(15)) / 5
        Dim avg4Forward As Double = (array(16) + array(17) + array(18) + array(19) + (array(20) / 2) + incomingReversereversearray(16) + incomingReversereversearray(17) + incomingReversereversearray(18) + incomingReversereversearray(19) + (incomingReversereversearray(20) / 2)) / 4.5
        Dim avg5Forward As Double = (array(21) + array(22) + array(23) + array(24) + (array(20) / 2) + incomingReversereversearray(21) + incomingReversereversearray(22) + incomingReversereversearray(23) + incomingReversereversearray(24) + (incomingReversereversearray(20) / 2)) / 4.5
        Dim avg6Forward As Double = (array(25) + array(26) + array(27) + array(28) + array(29) + incomingReversereversearray(25) + incomingReversereversearray(26) + incomingReversereversearray(27) + incomingReversereversearray(28) + incomingReversereversearray(29)) / 5
        Dim avg7Forward As Double = (array(30) + array(31) + array(32) + array(33) + array(34) + incomingReversereversearray(30) + incomingReversereversearray(31) + incomingReversereversearray(32) + incomingReversereversearray(33) + incomingReversereversearray(34)) / 5
        Dim avg8Forward As Double = (array(35) + array(36) + array(37) + array(38) + incomingReversereversearray(35) + incomingReversereversearray(36) + incomingReversereversearray(37) + incomingReversereversearray(38)) / 4

        ' new version
        Dim totalMicsArm As Double = array(18) + array(19) + array(20) + array(21) + array(22) + incomingReversereversearray(18) + incomingReversereversearray(19) + incomingReversereversearray(20) + incomingReversereversearray(21) + incomingReversereversearray(22)
        ' Each total sums forward plus reverse over five consecutive boards. totalMicsArm covers
        ' 18 to 22, and the totals here cover 3–7, 8–12, 13–17, 23–27, 28–32 and 33–37 in that
        ' order.
        Dim totalFor2 As Double = array(3) + array(4) + array(5) + array(6) + array(7) + incomingReversereversearray(3) + incomingReversereversearray(4) + incomingReversereversearray(5) + incomingReversereversearray(6) + incomingReversereversearray(7)
        Dim total2For7 As Double = array(8) + array(9) + array(10) + array(11) + array(12) + incomingReversereversearray(8) + incomingReversereversearray(9) + incomingReversereversearray(10) + incomingReversereversearray(11) + incomingReversereversearray(12)
        Dim total7For12 As Double = array(13) + array(14) + array(15) + array(16) + array(17) + incomingReversereversearray(13) + incomingReversereversearray(14) + incomingReversereversearray(15) + incomingReversereversearray(16) + incomingReversereversearray(17)
        Dim total12For17 As Double = array(23) + array(24) + array(25) + array(26) + array(27) + incomingReversereversearray(23) + incomingReversereversearray(24) + incomingReversereversearray(25) + incomingReversereversearray(26) + incomingReversereversearray(27)
        Dim total17For22 As Double = array(28) + array(29) + array(30) + array(31) + array(32) + incomingReversereversearray(28) + incomingReversereversearray(29) + incomingReversereversearray(30) + incomingReversereversearray(31) + incomingReversereversearray(32)
        Dim total22For27 As Double = array(33) + array(34) + array(35) + array(36) + array(37) + incomingReversereversearray(33) + incomingReversereversearray(34) + incomingReversereversearray(35) + incomingReversereversearray(36) + incomingReversereversearray(37)

        ' Each ratio divides the 18–22 total by one group, in the order the totals were declared;
        ' avgArmvs2to7 uses boards 3–7. A group totalling zero gives Infinity, or NaN when both
        ' are zero, because Double division does not throw.
        Dim avgArmvs2to7 As Double = totalMicsArm / totalFor2
        Dim avgArmvs7to12 As Double = totalMicsArm / total2For7
        Dim avgArmvs12to17 As Double = totalMicsArm / total7For12
        Dim avgArmvs17to22 As Double = totalMicsArm / total12For17
        Dim avgArmvs22to27 As Double = totalMicsArm / total17For22
        Dim avgArmvs27to32 As Double = totalMicsArm / total22For27

        ' Row 1, columns 1 to 6 of the track-zone grid take the six ratios rounded to two
        ' decimals.
        grdTrackZone.Sheets(0).SetText(1, 1, FormatNumber(avgArmvs2to7, 2))
        grdTrackZone.Sheets(0).SetText(1, 2, FormatNumber(avgArmvs7to12, 2))
        grdTrackZone.Sheets(0).SetText(1, 3, FormatNumber(avgArmvs12to17, 2))
        grdTrackZone.Sheets(0).SetText(1, 4, FormatNumber(avgArmvs17to22, 2))
        grdTrackZone.Sheets(0).SetText(1, 5, FormatNumber(avgArmvs22to27, 2))
        grdTrackZone.Sheets(0).SetText(1, 6, FormatNumber(avgArmvs27to32, 2))

        Dim BeforeArrowMicsPerLoad As Double
        Dim AfterArrowMicsPerLoad As Double
        Dim BeforeReverseMicsPerLoad As Double
        Dim AfterReverseMicsPerLoad As Double

        ' Row 0 of the arrow-zone grid takes the eight raw zone averages, unrounded.
        grdArrowZone.Sheets(0).SetText(0, 1, (avg1Forward).ToString)
        grdArrowZone.Sheets(0).SetText(0, 2, (avg2Forward).ToString)
        grdArrowZone.Sheets(0).SetText(0, 3, (avg3Forward).ToString)
        grdArrowZone.Sheets(0).SetText(0, 4, (avg4Forward).ToString)
        grdArrowZone.Sheets(0).SetText(0, 5, (avg5Forward).ToString)
        grdArrowZone.Sheets(0).SetText(0, 6, (avg6Forward).ToString)
        grdArrowZone.Sheets(0).SetText(0, 7, (avg7Forward).ToString)
        grdArrowZone.Sheets(0).SetText(0, 8, (avg8Forward).ToString)

        ''4.5 board sets of 20
        BeforeArrowMicsPerLoad = avg4Forward / avg1Forward
        ' With the line above, zone 4's average is divided by zones 1, 2, 3 and 5 in turn;
        ' avg4Forward 200 against avg1Forward 100 gives 2.
        AfterArrowMicsPerLoad = avg4Forward / avg2Forward
        BeforeReverseMicsPerLoad = avg4Forward / avg3Forward
        AfterReverseMicsPerLoad = avg4Forward / avg5Forward

        Dim AfterArrowMicsPerLoadRe As Double
        Dim BeforeArrowMicsPerLoadRe As Double
        Dim BeforeReverseMicsPerLoadRe As Double
        Dim AfterReverseMicsPerLoadRe As Double

        ' The ratio is turned into a string and FormatNumber converts it back to round it to two
        ' decimals; these fill row 1, columns 1 to 4.
        grdArrowZone.Sheets(0).SetText(1, 1, FormatNumber(BeforeArrowMicsPerLoad.ToString, 2))
        grdArrowZone.Sheets(0).SetText(1, 2, FormatNumber(AfterArrowMicsPerLoad.ToString, 2))
        grdArrowZone.Sheets(0).SetText(1, 3, FormatNumber(BeforeReverseMicsPerLoad.ToString, 2))
        grdArrowZone.Sheets(0).SetText(1, 4, FormatNumber(AfterReverseMicsPerLoad.ToString, 2))
        ''4.5 board sets of 20
        AfterArrowMicsPerLoadRe = avg5Forward / avg4Forward
        ' With the line above, zone 5's average is divided by zones 4, 6, 7 and 8, filling row 1,
        ' columns 5 to 8.
        BeforeArrowMicsPerLoadRe = avg5Forward / avg6Forward
        BeforeReverseMicsPerLoadRe = avg5Forward / avg7Forward
        AfterReverseMicsPerLoadRe = avg5Forward / avg8Forward


        grdArrowZone.Sheets(0).SetText(1, 5, FormatNumber(AfterArrowMicsPerLoadRe.ToString, 2))
        grdArrowZone.Sheets(0).SetText(1, 6, FormatNumber(BeforeArrowMicsPerLoadRe.ToString, 2))
        grdArrowZone.Sheets(0).SetText(1, 7, FormatNumber(BeforeReverseMicsPerLoadRe.ToString, 2))
        grdArrowZone.Sheets(0).SetText(1, 8, FormatNumber(AfterReverseMicsPerLoadRe.ToString, 2))

        ' Series 0 carries the forward totals and series 1 the reverse totals, both on MPL as X.
        ' lblColors_Click relies on this order when it recolours a line.
        Chart.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList(0).Y.CopyDataIn(array)
        Chart.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList(0).X.CopyDataIn(MPL)
        Chart.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList(1).Y.CopyDataIn(incomingReversereversearray)
        Chart.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList(1).X.CopyDataIn(MPL)

        ' Boards 1 to 20 are labelled with their own number and boards 21 to 39 with 40 minus the
        ' board, so 21 reads 19 and 39 reads 1. The labels meet at 20.
        With Chart.ChartArea.AxisX
            For q = 1 To 39
                If q > 20 Then
                    .ValueLabels.Add(q, (40 - q).ToString)
                Else
                    .ValueLabels.Add(q, q.ToString)
                End If
            Next
            .AnnoMethod = C1.Win.C1Chart.AnnotationMethodEnum.ValueLabels
        End With

        ' The overall total label shows forward plus reverse TotalOil, followed by the two
        ' directions separately.
        lblVTO.Text = (mPattern.TotalOil(Direction.Forward) + mPattern.TotalOil(Direction.Reverse)).ToString & " mL"
        lblFTO.Text = (mPattern.TotalOil(Direction.Forward)).ToString & " mL"
        lblRTO.Text = (mPattern.TotalOil(Direction.Reverse)).ToString & " mL"

        lblPattern.Text = mPattern.Pattern
        lblOXB.Text = CType(mPattern.FVPB, String) & " uL"
        lblDistance.Text = CType(mPattern.Travel, String) & " Feet"

    End Sub

    ''' <summary>
    ''' Not tied to any control by a Handles clause here. sender must be a Label; cancelling the
    ''' dialog leaves the colour unchanged and skips DoPaint.
    ''' </summary>
    Private Sub lblColors2_Click(sender As Object, e As EventArgs)

        Dim myLabel As Label = sender
        Dim dlgColor As New ColorDialog
        If dlgColor.ShowDialog <> DialogResult.Cancel Then
            myLabel.BackColor = dlgColor.Color
            DoPaint()
        End If


    End Sub

    ''' <summary>
    ''' Row 60 is treated as the foul line. Any other cell reports board column + 1 and distance 60
    ''' - row; row 45, column 9 gives "Board 10" and "15 Feet".
    ''' </summary>
    Private Sub FpLane_TextTipFetch(sender As Object, e As TextTipFetchEventArgs) Handles FpLane.TextTipFetch

        If e.Row = 60 Then
            e.TipText = ml_string(951, "Foul Line")
        Else
            ' The cell's back colour is compared with each legend label's colour in order, and the
            ' first match picks the text. A colour matching none of them falls to "No Oil
            ' Applied".
            If FpLane.ActiveSheet.Cells(e.Row, e.Column).BackColor.Equals(lblForward.BackColor) Then
                e.TipText = ml_string(458, "Forward Oil") + ControlChars.Lf + ml_string(953, "Board ") + CType(e.Column + 1, String) + ControlChars.Lf + CType(60 - e.Row, String) & ml_string(954, " Feet")
            ElseIf FpLane.ActiveSheet.Cells(e.Row, e.Column).BackColor.Equals(lblReverse.BackColor) Then
                e.TipText = ml_string(457, "Reverse Oil") + ControlChars.Lf + ml_string(953, "Board ") + CType(e.Column + 1, String) + ControlChars.Lf + CType(60 - e.Row, String) & ml_string(954, " Feet")
            ElseIf FpLane.ActiveSheet.Cells(e.Row, e.Column).BackColor.Equals(lblCombined.BackColor) Then
                e.TipText = ml_string(596, "Combined Oil") + ControlChars.Lf + ml_string(953, "Board ") + CType(e.Column + 1, String) + ControlChars.Lf + CType(60 - e.Row, String) & ml_string(954, " Feet")
            ElseIf FpLane.ActiveSheet.Cells(e.Row, e.Column).BackColor.Equals(lblCombined.BackColor) Then
                e.TipText = ml_string(594, "Buff Area") + ControlChars.Lf + ml_string(953, "Board ") + CType(e.Column + 1, String) + ControlChars.Lf + CType(60 - e.Row, String) & ml_string(954, " Feet")
            Else
                e.TipText = ml_string(958, "No Oil Applied") + ControlChars.Lf + ml_string(959, "Board: ") + CType(e.Column + 1, String) + ControlChars.Lf + CType(60 - e.Row, String) & ml_string(954, " Feet")
            End If
        End If
        e.ShowTip = True
        e.WrapText = True


    End Sub

    ''' <summary>
    ''' Double-clicking a direction total label lets the user pick a colour for both the label and
    ''' its chart line. The label whose Name equals ml_string(1637, "lblFTO") drives series 0
    ''' (forward); any other label drives series 1 (reverse).
    ''' </summary>
    Private Sub lblColors_Click(sender As Object, e As EventArgs) Handles lblRTO.DoubleClick, lblFTO.DoubleClick
        Dim myLabel As Label = sender
        Dim dlgColor As New ColorDialog
        If dlgColor.ShowDialog <> DialogResult.Cancel Then
            myLabel.BackColor = dlgColor.Color
            If myLabel.Name = ml_string(1637, "lblFTO") Then
                Chart.ChartGroups(0).ChartData(0).LineStyle.Color = dlgColor.Color
            Else
                Chart.ChartGroups(0).ChartData(1).LineStyle.Color = dlgColor.Color
            End If

            ' The chart is refreshed so the new line colour shows at once.
            Chart.Refresh()
        End If
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' ShowDialog is modal, so this call does not return until the Wait form is closed.
    ''' </summary>
    Private Sub DoWait()
        Dim fWait As New Wait
        fWait.CustomText = ml_string(960, "Generating Report...")
        fWait.ShowDialog()
    End Sub

    ''' <summary>
    ''' Builds a 40-board by (Travel + 1)-foot grid. Boards 0 to 2 and 39 are held at zero. For the
    ''' others, GetGraph codes 1 and 2 give FVPB, code 3 gives twice FVPB and any other code leaves
    ''' the default 0.
    ''' </summary>
    Private Sub Custom3DV2()

        Dim maxdistance As Integer = mPattern.Travel
        ' The second dimension runs from 0 to Travel, so d below covers every foot inclusive.
        Dim Unit(39, maxdistance) As Single



        For d = 0 To maxdistance
            For x = 0 To 39
                If x <= 2 Or x > 38 Then
                    Unit(x, d) = 0
                Else
                    Select Case mPattern.GetGraph(x, d)

                        Case 1, 2
                            Unit(x, d) = mPattern.FVPB
                        Case 3
                            Unit(x, d) = mPattern.FVPB * 2
                    End Select
                    Console.WriteLine("x:" & x & " " & d & " : " & Unit(x, d))
                End If

            Next
        Next

        ' For each board, the scan finds the first foot where the next value is lower. From that
        ' foot to the end it rewrites the column as curVal - aftter / buff * curVal, with aftter
        ' starting at d and growing by 1 each foot. With curVal 10, nextVal 4 and d = 5, foot 5
        ' becomes 10 - 5/6 * 10 ≈ 1.67 and foot 6 becomes 0.
        For X = 0 To 39
            Dim aftter = 1
            For d = 0 To maxdistance - 1
                If Not (X <= 2 Or X > 38) Then
                    Dim curVal As Single = Unit(X, d)
                    Dim nextVal As Single = Unit(X, d + 1)
                    Dim buff As Single = curVal - nextVal
                    Console.WriteLine("X: " & X & " Dist: " & d & " curVal: " & curVal & " nextval " & nextVal)
                    If (nextVal < curVal) Then
                        aftter = d
                        For t = d To maxdistance
                            Dim myval As Single
                            myval = curVal - aftter / buff * curVal
                            Unit(X, t) = myval
                            aftter = aftter + 1
                        Next
                        ' Only the first drop in each board's column is processed.
                        Exit For
                    End If
                End If
            Next
        Next

        ' The finished grid, including the zeroed edge boards, is copied cell by cell into the 3D
        ' chart.
        For i = 0 To 39
            For d = 0 To maxdistance
                Lane3D.ChartGroups.[Group0].ChartData.SetGrid(i, d) = Unit(i, d)
            Next
        Next
    End Sub

    ''' <summary>
    ''' i is a footage cursor starting at 0. Each forward entry covers footage i to its EndFootage,
    ''' and i then moves to EndFootage + 1, so entries must come in increasing footage order.
    ''' forwardSpeedSection has slots 0 to 60, so footage must stay within that range.
    ''' </summary>
    Private Sub Graph3DForward()

        Dim slope(38) As Single ''result of unit vs. footage calc for defining the rate per foot between two sets of arrows
        Dim x As Integer
        Dim i As Integer
        Dim arm As Integer
        Dim arrow As Integer ''section containing which arrow set (1st 2nd 3rd etc.) 2 through 38 in spread
        Dim arrowspeed As Integer
        Dim endfootage As Integer
        Dim startfootage As Integer
        Dim stopboard As Integer
        Dim footage As Integer = 0
        Dim AmtSpeed(38) As Integer
        Dim ArmZero(38) As Integer ''array used for checking is the grid has previous loads (used for determining if arm loads are last item in a section footage
        Dim UnitSum(38) As Integer
        Dim rate(38) As Single '' speed per footage used to override defualt entry of "339"
        Dim forwardSpeedSection(60) As Integer ''listing of arm speeds by footage of the unit (used for the slope of the arm decent under the units)

        With Lane3D.ChartArea ''labels on C1chart3D graph
            .AxisX.Title = ml_string(961, "Boards")

            .AxisY.Title = ml_string(962, "Distance (feet)")

            .AxisZ.Title = ml_string(963, "Units")

        End With
        'Unit = 339 / 170 (speed) * 3 (Arm loads constant)


        For x = 0 To (mPattern.Forwards.Count - 1)


            ''get values from foward screen. 
            startfootage = mPattern.Forwards(x).Start ''start board position
            stopboard = mPattern.Forwards(x).Stop ''stop board position
            arm = mPattern.Forwards(x).Loads ''amount of arms per PMT
            arrowspeed = mPattern.Forwards(x).Speed  ''speed that arms travel to reach PMT
            endfootage = mPattern.Forwards(x).EndFootage ''footage stop for pmt

            If arm > 0 Then ''if arm loads are = zero, skip it
                ' For a loaded entry, every foot from the cursor to EndFootage on boards Start to
                ' Stop gets a flat value.
                For d = i To endfootage ''sets i to last footage

                    For t = startfootage To stopboard ''gets values for start and stop boards
                        ' This is 339 divided by the entry speed; speed 170 gives about 1.99. A
                        ' speed of 0 gives Infinity because / is floating-point division.
                        Units(t, d) = (339 / arrowspeed) ''main unit calc for forward PMT' s
                        Console.WriteLine("Units " & Units(t, d))

                        Lane3D.ChartGroups.[Group0].ChartData.SetGrid.SetValue(t, d, Units(t, d)) ''sets 3d grid values
                        ' Records the footage where this board's loaded section ends; the slope
                        ' pass below starts its descent one foot after it.
                        ArmZero(t) = endfootage

                        forwardSpeedSection(d) = arrowspeed ''fills rate array by footage defualt = 0

                        If d = endfootage Then
                            ' Loads are added only once per entry, at the last foot of its range;
                            ' the final pass multiplies this sum by 1.5.
                            UnitSum(t) += arm ''adds arm amount to the last section footage
                        End If


                    Next

                    ' At the last foot of a loaded entry, each board outside Start to Stop
                    ' accumulates 12 * (span in feet) / speed. A span of 0 to 9 at speed 24 adds
                    ' 12 * 10 / 24 = 5.
                    For v = 2 To 38
                        If d = endfootage Then
                            If v < startfootage Or v > stopboard Then ''local value used for slope does not contain arm unit loads = less than start or greater than stop board
                                rate(v) += (12 * (endfootage - i + 1)) / arrowspeed ''rate per board footage 
                            End If
                        End If
                    Next
                Next

                i = endfootage + 1

            Else

                ' A zero-load entry adds the same rate term to every board 2 to 38 and marks i as
                ' the start of the section for boards that have none yet.
                For v = 2 To 38
                    rate(v) += (12 * (endfootage - i + 1)) / arrowspeed ''rate based off of footage instead of arm speed
                    If ArmZero(v) = 0 Then   ''if armunit start and stop are the same otherwise start is less than stop board position, make start s 
                        ArmZero(v) = i
                    End If
                Next

                For t = i To endfootage   '' fills array used for slope 
                    forwardSpeedSection(t) = arrowspeed
                Next
                i = endfootage + 1
            End If

        Next



        ' endfootage now holds the last entry's EndFootage. Each board's value there is set from
        ' its accumulated loads. The feet between ArmZero and that end are then filled by stepping
        ' from the previous foot by slope / (speed at that foot / 12).
        For a = 2 To 38

            Units(a, endfootage) = UnitSum(a) * 1.5  ''if arm loads occur in last footageof the unit animation
            Lane3D.ChartGroups.[Group0].ChartData.SetGrid.SetValue(a, endfootage, Units(a, endfootage))

            ' slope is the drop from the ArmZero value to the end value, divided by the board's
            ' accumulated rate and negated. A drop from 2 to 0 with rate 5 gives -0.4, and at
            ' speed 24 each foot then moves by -0.4 / 2 = -0.2.
            slope(a) = (Units(a, ArmZero(a)) - Units(a, endfootage)) / (-rate(a))

            For s = ArmZero(a) + 1 To (endfootage - 1)
                Units(a, s) = Units(a, s - 1) + slope(a) / (forwardSpeedSection(s) / 12)
                Lane3D.ChartGroups.[Group0].ChartData.SetGrid.SetValue(a, s, Units(a, s))
            Next

        Next

    End Sub

    ''' <summary>
    ''' Walks the reverse entries and adds 339 / Speed onto existing Units values, counting footage
    ''' downward from PrevEndArmFootage to each entry's EndFootage. PrevEndArmFootage starts at 0,
    ''' and a Step -1 loop whose start is below its end runs zero times.
    ''' </summary>
    Private Sub Graph3DReverse()
        Dim StartReverse As Integer
        Dim StopReverse As Integer
        Dim ReverseLoads As Integer
        Dim ReverseSpeed As Integer
        Dim EndArmFootage As Integer
        Dim PrevEndArmFootage As Integer

        For g = 0 To (mPattern.Reverses.Count - 1)
            ReverseLoads = mPattern.Reverses(g).Loads
            ReverseSpeed = mPattern.Reverses(g).Speed
            EndArmFootage = mPattern.Reverses(g).EndFootage
            ' The board range is taken only from loaded entries ending short of Travel; other
            ' entries reuse the previous range.
            If ReverseLoads > 0 Then
                If EndArmFootage < mPattern.Travel Then
                    StartReverse = mPattern.Reverses(g).Start
                    StopReverse = mPattern.Reverses(g).Stop
                End If
            End If
            If ReverseLoads = 0 Then
                If EndArmFootage > 0 Then
                    PrevEndArmFootage = mPattern.Travel
                End If
            End If

            ' After a loaded entry, the next entry starts one foot below this one's EndFootage. A
            ' zero-load entry with positive EndFootage ends in the final Else, which leaves
            ' PrevEndArmFootage at EndFootage - 1.
            If ReverseLoads > 0 Then
                For d = PrevEndArmFootage To EndArmFootage Step -1
                    For t = StartReverse To StopReverse
                        Units(t, d) = Units(t, d) + (339 / ReverseSpeed)
                        Lane3D.ChartGroups.[Group0].ChartData.SetGrid.SetValue(t, d, Units(t, d))
                    Next
                Next
                PrevEndArmFootage = EndArmFootage - 1
            ElseIf EndArmFootage = 0 Then
                For d = PrevEndArmFootage To EndArmFootage Step -1
                    For t = StartReverse To StopReverse
                        Units(t, d) = Units(t, d) + (339 / ReverseSpeed)
                        Lane3D.ChartGroups.[Group0].ChartData.SetGrid.SetValue(t, d, Units(t, d))
                    Next
                Next
            Else
                PrevEndArmFootage = EndArmFootage - 1
            End If

        Next

    End Sub

    ''' <summary>
    ''' Compares x / 2 as a Double with Int(x / 2), which rounds down. 7 gives 3.5 against 3 and
    ''' returns True; 8 gives 4 against 4 and returns False; -3 gives -1.5 against -2 and returns
    ''' True.
    ''' </summary>
    Function IsOdd(x As Integer) As Boolean
        Dim y As Double
        y = x / 2.0
        If y = Int(x / 2) Then
            IsOdd = False
        Else
            IsOdd = True
        End If
    End Function

    ''' <summary>
    ''' Each view button sets all three rotations to a fixed preset, and Y is always 0. The
    ''' 90-degree side views use X = 90 with Z = ±90, while the 45-degree views tilt X to 75.
    ''' </summary>
    Private Sub BtnRight90_Click(sender As Object, e As EventArgs) Handles BtnRight90.Click
        Lane3D.ChartArea.View.RotationX = 90
        Lane3D.ChartArea.View.RotationY = 0
        Lane3D.ChartArea.View.RotationZ = -90
    End Sub

    Private Sub BtnLeft90_Click(sender As Object, e As EventArgs) Handles BtnLeft90.Click
        Lane3D.ChartArea.View.RotationX = 90
        Lane3D.ChartArea.View.RotationY = 0
        Lane3D.ChartArea.View.RotationZ = (90)
    End Sub

    Private Sub BtnRight45_Click(sender As Object, e As EventArgs) Handles BtnRight45.Click
        Lane3D.ChartArea.View.RotationX = 75
        Lane3D.ChartArea.View.RotationY = 0
        Lane3D.ChartArea.View.RotationZ = (-45)
    End Sub

    Private Sub BtnLeft45_Click(sender As Object, e As EventArgs) Handles BtnLeft45.Click
        Lane3D.ChartArea.View.RotationX = 75
        Lane3D.ChartArea.View.RotationY = 0
        Lane3D.ChartArea.View.RotationZ = (45)
    End Sub

    Private Sub BtnFront0_Click(sender As Object, e As EventArgs) Handles BtnFront0.Click
        ' Front view: X = 90 and Z = 0 face the lane straight on.
        Lane3D.ChartArea.View.RotationX = 90
        Lane3D.ChartArea.View.RotationY = 0
        Lane3D.ChartArea.View.RotationZ = (0)
    End Sub

    Private Sub BtnFront45_Click(sender As Object, e As EventArgs) Handles BtnFront45.Click

        ' Front 45 uses a smaller tilt and turn (80 and -20) than its name gives.
        Lane3D.ChartArea.View.RotationX = 80
        Lane3D.ChartArea.View.RotationY = 0
        Lane3D.ChartArea.View.RotationZ = (-20)
    End Sub

    Private Sub BtnOverhead_Click(sender As Object, e As EventArgs) Handles BtnOverhead.Click
        ' The overhead preset uses the lowest X rotation of all the buttons, combined with a -75
        ' turn.
        Lane3D.ChartArea.View.RotationX = 15
        Lane3D.ChartArea.View.RotationY = 0
        Lane3D.ChartArea.View.RotationZ = (-75)

    End Sub

    ''' <summary>
    ''' The New Pattern menu item runs DoReport.
    ''' </summary>
    Private Sub mnuNewPattern_Click(sender As Object, e As EventArgs) Handles mnuNewPattern.Click
        Call DoReport()
    End Sub

    ''' <summary>
    ''' The standard 3D menu item runs DoReport3D.
    ''' </summary>
    Private Sub mnuStandard3D_Click_1(sender As Object, e As EventArgs) Handles mnuStandard3D.Click
        Call DoReport3D()
    End Sub

    ''' <summary>
    ''' BtnLeft90.Click is also handled by BtnLeft90_Click. This body is empty, so the left-90 view
    ''' comes from that handler.
    ''' </summary>
    Private Sub BtnLeft90_Click_1(sender As Object, e As EventArgs) Handles BtnLeft90.Click

    End Sub
End Class

' Shows a lane-conditioning pattern held in mPattern as a painted overhead lane grid, bound
' forward and reverse data sheets, a summary sheet and 3D lane charts, and builds printable
' reports from them. The load handler fills the data grid first, then draws grid lines, the
' composite graph and the 3D graphs, and finally paints the lane in one of two color schemes
' picked by a setting. In the lane grid, spreadsheet row 60 is the gray base and each foot of lane
' sits at row 60 minus foot, so higher feet are drawn nearer the top. The report methods switch
' tabs and sheets, capture each control as a bitmap file under common.AppPath, read the files back
' as bytes into one row of a StandardReport and show it in a modal preview. Custom3D sums each
' board's forward and reverse oil and writes a linear taper into the same 40 by 60 chart grid that
' the load handler zeroes.
Partial Public Class GraphsCMicsPerLoad
    Inherits System.Windows.Forms.Form

#Region "Members"
#End Region

#Region "Form"

    ''' <summary>
    ''' Load order matters: the data grid is bound before anything is drawn, the 3D grid is zeroed
    ''' before Graph3DForward and Graph3DReverse fill it, and the label colors are set before
    ''' DoPaintOld reads them and before the reports pass them to the preview.
    ''' </summary>
    Private Sub Overhead_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Both the machine lookup and the model come from the same MT setting.
        mMachine = Jalmeria.Machines.GetMachine(My.Settings.MT)
        mModel = My.Settings.MT

        Dim row As Integer
        Dim column As Integer
        Dim blackSide As New FarPoint.Win.ComplexBorderSide(Color.Black)
        Dim graySide As New FarPoint.Win.ComplexBorderSide(Color.Gray)

        Me.lblPattern.Text = mPattern.Pattern
        Me.Text = mPattern.Pattern & MLString.ml_string(950, " Graphs")

        FillDataGrid()

        'Lane Grid display 
        'Added 8/10/00
        row = 0
        ' Rows 0, 5, 10 up to 55 (12 rows) get a black line across columns 0 to 38, one line every
        ' five feet of lane, since row = 60 - foot. Row 60, the base row, gets its gray and black
        ' border again on every pass of the outer loop.
        Do
            column = 0
            Do
                FpLane.Sheets(0).Cells(60, column).Border _
                        = New FarPoint.Win.ComplexBorder(graySide, blackSide, graySide, Nothing)
                FpLane.Sheets(0).Cells(row, column).Border _
                        = New FarPoint.Win.ComplexBorder(Nothing, blackSide, Nothing, Nothing)
                column = column + 1
            Loop Until column > 38
            row = row + 5
        Loop Until row > 55

        PopulateCompositeGraph()

        'Create 3D Graph
        Dim I, J As Integer
        ' The 40 by 60 grid is zeroed point by point so that values from the graph calls, not
        ' leftovers, are what the 3D chart shows.
        For I = 0 To 39
            For J = 0 To 59
                Lane3D.ChartGroups.Group0.ChartData.SetGrid(I, J) = 0
            Next
        Next

        Graph3DForward()
        Graph3DReverse()

        Me.Cursor = Cursors.Arrow

        ' The wait object is only aborted when one exists, so loading without it does nothing
        ' here.
        If Not IsNothing(mDesignerWait) Then
            mDesignerWait.Abort()
        End If

        '12/04/07 - Line/Graph color changes
        '5/24/13 - Added check for new color choice

        If My.Settings.ApplyBlueGradient = False Then
            ' Only the old scheme sets these label colors; in the gradient scheme the labels keep
            ' their current colors, which still go to the report preview.
            lblForward.BackColor = Color.Red
            lblReverse.BackColor = Color.Green
            lblCombined.BackColor = Color.DarkBlue

            DoPaintOld()
        Else
            DoPaint()
        End If

        ' Item 0 is a prompt, not a conditioner; the reports print cboConditioner.Text, so a
        ' typed-in name or the prompt itself can end up in the report.
        With cboConditioner.Items
            .Add("Type In or Select One")
            .Add("AMF")
            .Add("Brunswick")
            .Add("Defense HF")
            .Add("Defense S")
            .Add("Infinity")
            .Add("Lane Concepts")
            .Add("Lane Masters")
            .Add("Legends")
            .Add("Navigate")
            .Add("Neo Tech")
            .Add("Offense HV")
            .Add("Offense LV")
            .Add("Prodigy")
        End With

        ' Starting on the prompt means an untouched box prints the prompt text after "Conditioner:
        ' ".
        cboConditioner.SelectedIndex = 0

        With cboTransferType.Items
            .Add("Type In or Select One")
            .Add("Transfer Brush")
            .Add("Transfer Roller")

        End With
        ' As with the conditioner list, index 0 is the prompt and the report uses the box's Text.
        cboTransferType.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Sheet 0 is bound to the forward list and sheet 1 to the reverse list, with the same ten
    ''' columns, data fields and widths on each, so a column change has to be made in both blocks.
    ''' Sheet 2 holds only text written once, so it does not follow later changes to mPattern until
    ''' this method runs again.
    ''' </summary>
    Private Sub FillDataGrid()

        ' One cell type object is shared by the six footage columns on both sheets.
        Dim nf As New FarPoint.Win.Spread.CellType.GeneralCellType
        Dim NumberFormat1 As New System.Globalization.NumberFormatInfo()
        ' With format "n" and one decimal digit, a footage of 12.34 shows as "12.3" and 1234.56 as
        ' "1,234.6".
        NumberFormat1.NumberDecimalDigits = 1

        nf.NumberFormat = NumberFormat1
        nf.FormatString = "n"

        Me.fpData.Sheets(0).Columns.Count = 10
        Me.fpData.Sheets(1).Columns.Count = 10

        Me.fpData.Sheets(0).DataSource = Nothing
        Me.fpData.Sheets(0).DataSource = mPattern.Forwards
        Me.fpData.Sheets(1).DataSource = Nothing
        Me.fpData.Sheets(1).DataSource = mPattern.Reverses

        Me.fpData.Sheets(0).SheetName = "Forward"
        Me.fpData.Sheets(1).SheetName = "Reverse"
        Me.fpData.Sheets(2).SheetName = "More"

        ' Each DataField must match a property name on the items in mPattern.Forwards or
        ' mPattern.Reverses for the column to fill.
        Me.fpData.Sheets(0).Columns(0).DataField = "StartText"
        Me.fpData.Sheets(0).Columns(1).DataField = "StopText"
        Me.fpData.Sheets(0).Columns(2).DataField = "Loads"
        Me.fpData.Sheets(0).Columns(3).DataField = "MicsPerLoad"
        Me.fpData.Sheets(0).Columns(4).DataField = "Speed"
        Me.fpData.Sheets(0).Columns(5).DataField = "Crossed"
        Me.fpData.Sheets(0).Columns(6).DataField = "StartFootage"
        Me.fpData.Sheets(0).Columns(6).CellType = nf
        Me.fpData.Sheets(0).Columns(7).DataField = "EndFootage"
        Me.fpData.Sheets(0).Columns(7).CellType = nf
        Me.fpData.Sheets(0).Columns(8).DataField = "FeetTravel"
        Me.fpData.Sheets(0).Columns(8).CellType = nf
        Me.fpData.Sheets(0).Columns(9).DataField = "TotalOil"

        Me.fpData.Sheets(1).Columns(0).DataField = "StartText"
        Me.fpData.Sheets(1).Columns(1).DataField = "StopText"
        Me.fpData.Sheets(1).Columns(2).DataField = "Loads"
        Me.fpData.Sheets(1).Columns(3).DataField = "MicsPerLoad"
        Me.fpData.Sheets(1).Columns(4).DataField = "Speed"
        Me.fpData.Sheets(1).Columns(5).DataField = "Crossed"
        Me.fpData.Sheets(1).Columns(6).DataField = "StartFootage"
        Me.fpData.Sheets(1).Columns(6).CellType = nf
        Me.fpData.Sheets(1).Columns(7).DataField = "EndFootage"
        Me.fpData.Sheets(1).Columns(7).CellType = nf
        Me.fpData.Sheets(1).Columns(8).DataField = "FeetTravel"
        Me.fpData.Sheets(1).Columns(8).CellType = nf
        Me.fpData.Sheets(1).Columns(9).DataField = "TotalOil"

        Me.fpData.Sheets(0).Columns(0).Width = 38
        Me.fpData.Sheets(0).Columns(1).Width = 38
        Me.fpData.Sheets(0).Columns(2).Width = 40
        Me.fpData.Sheets(0).Columns(3).Width = 40
        Me.fpData.Sheets(0).Columns(4).Width = 40
        Me.fpData.Sheets(0).Columns(5).Width = 52
        Me.fpData.Sheets(0).Columns(6).Width = 32
        Me.fpData.Sheets(0).Columns(7).Width = 32
        Me.fpData.Sheets(0).Columns(8).Width = 40
        Me.fpData.Sheets(0).Columns(9).Width = 40

        Me.fpData.Sheets(1).Columns(0).Width = 38
        Me.fpData.Sheets(1).Columns(1).Width = 38
        Me.fpData.Sheets(1).Columns(2).Width = 40
        Me.fpData.Sheets(1).Columns(3).Width = 40
        Me.fpData.Sheets(1).Columns(4).Width = 40
        Me.fpData.Sheets(1).Columns(5).Width = 52
        Me.fpData.Sheets(1).Columns(6).Width = 32
        Me.fpData.Sheets(1).Columns(7).Width = 32
        Me.fpData.Sheets(1).Columns(8).Width = 40
        Me.fpData.Sheets(1).Columns(9).Width = 40

        ' Summary values go in column 1, rows 0 to 8. Rows 6 and 7 add the forward and reverse
        ' figures together. The reports fill their oil totals from TotalOilMicsPerBoard, whereas
        ' this sheet uses TotalOil.
        Me.fpData.Sheets(2).SetText(0, 1, mPattern.Travel & " Feet")
        Me.fpData.Sheets(2).SetText(1, 1, mPattern.FVPB & " uL")
        Me.fpData.Sheets(2).SetText(2, 1, (mPattern.TotalOil(Direction.Forward).ToString & " mL"))
        Me.fpData.Sheets(2).SetText(3, 1, (mPattern.TotalCrossed(Direction.Forward).ToString & " Boards"))
        Me.fpData.Sheets(2).SetText(4, 1, (mPattern.TotalOil(Direction.Reverse).ToString & " mL"))
        Me.fpData.Sheets(2).SetText(5, 1, (mPattern.TotalCrossed(Direction.Reverse).ToString & " Boards"))
        Me.fpData.Sheets(2).SetText(6, 1, (mPattern.TotalOil(Direction.Forward) + mPattern.TotalOil(Direction.Reverse)).ToString & " mL")
        Me.fpData.Sheets(2).SetText(7, 1, (mPattern.TotalCrossed(Direction.Forward) + mPattern.TotalCrossed(Direction.Reverse)).ToString & " Boards")
        Me.fpData.Sheets(2).SetText(8, 1, mPattern.AdvanceBufferDrop.ToString & " Feet")

    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub DoPaint()

        ' Builds the picture in layers, each later pass overwriting earlier ones: buff over feet 1
        ' to 55, a blue-to-white gradient over the pattern distance, pure-blue markers on pattern
        ' points, a second gradient behind each column's markers, the final pattern shades, and
        ' the gray base row. Board numbers 2 to 38 from GetGraph map to columns 1 to 37.
        Dim nR As Integer
        Dim nG As Integer
        Dim nB As Integer
        Dim foot As Integer
        Dim board As Integer

        nR = 0
        nG = 0
        nB = 255

        ' Feet 1 to 55 map to rows 59 down to 5, and boards 1 to 37 to the lane columns; column 0
        ' and column 38 are left alone.
        For foot = 1 To 55
            For board = 1 To 37
                FpLane.ActiveSheet.Cells((60 - foot), board).BackColor = Color.FromArgb(253, 209, 119)
            Next
        Next

        ' Red and green climb by 10 per foot with blue fixed at 255, capped at 255: foot 1 gives
        ' (10,10,255), foot 25 gives (250,250,255), and foot 26 onward is white (255,255,255). The
        ' green value here is never 0.
        For foot = 1 To mPattern.Travel
            nG = nG + 10
            nR = nR + 10
            For board = 1 To 37
                If nG > 255 Then
                    nG = 255
                End If
                If nR > 255 Then
                    nR = 255
                End If
                FpLane.ActiveSheet.Cells((60 - foot), board).BackColor = Color.FromArgb(nR, nG, nB)
            Next
        Next

        'Color Forward Points
        For foot = 0 To mPattern.Travel
            ' All three codes get the same pure blue (0,0,255). Its zero green marks pattern cells
            ' for the next pass, which looks for green = 0.
            For board = 2 To 38
                Select Case mPattern.GetGraph(board, foot)
                    Case 1
                        FpLane.ActiveSheet.Cells((60 - foot), (board - 1)).BackColor = Color.FromArgb(0, 0, 255)
                    Case 2
                        FpLane.ActiveSheet.Cells((60 - foot), (board - 1)).BackColor = Color.FromArgb(0, 0, 255)
                    Case 3
                        FpLane.ActiveSheet.Cells((60 - foot), (board - 1)).BackColor = Color.FromArgb(0, 0, 255)
                End Select
            Next
        Next

        'Vacuume color
        For board = 2 To 38
            ' nR and nG restart at 0 and 55 for every foot, so each repaint below starts its
            ' gradient from the same color.
            For foot = 0 To mPattern.Travel
                nR = 0
                nG = 55
                Dim curR As Integer = FpLane.ActiveSheet.Cells((60 - foot), (board - 1)).BackColor.R
                Dim curG As Integer = FpLane.ActiveSheet.Cells((60 - foot), (board - 1)).BackColor.G
                Dim curB As Integer = FpLane.ActiveSheet.Cells((60 - foot), (board - 1)).BackColor.B

                Dim nextR As Integer = FpLane.ActiveSheet.Cells((60 - foot - 1), (board - 1)).BackColor.R
                Dim nextG As Byte = FpLane.ActiveSheet.Cells((60 - foot - 1), (board - 1)).BackColor.G
                Dim nextB As Integer = FpLane.ActiveSheet.Cells((60 - foot - 1), (board - 1)).BackColor.B

                ' Triggers where a marked cell (green 0) has an unmarked cell one foot further up,
                ' at row 60 - foot - 1.
                If nextG <> 0 And curG = 0 Then
                    ' Repaints from this foot up to Travel with a gradient climbing 7 per foot:
                    ' (7,62,255), (14,69,255), (21,76,255) and so on, green reaching 255 by the
                    ' 29th foot. Every repainted cell has nonzero green, so the test above can
                    ' fire at most once per board column.
                    For laterFoot As Integer = foot To mPattern.Travel
                        nR += 7
                        nG += 7
                        If nR > 255 Then
                            nR = 255
                        End If
                        If nG > 255 Then
                            nG = 255
                        End If
                        FpLane.ActiveSheet.Cells((60 - laterFoot), (board - 1)).BackColor = Color.FromArgb(nR, nG, 255)
                    Next
                End If
            Next
        Next

        'Put Pattern Gradiant on top of vacuume colors
        For foot = 0 To mPattern.Travel
            ' Overwrites the markers and the repainted cells at pattern points with shades by
            ' code: 1 DarkTurquoise, 2 MediumBlue, 3 DarkBlue. Cells without a code keep the
            ' gradient.
            For board = 2 To 38
                Select Case mPattern.GetGraph(board, foot)
                    Case 1
                        FpLane.ActiveSheet.Cells((60 - foot), (board - 1)).BackColor = Color.DarkTurquoise
                    Case 2
                        FpLane.ActiveSheet.Cells((60 - foot), (board - 1)).BackColor = Color.MediumBlue
                    Case 3
                        FpLane.ActiveSheet.Cells((60 - foot), (board - 1)).BackColor = Color.DarkBlue
                End Select
            Next
        Next

        'Finally put the base gray (shadow) on buttoms
        For board = 0 To 38
            ' Row 60, columns 0 to 38, is set last so no earlier layer can leave color on the base
            ' row.
            FpLane.ActiveSheet.Cells(60, board).BackColor = Color.Gray
        Next

    End Sub

    ''' <summary>
    ''' Flat-color scheme: the buff label color over feet 1 to Travel, then the forward, reverse or
    ''' combined label color on each pattern point with code 1, 2 or 3, then the gray base row.
    ''' Unlike DoPaint, feet above Travel are not painted here.
    ''' </summary>
    Private Sub DoPaintOld()

        Dim nLane As Integer
        Dim nRow As Integer

        ' Foot 0 would be row 60, which the base pass overwrites, so buff starts at foot 1.
        For nLane = 1 To mPattern.Travel
            For nRow = 1 To 37
                FpLane.ActiveSheet.Cells((60 - nLane), nRow).BackColor = lblBuff.BackColor
            Next
        Next

        'Color Forward Points
        For nLane = 0 To mPattern.Travel
            For nRow = 2 To 38
                ' GetGraph takes board then foot; board 2 to 38 is drawn in column board - 1.
                Select Case mPattern.GetGraph(nRow, nLane)
                    Case 1
                        FpLane.ActiveSheet.Cells((60 - nLane), (nRow - 1)).BackColor = lblForward.BackColor
                    Case 2
                        FpLane.ActiveSheet.Cells((60 - nLane), (nRow - 1)).BackColor = lblReverse.BackColor
                    Case 3
                        FpLane.ActiveSheet.Cells((60 - nLane), (nRow - 1)).BackColor = lblCombined.BackColor
                End Select
            Next
        Next

        'Finally put the base gray (shadow) on buttoms
        For nRow = 0 To 38
            FpLane.ActiveSheet.Cells(60, nRow).BackColor = Color.Gray
        Next
    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''

#End Region

#Region "Print Out"

    ''' <summary>
    ''' Sets all seven view buttons to the given value, so passing True shows them and False hides
    ''' them.
    ''' </summary>
    Private Sub HideButtons(ByVal Visible As Boolean)

        BtnLeft45.Visible = Visible
        BtnLeft90.Visible = Visible
        BtnRight45.Visible = Visible
        BtnRight90.Visible = Visible
        BtnFront0.Visible = Visible
        BtnFront45.Visible = Visible
        BtnOverhead.Visible = Visible

    End Sub

    'This routine is completely arbitrary - it is not an object, its properties, or its methods.
    Private Sub DoReport()

        ' Captures the controls in a fixed order, switching sheet or tab and letting the UI redraw
        ' before each capture, then reads the saved files back as bytes into one report row and
        ' shows the standard preview.
        Dim i As Integer

        'Get lane (we should take the gridLines turnoff out)
        'Workaround, correct way: lane cells back color, but the gridlines turnoff contiues to work 
        'When we figure that out then we can replace lane.JPG...
        Dim report As New StandardReport

        ' Sheet 0 and tab 0 must be showing before the lane and forward captures; DoEvents plus
        ' the pause let them draw first.
        fpData.ActiveSheetIndex = 0

        C1DockingTab.SelectedIndex = 0

        Application.DoEvents()
        Threading.Thread.Sleep(250)

        Dim fpbitmap As Bitmap

        fpbitmap = Hardcopy.CreateBitmap(FpLane)
        ' The files use fixed names under common.AppPath, so each report overwrites the previous
        ' one's images.
        fpbitmap.Save(common.AppPath & "lane.jpg")
        fpbitmap.Dispose()

        Threading.Thread.Sleep(100)

        'Get Foward Data
        fpbitmap = Hardcopy.CreateBitmap(fpData)
        fpbitmap.Save(common.AppPath & "forward.bmp")
        fpbitmap.Dispose()

        Threading.Thread.Sleep(100)

        'Get Reverse Data
        fpData.ActiveSheetIndex = 1
        Application.DoEvents()
        fpbitmap = Hardcopy.CreateBitmap(fpData)

        fpbitmap.Save(common.AppPath & "reverse.bmp")
        fpbitmap.Dispose()

        Application.DoEvents()

        ' The chart sits on tab 1; it is brought to the front and the message loop pumped about 50
        ' times before the capture so it is fully drawn.
        C1DockingTab.SelectedIndex = 1

        Me.Chart.BringToFront()

        For i = 1 To 50
            Threading.Thread.Sleep(1)
            Application.DoEvents()
        Next

        Me.Chart.SendToBack()

        'Get Chart 
        fpbitmap = Hardcopy.CreateBitmap(Chart)
        fpbitmap.Save(common.AppPath & "comp.jpg")
        fpbitmap.Dispose()

        Threading.Thread.Sleep(100)


        'Get Arrow Zone
        fpbitmap = Hardcopy.CreateBitmap(grdArrowZone)
        fpbitmap.Save(common.AppPath & "arrowzone.jpg")
        fpbitmap.Dispose()

        Threading.Thread.Sleep(100)

        'Get Track Zone
        Application.DoEvents()

        fpbitmap = Hardcopy.CreateBitmap(grdTrackZone)
        fpbitmap.Save(common.AppPath & "trackzone.jpg")
        fpbitmap.Dispose()

        ' Each image file is read whole: the upper bound is length - 1 because ReDim's bound is
        ' inclusive, so a 2048-byte file gives bound 2047 and a 2048-element array, filled by a
        ' single Read.
        Dim drLane As DataRow
        Dim moImage As IO.FileStream
        Dim nImageLen As Integer
        Dim arrOverHead As Byte()

        moImage = New IO.FileStream(common.AppPath & "lane.jpg", IO.FileMode.Open, IO.FileAccess.Read)
        nImageLen = CType(moImage.Length - 1, Integer)
        ReDim arrOverHead(nImageLen)
        moImage.Read(arrOverHead, 0, arrOverHead.Length)
        moImage.Close()

        Dim moComp As IO.FileStream
        Dim arrComp As Byte()

        moComp = New IO.FileStream(common.AppPath & "comp.jpg", IO.FileMode.Open, IO.FileAccess.Read)
        nImageLen = CType(moComp.Length - 1, Integer)
        ReDim arrComp(nImageLen)
        moComp.Read(arrComp, 0, arrComp.Length)
        moComp.Close()

        'Get FORWARD Data
        Dim moForward As IO.FileStream
        Dim arrForward As Byte()

        moForward = New IO.FileStream(common.AppPath & "forward.bmp", IO.FileMode.Open, IO.FileAccess.Read)
        nImageLen = CType(moForward.Length - 1, Integer)
        ReDim arrForward(nImageLen)
        moForward.Read(arrForward, 0, arrForward.Length)
        moForward.Close()

        'Get REVERSE Data
        Dim moReverse As IO.FileStream
        Dim arrReverse As Byte()

        moReverse = New IO.FileStream(common.AppPath & "reverse.bmp", IO.FileMode.Open, IO.FileAccess.Read)
        nImageLen = CType(moReverse.Length - 1, Integer)
        ReDim arrReverse(nImageLen)
        moReverse.Read(arrReverse, 0, arrReverse.Length)
        moReverse.Close()

        Dim moDataAz As IO.FileStream
        Dim arrAZ As Byte()

        moDataAz = New IO.FileStream(common.AppPath & "arrowzone.jpg", IO.FileMode.Open, IO.FileAccess.Read)
        nImageLen = CType(moDataAz.Length - 1, Integer)
        ReDim arrAZ(nImageLen)
        moDataAz.Read(arrAZ, 0, arrAZ.Length)
        moDataAz.Close()

        Dim moDataTz As IO.FileStream
        Dim arrTZ As Byte()

        moDataTz = New IO.FileStream(common.AppPath & "trackzone.jpg", IO.FileMode.Open, IO.FileAccess.Read)
        nImageLen = CType(moDataTz.Length - 1, Integer)
        ReDim arrTZ(nImageLen)
        moDataTz.Read(arrTZ, 0, arrTZ.Length)
        moDataTz.Close()

        ' Switches back to tab 0 after the captures if the chart tab is still showing.
        If C1DockingTab.SelectedIndex = 1 Then
            C1DockingTab.SelectedIndex = 0
        End If

        drLane = report.Tables!Pic.NewRow()
        drLane!Overhead = arrOverHead
        drLane!Composite = arrComp
        drLane!Forward = arrForward
        drLane!Reverse = arrReverse
        drLane!ArrowZone = arrAZ
        drLane!TrackZone = arrTZ

        ' This report takes its notes from the pattern, while DoReport3D takes them from txtNotes.
        drLane!Notes = mPattern.Notes
        drLane!Conditioner = "Conditioner: " & Me.cboConditioner.Text
        drLane!TransferType = "TransferType: " & Me.cboTransferType.Text

        drLane!PatternName = mPattern.Pattern
        drLane!OilPerBoard = "Multiple uL"
        drLane!PatternDistance = CStr(mPattern.Travel) & " Feet"
        drLane!TotalVolOil = (mPattern.TotalOilMicsPerBoard(Direction.Forward) + mPattern.TotalOilMicsPerBoard(Direction.Reverse)).ToString() & " mL"
        drLane!TotalBoardsCrossed = (mPattern.TotalCrossed(Direction.Forward) + mPattern.TotalCrossed(Direction.Reverse)).ToString() & " Boards"
        drLane!ForwardOilTotal = (mPattern.TotalOilMicsPerBoard(Direction.Forward)).ToString() & " mL"
        drLane!ForwardBoardsCrossed = (mPattern.TotalCrossed(Direction.Forward)).ToString() & " Boards"
        drLane!ReverseOilTotal = (mPattern.TotalOilMicsPerBoard(Direction.Reverse)).ToString() & " mL"
        drLane!ReverseBoardsCrossed = (mPattern.TotalCrossed(Direction.Reverse)).ToString() & " Boards"
        drLane!ReverseDropBrush = mPattern.DropBrushInReverse.ToString & " Feet"
        ' The four color fields are left as empty strings; the colors go to the preview as Color
        ' arguments instead.
        drLane!ReverseColor = ""
        drLane!ForwardColor = ""
        drLane!CombinedColor = ""
        drLane!BuffColor = ""

        report.Tables!Pic.Rows.Add(drLane)

        ' The last argument names the layout; ShowDialog blocks until the preview closes, after
        ' which the preview and report are disposed.
        Dim f As New C1ReportPreview(report, Me.lblForward.BackColor, Me.lblReverse.BackColor, Me.lblCombined.BackColor, Me.lblBuff.BackColor, "Standard")

        f.ShowDialog()
        f.Dispose()
        report.Dispose()

    End Sub

    ''' <summary>
    ''' Like DoReport, but the overhead image is the 3D lane chart from tab 2, and the composite,
    ''' arrow zone and track zone images are left as Nothing. The data sheets are saved as .jpg
    ''' files, so they do not overwrite DoReport's .bmp files, although lane.jpg is shared.
    ''' </summary>
    Private Sub DoReport3D()

        Dim fpbitmap As Bitmap

        Dim report As New StandardReport

        ' The same sheet and tab order as DoReport, with 250 ms pauses between captures so each
        ' switch is drawn first.
        fpData.ActiveSheetIndex = 0
        C1DockingTab.SelectedIndex = 0

        Application.DoEvents()
        Threading.Thread.Sleep(250)

        ' Forward 
        'Get Foward Data
        fpbitmap = Hardcopy.CreateBitmap(fpData)
        fpbitmap.Save(common.AppPath & "forward.jpg")
        fpbitmap.Dispose()

        Threading.Thread.Sleep(250)

        'Get Reverse Data
        fpData.ActiveSheetIndex = 1
        Application.DoEvents()
        fpbitmap = Hardcopy.CreateBitmap(fpData)

        fpbitmap.Save(common.AppPath & "reverse.jpg")
        fpbitmap.Dispose()
        Threading.Thread.Sleep(250)
        Application.DoEvents()

        ' The 3D chart must be on screen before it is captured, hence the tab switch, DoEvents and
        ' pause.
        C1DockingTab.SelectedIndex = 2
        Application.DoEvents()
        Threading.Thread.Sleep(250)
        fpbitmap = Hardcopy.CreateBitmap(Lane3D)
        fpbitmap.Save(common.AppPath & "lane.jpg")
        fpbitmap.Dispose()

        Threading.Thread.Sleep(250)

        Dim moLane3d As IO.FileStream
        Dim nImageLen As Integer
        Dim arrLane3d As Byte()

        ' Read back with the same inclusive-bound pattern as in DoReport: the array length equals
        ' the file length.
        moLane3d = New IO.FileStream(common.AppPath & "lane.jpg", IO.FileMode.Open, IO.FileAccess.Read)
        nImageLen = CType(moLane3d.Length - 1, Integer)
        ReDim arrLane3d(nImageLen)
        moLane3d.Read(arrLane3d, 0, arrLane3d.Length)
        moLane3d.Close()

        'Get FORWARD Data
        Dim moForward As IO.FileStream
        Dim arrForward As Byte()

        moForward = New IO.FileStream(common.AppPath & "forward.jpg", IO.FileMode.Open, IO.FileAccess.Read)
        nImageLen = CType(moForward.Length - 1, Integer)
        ReDim arrForward(nImageLen)
        moForward.Read(arrForward, 0, arrForward.Length)
        moForward.Close()

        'Get REVERSE Data
        Dim moReverse As IO.FileStream
        Dim arrReverse As Byte()

        moReverse = New IO.FileStream(common.AppPath & "reverse.jpg", IO.FileMode.Open, IO.FileAccess.Read)
        nImageLen = CType(moReverse.Length - 1, Integer)
        ReDim arrReverse(nImageLen)
        moReverse.Read(arrReverse, 0, arrReverse.Length)
        moReverse.Close()

        Dim drLane As DataRow

        ' Returns to tab 0 if the 3D tab is still showing after the captures.
        If C1DockingTab.SelectedIndex = 2 Then
            C1DockingTab.SelectedIndex = 0
        End If

        drLane = report.Tables!Pic.NewRow()
        drLane!Overhead = arrLane3d
        drLane!Composite = Nothing
        drLane!Forward = arrForward
        drLane!Reverse = arrReverse
        drLane!ArrowZone = Nothing
        drLane!TrackZone = Nothing

        ' Notes here come from the form's text box, not from mPattern.Notes.
        drLane!Notes = txtNotes.Text
        drLane!Conditioner = "Conditioner: " & Me.cboConditioner.Text
        drLane!TransferType = "TransferType: " & Me.cboTransferType.Text

        drLane!PatternName = mPattern.Pattern
        drLane!OilPerBoard = "Multiple uL"
        drLane!PatternDistance = CStr(mPattern.Travel) & " Feet"
        drLane!TotalVolOil = (mPattern.TotalOilMicsPerBoard(Direction.Forward) + mPattern.TotalOilMicsPerBoard(Direction.Reverse)).ToString() & " mL"
        drLane!TotalBoardsCrossed = (mPattern.TotalCrossed(Direction.Forward) + mPattern.TotalCrossed(Direction.Reverse)).ToString() & " Boards"
        drLane!ForwardOilTotal = (mPattern.TotalOilMicsPerBoard(Direction.Forward)).ToString() & " mL"
        drLane!ForwardBoardsCrossed = (mPattern.TotalCrossed(Direction.Forward)).ToString() & " Boards"
        drLane!ReverseOilTotal = (mPattern.TotalOilMicsPerBoard(Direction.Reverse)).ToString() & " mL"
        drLane!ReverseBoardsCrossed = (mPattern.TotalCrossed(Direction.Reverse)).ToString() & " Boards"
        ' There is no ReverseDropBrush field here, unlike DoReport.
        drLane!ReverseColor = ""
        drLane!ForwardColor = ""
        drLane!CombinedColor = ""
        drLane!BuffColor = ""

        report.Tables!Pic.Rows.Add(drLane)

        Dim f As New C1ReportPreview(report, Me.lblForward.BackColor, Me.lblReverse.BackColor, Me.lblCombined.BackColor, Me.lblBuff.BackColor, "3D")

        f.ShowDialog()
        f.Dispose()
        report.Dispose()

    End Sub

    ''' <summary>
    ''' Builds per-board oil totals from the forward and reverse lists, then writes a height for
    ''' each board and foot into the 3D chart grid.
    ''' </summary>
    Private Sub Custom3D()
        Dim pgrid(0 To 39) As Double
        Dim pgrid2(0 To 39) As Double
        Dim pgridLine(0 To 39) As Single

        'Set the pgridLine
        For board As Integer = 1 To 39
            pgridLine(board) = board 
        Next

        'Set the pgrid (+ pattern)
        For Each item In mPattern.Forwards
            ' Loads equal to Nothing means zero for a number, so items with no loads are skipped.
            If CType(item, Jalmeria.LoadScreenMicsPerLoad).Loads = Nothing Then
            Else
                For PatternPt As Integer = CType(item, Jalmeria.LoadScreenMicsPerLoad).Start To CType(item, Jalmeria.LoadScreenMicsPerLoad).Stop
                    pgrid(PatternPt) += CType(item, Jalmeria.LoadScreenMicsPerLoad).Loads * mPattern.FVPB
                Next PatternPt
            End If
        Next

        'Set the pgrid2 (- pattern)
        For Each item In mPattern.Reverses
            If CType(item, Jalmeria.LoadScreenMicsPerLoad).Loads = Nothing Then
            Else
                For PatternPt As Integer = CType(item, Jalmeria.LoadScreenMicsPerLoad).Start To CType(item, Jalmeria.LoadScreenMicsPerLoad).Stop
                    pgrid2(PatternPt) += CType(item, Jalmeria.LoadScreenMicsPerLoad).Loads * mPattern.FVPB
                Next PatternPt
            End If
        Next

        ' Bound 39 gives 40 elements, one per board, matching the first index of the chart grid.
        Dim total(39) As Double

        'Loop to see if total is going up or down
        For i = 0 To 39
            total(i) = pgrid(i) + pgrid2(i)
        Next i

        ' Travel is held as a Single so (j + 1) / travel divides in floating point rather than
        ' rounding.
        Dim travel As Single = mPattern.Travel
        Dim total_feet As Integer = 18

        'make a feet color grid
        For i As Integer = 0 To 39
            For j As Integer = 0 To travel - 1
                ' Each board's total tapers linearly to zero at Travel and is scaled down by
                ' 339/18 (about 18.83). For example, total 100 with travel 40 gives 97.5 / 18.83 ≈
                ' 5.18 at j = 0 and 0 at j = 39, the last row as the loop ends at travel - 1. Travel
                ' must be above zero and no more than 60 to fit the 40 x 60 grid.
                Lane3D.ChartGroups.Group0.ChartData.SetGrid(i, j) = (total(i) - (j + 1) / travel * total(i)) / CSng(339 / total_feet)
            Next
        Next

    End Sub
#End Region

End Class

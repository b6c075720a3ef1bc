' Builds the graphs form for the oil pattern in mPattern. On load it binds the pattern's forward
' and reverse rows to a grid and fills the composite, ratio and 3D views. It then draws the
' overhead lane in a spreadsheet with one of two painters, chosen by a user setting. Both painters
' read mPattern.GetGraph for each column and foot and map foot f to sheet row 60 - f. The two
' report methods capture those already drawn controls to image files under AppPath, read the bytes
' back into one row of the report's Pic table and open a modal preview, so they depend on Load
' having run first.
Imports System.IO
Imports System.Threading
Imports C1.C1Report
Imports FarPoint.Win

Partial Public Class GraphsC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Load reads the machine from the MT setting before FillDataGrid, because FillDataGrid
    ''' branches on mMachine and mModel to fill the ninth row of the "More" sheet. Painting waits
    ''' until the composite, ratio and 3D views are filled. The label colors are set before
    ''' DoPaintOld so the legend and the lane cells match.
    ''' </summary>
    Private Sub Overhead_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim bcV As ComplexBorderSide
        Dim bcH As ComplexBorderSide
        Dim i As Integer
        Dim j As Integer

        ' mModel keeps the raw setting value and mMachine the family looked up from it; both are
        ' tested together when choosing the reverse distance text.
        mMachine = Jalmeria.Machines.GetMachine(My.Settings.MT)
        mModel = My.Settings.MT

        bcV = New ComplexBorderSide(Color.Black)
        bcH = New ComplexBorderSide(Color.Gray)
        lblPattern.Text = mPattern.Pattern
        Me.Text = mPattern.Pattern + MLString.ml_string(950, " Graphs")

        FillDataGrid()

        ' i steps 0, 5, …, 55, so rows 0, 5, …, 55 get a black border side across columns 0–38,
        ' giving a line every fifth row. Row 60 is the bottom row that both painters fill with
        ' gray, and it gets its own border of gray and black sides.
        For i = 0 To 55 Step 5
            For j = 0 To 38
                FpLane.Sheets(0).Cells(60, j).Border = New ComplexBorder(bcH, bcV, bcH, Nothing)
                FpLane.Sheets(0).Cells(i, j).Border = New ComplexBorder(Nothing, bcV, Nothing, Nothing)
            Next j
        Next i
        PopulateCompositeGraph()
        Populate_Ratios()


        ' Every cell of the 40 by 60 3D grid is set to zero before Graph3DForward and
        ' Graph3DReverse run, so any position they don't write stays at zero.
        For i = 0 To 39
            For j = 0 To 59
                Lane3D.ChartGroups.Group0.ChartData.SetGrid(i, j) = 0
            Next j
        Next i
        Graph3DForward()
        Graph3DReverse()


        Me.Cursor = Cursors.Arrow
        ' mDesignerWait is aborted only after the whole form is built; when it is Nothing, nothing
        ' is stopped.
        If Not IsNothing(mDesignerWait) Then mDesignerWait.Abort()

        ' With the setting off, fixed legend colors go on the three labels and DoPaintOld copies
        ' them into the lane; with it on, DoPaint uses its own blue palette and leaves the labels
        ' unchanged.
        If My.Settings.ApplyBlueGradient = False Then
            lblForward.BackColor = Color.Red
            lblReverse.BackColor = Color.Green
            lblCombined.BackColor = Color.DarkBlue
            DoPaintOld()
        Else
            DoPaint()
        End If


        ' Index 0 is a prompt, not a choice; DoReport prints whatever text the combo shows, prompt
        ' included, after "Conditioner: ".
        With cboConditioner
            With .Items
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
            .SelectedIndex = 0
        End With

        With cboTransferType
            With .Items
                .Add("Type In or Select One")
                .Add("Transfer Brush")
                .Add("Transfer Roller")
            End With
            .SelectedIndex = 0
        End With
    End Sub
    ''' <summary>
    ''' Binds the pattern's forward and reverse collections to sheets 0 and 1 and writes totals into
    ''' sheet 2. The two bound sheets share one column layout written out twice, so any change to a
    ''' DataField or a width must be made in both blocks.
    ''' </summary>
    Private Sub FillDataGrid()
        ' One cell type with a one-decimal "n" format serves the footage columns 5, 6 and 7 on
        ' both sheets; for example, 12.34 shows as 12.3.
        Dim cellTypeNumeric As New FarPoint.Win.Spread.CellType.GeneralCellType
        Dim numberFormat As New System.Globalization.NumberFormatInfo
        numberFormat.NumberDecimalDigits = 1
        cellTypeNumeric.NumberFormat = numberFormat
        cellTypeNumeric.FormatString = "n"

        ' Setting DataSource to Nothing before assigning it drops the earlier binding, so the
        ' sheet is rebound to the current mPattern lists.
        fpData.Sheets(0).DataSource = Nothing
        fpData.Sheets(0).DataSource = mPattern.Forwards
        fpData.Sheets(1).DataSource = Nothing
        fpData.Sheets(1).DataSource = mPattern.Reverses

        fpData.Sheets(0).SheetName = "Forward"
        fpData.Sheets(1).SheetName = "Reverse"
        fpData.Sheets(2).SheetName = "More"

        fpData.Sheets(0).Columns(0).DataField = "StartText"
        fpData.Sheets(0).Columns(1).DataField = "StopText"
        fpData.Sheets(0).Columns(2).DataField = "Loads"
        fpData.Sheets(0).Columns(3).DataField = "Speed"
        fpData.Sheets(0).Columns(4).DataField = "Crossed"
        fpData.Sheets(0).Columns(5).DataField = "StartFootage"
        fpData.Sheets(0).Columns(5).CellType = cellTypeNumeric
        fpData.Sheets(0).Columns(6).DataField = "EndFootage"
        fpData.Sheets(0).Columns(6).CellType = cellTypeNumeric
        fpData.Sheets(0).Columns(7).DataField = "FeetTravel"
        fpData.Sheets(0).Columns(7).CellType = cellTypeNumeric
        fpData.Sheets(0).Columns(8).DataField = "TotalOil"

        fpData.Sheets(1).Columns(0).DataField = "StartText"
        fpData.Sheets(1).Columns(1).DataField = "StopText"
        fpData.Sheets(1).Columns(2).DataField = "Loads"
        fpData.Sheets(1).Columns(3).DataField = "Speed"
        fpData.Sheets(1).Columns(4).DataField = "Crossed"
        fpData.Sheets(1).Columns(5).DataField = "StartFootage"
        fpData.Sheets(1).Columns(5).CellType = cellTypeNumeric
        fpData.Sheets(1).Columns(6).DataField = "EndFootage"
        fpData.Sheets(1).Columns(6).CellType = cellTypeNumeric
        fpData.Sheets(1).Columns(7).DataField = "FeetTravel"
        fpData.Sheets(1).Columns(7).CellType = cellTypeNumeric
        fpData.Sheets(1).Columns(8).DataField = "TotalOil"

        fpData.Sheets(0).Columns(0).Width = 38
        fpData.Sheets(0).Columns(1).Width = 38
        fpData.Sheets(0).Columns(2).Width = 40
        fpData.Sheets(0).Columns(3).Width = 40
        fpData.Sheets(0).Columns(4).Width = 52
        fpData.Sheets(0).Columns(5).Width = 32
        fpData.Sheets(0).Columns(6).Width = 32
        fpData.Sheets(0).Columns(7).Width = 32
        fpData.Sheets(0).Columns(8).Width = 40
        fpData.Sheets(1).Columns(0).Width = 38
        fpData.Sheets(1).Columns(1).Width = 38
        fpData.Sheets(1).Columns(2).Width = 40
        fpData.Sheets(1).Columns(3).Width = 40
        fpData.Sheets(1).Columns(4).Width = 52
        fpData.Sheets(1).Columns(5).Width = 32
        fpData.Sheets(1).Columns(6).Width = 32
        fpData.Sheets(1).Columns(7).Width = 32
        fpData.Sheets(1).Columns(8).Width = 40


        ' Column 1 of the "More" sheet holds values with their units appended. Rows 6 and 7 add
        ' the forward and reverse totals, so 10 mL forward and 8 mL reverse give "18 mL".
        fpData.Sheets(2).SetText(0, 1, $"{mPattern.Travel} Feet")
        fpData.Sheets(2).SetText(1, 1, $"{mPattern.FVPB} uL")
        fpData.Sheets(2).SetText(2, 1, $"{mPattern.TotalOil(Direction.Forward)} mL")
        fpData.Sheets(2).SetText(3, 1, $"{mPattern.TotalCrossed(Direction.Forward)} Boards")
        fpData.Sheets(2).SetText(4, 1, $"{mPattern.TotalOil(Direction.Reverse)} mL")
        fpData.Sheets(2).SetText(5, 1, $"{mPattern.TotalCrossed(Direction.Reverse)} Boards")
        fpData.Sheets(2).SetText(6, 1, $"{mPattern.TotalOil(Direction.Forward) + mPattern.TotalOil(Direction.Reverse)} mL")
        fpData.Sheets(2).SetText(7, 1, $"{mPattern.TotalCrossed(Direction.Forward) + mPattern.TotalCrossed(Direction.Reverse)} Boards")
        ' Row 8 shows a distance chosen by machine family and model. The first family shows
        ' AdvanceBufferDrop, the listed models in the other families show DropBrushInReverse, and
        ' all remaining models fall back to Travel. If mMachine matches none of these families,
        ' row 8 is left untouched.
        Select Case mMachine
            Case Machine.WalkerTC, Machine.IONTC
                fpData.Sheets(2).SetText(8, 1, $"{mPattern.AdvanceBufferDrop} Feet")
            Case Machine.Kustodian, Machine.KustodianPlus, Machine.KustodianION
                Select Case mModel
                    ' The "To" clause at the end matches every enum value that lies numerically
                    ' between its two bounds, so adding enum members between them changes which
                    ' models match.
                    Case MachineAndModel.Kustodian9E, MachineAndModel.Kustodian9F, MachineAndModel.Kustodian9G, MachineAndModel.Kustodian9H, MachineAndModel.KustodianPlus9W, MachineAndModel.KustodianPlus9X, MachineAndModel.KustodianPlus9Y, MachineAndModel.KustodianPlus9Z, MachineAndModel.KustodianPlusA1, MachineAndModel.KustodianION9A To MachineAndModel.KustodianION9C
                        fpData.Sheets(2).SetText(8, 1, $"{mPattern.DropBrushInReverse} Feet")
                    Case Else
                        fpData.Sheets(2).SetText(8, 1, $"{mPattern.Travel} Feet")
                End Select

            Case Machine.Standard, Machine.PhoenixSModelC
                Select Case mModel
                    Case MachineAndModel.Model6KW, MachineAndModel.ModelBHowling, MachineAndModel.PhoenixCModel1 To MachineAndModel.PhoenixCModel8
                        fpData.Sheets(2).SetText(8, 1, $"{mPattern.DropBrushInReverse} Feet")
                    Case Else
                        fpData.Sheets(2).SetText(8, 1, $"{mPattern.Travel} Feet")
                End Select

            Case Machine.KustodianWalker
                Select Case mModel
                    Case MachineAndModel.ModBXWKU, MachineAndModel.ModCXWKU, MachineAndModel.ModCWLKU
                        fpData.Sheets(2).SetText(8, 1, $"{mPattern.DropBrushInReverse} Feet")
                    Case Else
                        fpData.Sheets(2).SetText(8, 1, $"{mPattern.Travel} Feet")
                End Select

            Case Machine.PhoenixSModelB
                Select Case mModel
                    Case MachineAndModel.Model7ZKS, MachineAndModel.ModelCWLKS
                        fpData.Sheets(2).SetText(8, 1, $"{mPattern.DropBrushInReverse} Feet")
                    Case Else
                        fpData.Sheets(2).SetText(8, 1, $"{mPattern.Travel} Feet")
                End Select

        End Select


    End Sub

    Private Sub GridToImapge()
    End Sub

    'SOOOOOOOOOOOOOOOOO, Composit Oil Saturation Graph And Sample Graph Has Changed To Only Appllying A Blue GradientOne Saturation Color To The Lane Graph, We Are Going To Leave This Old Code With The GradientTwo Saturation Color And Apply Only Blue Graphs. 
    '07.07.2014
    Private Sub DoPaint()
        ' DoPaint builds the blue lane in four passes whose order matters. First it lays a
        ' gradient per foot, then it marks oil cells pure blue (0,0,255). Next it starts a buffer
        ' gradient wherever a marked cell sits below an unmarked one, and finally it applies the
        ' real oil colors. The buffer pass finds marked cells by a green channel of 0, which at
        ' that point only the marks have.
        Dim R As Integer
        Dim G As Integer
        Dim B As Integer
        Dim i As Integer
        Dim l As Integer
        Dim counter1 As Integer
        Dim counter2 As Integer
        ' R and B start at 0 and G at 255. In the first gradient, G feeds the blue channel because
        ' FromArgb is called as (R, B, G).
        R = 0
        B = 0
        G = 255


        'paint background
        counter1 = 1
        ' Rows 59 down to 5 in columns 1–37 get a fixed background first. This covers the rows
        ' past Travel that the gradient does not reach, and its green of 209 keeps them from
        ' counting as marked.
        For l = 1 To 55
            For counter2 = 1 To 37
                FpLane.ActiveSheet.Cells(60 - l, counter2).BackColor = Color.FromArgb(253, 209, 119)
            Next
        Next

        ' Each foot adds 10 to R and B before its row is painted. So foot 1 is (10,10,255) and
        ' foot 10 is (100,100,255); from foot 26 on, both are clamped to 255, which gives white.
        For l = 1 To mPattern.Travel
            B = B + 10
            R = R + 10
            For counter2 = 1 To 37
                'clear out gradient
                If B > 255 Then
                    B = 255
                End If
                If R > 255 Then
                    R = 255
                End If
                FpLane.ActiveSheet.Cells(60 - l, counter2).BackColor = Color.FromArgb(R, B, G)
            Next
        Next

        ' Any GetGraph value of 1, 2 or 3 is painted pure blue here, and that zero green is the
        ' marker the next pass looks for. Column counter2 maps to sheet column counter2 - 1; other
        ' values leave the gradient cell as it is.
        For counter1 = 0 To mPattern.Travel
            For counter2 = 2 To 38
                Select Case mPattern.GetGraph(counter2, counter1)
                    Case 1
                        FpLane.ActiveSheet.Cells(60 - counter1, counter2 - 1).BackColor = Color.FromArgb(0, 0, 255)
                    Case 2
                        FpLane.ActiveSheet.Cells(60 - counter1, counter2 - 1).BackColor = Color.FromArgb(0, 0, 255)
                    Case 3
                        FpLane.ActiveSheet.Cells(60 - counter1, counter2 - 1).BackColor = Color.FromArgb(0, 0, 255)
                End Select
            Next
        Next

        'go from 2. 1 (Entry Point) Doesn't Have A BufferZone Because It Has 0 Oil.
        For counter2 = 2 To 38
            'go down to bottom of graph
            For counter1 = 0 To mPattern.Travel
                'get g, then get next higher feet and check for g
                i = 0
                ' i and l restart for each cell, so every buffer gradient begins at (7, 62, 255)
                ' after the first +7 step.
                l = 55
                R = FpLane.ActiveSheet.Cells(60 - counter1, counter2 - 1).BackColor.R
                G = FpLane.ActiveSheet.Cells(60 - counter1, counter2 - 1).BackColor.G
                B = FpLane.ActiveSheet.Cells(60 - counter1, counter2 - 1).BackColor.B
                Dim R1 = FpLane.ActiveSheet.Cells(60 - counter1 - 1, counter2 - 1).BackColor.R
                Dim G1 = FpLane.ActiveSheet.Cells(60 - counter1 - 1, counter2 - 1).BackColor.G
                Dim B1 = FpLane.ActiveSheet.Cells(60 - counter1 - 1, counter2 - 1).BackColor.B
                ' The gradient is painted from this foot up to Travel, also overwriting marked
                ' cells above it, so later oil cells in this column no longer trigger. Example:
                ' with oil at feet 0–9 and foot 10 unmarked, the trigger is at foot 9, which
                ' becomes (7,62,255), then foot 10 becomes (14,69,255), and so on. Green clamps at
                ' 255 from the 29th foot and red from the 37th.
                If (G1 <> 0 And G = 0) Then
                    For foot = counter1 To mPattern.Travel
                        i = i + 7
                        l = l + 7
                        If i > 255 Then
                            i = 255
                        End If
                        If l > 255 Then
                            l = 255
                        End If
                        FpLane.ActiveSheet.Cells(60 - foot, counter2 - 1).BackColor = Color.FromArgb(i, l, 255)
                    Next
                End If


            Next
        Next

        ' The final pass gives oil cells their real colors (1 DarkTurquoise, 2 MediumBlue, 3
        ' DarkBlue), restoring any cells that the buffer gradient painted over.
        For counter1 = 0 To mPattern.Travel
            For counter2 = 2 To 38
                Select Case mPattern.GetGraph(counter2, counter1)
                    Case 1
                        FpLane.ActiveSheet.Cells(60 - counter1, counter2 - 1).BackColor = Color.DarkTurquoise
                    Case 2
                        FpLane.ActiveSheet.Cells(60 - counter1, counter2 - 1).BackColor = Color.MediumBlue
                    Case 3
                        FpLane.ActiveSheet.Cells(60 - counter1, counter2 - 1).BackColor = Color.DarkBlue
                End Select
            Next
        Next

        ' Row 60, which is foot 0, is painted gray last across columns 0–38, overriding anything
        ' the earlier passes wrote there.
        For counter2 = 0 To 38
            FpLane.ActiveSheet.Cells(60, counter2).BackColor = Color.Gray
        Next
    End Sub
    ''' <summary>
    ''' A two-pass painter driven by the legend labels. Rows 60 - 1 through 60 - Travel get
    ''' lblBuff's color, then GetGraph values 1, 2 and 3 take the forward, reverse and combined
    ''' label colors. It paints no background beyond Travel and no buffer gradient.
    ''' </summary>
    Private Sub DoPaintOld()
        Dim counter1 As Integer
        Dim counter2 As Integer

        'paint background
        For counter1 = 1 To mPattern.Travel
            For counter2 = 1 To 37
                FpLane.ActiveSheet.Cells(60 - counter1, counter2).BackColor = lblBuff.BackColor
            Next
        Next

        For counter1 = 0 To mPattern.Travel
            For counter2 = 2 To 38
                Select Case mPattern.GetGraph(counter2, counter1)
                    Case 1
                        FpLane.ActiveSheet.Cells(60 - counter1, counter2 - 1).BackColor = lblForward.BackColor
                    Case 2
                        FpLane.ActiveSheet.Cells(60 - counter1, counter2 - 1).BackColor = lblReverse.BackColor
                    Case 3
                        FpLane.ActiveSheet.Cells(60 - counter1, counter2 - 1).BackColor = lblCombined.BackColor
                End Select
            Next
        Next

        For counter2 = 0 To 38
            FpLane.ActiveSheet.Cells(60, counter2).BackColor = Color.Gray
        Next
    End Sub

    ''' <summary>
    ''' Shows or hides the seven view buttons together; the parameter sets visibility, so passing
    ''' True shows them.
    ''' </summary>
    Private Sub HideButtons(Visible As Boolean)
        BtnLeft45.Visible = Visible
        BtnLeft90.Visible = Visible
        BtnRight45.Visible = Visible
        BtnRight90.Visible = Visible
        BtnFront0.Visible = Visible
        BtnFront45.Visible = Visible
        BtnOverhead.Visible = Visible
    End Sub
    ''' <summary>
    ''' Captures the 2D lane, both data sheets, the composite chart and the two zone grids to files
    ''' under AppPath, overwriting them on each run. It reads each file back as bytes and adds one
    ''' row to the report's Pic table holding the images and the pattern's totals. It then shows the
    ''' preview modally.
    ''' </summary>
    Private Sub DoReport()


        Dim rpt As StandardReport
        Dim row As DataRow
        Dim fileByteArray As Byte()
        Dim fTmp As IO.FileStream
        Dim f As C1ReportPreview
        Dim i As Integer

        ' Each capture is taken after switching to the needed sheet or tab. DoEvents and a short
        ' pause follow each switch so the controls can repaint first.
        fpData.ActiveSheetIndex = 0

        rpt = New StandardReport
        C1DockingTab.SelectedIndex = 0
        Application.DoEvents()
        Thread.Sleep(250)
        Using b As Bitmap = Hardcopy.CreateBitmap(FpLane)
            b.Save(IO.Path.GetFullPath(AppPath & "lane.jpg"))
        End Using
        Thread.Sleep(100)


        Using b As Bitmap = Hardcopy.CreateBitmap(fpData)
            b.Save(IO.Path.GetFullPath(AppPath & "forward.bmp"))
        End Using
        Thread.Sleep(100)
        ' Switching to sheet 1 makes the next capture of the same control show the reverse rows.
        fpData.ActiveSheetIndex = 1
        Application.DoEvents()
        Using b As Bitmap = Hardcopy.CreateBitmap(fpData)
            b.Save(IO.Path.GetFullPath(AppPath & "reverse.bmp"))
        End Using
        Application.DoEvents()
        ' Tab 1 is selected and the chart is brought to the front. Fifty short DoEvents rounds let
        ' it draw before it is sent back and captured.
        C1DockingTab.SelectedIndex = 1
        Chart.BringToFront()
        For i = 1 To 50
            Thread.Sleep(1)
            Application.DoEvents()
        Next i
        Chart.SendToBack()

        Using b As Bitmap = Hardcopy.CreateBitmap(Chart)
            b.Save(IO.Path.GetFullPath(AppPath & "comp.jpg"))
        End Using
        Thread.Sleep(100)
        Using b As Bitmap = Hardcopy.CreateBitmap(grdArrowZone)
            b.Save(IO.Path.GetFullPath(AppPath & "arrowzone.jpg"))
        End Using
        Thread.Sleep(100)
        Application.DoEvents()

        Using b As Bitmap = Hardcopy.CreateBitmap(grdTrackZone)
            b.Save(IO.Path.GetFullPath(AppPath & "trackzone.jpg"))
        End Using

        ' Each image file is read back into a byte array that fills one image column of the report
        ' row.
        fTmp = New IO.FileStream(AppPath & "lane.jpg", IO.FileMode.Open, IO.FileAccess.Read)
        ReDim fileByteArray(fTmp.Length - 3)

        fTmp.Read(fileByteArray, 0, fileByteArray.Length)
        fTmp.Close()

        fTmp = New IO.FileStream(AppPath & "comp.jpg", IO.FileMode.Open, IO.FileAccess.Read)
        Dim fileByteArray1(fTmp.Length - 3) As Byte
        fTmp.Read(fileByteArray1, 0, fileByteArray1.Length)
        fTmp.Close()

        fTmp = New IO.FileStream(AppPath & "forward.bmp", IO.FileMode.Open, IO.FileAccess.Read)
        Dim fileByteArray2(fTmp.Length - 1) As Byte
        fTmp.Read(fileByteArray2, 0, fileByteArray2.Length)
        fTmp.Close()

        fTmp = New IO.FileStream(AppPath & "reverse.bmp", IO.FileMode.Open, IO.FileAccess.Read)
        Dim fileByteArray3(fTmp.Length - 1) As Byte
        fTmp.Read(fileByteArray3, 0, fileByteArray3.Length)
        fTmp.Close()

        fTmp = New IO.FileStream(AppPath & "arrowzone.jpg", IO.FileMode.Open, IO.FileAccess.Read)
        Dim fileByteArray4(fTmp.Length - 1) As Byte
        fTmp.Read(fileByteArray4, 0, fileByteArray4.Length)
        fTmp.Close()

        fTmp = New IO.FileStream(AppPath & "trackzone.jpg", IO.FileMode.Open, IO.FileAccess.Read)
        Dim fileByteArray5(fTmp.Length - 1) As Byte
        fTmp.Read(fileByteArray5, 0, fileByteArray5.Length)
        fTmp.Close()
        ' The tab is returned to 0 only if it is still on tab 1.
        If C1DockingTab.SelectedIndex = 1 Then C1DockingTab.SelectedIndex = 0
        row = rpt.Tables("Pic").NewRow

        row("Overhead") = fileByteArray
        row("Composite") = fileByteArray1
        row("Forward") = fileByteArray2
        row("Reverse") = fileByteArray3
        row("ArrowZone") = fileByteArray4
        row("TrackZone") = fileByteArray5
        ' The standard report takes its notes from mPattern.Notes, whereas DoReport3D reads them
        ' from txtNotes.
        row("Notes") = mPattern.Notes
        row("Conditioner") = "Conditioner: " + cboConditioner.Text
        row("TransferType") = "TransferType: " + cboTransferType.Text
        row("PatternName") = mPattern.Pattern
        row("OilPerBoard") = mPattern.FVPB & " uL"
        row("PatternDistance") = mPattern.Travel & " Feet"
        row("TotalVolOil") = (mPattern.TotalOil(Direction.Forward) + mPattern.TotalOil(Direction.Reverse)).ToString & " mL"
        row("TotalBoardsCrossed") = (mPattern.TotalCrossed(Direction.Forward) + mPattern.TotalCrossed(Direction.Reverse)).ToString & " Boards"
        row("ForwardOilTotal") = mPattern.TotalOil(Direction.Forward).ToString & " mL"
        row("ForwardBoardsCrossed") = mPattern.TotalCrossed(Direction.Forward).ToString & " Boards"
        row("ReverseOilTotal") = mPattern.TotalOil(Direction.Reverse).ToString & " mL"
        row("ReverseBoardsCrossed") = mPattern.TotalCrossed(Direction.Reverse).ToString & " Boards"

        ' Fills ReverseDropBrush in the same way as row 8 of the "More" sheet, but its model lists
        ' are separate from FillDataGrid's and must be edited on their own. Here the first family
        ' shows DropBrushInReverse. If mMachine matches no family, the column is left unset.
        Select Case mMachine
            Case Machine.WalkerTC, Machine.IONTC
                row("ReverseDropBrush") = $"{mPattern.DropBrushInReverse} Feet"
            Case Machine.Kustodian, Machine.KustodianPlus, Machine.KustodianION
                Select Case mModel
                    Case MachineAndModel.Kustodian9E, MachineAndModel.Kustodian9F, MachineAndModel.Kustodian9G, MachineAndModel.Kustodian9H, MachineAndModel.Kustodian9K, MachineAndModel.Kustodian9L, MachineAndModel.KustodianPlus9K, MachineAndModel.KustodianPlus9W, MachineAndModel.KustodianPlus9X, MachineAndModel.KustodianPlus9Y, MachineAndModel.KustodianPlus9Z, MachineAndModel.KustodianPlusA1, MachineAndModel.KustodianPlusA2, MachineAndModel.KustodianPlusA3, MachineAndModel.KustodianION9A To MachineAndModel.KustodianION9E
                        row("ReverseDropBrush") = $"{mPattern.DropBrushInReverse} Feet"
                    Case Else
                        row("ReverseDropBrush") = $"{mPattern.Travel} Feet"
                End Select

            Case Machine.Standard, Machine.PhoenixSModelC
                Select Case mModel
                    Case MachineAndModel.Model6KW, MachineAndModel.ModelBHowling, MachineAndModel.PhoenixCModel1 To MachineAndModel.PhoenixCModel8
                        row("ReverseDropBrush") = $"{mPattern.DropBrushInReverse} Feet"
                    Case Else
                        row("ReverseDropBrush") = $"{mPattern.Travel} Feet"
                End Select

            Case Machine.KustodianWalker
                Select Case mModel
                    Case MachineAndModel.ModBXWKU, MachineAndModel.ModCXWKU, MachineAndModel.ModCWLKU, MachineAndModel.ModCZLKU, MachineAndModel.ModDXWKU, MachineAndModel.ModDWLKU
                        row("ReverseDropBrush") = $"{mPattern.DropBrushInReverse} Feet"
                    Case Else
                        row("ReverseDropBrush") = $"{mPattern.Travel} Feet"
                End Select

            Case Machine.PhoenixSModelB
                Select Case mModel
                    Case MachineAndModel.Model7ZKS, MachineAndModel.ModelCWLKS
                        row("ReverseDropBrush") = $"{mPattern.DropBrushInReverse} Feet"
                    Case Else
                        row("ReverseDropBrush") = $"{mPattern.Travel} Feet"
                End Select

        End Select


        ' The color columns stay empty; the four legend colors reach the report through the
        ' C1ReportPreview constructor instead.
        row("ReverseColor") = ""
        row("ForwardColor") = ""
        row("CombinedColor") = ""
        row("BuffColor") = ""

        rpt.Tables("Pic").Rows.Add(row)

        ' The preview runs modally, and it is disposed together with the report once it closes.
        f = New C1ReportPreview(rpt, lblForward.BackColor, lblReverse.BackColor, lblCombined.BackColor, lblBuff.BackColor, "Standard")

        f.ShowDialog()
        f.Dispose()
        rpt.Dispose()
    End Sub

    ''' <summary>
    ''' Works like DoReport but uses the 3D lane from tab 2 as the overhead image, plus JPEG
    ''' captures of the two sheets. The composite and zone images are set to Nothing,
    ''' ReverseDropBrush is never written, and "3D" is passed to the preview.
    ''' </summary>
    Private Sub DoReport3D()

        Dim rpt As StandardReport
        Dim row As DataRow
        Dim fileByteArray As Byte()
        Dim fTmp As IO.FileStream
        Dim f As C1ReportPreview

        fpData.ActiveSheetIndex = 0
        C1DockingTab.SelectedIndex = 0

        rpt = New StandardReport
        Application.DoEvents()
        Thread.Sleep(250)
        Using b As Bitmap = Hardcopy.CreateBitmap(fpData)
            b.Save(IO.Path.GetFullPath(AppPath & "forward.jpg"))
        End Using
        Thread.Sleep(250)
        fpData.ActiveSheetIndex = 1
        Application.DoEvents()
        Using b As Bitmap = Hardcopy.CreateBitmap(fpData)
            b.Save(IO.Path.GetFullPath(AppPath & "reverse.jpg"))
        End Using
        Thread.Sleep(250)
        Application.DoEvents()
        ' Tab 2 is selected and given time to repaint before Lane3D is captured, then set back to
        ' 0 only if it is still on tab 2.
        C1DockingTab.SelectedIndex = 2
        Application.DoEvents()
        Thread.Sleep(250)
        Using b As Bitmap = Hardcopy.CreateBitmap(Lane3D)
            b.Save(IO.Path.GetFullPath(AppPath & "lane.jpg"))
        End Using
        Thread.Sleep(250)

        fTmp = New IO.FileStream(AppPath & "lane.jpg", IO.FileMode.Open, IO.FileAccess.Read)
        ' The buffer is sized to the file's length so a single Read call fills it.
        ReDim fileByteArray(fTmp.Length - 1)

        fTmp.Read(fileByteArray, 0, fileByteArray.Length)
        fTmp.Close()

        fTmp = New IO.FileStream(AppPath & "forward.jpg", IO.FileMode.Open, IO.FileAccess.Read)
        Dim fileByteArray2(fTmp.Length - 1) As Byte
        fTmp.Read(fileByteArray2, 0, fileByteArray2.Length)
        fTmp.Close()

        fTmp = New IO.FileStream(AppPath & "reverse.jpg", IO.FileMode.Open, IO.FileAccess.Read)
        Dim fileByteArray3(fTmp.Length - 1) As Byte
        fTmp.Read(fileByteArray3, 0, fileByteArray3.Length)
        fTmp.Close()
        If C1DockingTab.SelectedIndex = 2 Then C1DockingTab.SelectedIndex = 0
        row = rpt.Tables("Pic").NewRow

        row("Overhead") = fileByteArray
        row("Composite") = Nothing
        row("Forward") = fileByteArray2
        row("Reverse") = fileByteArray3
        row("ArrowZone") = Nothing
        row("TrackZone") = Nothing
        row("Notes") = txtNotes.Text
        row("Conditioner") = "Conditioner: " + cboConditioner.Text
        row("TransferType") = "TransferType: " + cboTransferType.Text
        row("PatternName") = mPattern.Pattern
        row("OilPerBoard") = mPattern.FVPB & " uL"
        row("PatternDistance") = mPattern.Travel & " Feet"
        row("TotalVolOil") = (mPattern.TotalOil(Direction.Forward) + mPattern.TotalOil(Direction.Reverse)).ToString & " mL"
        row("TotalBoardsCrossed") = (mPattern.TotalCrossed(Direction.Forward) + mPattern.TotalCrossed(Direction.Reverse)).ToString & " Boards"
        row("ForwardOilTotal") = mPattern.TotalOil(Direction.Forward).ToString & " mL"
        row("ForwardBoardsCrossed") = mPattern.TotalCrossed(Direction.Forward).ToString & " Boards"
        row("ReverseOilTotal") = mPattern.TotalOil(Direction.Reverse).ToString & " mL"
        row("ReverseBoardsCrossed") = mPattern.TotalCrossed(Direction.Reverse).ToString & " Boards"
        row("ReverseColor") = ""
        row("ForwardColor") = ""
        row("CombinedColor") = ""
        row("BuffColor") = ""

        rpt.Tables("Pic").Rows.Add(row)

        f = New C1ReportPreview(rpt, lblForward.BackColor, lblReverse.BackColor, lblCombined.BackColor, lblBuff.BackColor, "3D")

        f.ShowDialog()
        f.Dispose()
        rpt.Dispose()
    End Sub
End Class

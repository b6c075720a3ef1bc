' Shows one oil pattern as a lane grid, three data sheets and a composite graph, and turns those
' views into a printable report. The constructors store the pattern, the notes and an optional
' wait thread. The Load handler then fills the sheets, draws grid lines, builds the composite
' graph, ends the wait thread and paints the lane with either the gradient or the flat palette
' scheme, chosen by a user setting. DoReport relies on that painted state: it saves each control
' as an image file under the application path, reads the files back as bytes and puts them, with
' the pattern totals, notes and combo texts, into one report row shown in a preview dialog. The
' lane grid is drawn upside down: row 60 is distance 0, row 60 minus n is distance n, and graph
' column i appears in grid column i minus 1.
Imports C1.C1Report
Imports Kjs.AppLife.Update.Controller

Partial Public Class GraphsOld
    Inherits System.Windows.Forms.Form

#Region "Global Variables"
    ''' <summary>
    ''' Default notes text, kept whenever a constructor receives an empty Notes string.
    ''' </summary>
    Private mNotes As String = "Notes"
    ''' <summary>
    ''' Indices run 0 to 40 and 0 to 59, giving 41 by 60 elements.
    ''' </summary>
    Private Units(40, 59) As Single
#End Region
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Chains to the designer constructor first, so txtNotes exists before its text is set. The
    ''' wait thread is stored only if one is passed, and Overhead_Load aborts it once the form is
    ''' built.
    ''' </summary>
    Public Sub New(ByVal pattern As Jalmeria.Pattern, Overhead As Boolean, wait As Threading.Thread, Notes As String, thisMachine As Machine)
        Me.New
        mPattern = pattern
        If Notes <> "" Then mNotes = Notes
        Me.txtNotes.Text = mNotes
        mMachine = thisMachine
        If Not IsNothing(wait) Then
            mDesignerWait = wait
        End If
    End Sub

    ''' <summary>
    ''' Does not assign the machine field, so the ninth summary row and the report's drop-brush
    ''' value depend on whatever that field already holds.
    ''' </summary>
    Public Sub New(ByVal pattern As Jalmeria.Pattern, index As Integer, wait As Threading.Thread, Notes As String)
        Me.New
        mPattern = pattern
        mPattern = pattern
        If Notes <> "" Then mNotes = Notes
        Me.txtNotes.Text = mNotes
        If Not IsNothing(wait) Then mDesignerWait = wait
    End Sub

    ''' <summary>
    ''' The order matters: the sheets and the composite graph are built before painting, and the
    ''' palette label colors are set before DoPaintOld, because DoPaintOld reads those labels.
    ''' </summary>
    Private Sub Overhead_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim c As Integer
        Dim rowIndex As Integer
        Dim DirType As New FarPoint.Win.ComplexBorderSide(Color.Black)
        Dim BasicLine As New FarPoint.Win.ComplexBorderSide(Color.Gray)

        Me.lblPattern.Text = mPattern.Pattern
        Me.Text = mPattern.Pattern & MLString.ml_string(950, " Graphs")
        FillDataGrid()
        rowIndex = 0
        ' rowIndex takes the values 0, 5, ..., 55, giving 12 rows, and each one gets a black top
        ' edge across columns 0 to 38. Row 60 gets gray left and right edges and a black top edge.
        Do
            c = 0
            Do
                Me.FpLane.Sheets(0).Cells(60, c).Border = New FarPoint.Win.ComplexBorder(BasicLine, DirType, BasicLine, Nothing)
                Me.FpLane.Sheets(0).Cells(rowIndex, c).Border = New FarPoint.Win.ComplexBorder(Nothing, DirType, Nothing, Nothing)
                c += 1
            Loop While c <= 38
            rowIndex += 5
        Loop While rowIndex <= 55

        PopulateCompositeGraph()
        Me.Cursor = Cursors.Arrow

        ' Ends the wait thread only after loading and the composite graph are finished.
        If Not IsNothing(mDesignerWait) Then mDesignerWait.Abort()

        ' In gradient mode the palette labels keep their designer colors. DoReport still passes
        ' those label colors to the preview.
        If My.Settings.ApplyBlueGradient = False Then
            Me.lblForward.BackColor = Color.Red
            Me.lblReverse.BackColor = Color.Green
            Me.lblCombined.BackColor = Color.DarkBlue
            DoPaintOld()
        Else
            DoPaint()
        End If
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
        ' Index 0 is the prompt text. If the user leaves it selected, the report prints
        ' "Conditioner: Type In or Select One".
        cboConditioner.SelectedIndex = 0
        With cboTransferType.Items
            .Add("Type In or Select One")
            .Add("Transfer Brush")
            .Add("Transfer Roller")
        End With
        cboTransferType.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Sheet 0 binds the forward entries, sheet 1 the reverse entries, and sheet 2 holds nine
    ''' label/value rows in column 1.
    ''' </summary>
    Private Sub FillDataGrid()

        Dim Dtext As New FarPoint.Win.Spread.CellType.GeneralCellType
        Dim Dformat As New System.Globalization.NumberFormatInfo
        ' One instance of this cell type is shared by the footage columns on both sheets. With
        ' format "n" and one decimal digit, a value of 12.34 is shown as 12.3.
        Dformat.NumberDecimalDigits = 1
        DText.NumberFormat = Dformat
        Dtext.FormatString = "n"
        ' Clearing DataSource before assigning it makes the sheet rebind, even when the same list
        ' is assigned again.
        Me.fpData.Sheets(0).DataSource = Nothing
        Me.fpData.Sheets(0).DataSource = mPattern.Forwards
        Me.fpData.Sheets(1).DataSource = Nothing
        Me.fpData.Sheets(1).DataSource = mPattern.Reverses
        Me.fpData.Sheets(0).Columns(0).DataField = "StartText"
        Me.fpData.Sheets(0).Columns(1).DataField = "StopText"
        Me.fpData.Sheets(0).Columns(2).DataField = "Loads"
        Me.fpData.Sheets(0).Columns(3).DataField = "Speed"
        Me.fpData.Sheets(0).Columns(4).DataField = "Crossed"
        Me.fpData.Sheets(0).Columns(5).DataField = "StartFootage"
        Me.fpData.Sheets(0).Columns(5).CellType = DText
        Me.fpData.Sheets(0).Columns(6).DataField = "EndFootage"
        Me.fpData.Sheets(0).Columns(6).CellType = DText
        Me.fpData.Sheets(0).Columns(7).DataField = "FeetTravel"
        Me.fpData.Sheets(0).Columns(7).CellType = DText
        Me.fpData.Sheets(0).Columns(8).DataField = "TotalOil"
        Me.fpData.Sheets(1).Columns(0).DataField = "StartText"
        Me.fpData.Sheets(1).Columns(1).DataField = "StopText"
        Me.fpData.Sheets(1).Columns(2).DataField = "Loads"
        Me.fpData.Sheets(1).Columns(3).DataField = "Speed"
        Me.fpData.Sheets(1).Columns(4).DataField = "Crossed"
        Me.fpData.Sheets(1).Columns(5).DataField = "StartFootage"
        Me.fpData.Sheets(1).Columns(5).CellType = DText
        Me.fpData.Sheets(1).Columns(6).DataField = "EndFootage"
        Me.fpData.Sheets(1).Columns(6).CellType = DText
        Me.fpData.Sheets(1).Columns(7).DataField = "FeetTravel"
        Me.fpData.Sheets(1).Columns(7).CellType = DText
        Me.fpData.Sheets(1).Columns(8).DataField = "TotalOil"

        Me.fpData.Sheets(0).Columns(0).Width = 38
        Me.fpData.Sheets(0).Columns(1).Width = 38
        Me.fpData.Sheets(0).Columns(2).Width = 40
        Me.fpData.Sheets(0).Columns(3).Width = 40
        Me.fpData.Sheets(0).Columns(4).Width = 52
        Me.fpData.Sheets(0).Columns(5).Width = 32
        Me.fpData.Sheets(0).Columns(6).Width = 32
        Me.fpData.Sheets(0).Columns(7).Width = 32
        Me.fpData.Sheets(0).Columns(8).Width = 40
        Me.fpData.Sheets(1).Columns(0).Width = 38
        Me.fpData.Sheets(1).Columns(1).Width = 38
        Me.fpData.Sheets(1).Columns(2).Width = 40
        Me.fpData.Sheets(1).Columns(3).Width = 40
        Me.fpData.Sheets(1).Columns(4).Width = 52
        Me.fpData.Sheets(1).Columns(5).Width = 32
        Me.fpData.Sheets(1).Columns(6).Width = 32
        Me.fpData.Sheets(1).Columns(7).Width = 32
        Me.fpData.Sheets(1).Columns(8).Width = 40
        Me.fpData.Sheets(2).SetText(0, 1, mPattern.Travel & " Feet")
        Me.fpData.Sheets(2).SetText(1, 1, mPattern.FVPB & " uL")
        ' Forward and reverse totals are shown separately and then summed in rows 6 and 7.
        ' DoReport builds the same figures again.
        Me.fpData.Sheets(2).SetText(2, 1, mPattern.TotalOil(Direction.Forward).ToString & " mL")
        Me.fpData.Sheets(2).SetText(3, 1, mPattern.TotalCrossed(Direction.Forward).ToString & " Boards")
        Me.fpData.Sheets(2).SetText(4, 1, mPattern.TotalOil(Direction.Reverse).ToString & " mL")
        Me.fpData.Sheets(2).SetText(5, 1, mPattern.TotalCrossed(Direction.Reverse).ToString & " Boards")
        Me.fpData.Sheets(2).SetText(6, 1, (mPattern.TotalOil(Direction.Forward) + mPattern.TotalOil(Direction.Reverse)).ToString & " mL")
        Me.fpData.Sheets(2).SetText(7, 1, (mPattern.TotalCrossed(Direction.Forward) + mPattern.TotalCrossed(Direction.Reverse)).ToString & " Boards")

        ' KP42HC and KP48HC report AdvanceBufferDrop, and every other machine reports
        ' DropBrushInReverse. DoReport makes the same choice for ReverseDropBrush.
        Select Case mMachine
            Case Machine.KP42HC, Machine.KP48HC
                Me.fpData.Sheets(2).SetText(8, 1, mPattern.AdvanceBufferDrop.ToString & " Feet")
            Case Else
                Me.fpData.Sheets(2).SetText(8, 1, mPattern.DropBrushInReverse.ToString & " Feet")
        End Select

    End Sub

    ''' <summary>
    ''' Paints in layers, and each pass overwrites the one before: a tan background, a blue-to-white
    ''' gradient, pure blue on oiled cells, a second gradient above each column's oil edge, final
    ''' shades by graph value, and a gray baseline.
    ''' </summary>
    Private Sub DoPaint()

        Dim x As Integer = 0
        Dim y As Integer = 0
        Dim z As Integer = 255

        ' -- Color over all cells
        Dim i As Integer = 1
        Dim l As Integer = 1
        ' i runs from 1 to 55, so rows 59 down to 5 and columns 1 to 37 get the tan background.
        Do
            Dim ii As Integer = 1
            Do
                Me.FpLane.ActiveSheet.Cells(60 - (i), ii).BackColor = Color.FromArgb(253, 209, 119)
                ii += 1
            Loop Until ii = 38
            i += 1
        Loop Until i = 56

        ' Gradient fill over the pattern length
        Dim t As Integer = mPattern.Travel
        i = 1
        ' Row 60 minus i gets (10i, 10i, 255), capped at 255. For example, i = 1 gives (10, 10,
        ' 255), and i = 26 or above gives white.
        Do Until i > t
            y += 10
            x += 10
            l = 1
            Do
                If y > 255 Then y = 255
                If x > 255 Then x = 255
                Me.FpLane.ActiveSheet.Cells(60 - (i), l).BackColor = Color.FromArgb(x, y, z)
                l += 1
            Loop Until l = 38
            i += 1
        Loop

        y = 0
        t = mPattern.Travel
        ' Any graph value 1, 2 or 3 becomes pure blue (0, 0, 255), whose green of 0 the next pass
        ' uses to find oiled cells.
        Do Until y > t
            i = 2
            Do
                Dim g As Integer = mPattern.GetGraph(i, y)
                Select Case g
                    Case 1, 2, 3
                        Me.FpLane.ActiveSheet.Cells(60 - y, i - 1).BackColor = Color.FromArgb(0, 0, 255)
                End Select
                i += 1
            Loop While i <= 38
            y += 1
        Loop

        ' Set the high side of the pattern
        i = 2
        Do
            Dim t2 As Integer = mPattern.Travel
            ' A cell with green 0 that has a non-zero green cell just above it marks the column's
            ' upper oil edge. From that row up to Travel, the column is repainted starting at (7,
            ' 7, 255) and rising by 7 per row. Once repainted, no cell in the column has green 0,
            ' so only the first edge found in a column triggers.
            For row As Integer = 0 To t2
                x = 0
                y = 55
                Dim c1 As Byte = Me.FpLane.ActiveSheet.Cells(60 - (row), i - 1).BackColor.R
                Dim c2 As Byte = Me.FpLane.ActiveSheet.Cells(60 - (row), i - 1).BackColor.G
                Dim c3 As Byte = Me.FpLane.ActiveSheet.Cells(60 - (row), i - 1).BackColor.B
                Dim c11 As Byte = Me.FpLane.ActiveSheet.Cells(60 - (row) - 1, i - 1).BackColor.R
                Dim c22 As Byte = Me.FpLane.ActiveSheet.Cells(60 - (row) - 1, i - 1).BackColor.G
                Dim c33 As Byte = Me.FpLane.ActiveSheet.Cells(60 - (row) - 1, i - 1).BackColor.B
                If c22 <> 0 And c2 = 0 Then
                    For g As Integer = row To mPattern.Travel
                        x += 7
                        y += 7
                        If x > 255 Then x = 255
                        If y > 255 Then y = 255
                        Me.FpLane.ActiveSheet.Cells(60 - (g), i - 1).BackColor = Color.FromArgb(x, y, 255)
                    Next
                End If
            Next
            i += 1
        Loop While i <= 38

        ' Reapplies the oil shades by graph value (1 turquoise, 2 medium blue, 3 dark blue), so
        ' the edge gradient stays only on non-oiled cells.
        For y = 0 To mPattern.Travel
            For i = 2 To 38
                Select Case mPattern.GetGraph(i, y)
                    Case 1
                        Me.FpLane.ActiveSheet.Cells(60 - y, i - 1).BackColor = Color.DarkTurquoise
                    Case 2
                        Me.FpLane.ActiveSheet.Cells(60 - y, i - 1).BackColor = Color.MediumBlue
                    Case 3
                        Me.FpLane.ActiveSheet.Cells(60 - y, i - 1).BackColor = Color.DarkBlue
                End Select
            Next
        Next
        ' Painted last, so any color placed on row 60 at distance 0 is replaced by gray.
        For col As Integer = 0 To 38
            Me.FpLane.ActiveSheet.Cells(60, col).BackColor = Color.Gray
        Next

    End Sub

    ''' <summary>
    ''' Flat palette version: the buff label color on the pattern length, then the forward, reverse
    ''' or combined label color by graph value 1, 2 or 3.
    ''' </summary>
    Private Sub DoPaintOld()

        ' -- Color over all cells Desired back color on the pattern length
        For rw As Integer = 1 To mPattern.Travel
            For c As Integer = 1 To 37
                Me.FpLane.ActiveSheet.Cells(60 - (rw), c).BackColor = Me.lblBuff.BackColor
            Next
        Next

        ' -- Per Cell desired forward / Reverse back color ( using Pallete ) 
        For rw As Integer = 0 To mPattern.Travel
            For c As Integer = 2 To 38
                Select Case mPattern.GetGraph(c, rw)
                    Case 1
                        Me.FpLane.ActiveSheet.Cells(60 - rw, c - 1).BackColor = Me.lblForward.BackColor
                    Case 2
                        Me.FpLane.ActiveSheet.Cells(60 - rw, c - 1).BackColor = Me.lblReverse.BackColor
                    Case 3
                        Me.FpLane.ActiveSheet.Cells(60 - rw, c - 1).BackColor = Me.lblCombined.BackColor
                End Select
            Next

        Next

        For rw As Integer = 0 To 38
            Me.FpLane.ActiveSheet.Cells(60, rw).BackColor = Color.Gray
        Next

    End Sub

    ''' <summary>
    ''' Passing True shows all seven view buttons and passing False hides them.
    ''' </summary>
    Private Sub HideButtons(ByVal Visible As Boolean)
        Me.BtnLeft45.Visible = Visible
        Me.BtnLeft90.Visible = Visible
        Me.BtnRight45.Visible = Visible
        Me.BtnRight90.Visible = Visible
        Me.BtnFront0.Visible = Visible
        Me.BtnFront45.Visible = Visible
        Me.BtnOverhead.Visible = Visible
    End Sub

    ''' <summary>
    ''' Each capture needs its tab, sheet or control to be showing and repainted first. That is why
    ''' sheet and tab switches are followed by DoEvents and short sleeps before each CreateBitmap
    ''' call.
    ''' </summary>
    Private Sub DoReport()

        Me.fpData.ActiveSheetIndex = 0
        Dim i As Integer
        Dim rpt As New TALMERA.StandardReport
        Me.TabControl1.SelectedIndex = 0
        Application.DoEvents()
        System.Threading.Thread.Sleep(250)
        ' The image files keep fixed names under AppPath, so each report overwrites the previous
        ' images.
        Dim b As System.Drawing.Bitmap = Hardcopy.CreateBitmap(Me.FpLane)
        b.Save(common.AppPath & "lane.jpg")
        b.Dispose()
        System.Threading.Thread.Sleep(100)
        b = Hardcopy.CreateBitmap(Me.fpData)
        b.Save(common.AppPath & "forward.jpg")
        b.Dispose()
        System.Threading.Thread.Sleep(100)
        ' Switching to sheet 1 reuses the same control for the reverse table image.
        Me.fpData.ActiveSheetIndex = 1
        Application.DoEvents()
        b = Hardcopy.CreateBitmap(Me.fpData)
        b.Save(common.AppPath & "reverse.jpg")
        b.Dispose()
        Application.DoEvents()
        Me.TabControl1.SelectedIndex = 1
        Me.Chart.BringToFront()
        i = 1
        ' Fifty rounds of a 1 ms sleep plus DoEvents give the chart time to draw after it is
        ' brought to the front.
        Do
            System.Threading.Thread.Sleep(1)
            Application.DoEvents()
            i += 1
        Loop While i <= 50
        Me.Chart.SendToBack()
        b = Hardcopy.CreateBitmap(Me.Chart)
        b.Save(common.AppPath & "comp.jpg")
        b.Dispose()
        System.Threading.Thread.Sleep(100)

        b = Hardcopy.CreateBitmap(Me.grdArrowZone)
        b.Save(common.AppPath & "arrowzone.jpg")
        b.Dispose()
        System.Threading.Thread.Sleep(100)
        Application.DoEvents()
        b = Hardcopy.CreateBitmap(Me.grdTrackZone)
        b.Save(common.AppPath & "trackzone.jpg")
        b.Dispose()

        ' Each saved image is read back whole into a byte array sized to the file length. CInt
        ' limits each file to Integer range.
        Dim FS1 As New System.IO.FileStream(common.AppPath & "lane.jpg", System.IO.FileMode.Open, System.IO.FileAccess.Read)
        Dim bLane() As Byte
        ReDim bLane(CInt(FS1.Length) - 1)
        FS1.Read(bLane, 0, bLane.Length)
        FS1.Close()

        Dim FS2 As New System.IO.FileStream(common.AppPath & "comp.jpg", System.IO.FileMode.Open, System.IO.FileAccess.Read)
        Dim bComp() As Byte
        ReDim bComp(CInt(FS2.Length) - 1)
        FS2.Read(bComp, 0, bComp.Length)
        FS2.Close()

        Dim FS3 As New System.IO.FileStream(common.AppPath & "forward.jpg", System.IO.FileMode.Open, System.IO.FileAccess.Read)
        Dim bForward() As Byte
        ReDim bForward(CInt(FS3.Length) - 1)
        FS3.Read(bForward, 0, bForward.Length)
        FS3.Close()

        Dim FS4 As New System.IO.FileStream(common.AppPath & "reverse.jpg", System.IO.FileMode.Open, System.IO.FileAccess.Read)
        Dim bReverse() As Byte
        ReDim bReverse(CInt(FS4.Length) - 1)
        FS4.Read(bReverse, 0, bReverse.Length)
        FS4.Close()

        Dim FS5 As New System.IO.FileStream(common.AppPath & "arrowzone.jpg", System.IO.FileMode.Open, System.IO.FileAccess.Read)
        Dim bArrowZone() As Byte
        ReDim bArrowZone(CInt(FS5.Length) - 1)
        FS5.Read(bArrowZone, 0, bArrowZone.Length)
        FS5.Close()

        Dim FS6 As New System.IO.FileStream(common.AppPath & "trackzone.jpg", System.IO.FileMode.Open, System.IO.FileAccess.Read)
        Dim bTrackZone() As Byte
        ReDim bTrackZone(CInt(FS6.Length) - 1)
        FS6.Read(bTrackZone, 0, bTrackZone.Length)
        FS6.Close()

        ' Puts the user back on the first tab after the captures.
        If Me.TabControl1.SelectedIndex = 1 Then Me.TabControl1.SelectedIndex = 0

        ' All images and texts go into one new row of the report's Pic table.
        Dim R As DataRow = rpt.Tables("Pic").NewRow
        R("Overhead") = bLane
        R("Composite") = bComp
        R("Forward") = bForward
        R("Reverse") = bReverse
        R("ArrowZone") = bArrowZone
        R("TrackZone") = bTrackZone

        ' The report takes its notes from txtNotes.
        R("Notes") = Me.txtNotes.Text

        ' The combo Text is used, so a typed-in value is reported as well as a listed one.
        R("Conditioner") = "Conditioner: " & Me.cboConditioner.Text
        R("TransferType") = "TransferType: " & Me.cboTransferType.Text

        R("PatternName") = mPattern.Pattern
        R("OilPerBoard") = mPattern.FVPB & " uL"
        R("PatternDistance") = mPattern.Travel & " Feet"
        R("TotalVolOil") = (mPattern.TotalOil(Direction.Forward) + mPattern.TotalOil(Direction.Reverse)).ToString & " mL"
        R("TotalBoardsCrossed") = (mPattern.TotalCrossed(Direction.Forward) + mPattern.TotalCrossed(Direction.Reverse)).ToString & " Boards"
        R("ForwardOilTotal") = mPattern.TotalOil(Direction.Forward).ToString & " mL"
        R("ForwardBoardsCrossed") = mPattern.TotalCrossed(Direction.Forward).ToString & " Boards"
        R("ReverseOilTotal") = mPattern.TotalOil(Direction.Reverse).ToString & " mL"
        R("ReverseBoardsCrossed") = mPattern.TotalCrossed(Direction.Reverse).ToString & " Boards"

        Select Case mMachine
            Case Machine.KP42HC, Machine.KP48HC
                R("ReverseDropBrush") = mPattern.AdvanceBufferDrop.ToString & " Feet"
            Case Else
                R("ReverseDropBrush") = mPattern.DropBrushInReverse.ToString & " Feet"
        End Select

        ' The color columns are left empty, and the four palette colors go to the preview
        ' constructor instead.
        R("ReverseColor") = ""
        R("ForwardColor") = ""
        R("CombinedColor") = ""
        R("BuffColor") = ""

        rpt.Tables("Pic").Rows.Add(R)

        ' The preview is modal. The preview and the report are disposed only after it closes.
        Dim PrevForm As New C1ReportPreview(rpt, Me.lblForward.BackColor, Me.lblReverse.BackColor, Me.lblCombined.BackColor, Me.lblBuff.BackColor, "Standard")
        PrevForm.ShowDialog()
        PrevForm.Dispose()
        rpt.Dispose()

    End Sub

End Class

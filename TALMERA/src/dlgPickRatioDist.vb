' Dialog that lets the user pick two rows ("tapes") from a grid bound to the given DataTable and
' exposes their row indices and text descriptions through public fields. Each selection change
' counts the selected rows; the first pick fills FirstTape, the second fills SecondTape, and a
' third clears both. OK closes with DialogResult.OK only when both indices are set, so callers
' should read the fields only after OK.
Imports FarPoint.Win.Spread
Public Class dlgPickRatioDist
    ''' <summary>
    ''' Stays -1 until a tape is picked; OK refuses to close while either index is -1.
    ''' </summary>
    Public FirstTape As Integer = -1
    Public SecondTape As Integer = -1
    Dim grdDatasource As DataTable

    Dim RowSelectionCount As Integer = 0
    Public FirstTapeDescription As String = ""
    Public SecondTapeDescription As String = ""

    Public Sub New(ByVal dt As DataTable)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        grdDatasource = dt

        ' Binding comes before the column settings, because the columns being hidden and sized are
        ' the ones the binding creates.
        Me.grd.Sheets(0).DataSource = grdDatasource
        With grd.Sheets(0)
            .Columns(0).Visible = False
            .Columns(4).Visible = False
            .Columns(5).Visible = False
            .Columns(6).Visible = False
            For i As Integer = 1 To 10
                .Columns(i).Width = 80
            Next
            ' This loop runs after the previous one, so columns 9 and 10 end at width 35, not 80.
            For i As Integer = 9 To 48
                .Columns(i).Width = 35
            Next

        End With
    End Sub


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If FirstTape = -1 Or SecondTape = -1 Then
            common.doBalloon(MLString.ml_string(1567, "Must Select both tapes to Calculate Ratios"), 4)
            Exit Sub
        End If
        ' Column 7 holds the distance text shown in the labels; CInt throws if that cell isn't
        ' numeric.
        Dim fmax As Integer = CInt(grd.Sheets(0).GetText(FirstTape, 7))
        Dim smax As Integer = CInt(grd.Sheets(0).GetText(SecondTape, 7))
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub grd_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles grd.SelectionChanged
        ' The active row is the one just clicked, so it becomes the tape picked at this step.
        Dim activeRow As Integer = grd.Sheets(0).ActiveRowIndex
        RowSelectionCount = 0
        For i As Integer = 0 To grd.Sheets(0).Rows.Count - 1
            ' Only column 0 is tested, which is hidden, so this counts rows whose whole-row
            ' selection includes it.
            If grd.Sheets(0).IsSelected(i, 0) Then
                RowSelectionCount += 1
            End If
        Next
        ' Three or more rows reset both picks, labels and descriptions; with zero rows nothing
        ' changes, so earlier picks remain.
        If RowSelectionCount >= 3 Then
            common.doBalloon(MLString.ml_string(1568, "Select only 2 tapes from Low Distance to High!"), 4)
            grd.Sheets(0).ClearSelection()
            Me.FirstTape = -1
            Me.SecondTape = -1
            FirstTapeDescription = ""
            SecondTapeDescription = ""
            lblFirstTape.Text = MLString.ml_string(1569, "First Tape Distance: ")
            lblSecondTape.Text = MLString.ml_string(1570, "Second Tape Distance: ")
            Exit Sub
        Else
            ' Picking row 4 and then adding row 7 gives count 1 and then count 2, so FirstTape = 4
            ' and SecondTape = 7.
            Select Case RowSelectionCount
                Case 1
                    Me.FirstTape = activeRow
                    lblFirstTape.Text = MLString.ml_string(1569, "First Tape Distance: ") & grd.Sheets(0).GetText(Me.FirstTape, 7)
                    ' The description combines columns 1 to 4 and the distance in column 7, each
                    ' after a localized caption.
                    FirstTapeDescription = MLString.ml_string(1571, "1st Tape: ") & grd.Sheets(0).GetText(Me.FirstTape, 1) & MLString.ml_string(1572, "   Lane: ") & grd.Sheets(0).GetText(Me.FirstTape, 2) & MLString.ml_string(1573, " Date: ") & grd.Sheets(0).GetText(Me.FirstTape, 3) & MLString.ml_string(1574, " Time: ") & grd.Sheets(0).GetText(Me.FirstTape, 4) & MLString.ml_string(1575, " Distance: ") & grd.Sheets(0).GetText(Me.FirstTape, 7)

                Case 2
                    Me.SecondTape = activeRow
                    lblSecondTape.Text = MLString.ml_string(1570, "Second Tape Distance: ") & grd.Sheets(0).GetText(Me.SecondTape, 7)
                    SecondTapeDescription = MLString.ml_string(1576, "2nd Tape: ") & grd.Sheets(0).GetText(Me.SecondTape, 1) & MLString.ml_string(1572, "   Lane: ") & grd.Sheets(0).GetText(Me.SecondTape, 2) & MLString.ml_string(1573, " Date: ") & grd.Sheets(0).GetText(Me.SecondTape, 3) & MLString.ml_string(1574, " Time: ") & grd.Sheets(0).GetText(Me.SecondTape, 4) & MLString.ml_string(1575, " Distance: ") & grd.Sheets(0).GetText(Me.SecondTape, 7)
            End Select
        End If

    End Sub
End Class

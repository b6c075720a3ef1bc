''' <summary>
''' Shows the pattern download history kept in Patterns.xml in a spreadsheet grid and lets the user
''' export or erase it. Loading binds the XML's first table to the grid, and grouping then collapses
''' each new group. Printing writes the grid to an Excel file next to the program and opens it;
''' clearing deletes the XML so later loads show nothing.
''' </summary>
Public Class PatternHistory

    Private Sub PatternHistory_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim ds As New DataSet
        If System.IO.File.Exists(AppPath() & "Patterns.xml") = True Then
            ds.ReadXml(AppPath() & "Patterns.xml")
        End If
        ' When Patterns.xml is absent the DataSet has no tables, so Tables(0) throws and the empty
        ' Catch leaves the grid unbound.
        Try
            grd.Sheets(0).DataSource = ds.Tables(0)
            With grd.Sheets(0)
                .Columns(0).Width = 80
                .Columns(1).Width = 250
                .Columns(2).Width = 300
                ' Sorts by the third column in descending order.
                .SortRows(2, False, True)

            End With

        Catch ex As Exception

        End Try
    End Sub

    Private Sub grd_Grouped(sender As Object, e As EventArgs) Handles grd.Grouped
        Dim mySheetView As FarPoint.Win.Spread.FpSpread = CType(sender, FarPoint.Win.Spread.FpSpread)
        If (TypeOf mySheetView.ActiveSheet.Models.Data Is FarPoint.Win.Spread.Model.GroupDataModel) Then
            Dim gdm As FarPoint.Win.Spread.Model.GroupDataModel = CType(mySheetView.ActiveSheet.Models.Data, FarPoint.Win.Spread.Model.GroupDataModel)
            ' Each group row is collapsed after grouping, so only the group headers show at first.
            For i As Integer = 0 To mySheetView.ActiveSheet.RowCount - 1
                If gdm.IsGroup(i) Then
                    gdm.GetGroup(i).Expanded = False
                End If
            Next i
        End If

    End Sub

    Private Sub mnuPrint_Click(sender As Object, e As EventArgs) Handles mnuPrint.Click
        If DoQuestionBalloon(MLString.ml_string(1650, "Print Pattern Download History?")) = DialogResult.Yes Then
            Dim sFname As String = ""
            sFname = "PatternHistory.xls"
            Dim sPresentation As FarPoint.Excel.ExcelSaveFlags

            ' The export keeps the custom column headers and only the rows that pass the current
            ' filter.
            sPresentation = FarPoint.Excel.ExcelSaveFlags.SaveCustomColumnHeaders Or FarPoint.Excel.ExcelSaveFlags.SaveAsFiltered

            grd.SaveExcel(AppPath() & sFname, sPresentation)
            System.Diagnostics.Process.Start(AppPath() & sFname) 'Open Excel FIle
        End If

    End Sub

    Private Sub mnuClearPatternDownloadHistory_Click(sender As Object, e As EventArgs) Handles mnuClearPatternDownloadHistory.Click
        'Delete the File
        If DoQuestionBalloon("Clear Pattern Download History?  This will be Permanent!") = DialogResult.Yes Then
            ' File.Delete raises no error when the file is already gone.
            System.IO.File.Delete(AppPath() & "Patterns.xml")
            dsP.Clear()
            Me.Close()
        End If

    End Sub
End Class

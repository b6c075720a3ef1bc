' When the form loads, fills the grid from an Excel workbook, then resizes the first sheet.
Imports FarPoint.Win.Spread
Public Class ProductCalculator
    Private Sub Form3_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		grd.OpenExcel(AppPath() & "Product Calculator3.xlsx")
		' Set after OpenExcel so these counts replace the loaded workbook's own.
		grd.Sheets(0).ColumnCount = 17
		grd.Sheets(0).RowCount = 31
    End Sub

End Class

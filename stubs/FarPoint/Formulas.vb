' Stand-in for FarPoint Spread: the formulas of a sheet opened from a workbook, computed as the sheet's values change.
Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace FarPoint.Win.Spread
    Partial Public Class SheetView
        ''' <summary>Sets each formula cell to its result. The formulas are those the opened workbooks use:
        ''' numbers and A1 cell references joined by * and /, worked from left to right.</summary>
        Friend Sub Calculate()
            For Each c In Cells.Store.Values.Where(Function(x) x.mFormula IsNot Nothing)
                Dim parts = Regex.Split(c.mFormula, "([*/])")
                Dim v = Operand(parts(0))
                For i = 1 To parts.Length - 2 Step 2
                    v = If(parts(i) = "*", v * Operand(parts(i + 1)), v / Operand(parts(i + 1)))
                Next
                c.mValue = v
            Next
        End Sub

        ''' <summary>A number, or the value of the cell a reference such as B4 names (an empty cell is 0).</summary>
        Private Function Operand(text As String) As Double
            Dim m = Regex.Match(text.Trim(), "^([A-Z]+)([0-9]+)$")
            If Not m.Success Then Return Double.Parse(text, CultureInfo.InvariantCulture)
            Dim column = m.Groups(1).Value.Aggregate(0, Function(n, ch) n * 26 + AscW(ch) - AscW("A"c) + 1) - 1
            Return Val(ValueAt(CInt(m.Groups(2).Value) - 1, column))
        End Function
    End Class
End Namespace

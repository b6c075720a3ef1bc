''' <summary>
''' Typed DataSet of a pattern report: the graph forms fill one Pic row with the captured images
''' (JPEG/BMP bytes) and the pattern's figures, and C1ReportPreview binds its first table to
''' rptStandardReport.xml or rpt3DReport.xml, whose fields carry the same names.
''' </summary>
Public Class StandardReport
    Inherits DataSet

    Public ReadOnly Property Pic As New DataTable("Pic")

    Public Sub New()
        DataSetName = "StandardReport"
        For Each name As String In {"Overhead", "Composite", "Forward", "Reverse", "ArrowZone", "TrackZone"}
            Pic.Columns.Add(name, GetType(Byte()))
        Next
        For Each name As String In {"Notes", "Conditioner", "TransferType", "PatternName", "OilPerBoard", "PatternDistance",
                                    "TotalVolOil", "TotalBoardsCrossed", "ForwardOilTotal", "ForwardBoardsCrossed",
                                    "ReverseOilTotal", "ReverseBoardsCrossed", "ReverseDropBrush",
                                    "ReverseColor", "ForwardColor", "CombinedColor", "BuffColor"}
            Pic.Columns.Add(name, GetType(String))
        Next
        Tables.Add(Pic)
    End Sub
End Class

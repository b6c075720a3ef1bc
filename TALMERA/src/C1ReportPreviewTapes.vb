' Builds and previews a tape report: the constructor stores a dataset, a report kind and two image
' paths, and the Load handler reads them to load the report definition, bind data and pictures,
' then assigns its document to C1R.Document.
Imports C1.C1Report
Public Class C1ReportPreviewTapes
    Inherits System.Windows.Forms.Form
    Dim mds As DataSet = New DataSet
    Dim mReport As String
    Dim mChartPath As String
    Dim mTapesPath As String
    Sub New(ByVal ds As DataSet, ByVal ThisReport As String, ByVal ChartPath As String, ByVal TapesPath As String)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        mds = ds
        mChartPath = ChartPath
        mTapesPath = TapesPath
        mReport = ThisReport
    End Sub
    Private Sub C1ReportPreviewTapes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim rpt As C1Report = New C1.C1Report.C1Report()
        ' Any failure while loading or binding appears only as a message box, and C1R then gets no
        ' document.
        Try
            Select Case mReport
                Case "Standard"
                    rpt.Load(AppPath() + "rptTapeReport.xml", "rptStandardTapes")

                    ' Only the dataset's first table feeds the report.
                    rpt.DataSource.Recordset = mds.Tables(0)

                    rpt.Fields("Chart3D").Picture = mChartPath
                    rpt.Fields("Tapes").Picture = mTapesPath
                    C1R.Document = rpt.Document
                Case "3D"

            End Select
        Catch excpt As Exception
            'handle an exception here
            MsgBox(excpt.Message)
        End Try
    End Sub

End Class

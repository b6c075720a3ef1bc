' Shows the first table of a given DataSet in a C1 report preview, using a layout picked by a
' report name passed to the constructor. The constructor stores the data, four colours and that
' name. On Load, the matching XML layout is read from AppPath(), the data is bound, and the report
' is assigned as the Document of C1R.
Imports C1.C1Report
Imports C1.Win.C1Preview

Public Class C1ReportPreview

    Private mds As New DataSet
    Private mFwd As Color
    Private mRev As Color
    Private mComb As Color
    Private mBuff As Color
    Private mReport As String

    Public Sub New(ByVal ds As DataSet, ByVal Fwd As Color, ByVal Rev As Color, ByVal comb As Color, ByVal Buff As Color, ByVal ThisReport As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        mds = ds
        Me.mFwd = Fwd
        Me.mRev = Rev
        Me.mComb = comb
        Me.mBuff = Buff
        mReport = ThisReport

    End Sub

    Private Sub C1ReportPreview_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Dim _c1r As New C1.C1Report.C1Report

        Try
            ' Any name other than "Standard" or "3D" matches no Case, so nothing is loaded and the
            ' preview stays empty.
            Select Case mReport
                Case "Standard"
                    _c1r.Load(AppPath() + "rptStandardReport.xml", "rptStandardReport")
                    _c1r.DataSource.Recordset = mds.Tables(0)
                    ' These field names must exist in the layout file, or the line fails and goes
                    ' to the Catch.
                    _c1r.Fields("lblFwd").BackColor = Me.mFwd
                    _c1r.Fields("lblRev").BackColor = Me.mRev
                    _c1r.Fields("lblCom").BackColor = Me.mComb
                    _c1r.Fields("lblBuff").BackColor = Me.mBuff
                    Me.Invoke(Sub() C1R.Document = _c1r)
                Case "3D"
                    _c1r.Load(AppPath() + "rpt3DReport.xml", "rpt3DReport")
                    _c1r.DataSource.Recordset = mds.Tables(0)
                    Me.Invoke(Sub() C1R.Document = _c1r)
            End Select


        Catch ex As Exception
            ' Load failures, a missing field or a DataSet with no tables (Tables(0) throws) are
            ' shown in message boxes, and the form stays open.
            MsgBox(ex.Message)
            If ex.InnerException IsNot Nothing Then
                MsgBox(ex.InnerException.ToString)
            End If
        End Try

    End Sub

    Private Sub C1ReportPreview_Click(sender As Object, e As EventArgs) Handles Me.Click

    End Sub

End Class

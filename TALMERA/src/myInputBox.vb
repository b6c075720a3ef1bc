Public Class myInputBox
    Public Property BoxTitle As String
    Public Property InputResult As String

    Public Sub New(ByVal CurTitle As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Title.Text = CurTitle
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Blank or spaces-only input is ignored; the text is kept untrimmed.
        If Trim(txtResult.Text) <> "" Then
            InputResult = txtResult.Text
            Me.Close()
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' An empty InputResult tells the caller the box was cancelled.
        InputResult = ""
        Me.Close()
    End Sub

End Class

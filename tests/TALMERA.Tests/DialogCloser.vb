Imports System.Windows.Forms

''' <summary>
''' Answers the program's modal boxes while a test runs: every fMessageBox that shows is closed with
''' its default button (Yes/OK), and its text is kept in Messages.
''' </summary>
Public Class DialogCloser
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Private WithEvents mTimer As New Timer With {.Interval = 50, .Enabled = True}

    Private Sub mTimer_Tick(sender As Object, e As EventArgs) Handles mTimer.Tick
        For Each box In Application.OpenForms.OfType(Of fMessageBox)().Where(Function(f) f.Visible AndAlso f.AcceptButton IsNot Nothing).ToList()
            Messages.Add(box.Message)
            box.DialogResult = CType(box.AcceptButton, Button).DialogResult
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mTimer.Dispose()
    End Sub
End Class

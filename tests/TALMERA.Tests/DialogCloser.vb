Imports System.Windows.Forms

''' <summary>
''' Answers the program's modal boxes while a test runs: every fMessageBox that shows is closed with
''' its default button (Yes/OK), and a plain MsgBox (Mono's MessageBoxForm) is closed; their texts are
''' kept in Messages.
''' </summary>
Public Class DialogCloser
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Private WithEvents mTimer As New Timer With {.Interval = 50, .Enabled = True}

    Private ReadOnly mAnswered As New HashSet(Of Form)

    Public Sub New()
        ' The test's thread stands for the program's form thread, where the serial port's replies arrive.
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
    End Sub

    Private Sub mTimer_Tick(sender As Object, e As EventArgs) Handles mTimer.Tick
        For Each box In Application.OpenForms.OfType(Of fMessageBox)().Where(Function(f) f.Visible AndAlso f.AcceptButton IsNot Nothing AndAlso mAnswered.Add(f)).ToList()
            Messages.Add(box.Message)
            Dim answer = CType(box.AcceptButton, Button).DialogResult
            ' Answered on the box's own thread: a box shown on the PLC line's thread closed from here
            ' leaves Mono's X11 driver waiting for the window to go.
            box.BeginInvoke(Sub() box.DialogResult = answer)
        Next
        For Each box In Application.OpenForms.OfType(Of Form)().Where(Function(f) f.Visible AndAlso f.GetType().Name = "MessageBoxForm").ToList()
            Messages.Add(CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)))
            box.Close()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mTimer.Dispose()
    End Sub
End Class

' On load, runs an interactive update check owned by this form, then closes the form.
Option Explicit On
Option Strict On

Public Class CheckForUpdatesForm

    Private Sub CheckForUpdatesForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UpdateController1.UpdateInteractive(Me)
        Close()
    End Sub

End Class

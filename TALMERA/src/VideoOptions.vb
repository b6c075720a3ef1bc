Imports System
Imports System.Windows.Forms

Public Class VideoOptions
    ''' <summary>
    ''' Maps the checked radio button to the result the caller reads: download gives Yes, internet
    ''' gives No, and neither checked gives Cancel.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If rdDownload.Checked = True Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Yes
        ElseIf rdInternet.Checked = True Then
            Me.DialogResult = System.Windows.Forms.DialogResult.No
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub VideoOptions_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Both options start unchecked on every load, so pressing OK without a choice returns
        ' Cancel.
        rdInternet.Checked = False
        rdDownload.Checked = False
    End Sub
End Class

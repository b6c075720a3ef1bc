''' <summary>
''' Help > About: the program's name, version and copyright, from the assembly (My.Application.Info).
''' </summary>
Public Class frmAboutBox

    Private Sub frmAboutBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With My.Application.Info
            Text = "About " & .Title
            lblProductName.Text = .ProductName
            lblVersion.Text = ml_string(905, "version ") & .Version.ToString
            lblCopyright.Text = .Copyright
        End With
    End Sub

End Class

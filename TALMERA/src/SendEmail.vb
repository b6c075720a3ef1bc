Imports System.IO
''' <summary>
''' The PLC extractors' mail form: EmailPattern sending the extracted data and program files. A path
''' that is not a file (the forms pass "Path" for one not extracted yet) is left out.
''' </summary>
Public Class SendEmail
    Inherits EmailPattern

    Public Sub New(DataFilePath As String, ProgramFilePath As String)
        MyBase.New(If(File.Exists(DataFilePath), DataFilePath, ProgramFilePath))
        If File.Exists(DataFilePath) AndAlso File.Exists(ProgramFilePath) Then mSecondFilePath = ProgramFilePath
        Title.Text = "Email PLC Files"
        Label1.Text = "Files"
        lblPattternPath.Text = Path.GetFileName(lblPattternPath.Text) & If(mSecondFilePath Is Nothing, "", vbCrLf & Path.GetFileName(mSecondFilePath))
    End Sub

End Class

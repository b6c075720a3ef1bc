' Stands in for the Pantheon FileDownloader (Pantheon.Software.Networking): downloads a file into a
' folder through System.Net.WebClient, raising DownloadProgressChanged and DownloadCompleted on the
' calling thread before Download returns.
Imports System.IO
Imports System.Net

Namespace Pantheon.Software.Networking

    Public Class FileDownloadProgressChangedEventArgs
        Inherits EventArgs

        Public Sub New(progressPercentage As Integer)
            Me.ProgressPercentage = progressPercentage
        End Sub

        ''' <summary>0 to 100.</summary>
        Public ReadOnly Property ProgressPercentage As Integer
    End Class

    Public Class FileDownloadCompletedEventArgs
        Inherits EventArgs
    End Class

    Public Class FileDownloader
        Public Event DownloadProgressChanged(sender As Object, e As FileDownloadProgressChangedEventArgs)
        Public Event DownloadCompleted(sender As Object, e As FileDownloadCompletedEventArgs)

        ''' <summary>
        ''' Downloads url into folder (created when missing) under the last name of the url; returns
        ''' when done. A failed download throws and leaves no file.
        ''' </summary>
        Public Sub Download(url As String, folder As String)
            Dim name As String = Path.GetFileName(Uri.UnescapeDataString(New Uri(url).AbsolutePath))
            If name = "" Then Throw New ArgumentException("The address names no file: " & url, NameOf(url))
            Directory.CreateDirectory(folder)
            ' The program joins its paths with "\" (MONO_IOMAP maps them), so the same separator is kept.
            Dim sep As String = If(folder.Contains("\"), "\", Path.DirectorySeparatorChar.ToString())
            Dim target As String = If(folder.EndsWith(sep), folder, folder & sep) & name
            Try
                Using client As New WebClient(), source As Stream = client.OpenRead(url), sink As New FileStream(target, FileMode.Create)
                    Dim total As Long = -1
                    Long.TryParse(client.ResponseHeaders?("Content-Length"), total)
                    Dim buffer(81919) As Byte, done As Long = 0, shown As Integer = -1
                    Do
                        Dim n As Integer = source.Read(buffer, 0, buffer.Length)
                        If n = 0 Then Exit Do
                        sink.Write(buffer, 0, n)
                        done += n
                        Dim percent As Integer = If(total > 0, CInt(Math.Min(100, done * 100 \ total)), 0)
                        If percent <> shown Then
                            shown = percent
                            RaiseEvent DownloadProgressChanged(Me, New FileDownloadProgressChangedEventArgs(percent))
                        End If
                    Loop
                    If shown <> 100 Then RaiseEvent DownloadProgressChanged(Me, New FileDownloadProgressChangedEventArgs(100))
                End Using
            Catch
                File.Delete(target)
                Throw
            End Try
            RaiseEvent DownloadCompleted(Me, New FileDownloadCompletedEventArgs())
        End Sub
    End Class

End Namespace

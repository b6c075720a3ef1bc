Option Strict Off
Option Explicit On
Imports Pantheon.Software.Networking
Imports C1.C1Zip
Imports System.IO

Public Class frmHelp
    Private WithEvents FD As New FileDownloader
    Dim JPGDir As String = ""
    Dim wmvDir As String = ""
    ''' <summary>
    ''' VideoDescr and VideoWMV are parallel arrays of 41 slots (indices 0 to 40), so slot n holds
    ''' the description and the file name for the list item at index n.
    ''' </summary>
    Dim VideoDescr(40) As String
    Dim VideoWMV(40) As String

    Private Sub Play_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlay.Click
        ' Returns without doing anything when the list is empty or has no selection.
        If L.Items.Count = 0 OrElse L.SelectedIndex = -1 Then Return
        PlayVideo(VideoWMV(L.SelectedIndex))
    End Sub

    ''' <summary>
    ''' Finds an executable named after the file and starts it. It first looks in the help folder
    ''' under each root returned by AutoCD.DriveLetter; if no root has it, it downloads the file
    ''' under the base folder, unpacks it there and starts it.
    ''' </summary>
    Private Sub PlayVideo(ByVal File As String)
        Dim FileNames() As String = AutoCD.DriveLetter
        Dim found As Boolean = False
        Dim FL As Integer = File.Length
        ' The base folder is C:\ when its help folder exists there. Otherwise, or if the check
        ' throws, it is AppPath().
        Dim fp As String = "C:\"

        Try
            If Not IO.Directory.Exists(fp & "Northlane") Then
                fp = AppPath()
            End If
        Catch ex As Exception
            fp = AppPath()
        End Try
        Try
            ' Swaps the last three characters for "exe", so "intro.zip" becomes "intro.exe"; a
            ' name shorter than three characters throws and reaches the outer catch.
            Dim FileNm As String = File.Remove(FL - 3, 3) & "exe"
            For i As Integer = 0 To FileNames.Length - 1
                ' The first root that has the executable wins: it is started and the method
                ' returns.
                If IO.File.Exists(FileNames(i) & "Northlane\KOSIHelp\" & wmvDir & "\" & FileNm) Then
                    Diagnostics.Process.Start(FileNames(i) & "Northlane\KOSIHelp\" & wmvDir & "\" & FileNm)
                    found = True
                    Exit Sub
                Else
                    found = False
                End If
            Next
            If Not found Then
                Application.DoEvents()
                PBar.Visible = True
                Try
                    ' The code opens the downloaded file as an archive as soon as the Download
                    ' call returns.
                    FD.Download("http://downloads.example/KOSI/KOSIHelp/" & wmvDir & "/" & File, fp & "Northlane\KOSIHelp\" & wmvDir & "\")

                    Dim ZipF As New C1ZipFile
                    ZipF.Open(fp & "Northlane\KOSIHelp\" & wmvDir & "\" & File)
                    ' Only the first entry in the archive is used, and it is written out under the
                    ' executable name worked out above.
                    Dim Entry As C1ZipEntry = DirectCast(ZipF.Entries, List(Of C1ZipEntry))(0)
                    ZipF.Entries.Extract(Entry.FileName, fp & "Northlane\KOSIHelp\" & wmvDir & "\" & FileNm)

                    ' The archive is deleted after extraction, so only the executable stays in the
                    ' help folder.
                    If IO.File.Exists(fp & "Northlane\KOSIHelp\" & wmvDir & "\" & File) Then
                        IO.File.Delete(fp & "Northlane\KOSIHelp\" & wmvDir & "\" & File)
                    End If
                    Diagnostics.Process.Start(fp & "Northlane\KOSIHelp\" & wmvDir & "\" & FileNm)
                Catch ex As Exception
                    ' Failures while downloading or unpacking show the exception text. Failures
                    ' outside this block show the "Requires Internet Connection" message instead.
                    MsgBox(ex.Message)
                End Try
            End If
        Catch ex As Exception
            MsgBox(ml_string(1587, "Requires Internet Connection"), MsgBoxStyle.Exclamation, "KOSI")
        End Try
    End Sub

    Private Sub FD_DownloadCompleted(ByVal sender As Object, ByVal e As FileDownloadCompletedEventArgs) Handles FD.DownloadCompleted
        doBalloon(ml_string(1474, "Download Complete!"), 3)
        PBar.Visible = False
    End Sub

    Private Sub FD_DownloadProgressChanged(ByVal sender As Object, ByVal e As FileDownloadProgressChangedEventArgs) Handles FD.DownloadProgressChanged
        ' The bar is shown just before the download starts and hidden again when the completed
        ' event fires.
        PBar.Value = e.ProgressPercentage
    End Sub

    ''' <summary>
    ''' Rebuilds the list for the chosen machine. Line n of the "_exe" file pairs with line n of the
    ''' "_Descr" file, so both files must keep the same order and hold at most 41 lines each.
    ''' </summary>
    Private Sub cboMachines_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMachines.SelectedIndexChanged
        L.Items.Clear()
        Dim S As String
        Dim I As Integer

        ' Clears every slot so that nothing from the previous machine stays paired with the new
        ' list.
        For I = 0 To 40
            VideoDescr(I) = ""
            VideoWMV(I) = ""
        Next

        ' Only indices 0 and 1 load anything; any other index leaves the list empty.
        Select Case cboMachines.SelectedIndex
            Case 0
                'Common
                JPGDir = "Help_jpg\Common_jpg"
                wmvDir = "Common"
                Dim IST As New StreamReader(AppPath() & "Common_exe.txt")
                Dim j As Integer = 0
                Do
                    S = IST.ReadLine
                    If S Is Nothing Then Exit Do
                    VideoWMV(j) = S
                    j += 1
                Loop Until S Is Nothing
                IST.Close()
                Dim IST1 As New StreamReader(AppPath() & "Common_Descr.txt")
                Dim i1 As Integer = 0
                Do
                    S = IST1.ReadLine
                    If S Is Nothing Then Exit Do
                    VideoDescr(i1) = S
                    i1 += 1
                    L.Items.Add(S)
                Loop Until S Is Nothing
                IST1.Close()

            Case 1
                'Kustodian
                JPGDir = "Help_jpg\Kustodian_jpg"
                wmvDir = "Kustodian"
                Dim IST2 As New StreamReader(AppPath() & "Kustodian_exe.txt")
                Dim j As Integer = 0
                Do
                    S = IST2.ReadLine
                    If S Is Nothing Then Exit Do
                    VideoWMV(j) = S
                    j += 1
                Loop Until S Is Nothing
                IST2.Close()
                Dim IST3 As New StreamReader(AppPath() & "Kustodian_Descr.txt")
                Dim i1 As Integer = 0
                Do
                    S = IST3.ReadLine
                    If S Is Nothing Then Exit Do
                    VideoDescr(i1) = S
                    i1 += 1
                    L.Items.Add(S)
                Loop Until S Is Nothing
                IST3.Close()
        End Select
    End Sub

    Private Sub L_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles L.SelectedIndexChanged
        Dim NewFileName As String
        Dim K As Integer

        Try
            If L.SelectedIndex = -1 Then Exit Sub
            btnPlay.Enabled = True
            K = VideoWMV(L.SelectedIndex).Length
            ' The preview image takes the stored file name with its extension changed, so
            ' "intro.zip" becomes "intro.jpg", and loads it from JPGDir under AppPath().
            NewFileName = VideoWMV(L.SelectedIndex).Remove(K - 3, 3) & "jpg"
            lblDescription.Text = VideoDescr(L.SelectedIndex)
            Picture.Load(AppPath() & JPGDir & "\" & NewFileName)
            ' The Downloader entry disables Play and marks its description as a separate
            ' application.
            If NewFileName = "Downloader.jpg" Then
                btnPlay.Enabled = False
                lblDescription.Text &= " Separate Application"
            Else
                btnPlay.Enabled = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmHelp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Setting the index fires cboMachines_SelectedIndexChanged, so the first list is loaded as
        ' soon as the form opens.
        cboMachines.SelectedIndex = 0
    End Sub
End Class

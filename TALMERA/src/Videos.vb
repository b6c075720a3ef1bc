Imports System
Imports System.IO
Imports System.Linq
Imports System.Windows.Forms
Imports Pantheon.Software.Networking

Public Class Videos
    ''' <summary>
    ''' Downloader whose DownloadCompleted and DownloadProgressChanged events drive PBar through the
    ''' two handlers below.
    ''' </summary>
    Private WithEvents FD As New FileDownloader
    ''' <summary>
    ''' Image folder under AppPath for the selected machine, set in cboMachines_SelectedIndexChanged
    ''' and used when a list item is selected.
    ''' </summary>
    Dim JPGDir As String = ""
    ''' <summary>
    ''' Machine folder name inserted into every local and FTP video path built in PlayVideo.
    ''' </summary>
    Dim wmvDir As String = ""
    ''' <summary>
    ''' Parallel arrays indexed by list position, with 41 slots (0 to 40); VideoWMV holds file
    ''' names, VideoDescr the matching descriptions.
    ''' </summary>
    Dim VideoDescr(40) As String
    Dim VideoWMV(40) As String
    Private Sub Play_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlay.Click
        ' Plays only when the list has items and one is selected, since SelectedIndex is used
        ' directly as the array index.
        If L.Items.Count <> 0 AndAlso L.SelectedIndex <> -1 Then
            PlayVideo(VideoWMV(L.SelectedIndex))
        End If
    End Sub
    Private Sub PlayVideo(ByVal File As String)
        ' Paths are built by plain concatenation, so a letter such as "D:\" gives
        ' "D:\Jalmeria\KOSIVideos\Standard\qrp\clip.wmv".
        Dim Letter() As String = AutoCD.DriveLetter
        Dim FileFound As Boolean = False
        Dim Path As String
        ' The download target is C:\ when C:\Jalmeria already exists, otherwise AppPath; an error
        ' while checking also falls back to AppPath.
        Path = "C:\"
        Try
            If Not System.IO.Directory.Exists(Path + "Jalmeria") Then
                Path = common.AppPath
            End If
        Catch ex As Exception
            Path = common.AppPath
        End Try
        Try
            Dim iIndex As Integer
            ' Each drive letter is tried in order and the first one holding the file is opened
            ' with its default handler, leaving the method at once.
            For iIndex = 0 To Letter.Length - 1
                If System.IO.File.Exists(Letter(iIndex) & "Jalmeria\KOSIVideos\" & wmvDir & "\qrp\" & File) = True Then
                    System.Diagnostics.Process.Start(Letter(iIndex) + "Jalmeria\KOSIVideos\" & wmvDir & "\qrp\" & File)
                    FileFound = True
                    Exit Sub
                Else
                    FileFound = False
                End If
            Next
            ' Reached only when no drive had the file, so the user chooses between downloading it
            ' and opening it online.
            If FileFound = False Then
                ' The dialog sets its own DialogResult before closing, and that value is read back
                ' here once ShowDialog returns.
                VideoOptions.ShowDialog()
                Dim resp As DialogResult = VideoOptions.DialogResult
                Application.DoEvents()
                ' Yes means the download option: the file goes into the same Jalmeria\KOSIVideos
                ' folder layout under Path, and that local path is then opened.
                If resp = System.Windows.Forms.DialogResult.Yes Then
                    PBar.Visible = True

                    FD.Download("ftp://ftp.videos.example/TALMERA2010/KOSIVideos/" + wmvDir + "/qrp/" + File, Path + "Jalmeria\KOSIVideos\" & wmvDir & "\qrp\")

                    System.Diagnostics.Process.Start(Path + "Jalmeria\KOSIVideos\" + wmvDir + "\qrp\" + File)
                ElseIf resp = System.Windows.Forms.DialogResult.No Then
                    System.Diagnostics.Process.Start("ftp://ftp.videos.example/TALMERA2010/KOSIVideos/" + wmvDir + "/qrp/" + File)
                End If
            End If

        Catch ex As Exception
            ' Any exception in the search, download or launch ends up here and shows the same
            ' connection message.
            MsgBox(MLString.ml_string(1587, "Requires Internet Connection"), MsgBoxStyle.Exclamation, "KOSI")
            Exit Sub
        End Try
    End Sub

    Private Sub FD_DownloadCompleted(sender1 As Object, e As FileDownloadCompletedEventArgs) Handles FD.DownloadCompleted
        ' Raised by FD when a download finishes; the bar shown in PlayVideo is hidden again.
        MessageBox.Show(MLString.ml_string(1474, "Download Complete!"))
        PBar.Visible = False
    End Sub

    Private Sub FD_DownloadProgressChanged(sender1 As Object, e As FileDownloadProgressChangedEventArgs) Handles FD.DownloadProgressChanged
        ' Copies the downloader's percentage straight into the bar, so the bar is expected to keep
        ' its range of 0 to 100.
        PBar.Value = e.ProgressPercentage
    End Sub

    Private Sub cboMachines_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboMachines.SelectedIndexChanged
        ' Clears the list and both arrays first, so entries from the previously selected machine
        ' cannot remain at higher indexes.
        L.Items.Clear()
        Dim ln As String
        For i As Integer = 0 To 40
            VideoDescr(i) = ""
            VideoWMV(i) = ""
        Next

        ' Each machine index picks a folder pair and two text files read line by line: the first
        ' gives video file names, the second descriptions, and line n of each must belong to the
        ' same video.
        Select Case cboMachines.SelectedIndex
            Case 0
                JPGDir = "Kustodian_jpg"
                wmvDir = "Kustodian"
                Dim F As New StreamReader(common.AppPath & "Kustodian_wmv.txt") 'Read From File
                Dim wmvIndex As Integer = 0
                Do
                    ln = F.ReadLine
                    ' Stops at end of file so that Nothing is never stored in the array.
                    If ln Is Nothing Then Exit Do
                    VideoWMV(wmvIndex) = ln
                    wmvIndex += 1
                Loop Until ln Is Nothing
                F.Close()
                Dim F2 As New StreamReader(common.AppPath & "KustodianVideoDescr.txt")
                Dim descrIndex As Integer = 0
                Do
                    ln = F2.ReadLine
                    If ln Is Nothing Then Exit Do
                    VideoDescr(descrIndex) = ln
                    descrIndex += 1
                    ' Descriptions are added to the list in file order, which keeps a list index
                    ' equal to the array index used by Play_Click and L_SelectedIndexChanged.
                    Me.L.Items.Add(ln)
                Loop Until ln Is Nothing
                F2.Close()
            ' Same reading pattern as case 0, with this machine's folder and file names.
            Case 1
                JPGDir = "KPlus_jpg"
                wmvDir = "Kustodianplus"
                Dim F As New StreamReader(common.AppPath & "KPlus_wmv.txt") 'Read From File
                Dim wmvIndex As Integer = 0
                Do
                    ln = F.ReadLine
                    If ln Is Nothing Then Exit Do
                    VideoWMV(wmvIndex) = ln
                    wmvIndex += 1
                Loop Until ln Is Nothing
                F.Close()
                Dim F2 As New StreamReader(common.AppPath & "KPLusVideoDescr.txt")
                Dim descrIndex As Integer = 0
                Do
                    ln = F2.ReadLine
                    If ln Is Nothing Then Exit Do
                    VideoDescr(descrIndex) = ln
                    descrIndex += 1
                    Me.L.Items.Add(ln)
                Loop Until ln Is Nothing
                F2.Close()
            ' Same reading pattern as case 0, with this machine's folder and file names.
            Case 2
                JPGDir = "ION_jpg"
                wmvDir = "KustodianION"
                Dim F As New StreamReader(common.AppPath & "ION_wmv.txt") 'Read From File
                Dim wmvIndex As Integer = 0
                Do
                    ln = F.ReadLine
                    If ln Is Nothing Then Exit Do
                    VideoWMV(wmvIndex) = ln
                    wmvIndex += 1
                Loop Until ln Is Nothing
                F.Close()
                Dim F2 As New StreamReader(common.AppPath & "ION_Descr.txt")
                Dim descrIndex As Integer = 0
                Do
                    ln = F2.ReadLine
                    If ln Is Nothing Then Exit Do
                    VideoDescr(descrIndex) = ln
                    descrIndex += 1
                    Me.L.Items.Add(ln)
                Loop Until ln Is Nothing
                F2.Close()
            ' Same reading pattern as case 0, with this machine's folder and file names.
            Case 3
                JPGDir = "Standard_jpg"
                wmvDir = "Standard"
                Dim F As New StreamReader(common.AppPath & "Standard_wmv.txt") 'Read From File
                Dim wmvIndex As Integer = 0
                Do
                    ln = F.ReadLine
                    If ln Is Nothing Then Exit Do
                    VideoWMV(wmvIndex) = ln
                    wmvIndex += 1
                Loop Until ln Is Nothing
                F.Close()
                Dim F2 As New StreamReader(common.AppPath & "Standard_Descr.txt")
                Dim descrIndex As Integer = 0
                Do
                    ln = F2.ReadLine
                    If ln Is Nothing Then Exit Do
                    VideoDescr(descrIndex) = ln
                    descrIndex += 1
                    Me.L.Items.Add(ln)
                Loop Until ln Is Nothing
                F2.Close()
            ' Same reading pattern as case 0, with this machine's folder and file names.
            Case 4
                JPGDir = "PSMB_jpg"
                wmvDir = "PSMB"
                Dim F As New StreamReader(common.AppPath & "PSMB_wmv.txt") 'Read From File
                Dim wmvIndex As Integer = 0
                Do
                    ln = F.ReadLine
                    If ln Is Nothing Then Exit Do
                    VideoWMV(wmvIndex) = ln
                    wmvIndex += 1
                Loop Until ln Is Nothing
                F.Close()
                Dim F2 As New StreamReader(common.AppPath & "PSMB_Descr.txt")
                Dim descrIndex As Integer = 0
                Do
                    ln = F2.ReadLine
                    If ln Is Nothing Then Exit Do
                    VideoDescr(descrIndex) = ln
                    descrIndex += 1
                    Me.L.Items.Add(ln)
                Loop Until ln Is Nothing
                F2.Close()
            ' Same reading pattern as case 0, with this machine's folder and file names.
            Case 5
                JPGDir = "PSMC_jpg"
                wmvDir = "PSMC"
                Dim F As New StreamReader(common.AppPath & "PSMC_wmv.txt") 'Read From File
                Dim wmvIndex As Integer = 0
                Do
                    ln = F.ReadLine
                    If ln Is Nothing Then Exit Do
                    VideoWMV(wmvIndex) = ln
                    wmvIndex += 1
                Loop Until ln Is Nothing
                F.Close()
                Dim F2 As New StreamReader(common.AppPath & "PSMC_Descr.txt")
                Dim descrIndex As Integer = 0
                Do
                    ln = F2.ReadLine
                    If ln Is Nothing Then Exit Do
                    VideoDescr(descrIndex) = ln
                    descrIndex += 1
                    Me.L.Items.Add(ln)
                Loop Until ln Is Nothing
                F2.Close()
            ' Same reading pattern as case 0, with this machine's folder and file names.
            Case 6
                JPGDir = "Walker_jpg"
                wmvDir = "Walker"
                Dim F As New StreamReader(common.AppPath & "Walker_wmv.txt") 'Read From File
                Dim wmvIndex As Integer = 0
                Do
                    ln = F.ReadLine
                    If ln Is Nothing Then Exit Do
                    VideoWMV(wmvIndex) = ln
                    wmvIndex += 1
                Loop Until ln Is Nothing
                F.Close()
                Dim F2 As New StreamReader(common.AppPath & "WalkerVideoDescr.txt")
                Dim descrIndex As Integer = 0
                Do
                    ln = F2.ReadLine
                    If ln Is Nothing Then Exit Do
                    VideoDescr(descrIndex) = ln
                    descrIndex += 1
                    Me.L.Items.Add(ln)
                Loop Until ln Is Nothing
                F2.Close()
        End Select

    End Sub

    Private Sub L_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles L.SelectedIndexChanged
        Try
            If L.SelectedIndex <> -1 Then

                btnPlay.Enabled = True
                ' The image name comes from the video name by replacing its last three characters:
                ' "intro.wmv" has length 9, Remove(6, 3) leaves "intro.", and adding "jpg" gives
                ' "intro.jpg".
                Dim Length As Integer = VideoWMV(L.SelectedIndex).Length
                ' An entry shorter than three characters, such as an empty slot, makes Remove
                ' throw before the description is set.
                Dim Pic As String = VideoWMV(L.SelectedIndex).Remove(Length - 3, 3) & "jpg"
                lblDescription.Text = VideoDescr(L.SelectedIndex)
                ' Loads the preview from AppPath, then the machine's image folder, then the
                ' derived name.
                Picture.Load(common.AppPath & JPGDir & "\" & Pic)
            End If
        Catch ex As Exception
            ' A missing image or a bad entry is ignored; the Play button stays enabled and the
            ' description may already be shown.
            Exit Sub
        End Try
    End Sub
End Class

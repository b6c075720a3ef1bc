Imports System.Threading

''' <summary>
''' Lets the user pick a manual model and opens it from a local drive, the web, or a download.
''' </summary>
Public Class frmSelectIONManual
    ''' <summary>
    ''' Background thread that shows the modal Wait dialog while a download runs, so the dialog does
    ''' not block btnOK_Click.
    ''' </summary>
    Dim mWait As Thread
    ''' <summary>
    ''' Text handed to the Wait dialog by DoWait; set before the thread starts.
    ''' </summary>
    Dim mMessage As String
    Private WithEvents FD As New Pantheon.Software.Networking.FileDownloader
    ''' <summary>
    ''' Runs on mWait; ShowDialog blocks this thread until the dialog closes or the thread is
    ''' stopped.
    ''' </summary>
    Private Sub DoWait()
        'Open the Wait form and show the custom message
        With New Wait
            .CustomText = mMessage
            .ShowDialog()
        End With
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim sDrives As String()
        Dim i As Integer
        ' Download target root: C:\ if a Jalmeria folder exists there, otherwise AppPath(), also
        ' used when the existence check throws.
        Dim Appath As String = "C:\"
        sDrives = AutoCD.DriveLetter

        Try
            If Not System.IO.Directory.Exists(Appath & "Jalmeria") Then
                Appath = AppPath()
            End If
        Catch ex As Exception
            Appath = AppPath()
        End Try

        ' Model A: the first drive from AutoCD.DriveLetter that holds the HTML index is opened; if
        ' none does, the online copy opens instead.
        If chkModelA.Checked = True Then
            For i = 0 To sDrives.Length - 1
                If System.IO.File.Exists(sDrives(i) & "Jalmeria\KOSIManuals\KustodianION\Ion\index.htm") = True Then
                    common.manualsfound = True
                    Process.Start(sDrives(i) & "Jalmeria\KOSIManuals\KustodianION\Ion\index.htm")
                    Me.Close()
                    Exit Sub
                End If
            Next
            Me.Close()
            Process.Start("http://www.jalmeria.example/KOSI/KOSIManuals/KustodianION/Ion/index.htm")
            Exit Sub
        Else
            ' Model B: manualsfound is reset on every miss, but a hit exits the sub, so after the
            ' loop it is False only when no drive held the PDF.
            For i = 0 To sDrives.Length - 1
                If System.IO.File.Exists(sDrives(i) & "Jalmeria\KOSIManuals\KustodianION\ION_b\Operators_Manual_Kustodian_Ion_2_10.pdf") Then
                    common.manualsfound = True
                    ' A failure to launch the PDF is reported with a message box instead of
                    ' propagating.
                    Try
                        Me.Close()
                        Process.Start(sDrives(i) & "Jalmeria\KOSIManuals\KustodianION\ION_b\Operators_Manual_Kustodian_Ion_2_10.pdf")
                    Catch ex As Exception
                        MsgBox("ION Model B manual requires Adobe Acrobat Reader")
                        Me.Close()
                    End Try
                    Exit Sub
                Else
                    common.manualsfound = False
                End If
            Next
            If common.manualsfound = False Then
                Dim vo As New VideoOptions
                vo.Text = "Manual Options"
                vo.gbVideo.Text = "Select an Option"
                vo.ShowDialog()
                Dim answer As DialogResult
                ' Yes downloads the PDF to the local folder and opens it, No opens the remote file
                ' directly, and any other result does nothing.
                answer = vo.DialogResult
                Application.DoEvents()

                If answer = Windows.Forms.DialogResult.Yes Then
                    PBar.Visible = True
                    Application.DoEvents()
                    mMessage = "Downloading Manual Please Wait"
                    ' Starts the wait dialog on its own thread so this handler can go on to start
                    ' the download.
                    mWait = New Thread(AddressOf Me.DoWait)
                    mWait.Start()
                    FD.Download("ftp://www.jalmeria.example/MachineManual/Operators_Manual_Kustodian_Ion_2_10.pdf", Appath & "Jalmeria\KOSIManuals\KustodianION\ION_b")
                    Process.Start(Appath & "Jalmeria\KOSIManuals\KustodianION\ION_b\Operators_Manual_Kustodian_Ion_2_10.pdf")
                ElseIf answer = Windows.Forms.DialogResult.No Then
                    Process.Start("ftp://www.jalmeria.example/MachineManual/Operators_Manual_Kustodian_Ion_2_10.pdf")
                End If
            End If
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub FD_DownloadCompleted(ByVal sender As Object, ByVal e As Pantheon.Software.Networking.FileDownloadCompletedEventArgs) Handles FD.DownloadCompleted
        ' Stops the wait-dialog thread, reports completion, hides the progress bar and closes the
        ' form.
        mWait.Abort()
        doBalloon(MLString.ml_string(1474, "Download Complete!"), 3)
        PBar.Visible = False
        Me.Close()
    End Sub

    Private Sub FD_DownloadProgressChanged(ByVal sender As Object, ByVal e As Pantheon.Software.Networking.FileDownloadProgressChangedEventArgs) Handles FD.DownloadProgressChanged
        ' ProgressPercentage goes straight into the bar, so it must stay within PBar's range.
        PBar.Value = e.ProgressPercentage
    End Sub
End Class

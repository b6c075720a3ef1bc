' Moves pattern text files between a Windows Mobile device's pattern folder and the desktop
' application's Patterns folder over RAPI. On load the form only checks for a device. cmdSend then
' connects, fills list L with the device's .txt files and fills list L2 with the desktop's .txt
' files, keeping each desktop file's full path in Patterns at the same index as its L2 item.
' Selecting in one list clears the other list's selection and enables only the matching transfer
' button. Each transfer reloads the list for the side that received the file.
Imports OpenNETCF.Desktop.Communication
Public Class TalmeRaMobileTransferPatterns

    ''' <summary>
    ''' Created in ConnectPocketPC; declared WithEvents so a device disconnect reaches
    ''' myrapi_RAPIDisconnected, which disposes it and closes the form.
    ''' </summary>
    Private WithEvents myrapi As RAPI

    ''' <summary>
    ''' Full desktop paths, parallel to the L2 list and filled from index 0, growing past 500 as needed.
    ''' </summary>
    Dim Patterns(499) As String
    ''' <summary>
    ''' Next free slot in Patterns and the count of L2 items. Callers reset it to 0 along with
    ''' clearing L2, so Patterns indexes stay aligned with L2 indexes.
    ''' </summary>
    Dim index As Integer = 0
    Dim msg As String = ""

#Region "Pocket PC Connection"

    ''' <summary>
    ''' MsgBox returns a MsgBoxResult, which is never 0, so the prompt is shown at most once and the
    ''' function returns False after it is dismissed. An exception from DevicePresent falls through
    ''' to True. The Load handler ignores the result either way.
    ''' </summary>
    Private Function ConnectPocketPC() As Boolean

        msg = ml_string(918, "Please connect your device to your PC using ActiveSync, or Windows Mobile Device Center")

        myrapi = New RAPI
        Try
            L.Items.Clear()
            While myrapi.DevicePresent = False
                If MsgBox(msg, MsgBoxStyle.Critical, "KOSI") <> 0 Then
                    Return False
                End If
            End While
        Catch ex As Exception
            'Do nothing
        End Try

        Return True
    End Function

    Private Sub frmTransferPatterns_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConnectPocketPC()
    End Sub

    Private Sub GetPocketPatterns()

        Dim fileList As FileList
        Dim fileEntry As FileInformation

        Try
            L.Items.Clear()
            ' Connect shows a prompt and retries once if the first attempt fails; any error it
            ' throws is swallowed by the outer Catch, leaving L empty.
            Connect()

            Try
                fileList = myrapi.EnumFiles("\Program Files\TalmeRaMobile\Patterns\*.txt")
                For Each fileEntry In fileList
                    L.Items.Add(fileEntry.FileName)
                Next
            Catch ex As Exception
                ' The same enumeration is tried once more; if it fails again, L keeps whatever was
                ' added before the failure.
                Try
                    fileList = myrapi.EnumFiles("\Program Files\TalmeRaMobile\Patterns\*.txt")
                    For Each fileEntry In fileList
                        L.Items.Add(fileEntry.FileName)
                    Next
                Catch ex2 As Exception
                End Try
            End Try

        Catch ex As Exception

        End Try

    End Sub

    Private Sub TransferSelectedFilePocketToDesk()
        Dim Status = False

        With SaveFile
            .InitialDirectory = AppPath() & "Patterns"
            .RestoreDirectory = True
            .Filter = ml_string(1375, "txt files (*.txt)|*.txt")
            .FilterIndex = 1
            ' The desktop file name defaults to the device file name selected in L.
            .FileName = L.Text
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                Status = True
            Else
                Status = False
                Exit Sub
            End If

            Try
                ' Cancel has already exited the Sub, so Status is True here, and the copy
                ' overwrites an existing desktop file.
                myrapi.CopyFileFromDevice(.FileName, "\Program Files\TalmeRaMobile\Patterns\" & L.Text, Status)
            Catch ex As Exception
                Try
                    myrapi.CopyFileFromDevice(.FileName, "\Program Files\TalmeRaMobile\Patterns\" & L.Text, Status)
                Catch ex2 As Exception
                    msg = ml_string(1376, "Patterns cannot be found on the storage card")
                    MessageBoxEx.Show(msg, "", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information, Windows.Forms.MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
                End Try
            End Try

        End With
    End Sub

    Private Sub TransferSelectedFileDeskToPocket()
        Try
            ' This lookup works because ListPatterns adds a path to Patterns and a name to L2 at
            ' the same index. The device copy keeps the desktop file name and overwrites any
            ' existing file.
            myrapi.CopyFileToDevice(Patterns(L2.SelectedIndex), "\Program Files\TalmeRaMobile\Patterns\" & L2.Text, True)
        Catch ex As Exception
            Try
                myrapi.CopyFileToDevice(Patterns(L2.SelectedIndex), "\Program Files\TalmeRaMobile\Patterns\" & L2.Text, True)
            Catch ex2 As Exception
                MessageBoxEx.Show(ex2.Message, "", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information, Windows.Forms.MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
            End Try
        End Try
    End Sub

#End Region

    Private Sub Connect()
        myrapi.Connect()
        If Not myrapi.Connected Then
            msg = ml_string(1372, "Please connect your device to your PC using ActiveSync.") & vbCr & ml_string(1377, "Before clicking  Connect To PDA.")
            MessageBoxEx.Show(msg, "", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information, Windows.Forms.MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
            myrapi.Connect()
        End If
    End Sub

    ''' <summary>
    ''' Selections are kept mutually exclusive, so only one transfer direction is enabled at a time.
    ''' </summary>
    Private Sub L_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles L.Click
        If L.Text <> "" Then
            btnPocketToDesk.Enabled = True
            btnDeskToPocket.Enabled = False
            L2.SelectedIndex = -1
        End If
    End Sub

    Private Sub L2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles L2.Click
        If L2.Text <> "" Then
            btnPocketToDesk.Enabled = False
            btnDeskToPocket.Enabled = True
            L.SelectedIndex = -1
        End If
    End Sub

    Private Sub myrapi_RAPIDisconnected() Handles myrapi.RAPIDisconnected
        myrapi.Dispose()
        ' Closing the form also runs frmGetPatterns_Closing, which disposes myrapi again inside a
        ' Try.
        Me.Close()
    End Sub

    Private Sub ListPatterns(ByVal Folder As String)
        Dim filesThatIWant As String() = (IO.Directory.GetFiles(AppPath() & Folder))

        ' Every path is written to Patterns(index), but index advances only for .txt files, so the
        ' next file overwrites a skipped one. For files a.dat then b.txt, both go to slot 0, then
        ' index becomes 1.
        For Each f As String In filesThatIWant
            ' The array grows one slot at a time once more than 500 entries are stored.
            If index > Patterns.GetUpperBound(0) Then ReDim Preserve Patterns(index)
            Patterns(index) = f
            Dim pos1 As Integer = f.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1
            ' With no dot, LastIndexOf gives -1, so pos2 is 0 and the whole path is compared. The
            ' comparison is case-sensitive, so "X.TXT" is left out.
            Dim pos2 As Integer = f.LastIndexOf(".") + 1
            Dim FileExtension As String = f.Substring(pos2)
            If FileExtension = "txt" Then
                Dim str1 As String = f.Substring(pos1)
                L2.Items.Add(str1)
                index += 1
            End If
        Next
    End Sub

    Private Sub mnuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblHelp.Click
        msg = ml_string(1378, "This form is used to Transfer Patterns Between Pocket KOSI and Desktop KOSI.") & vbCr & ml_string(1379, "Click on [Connect to Pocket KOSI] to bring up a list of Patterns from both KOSI's.") & vbCr & ml_string(1380, "Click on a Pattern to Transfer") & vbCr & ml_string(1381, "Click on [>>] or [<<] to Transfer the Pattern.")
        MessageBoxEx.Show(msg, "", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information, Windows.Forms.MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
    End Sub

    Private Sub btnPocketToDesk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPocketToDesk.Click

        If L.SelectedIndex = -1 Then
            doBalloon("Select a Pattern", 4)
            Exit Sub
        End If

        TransferSelectedFilePocketToDesk()

        ' The desktop list is rebuilt from scratch so the newly saved file appears and the
        ' Patterns indexes restart at 0.
        L2.Items.Clear()
        index = 0
        ListPatterns("Patterns")
    End Sub

    Private Sub btnDeskToPocket_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeskToPocket.Click

        If L2.SelectedIndex = -1 Then
            doBalloon("Select a Pattern", 4)
            Exit Sub
        End If

        TransferSelectedFileDeskToPocket()
        GetPocketPatterns()
    End Sub

    Private Sub frmGetPatterns_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            myrapi.Dispose()
            myrapi = Nothing
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reloads both lists: the device side through a fresh RAPI connection, the desktop side from
    ''' the application's Patterns folder.
    ''' </summary>
    Private Sub cmdSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSend.Click
        L2.Items.Clear()
        index = 0
        GetPocketPatterns()
        ListPatterns("Patterns")
    End Sub

End Class

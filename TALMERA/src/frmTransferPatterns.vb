' Lets the user copy pattern text files between a Windows Mobile device, reached through RAPI, and
' the desktop application's Patterns folder. L lists the .txt names found in a Patterns folder on
' the device's SD Card or Storage Card. L2 lists the .txt files in the desktop folder, and their
' full paths are kept in Patterns at the same row index. Clicking a row in one list clears the
' other list's selection and enables only the matching direction button. Each transfer tries the
' SD Card path first, falls back to Storage Card, and then reloads the list on the receiving side.
Imports System.IO
Imports OpenNETCF.Desktop.Communication

Public Class frmTransferPatterns
    ''' <summary>
    ''' Created in ConnectPocketPC when the form loads; WithEvents lets the RAPIDisconnected handler
    ''' close the form when the device drops.
    ''' </summary>
    Private WithEvents myrapi As RAPI
    ''' <summary>
    ''' Holds desktop paths aligned with L2 rows, growing past 500 as needed. index must be reset to 0 whenever L2 is
    ''' cleared.
    ''' </summary>
    Dim Patterns(499) As String
    ''' <summary>
    ''' Number of rows added to L2 so far, which is also the next free slot in Patterns.
    ''' </summary>
    Dim index As Integer = 0
    ''' <summary>
    ''' Shared message buffer reused by every prompt on the form.
    ''' </summary>
    Dim msg As String = ""

    Private Function ConnectPocketPC() As Boolean
        msg = MLString.ml_string(918, "Please connect your device to your PC using ActiveSync, or Windows Mobile Device Center")
        myrapi = New RAPI
        ' Polls DevicePresent until the device appears; any exception raised while waiting is
        ' swallowed and the method falls through to return True.
        Try
            L.Items.Clear()
            Do Until myrapi.DevicePresent
                If MsgBox(msg, vbCritical, "KOSI") Then
                    Return False
                End If
            Loop
        Catch ex As Exception
        End Try
        Return True
    End Function
    Private Sub frmTransferPatterns_Load(sender As Object, e As EventArgs) Handles Me.Load
        ConnectPocketPC()
    End Sub
    Private Sub GetPocketPatterns()
        Try
            Dim item As FileInformation
            L.Items.Clear()
            ' Connect must succeed before EnumFiles can reach the device; clearing L first means a
            ' failed listing leaves it empty.
            Call Connect()
            Try
                ' SD Card is tried first, then Storage Card. If both enumerations throw, the error
                ' goes to the outer handler, which also catches failures outside them, such as
                ' Connect.
                For Each item In myrapi.EnumFiles("\SD Card\Patterns\*.txt")
                    L.Items.Add(item.FileName)
                Next
            Catch ex As Exception
                Try
                    For Each item In myrapi.EnumFiles("\Storage Card\Patterns\*.txt")
                        L.Items.Add(item.FileName)
                    Next
                Catch e As Exception
                    Throw
                End Try
            End Try
        Catch ex As Exception
            msg = "The folder \SD Card\Patterns\ or \Storage Card\Patterns\ Does NOT Exist" + Chr(13) + MLString.ml_string(920, "Pocket KOSI is NOT Installed")
            MessageBoxEx.Show(msg, "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1,
                                  fMessageBox.enuLanguage.English, fMessageBox.enuBeepSounds.A, "")
            Exit Sub
        End Try
    End Sub

    Private Sub TransferSelectedFilePocketToDesk()
        Dim success As Boolean = False
        With SaveFile
            ' The save dialog opens in the same desktop Patterns folder that ListPatterns reads,
            ' and suggests the name selected in L.
            .InitialDirectory = AppPath() & "Patterns"
            .RestoreDirectory = True
            .Filter = MLString.ml_string(1375, "txt files (*.txt)|*.txt")
            .FilterIndex = 1
            .FileName = L.Text

            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                success = True    'overwrite file if it exists
            Else
                success = False
                ' Cancelling leaves before any copy is attempted.
                Exit Sub
            End If

            Try
                ' The dialog's chosen path is the local target, and the L name is looked for on
                ' the device. success is True at this point and is passed as the overwrite flag.
                myrapi.CopyFileFromDevice(.FileName, "\SD Card\Patterns\" + L.Text, success)
            Catch ex As Exception
                Try
                    myrapi.CopyFileFromDevice(.FileName, "\Storage Card\Patterns\" + L.Text, success)
                Catch e As Exception
                    ' Reached only after both card paths have thrown.
                    msg = MLString.ml_string(1376, "Patterns cannot be found on the storage card")
                    MessageBoxEx.Show(msg, "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1,
                                  fMessageBox.enuLanguage.English, fMessageBox.enuBeepSounds.A, "")
                End Try
            End Try
        End With
    End Sub

    Private Sub TransferSelectedFileDeskToPocket()
        Try
            ' Looks up the full path by the L2 row. This relies on ListPatterns keeping Patterns
            ' in row order. If both card paths fail, a message is shown.
            myrapi.CopyFileToDevice(Patterns(L2.SelectedIndex), "\SD Card\Patterns\" + L2.Text, True)
        Catch ex As Exception
            Try
                myrapi.CopyFileToDevice(Patterns(L2.SelectedIndex), "\Storage Card\Patterns\" + L2.Text, True)
            Catch e As Exception
                msg = "The pattern could not be copied to the device"
                MessageBoxEx.Show(msg, "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1,
                                  fMessageBox.enuLanguage.English, fMessageBox.enuBeepSounds.A, "")
            End Try
        End Try
    End Sub

    Private Sub Connect()
        ' Tries once; if still not connected it prompts and tries one more time. The second
        ' attempt is not checked here, so a failure surfaces later as an exception in
        ' GetPocketPatterns.
        myrapi.Connect()
        If Not myrapi.Connected Then
            msg = MLString.ml_string(1372, "Please connect your device to your PC using ActiveSync.") + Chr(13) +
            MLString.ml_string(1377, "Before clicking  Connect To PDA.")
            MessageBoxEx.Show(msg, "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1,
                                  fMessageBox.enuLanguage.English, fMessageBox.enuBeepSounds.A, "")
            myrapi.Connect()
        End If
    End Sub

    Private Sub L_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles L.Click
        ' Clicks on empty space are ignored. Selecting a device file enables only Pocket-to-Desk
        ' and clears L2's selection, so a stale L2 row can't drive the other transfer.
        If L.Text <> "" Then
            btnPocketToDesk.Enabled = True
            btnDeskToPocket.Enabled = False
            L2.SelectedIndex = -1
        End If
    End Sub
    Private Sub L2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles L2.Click
        ' Mirror of L_Click: a desktop row enables only Desk-to-Pocket and clears L's selection.
        If L2.Text <> "" Then
            btnPocketToDesk.Enabled = False
            btnDeskToPocket.Enabled = True
            L.SelectedIndex = -1
        End If
    End Sub
    Private Sub myrapi_RAPIDisconnected() Handles myrapi.RAPIDisconnected
        ' A dropped connection disposes RAPI and closes the form rather than leaving a dead
        ' session open.
        myrapi.Dispose()
        Me.Close()
    End Sub
    Private Sub ListPatterns(ByVal Folder As String)
        Dim paths() As String = Directory.GetFiles(AppPath() & Folder)
        Dim fn As String
        Dim ext As String
        Dim nameStart As Integer
        Dim extStart As Integer
        For Each File As String In paths
            ' Past the initial 500 slots (0 to 499), the array grows by one slot at a time while
            ' keeping the stored paths.
            If index > Patterns.GetUpperBound(0) Then ReDim Preserve Patterns(index)
            ' Every path is stored, but index advances only for .txt files, so a non-txt path is
            ' overwritten by the next file. With a.txt, b.bak, c.txt: Patterns(0)=a.txt,
            ' Patterns(1)=b.bak, then Patterns(1)=c.txt, and index ends at 2, matching the two L2
            ' rows.
            Patterns(index) = File
            nameStart = File.LastIndexOf(Path.DirectorySeparatorChar) + 1
            extStart = File.LastIndexOf(".") + 1
            ext = File.Substring(extStart)
            ' The name is the text after the last separator and the extension is the text after
            ' the last dot. The comparison is exact and case-sensitive, so a name like x.TXT is
            ' not listed.
            If ext = "txt" Then
                fn = File.Substring(nameStart)
                L2.Items.Add(fn)
                index += 1
            End If
        Next
    End Sub

    Private Sub mnuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblHelp.Click

        msg = MLString.ml_string(1378, "This form is used to Transfer Patterns Between Pocket KOSI and Desktop KOSI.") & Chr(13) &
        MLString.ml_string(1379, "Click on [Connect to Pocket KOSI] to bring up a list of Patterns from both KOSI's.") & Chr(13) &
        MLString.ml_string(1380, "Click on a Pattern to Transfer") & Chr(13) &
        MLString.ml_string(1381, "Click on [>>] or [<<] to Transfer the Pattern.")

        MessageBoxEx.Show(msg, "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1,
                                  fMessageBox.enuLanguage.English, fMessageBox.enuBeepSounds.A, "")
    End Sub

    Private Sub btnPocketToDesk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPocketToDesk.Click
        Call TransferSelectedFilePocketToDesk()
        L2.Items.Clear()
        ' Reset together with clearing L2, so the rebuilt list starts again at Patterns(0).
        index = 0
        ListPatterns("Patterns")
    End Sub

    Private Sub btnDeskToPocket_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeskToPocket.Click
        Call TransferSelectedFileDeskToPocket()
        ' Re-reads the device folder so the copied file appears in L; this reconnects and clears L
        ' first.
        Call GetPocketPatterns()
    End Sub

    Private Sub frmGetPatterns_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Any exception from Dispose is swallowed, so closing still goes ahead if the disconnect
        ' handler has already disposed the object.
        Try
            myrapi.Dispose()
            myrapi = Nothing
        Catch ex As Exception
        End Try
    End Sub
    Private Sub cmdSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSend.Click
        ' Rebuilds both lists: L from the device, then L2 and Patterns from the desktop folder
        ' after resetting index.
        L2.Items.Clear()
        index = 0
        GetPocketPatterns()
        ListPatterns("Patterns")
    End Sub

End Class

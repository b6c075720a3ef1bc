' Handles application start and shutdown. At startup it migrates saved settings once when the
' upgrade flag is set, starts a background thread that builds a fixed tree of folders under a
' Jalmeria root, applies the saved language as the UI culture, and may block on an update-check
' dialog. At shutdown it saves settings when configured and then ends the process. Two helpers,
' one moving pending pattern files into Patterns and one resetting file attributes, append names
' directly to common.AppPath(), so that path must end with a backslash.
Option Explicit On

Imports System.Globalization

Namespace My
    Partial Friend Class MyApplication

        Private Sub MyApplication_Shutdown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shutdown
            ' Settings are written only when SaveMySettingsOnExit is on; End then stops execution
            ' immediately, so any saving has to happen before it.
            If Me.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
            End
        End Sub

        Private Sub MyApplication_Startup( _
         ByVal sender As Object, _
         ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs _
         ) Handles Me.Startup

            ' Clearing the flag and saving right away stops Upgrade from running again on the next
            ' launch; without the Save the flag would only persist if settings happened to be
            ' saved on exit.
            If My.Settings.VersionUpgrade Then
                My.Settings.Upgrade()
                My.Settings.VersionUpgrade = False
                My.Settings.Save()
            End If

            ' Folder creation runs on its own thread so startup does not wait on disk access;
            ' nothing here joins the thread, so later code cannot assume the folders already
            ' exist.
            Dim t As New System.Threading.Thread(AddressOf CreateVideoDirectories)
            'If make video directories fails it will throw an exception
            '"Access is denied"
            t.Start()
            My.Application.DoEvents()

            ' common.Lang must be a valid culture name such as "en-US", or the CultureInfo
            ' constructor throws during startup. Only this thread's UI culture changes, so
            ' resource lookups follow it while number and date formatting keep the current
            ' culture.
            common.Lang = My.Settings.Lang
            common.SelectedCulture = New CultureInfo(common.Lang)
            System.Threading.Thread.CurrentThread.CurrentUICulture = common.SelectedCulture

            ' Any stored value other than "0" shows the update dialog modally, so startup pauses
            ' here until the user closes it.
            If (MySettings.Default.CheckForUpdate <> "0") Then
                Dim ICheckForUpdateForm As New CheckForUpdatesForm()
                ICheckForUpdateForm.ShowDialog()
            End If
        End Sub

        Private Sub CheckForTempPatternsFolder()
            Dim PatternFolder As String = common.AppPath()
            ' Plain concatenation, e.g. AppPath "D:\App\" gives "D:\App\TempPatterns"; a path
            ' without the trailing backslash would give "D:\AppTempPatterns".
            Dim TempPatternFolder As String = PatternFolder & "TempPatterns"
            If IO.Directory.Exists(TempPatternFolder) Then
                Dim TempPatternFiles As String()
                TempPatternFiles = IO.Directory.GetFiles(TempPatternFolder)
                For Each PatternFile As String In TempPatternFiles
                    ' Keeps only the file name, e.g. "D:\App\TempPatterns\a.pat" yields "a.pat",
                    ' which is then rebuilt under both folders.
                    Dim index As Int32 = PatternFile.LastIndexOf("\") + 1
                    Dim File As String = PatternFile.Substring(index)
                    ' An existing pattern is never overwritten; its temp copy just stays in
                    ' TempPatterns. The Patterns folder must already exist or Move throws.
                    If Not IO.File.Exists(PatternFolder & "Patterns\" & File) Then
                        IO.File.Move(TempPatternFolder & "\" & File, PatternFolder & "Patterns\" & File)
                    End If
                Next
            End If
        End Sub


        ''' <summary>
        ''' Tries C:\Jalmeria first and falls back to AppPath on any exception. Only the root
        ''' creation is guarded. Failures in the fallback or the subfolders are not caught.
        ''' </summary>
        Private Sub CreateVideoDirectories()
            ' After the Try block str holds either "C:\" or the AppPath fallback, and every
            ' subfolder below is built from that same prefix.
            Dim str As String = "C:\"
            Try
                If Not IO.Directory.Exists("C:\Jalmeria") Then
                    IO.Directory.CreateDirectory(str & "Jalmeria")
                End If
            Catch ex As Exception
                str = common.AppPath()
                'Access to path is denied
                If Not IO.Directory.Exists(str & "Jalmeria") Then
                    IO.Directory.CreateDirectory(str & "Jalmeria")
                End If
            End Try
            ' Each subfolder uses the same check-then-create pair; CreateDirectory also creates
            ' missing parents, so a child here would still be made even if its parent's block were
            ' removed.
            If Not IO.Directory.Exists(str & "Jalmeria\KOSIVideos") Then
                IO.Directory.CreateDirectory(str & "Jalmeria\KOSIVideos")
            End If

            If Not IO.Directory.Exists(str & "Jalmeria\KOSIManuals") Then
                IO.Directory.CreateDirectory(str & "Jalmeria\KOSIManuals")
            End If
            If Not IO.Directory.Exists(str & "Jalmeria\KOSIHelp") Then
                IO.Directory.CreateDirectory(str & "Jalmeria\KOSIHelp")
            End If
            If Not IO.Directory.Exists(str & "Jalmeria\KOSIVideos\Kustodian") Then
                IO.Directory.CreateDirectory(str & "Jalmeria\KOSIVideos\Kustodian")
            End If
            If Not IO.Directory.Exists(str & "Jalmeria\KOSIVideos\KustodianION") Then
                IO.Directory.CreateDirectory(str & "Jalmeria\KOSIVideos\KustodianION")
            End If
            If Not IO.Directory.Exists(str & "Jalmeria\KOSIVideos\Kustodianplus") Then
                IO.Directory.CreateDirectory(str & "Jalmeria\KOSIVideos\Kustodianplus")
            End If
            If Not IO.Directory.Exists(str & "Jalmeria\KOSIVideos\PSMB") Then
                IO.Directory.CreateDirectory(str & "Jalmeria\KOSIVideos\PSMB")
            End If
            If Not IO.Directory.Exists(str & "Jalmeria\KOSIVideos\PSMC") Then
                IO.Directory.CreateDirectory(str & "Jalmeria\KOSIVideos\PSMC")
            End If
            If Not IO.Directory.Exists(str & "Jalmeria\KOSIVideos\Standard") Then
                IO.Directory.CreateDirectory(str & "Jalmeria\KOSIVideos\Standard")
            End If
            If Not IO.Directory.Exists(str & "Jalmeria\KOSIVideos\Walker") Then
                IO.Directory.CreateDirectory(str & "Jalmeria\KOSIVideos\Walker")
            End If
            ' Each video group gets its own qrp subfolder, one per group created above.
            If Not IO.Directory.Exists(str & "Jalmeria\KOSIVideos\Kustodian\qrp") Then
                IO.Directory.CreateDirectory(str & "Jalmeria\KOSIVideos\Kustodian\qrp")
            End If
            If Not IO.Directory.Exists(str & "Jalmeria\KOSIVideos\KustodianION\qrp") Then
                IO.Directory.CreateDirectory(str & "Jalmeria\KOSIVideos\KustodianION\qrp")
            End If
            If Not IO.Directory.Exists(str & "Jalmeria\KOSIVideos\Kustodianplus\qrp") Then
                IO.Directory.CreateDirectory(str & "Jalmeria\KOSIVideos\Kustodianplus\qrp")
            End If
            If Not IO.Directory.Exists(str & "Jalmeria\KOSIVideos\PSMB\qrp") Then
                IO.Directory.CreateDirectory(str & "Jalmeria\KOSIVideos\PSMB\qrp")
            End If
            If Not IO.Directory.Exists(str & "Jalmeria\KOSIVideos\PSMC\qrp") Then
                IO.Directory.CreateDirectory(str & "Jalmeria\KOSIVideos\PSMC\qrp")
            End If
            If Not IO.Directory.Exists(str & "Jalmeria\KOSIVideos\Standard\qrp") Then
                IO.Directory.CreateDirectory(str & "Jalmeria\KOSIVideos\Standard\qrp")
            End If
            If Not IO.Directory.Exists(str & "Jalmeria\KOSIVideos\Walker\qrp") Then
                IO.Directory.CreateDirectory(str & "Jalmeria\KOSIVideos\Walker\qrp")
            End If
            ' Help folders mirror the video groups plus a Common folder and a KustodianWalker
            ' folder that has no video counterpart.
            If Not IO.Directory.Exists(str & "Jalmeria\KOSIHelp\Common") Then
                IO.Directory.CreateDirectory(str & "Jalmeria\KOSIHelp\Common")
            End If
            If Not IO.Directory.Exists(str & "Jalmeria\KOSIHelp\Kustodian") Then
                IO.Directory.CreateDirectory(str & "Jalmeria\KOSIHelp\Kustodian")
            End If
            If Not IO.Directory.Exists(str & "Jalmeria\KOSIHelp\KustodianION") Then
                IO.Directory.CreateDirectory(str & "Jalmeria\KOSIHelp\KustodianION")
            End If
            If Not IO.Directory.Exists(str & "Jalmeria\KOSIHelp\Kustodianplus") Then
                IO.Directory.CreateDirectory(str & "Jalmeria\KOSIHelp\Kustodianplus")
            End If
            If Not IO.Directory.Exists(str & "Jalmeria\KOSIHelp\KustodianWalker") Then
                IO.Directory.CreateDirectory(str & "Jalmeria\KOSIHelp\KustodianWalker")
            End If
            If Not IO.Directory.Exists(str & "Jalmeria\KOSIHelp\PSMB") Then
                IO.Directory.CreateDirectory(str & "Jalmeria\KOSIHelp\PSMB")
            End If
            If Not IO.Directory.Exists(str & "Jalmeria\KOSIHelp\PSMC") Then
                IO.Directory.CreateDirectory(str & "Jalmeria\KOSIHelp\PSMC")
            End If
            If Not IO.Directory.Exists(str & "Jalmeria\KOSIHelp\Standard") Then
                IO.Directory.CreateDirectory(str & "Jalmeria\KOSIHelp\Standard")
            End If
            ' Manual folders are only these three, unlike the video and help trees.
            If Not IO.Directory.Exists(str & "Jalmeria\KOSIManuals\KustodianWalker") Then
                IO.Directory.CreateDirectory(str & "Jalmeria\KOSIManuals\KustodianWalker")
            End If
            If Not IO.Directory.Exists(str & "Jalmeria\KOSIManuals\WalkerIONModelC") Then
                IO.Directory.CreateDirectory(str & "Jalmeria\KOSIManuals\WalkerIONModelC")
            End If
            If Not IO.Directory.Exists(str & "Jalmeria\KOSIManuals\WalkerIONModelD") Then
                IO.Directory.CreateDirectory(str & "Jalmeria\KOSIManuals\WalkerIONModelD")
            End If
        End Sub

        Private Sub SetAttributes()
            Dim j As Integer
            ' Only files directly in AppPath and those one level down in its immediate subfolders
            ' are reset; anything nested deeper keeps its attributes. Setting Normal clears flags
            ' such as read-only and hidden.
            Dim sfiles() As String = IO.Directory.GetFiles(common.AppPath())
            'Set all the files to the normal attribute
            For j = 0 To sfiles.Length - 1
                IO.File.SetAttributes(sfiles(j), IO.FileAttributes.Normal)
            Next
            ' directory name 
            Dim dirname() As String = IO.Directory.GetDirectories(common.AppPath())
            'Set all the files to the normal attribute that 
            'reside inside any folder
            For Each folder As String In dirname
                Dim strfiles() As String = IO.Directory.GetFiles(folder)
                For Each file As String In strfiles
                    IO.File.SetAttributes(file, IO.FileAttributes.Normal)
                Next
            Next
        End Sub

    End Class
End Namespace

' Hosts the application's pages as MDI children in one main window, shapes the menu to the machine
' type in My.Settings.MT, and routes each menu click to a page, dialog, help topic, manual or web
' page. Startup runs when Shown raises LoadCompleted, whose handler loads patterns, sets the
' culture, creates folders, builds the menu and opens Home. Pages go through openfromIntance,
' which first closes the page held in frmDialog. Most handlers read MT as a Machine, a
' MachineAndModel or a plain number to pick a form variant. Manual downloads share FD, PBar and a
' wait dialog on the mWait thread.
Imports System.Globalization
Imports System.Threading
Imports TALMERA.Jalmeria
Imports System.IO
Imports System.ComponentModel
Imports OmronDriver131

''' <summary>
''' Keeps one current page in frmDialog. Menu handlers either replace that page through
''' openfromIntance or show a modal dialog on top of it, which leaves frmDialog unchanged.
''' </summary>
Public Class MdiMain
#Region "Custom Events and Methods"
    ''' <summary>
    ''' Thread that runs DoWait during a manual download. It is started in OpenElectronicManual and
    ''' aborted in FD_DownloadCompleted, and only the most recently started thread is held here.
    ''' </summary>
    Private mWait As Thread
    ''' <summary>
    ''' Caption for the wait dialog. It is set before mWait starts because DoWait reads it on the
    ''' new thread when it builds the dialog.
    ''' </summary>
    Private mMessage As String

    ''' <summary>
    ''' Raised from MdiMain_Shown so that the slow startup work in MdiMain_LoadCompleted runs after
    ''' the window has first been displayed.
    ''' </summary>
    Private Event LoadCompleted()
    Private mThoughtWare As String = ""
#End Region
    Private m_ChildFormNumber As Integer = 0
    ''' <summary>
    ''' Signature matching openfromIntance, including its ByRef form argument.
    ''' </summary>
    Delegate Sub ManageForms(ByRef F As Form)
    ''' <summary>
    ''' Calling OpenForm(x) invokes openfromIntance(x) through this delegate.
    ''' mnuAdvancedDesigner_Click, mnuAdvancedClassicDesignerMicsPerLoad_Click and
    ''' mnuSubKosiSettings_Click use it in place of the direct call.
    ''' </summary>
    Public OpenForm As New ManageForms(AddressOf openfromIntance)
    ''' <summary>
    ''' The page currently hosted. It is assigned only after Show succeeds and is cleared by
    ''' closeCurrentForm, so it is Nothing while no page is open or after a failed Show.
    ''' </summary>
    Public frmDialog As Form
    ''' <summary>
    ''' Runs on the mWait thread. It builds a new Wait dialog with the current mMessage and blocks
    ''' that thread in ShowDialog until the dialog closes or FD_DownloadCompleted aborts the thread.
    ''' A fresh Wait instance is created on each run, so each download gets its own dialog.
    ''' </summary>
    Private Sub DoWait()
        Dim localWait = New Wait With {.CustomText = mMessage}
        localWait.ShowDialog()
    End Sub
    ''' <summary>
    ''' Replaces the current page. It closes and disposes the old one, places the new one at the
    ''' top-left of the MDI client area at a fixed 1012 by 665 size, shows it, and records it in
    ''' frmDialog. Callers pass a newly constructed form each time.
    ''' </summary>
    Public Sub openfromIntance(ByRef frmIntance As Form)
        ' The old page is disposed before the new one is shown. If Show then fails, no page
        ' remains open and frmDialog stays Nothing.
        closeCurrentForm()
        ' Setting MdiParent before Show makes the page open inside this window rather than as a
        ' top-level window.
        frmIntance.MdiParent = Me
        frmIntance.Top = 0
        frmIntance.Left = 0
        ' Height and width are set here and then pinned by equal minimum and maximum sizes, so the
        ' user cannot resize the page. Changing the size means changing all three places.
        frmIntance.Height = 665

        frmIntance.Width = 1012
        frmIntance.MinimumSize = New Size(1012, 665)
        frmIntance.MaximumSize = New Size(1012, 665)

        ' Manual start position keeps the Top and Left of 0 set above; the default placement for
        ' MDI children would cascade the page instead.
        frmIntance.StartPosition = FormStartPosition.Manual
        ' Any exception from Show is reported in a message box that holds only the exception text,
        ' and the page is not recorded in frmDialog.
        Try
            frmIntance.Show()
            frmDialog = frmIntance
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Does nothing when no page is open. Close, Dispose and clearing the field happen in that
    ''' order, so a second call is harmless and openfromIntance never reuses a disposed page.
    ''' </summary>
    Public Sub closeCurrentForm()
        If Not frmDialog Is Nothing Then
            frmDialog.Close()
            frmDialog.Dispose()
            frmDialog = Nothing
        End If
    End Sub

#Region "Custom Menu"
    ''' <summary>
    ''' Startup work, run once after the first Shown event on the UI thread. The order matters:
    ''' patterns are loaded first, then the window is placed, the culture is set, folders are
    ''' ensured, the menu is built from the machine type, and Home becomes the first page last. This
    ''' handler catches no exceptions, so one such as a missing PressReport.rtf stops the remaining
    ''' steps.
    ''' </summary>
    Private Sub MdiMain_LoadCompleted() Handles Me.LoadCompleted
        'Load Patterns Local and in Memory
        common.OpenPatternsDataset()
        ' s is still the empty default rectangle when it is passed, so GetBounds returns the
        ' bounds of the screen that contains the point 0,0.
        Dim s As Rectangle = Screen.GetBounds(s)
        ' Centers the window horizontally on that screen. The Double quotient is rounded to an
        ' Integer with banker's rounding: a 1366-pixel screen and a 1021-pixel window give 172.5,
        ' which becomes 172.
        Me.Left = (s.Width - Me.Width) / 2
        Me.Top = 0
        ' Switches the UI thread to en-US formatting. Code that ran before this call, including
        ' the pattern load above, used the original culture.
        IsComma()
        ' The report template is copied only when the Reports folder is created. If the folder
        ' already exists without PressReport.rtf, nothing is copied, and if the source file is
        ' missing, File.Copy throws.
        If Directory.Exists(common.AppPath & "Reports") = False Then
            Directory.CreateDirectory(common.AppPath & "Reports")
            File.Copy(common.AppPath & "PressReport.rtf", common.AppPath & "Reports\PressReport.rtf")
        End If
        ' The Tapes folder is created only when absent. CreateDirectory also succeeds if the
        ' folder appears between the check and the call.
        If Directory.Exists(common.AppPath & "Tapes") = False Then
            Directory.CreateDirectory(common.AppPath & "Tapes")
        End If

        ' The menu is built before Home opens, so Home appears with the machine-specific menu
        ' already in place.
        DoSystemMenu()
        Dim sndSound As New sound
        sndSound.PlaySoundFile(common.AppPath & "kazi.wav")
        ' Lets pending window messages, such as painting, run before Home is constructed and
        ' shown.
        Application.DoEvents()

        openfromIntance(New Home)
    End Sub

    ''' <summary>
    ''' Shown fires only the first time the form is displayed. DoEvents first processes pending
    ''' paint messages, so the window is drawn before the LoadCompleted handler runs synchronously
    ''' on the same thread.
    ''' </summary>
    Private Sub MdiMain_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Application.DoEvents()
        RaiseEvent LoadCompleted()
    End Sub

    ''' <summary>
    ''' MdiChildren returns an array copy, so disposing each child inside the loop does not disturb
    ''' the iteration. Children are handled before the main form disposes itself.
    ''' </summary>
    Private Sub MdiMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        For Each cf As Form In Me.MdiChildren
            cf.Dispose()
            cf.Close()
        Next
        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Shared downloader for every manual download. WithEvents lets the Handles clauses of
    ''' FD_DownloadCompleted and FD_DownloadProgressChanged bind to this one instance.
    ''' </summary>
    Private WithEvents FD As New Pantheon.Software.Networking.FileDownloader

    ''' <summary>
    ''' Sets only the current thread's formatting culture, not its UI culture, so numbers format
    ''' with a period as the decimal separator. It does nothing when the culture is already en-US,
    ''' and a culture such as de-DE is replaced.
    ''' </summary>
    Private Sub IsComma()
        If CultureInfo.CurrentCulture.Name <> "en-US" Then
            Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        End If
    End Sub
    Private Sub SetAttributes()

        For Each s As String In Directory.GetFiles(common.AppPath) 'set within the top directory.
            File.SetAttributes(s, FileAttributes.Normal)
        Next
        For Each s As String In Directory.GetDirectories(common.AppPath) 'set within the top directory.
            For Each g As String In Directory.GetFiles(s)
                File.SetAttributes(g, FileAttributes.Normal)
            Next
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds the title and menu from My.Settings.MT. It first puts most items into a common
    ''' default state and then turns on what each machine family uses, so a second run after MT
    ''' changes clears most items of the previous machine. Items set only inside the cases, such as
    ''' mnuLIVEKEYPAD, mnuInterActiveDesigner, the Visible state of mnuMoveMachine and
    ''' mnuStartMachine, and the three test items, are not reset here and keep their designer value
    ''' or their value from an earlier run.
    ''' </summary>
    Sub DoSystemMenu()
        Dim mstr As String
        Dim mMach As Machine
        ' The same MT setting is read three ways: as the machine family from Machines.GetMachine,
        ' as a MachineAndModel by direct cast, and as a plain Integer for the range checks below.
        mMach = Machines.GetMachine(My.Settings.MT)
        Dim mm As MachineAndModel = CType(My.Settings.MT, MachineAndModel)
        Dim mMachNumber As Integer = My.Settings.MT
        ' The window title combines a fixed prefix with the model string for the numeric MT value.
        mstr = "Jalmeria KOSI 2011 - " & Machines.EnumToMachineAndModelString(mMachNumber)
        Me.Text = mstr

        ' Shown only when the Brush setting equals Y exactly; under the default binary comparison
        ' a lowercase y hides it. The WalkerTC and IONTC case below hides it whatever Brush holds.
        mnuPatternWizard.Visible = (My.Settings.Brush = "Y")
        ' Leaves mnuJalmeriaUtilies with no sub-items, so clicking it only shows the balloon in
        ' mnuJalmeriaUtilies_Click.
        Do Until mnuJalmeriaUtilies.DropDownItems.Count = 0
            ' Removing index 0 repeatedly until the count is zero empties the collection without
            ' the index shifting that a forward loop would meet.
            mnuJalmeriaUtilies.DropDownItems.RemoveAt(0)
        Loop
        ' Default state: these items are hidden, and only the cases below turn on what a family
        ' supports. A machine family with no case keeps this state.
        mnuKlothSettings.Visible = False
        mnu7DayPlanner.Visible = False
        mnuSystemSettingsKUST.Visible = False
        mnuSystemSettingsKPKIO.Visible = False
        mnuSystemSettingsKWalker.Visible = False
        mnuWalkSettings.Visible = False
        mnuLaneTapes.Visible = False
        mnuMachineDateTime.Visible = False
        mnuProductCalculator.Visible = False
        mnuAutoProgramSelect.Visible = False
        mnuSystemControlSettings.Visible = False
        mnuSystemMonitored.Visible = False
        mnuCleaning.Visible = False
        mnuDistanceBufferDuster.Visible = False
        ' Move and Start are enabled and Turn Settings is disabled by default; only certain
        ' KustodianWalker models change these.
        mnuMoveMachine.Enabled = True
        mnuStartMachine.Enabled = True
        mnuTURNSETTINGS.Enabled = False
        mnuMachineErrors.Visible = False
        mnuMachineUsage.Visible = False
        mnuWalkSettingsTC.Visible = False
        mnuPATTERNGLOBALSETTINGS.Visible = False
        mnuReadWriteAllPatterns.Visible = False
        ' Captions are restored here as fixed strings. The caption of mnuWalkSetup, changed in the
        ' KustodianWalker case, is not restored.
        mnuPATTERNGLOBALSETTINGS.Text = "PATTERN GLOBAL SETTINGS"
        mnuAdvancedClassicDesignerMicsPerLoad.Visible = False
        mnuAdvancedClassicDesignerMicsPerLoad.Text = "ADVANCED CLASSIC DESIGNER MICS PER LOAD"
        ' Each case only adds to or adjusts the defaults above. A Machine value with no case
        ' leaves the default menu.
        Select Case mMach
            ' Both TC families hide the design wizard, interactive designer and keypad, and show
            ' the planner, error, usage, global settings, read-write and cloth items.
            Case Machine.WalkerTC, Machine.IONTC
                mnuPatternWizard.Visible = False
                mnuInterActiveDesigner.Visible = False
                mnuLIVEKEYPAD.Visible = False
                mnuMachineDateTime.Visible = False
                mnuProductCalculator.Visible = True
                mnuMachineErrors.Visible = True
                mnu7DayPlanner.Visible = True
                mnuMachineUsage.Visible = True
                mnuPATTERNGLOBALSETTINGS.Visible = True
                mnuReadWriteAllPatterns.Visible = True
                mnuKlothSettings.Visible = True
                ' The TC walk settings item appears only on WalkerTC; IONTC keeps it hidden.
                If mMach = Machine.WalkerTC Then
                    mnuWalkSettingsTC.Visible = True
                End If
                ' Model numbers 203 to 208 and 253 to 257, inclusive, also get the mics-per-load
                ' designer and the date and time item. For example 205 shows both, and 209 shows
                ' neither.
                Select Case mm
                    Case 203 To 208, 253 To 257
                        mnuAdvancedClassicDesignerMicsPerLoad.Visible = True
                        mnuMachineDateTime.Visible = True

                End Select
            ' Kustodian uses its own system settings item, mnuSystemSettingsKUST, together with
            ' the keypad, and leaves cloth settings hidden.
            Case Machine.Kustodian
                mnu7DayPlanner.Visible = True
                mnuSystemSettingsKUST.Visible = True
                mnuLIVEKEYPAD.Visible = True
                mnuMachineErrors.Visible = False
                mnuMachineDateTime.Visible = True
                mnuProductCalculator.Visible = True
            ' KustodianPlus shows the same items as KustodianION below; both use the
            ' mnuSystemSettingsKPKIO settings item.
            Case Machine.KustodianPlus
                mnuMachineErrors.Visible = False
                mnu7DayPlanner.Visible = True
                mnuSystemSettingsKPKIO.Visible = True
                mnuLIVEKEYPAD.Visible = True
                mnuMachineDateTime.Visible = True
                mnuProductCalculator.Visible = True
                mnuKlothSettings.Visible = True

            Case Machine.KustodianION
                mnuMachineErrors.Visible = False
                mnu7DayPlanner.Visible = True
                mnuSystemSettingsKPKIO.Visible = True
                mnuLIVEKEYPAD.Visible = True
                mnuMachineDateTime.Visible = True
                mnuProductCalculator.Visible = True
                mnuKlothSettings.Visible = True
            ' KustodianWalker adds its own system settings and walk settings items and renames the
            ' walk setup item.
            Case Machine.KustodianWalker

                mnuMachineErrors.Visible = False
                mnuMachineDateTime.Visible = True
                mnuProductCalculator.Visible = True
                mnu7DayPlanner.Visible = True
                mnuSystemSettingsKWalker.Visible = True
                mnuWalkSettings.Visible = True
                mnuWalkSetup.Text = "STANDARD SKIPPING"
                mnuLIVEKEYPAD.Visible = True
                mnuKlothSettings.Visible = True

                ' Uses the raw number: 182 and 184 through 190 hide Move and Start and enable Turn
                ' Settings, while 183 keeps the defaults. Visible is not part of the defaults
                ' above, so once hidden these two items stay hidden on later runs of this method.
                If mMachNumber = 182 Or (mMachNumber >= 184 And mMachNumber <= 190) Then
                    mnuMoveMachine.Visible = False
                    mnuStartMachine.Visible = False
                    mnuTURNSETTINGS.Enabled = True
                End If
                ' Models 188 to 190 hide the three test items, and every other KustodianWalker
                ' model shows them. For example 187 shows the tests but, by the check above, also
                ' hides Move and Start.
                If mm >= 188 And mm <= 190 Then
                    mnuCleanerVolumeTest.Visible = False
                    mnuOilVolumeTest.Visible = False
                    mnuOutputTests.Visible = False
                Else
                    mnuCleanerVolumeTest.Visible = True
                    mnuOilVolumeTest.Visible = True
                    mnuOutputTests.Visible = True
                End If
            ' Models 84 and 85 get System Monitored; any other PhoenixSModelB model gets System
            ' Control Settings instead. Both branches show auto program select, date and time, and
            ' the calculator.
            Case Machine.PhoenixSModelB
                If mm = 84 Or mm = 85 Then
                    mnuMachineErrors.Visible = False
                    mnuAutoProgramSelect.Visible = True
                    mnuSystemMonitored.Visible = True
                    mnuLIVEKEYPAD.Visible = False
                    mnuMachineDateTime.Visible = True
                    mnuProductCalculator.Visible = True
                Else

                    mnuMachineErrors.Visible = False
                    mnuAutoProgramSelect.Visible = True
                    mnuLIVEKEYPAD.Visible = False
                    mnuMachineDateTime.Visible = True
                    mnuProductCalculator.Visible = True
                    mnuSystemControlSettings.Visible = True
                End If
            ' PhoenixSModelC and Standard show the same items as the 84 and 85 branch of
            ' PhoenixSModelB.
            Case Machine.PhoenixSModelC
                mnuMachineErrors.Visible = False
                mnuAutoProgramSelect.Visible = True
                mnuSystemMonitored.Visible = True
                mnuLIVEKEYPAD.Visible = False
                mnuMachineDateTime.Visible = True
                mnuProductCalculator.Visible = True
            Case Machine.Standard
                mnuMachineErrors.Visible = False
                mnuAutoProgramSelect.Visible = True
                mnuSystemMonitored.Visible = True
                mnuLIVEKEYPAD.Visible = False
                mnuMachineDateTime.Visible = True
                mnuProductCalculator.Visible = True
        End Select
    End Sub
    ''' <summary>
    ''' Opens the electronic manual for the configured machine. For most families it searches every
    ''' drive from AutoCD.DriveLetter, first for a Jalmeria\KOSIManuals path and then for an older
    ''' per-product path, opens the first file found and exits; if neither is found it opens the web
    ''' copy. For the PDF manuals it instead asks through VideoOptions whether to download the file
    ''' or view it online. Any exception, for example when Process.Start cannot open a target, is
    ''' shown in a message box.
    ''' </summary>
    Sub OpenElectronicManual()
        Dim mm As MachineAndModel
        Dim mMach As Machine
        ' Drive entries are joined directly to relative paths, so each entry must already end with
        ' a path separator for the checks to find files.
        Dim drvs() As String = AutoCD.DriveLetter 'getting the drive letter for the dvd drive.
        Dim i As Integer
        ' Used only as the download destination: C:\ when C:\Jalmeria exists, otherwise the
        ' application folder. Any error during the check also falls back to the application
        ' folder.
        Dim targetdrv As String = "C:\"
        Try
            If Not Directory.Exists(targetdrv & "Jalmeria") Then
                targetdrv = common.AppPath
            End If
        Catch sEx As Exception
            targetdrv = common.AppPath
        End Try
        ' Starts as found. The PDF branches set it per drive; if the drive list is empty their
        ' loops never run, the flag stays True, and neither a file nor the options dialog opens.
        common.manualsfound = True
        Try
            mMach = Machines.GetMachine(My.Settings.MT)
            mm = CType(My.Settings.MT, MachineAndModel)
            ' A family or model with no case here opens nothing.
            Select Case mMach
                ' Kustodian models map to manual folders A to D; a Kustodian model outside these
                ' four groups opens nothing.
                Case Machine.Kustodian
                    Select Case mm
                        Case MachineAndModel.Kustodian7P, MachineAndModel.Kustodian7R

                            'Checking for the manual at each DriveLetter within the array
                            For i = 0 To drvs.Length - 1
                                If File.Exists(drvs(i) & "Jalmeria\KOSIManuals\Kustodian\A\index.htm") Then
                                    Process.Start(drvs(i) & "Jalmeria\KOSIManuals\Kustodian\A\index.htm")
                                    Exit Sub
                                End If
                            Next
                            For i = 0 To drvs.Length - 1
                                If File.Exists(drvs(i) & "Kustodian\Manual\a\index.htm") Then
                                    Process.Start(drvs(i) & "Kustodian\Manual\a\index.htm")
                                    Exit Sub
                                End If
                            Next
                            ' Reached only when no drive held either local copy.
                            Process.Start("http://www.lanecare.example/KOSI/KOSIManuals/Kustodian/a/index.htm")
                        Case MachineAndModel.Kustodian8K
                            For i = 0 To drvs.Length - 1
                                If File.Exists(drvs(i) & "Jalmeria\KOSIManuals\Kustodian\B\index.htm") Then
                                    Process.Start(drvs(i) & "Jalmeria\KOSIManuals\Kustodian\B\index.htm")
                                    Exit Sub
                                End If
                            Next
                            For i = 0 To drvs.Length - 1
                                If File.Exists(drvs(i) & "Kustodian\Manual\B\index.htm") Then
                                    Process.Start(drvs(i) & "Kustodian\Manual\B\index.htm")
                                    Exit Sub
                                End If
                            Next
                            Process.Start("http://www.lanecare.example/KOSI/KOSIManuals/Kustodian/b/index.htm")
                        Case MachineAndModel.Kustodian8L, MachineAndModel.Kustodian8R, MachineAndModel.Kustodian9A
                            For i = 0 To drvs.Length - 1
                                If File.Exists(drvs(i) & "Jalmeria\KOSIManuals\Kustodian\C\index.htm") Then
                                    Process.Start(drvs(i) & "Jalmeria\KOSIManuals\Kustodian\C\index.htm")
                                    Exit Sub
                                End If
                            Next
                            For i = 0 To drvs.Length - 1
                                If File.Exists(drvs(i) & "Kustodian\Manual\C\index.htm") Then
                                    Process.Start(drvs(i) & "Kustodian\Manual\C\index.htm")
                                    Exit Sub
                                End If
                            Next
                            Process.Start("http://www.lanecare.example/KOSI/KOSIManuals/Kustodian/c/index.htm")

                        Case MachineAndModel.Kustodian9D, MachineAndModel.Kustodian9E, MachineAndModel.Kustodian9F, MachineAndModel.Kustodian9G, MachineAndModel.Kustodian9H
                            For i = 0 To drvs.Length - 1
                                If File.Exists(drvs(i) & "Jalmeria\KOSIManuals\Kustodian\D\index.htm") Then
                                    Process.Start(drvs(i) & "Jalmeria\KOSIManuals\Kustodian\D\index.htm")
                                    Exit Sub
                                End If
                            Next
                            For i = 0 To drvs.Length - 1
                                If File.Exists(drvs(i) & "Kustodian\Manual\D\index.htm") Then
                                    Process.Start(drvs(i) & "Kustodian\Manual\D\index.htm")
                                    Exit Sub
                                End If
                            Next
                            Process.Start("http://www.lanecare.example/KOSI/KOSIManuals/Kustodian/d/index.htm")

                    End Select
                ' The flag is set False on each drive that lacks the PDF, and set True with an
                ' immediate exit on the first drive that has it, so after the loop False means no
                ' drive had it.
                Case Machine.KustodianPlus
                    For i = 0 To drvs.Length - 1
                        If File.Exists(drvs(i) & "Jalmeria\KOSIManuals\KustodianPlus\Operators_Manual_ KPlus_B_2_11.pdf") Then
                            Process.Start(drvs(i) & "Jalmeria\KOSIManuals\KustodianPlus\Operators_Manual_ KPlus_B_2_11.pdf")
                            common.manualsfound = True
                            Exit Sub
                        Else
                            common.manualsfound = False
                        End If
                    Next
                    If common.manualsfound = False Then 'Asking the user if they want to view the manual on the web or if they want to download it.
                        ' The dialog result decides the action: Yes downloads into targetdrv and
                        ' opens the local copy, No opens the remote copy directly, and any other
                        ' result does nothing.
                        Dim VideoOptions As New VideoOptions
                        VideoOptions.Text = "Manual Options"
                        VideoOptions.gbVideo.Text = "Select an Option"
                        VideoOptions.ShowDialog()
                        Dim MDR As DialogResult = VideoOptions.DialogResult
                        Application.DoEvents()
                        If MDR = Windows.Forms.DialogResult.Yes Then
                            ' The progress bar is shown and the wait dialog started on its own
                            ' thread before Download, so both are up while the file transfers.
                            ' FD_DownloadProgressChanged and FD_DownloadCompleted update and
                            ' remove them.
                            PBar.Visible = True
                            mMessage = "Downloading Manual Please Wait"
                            mWait = New Thread(AddressOf DoWait)
                            mWait.Start()
                            ' The file is opened as soon as Download returns, so it exists at that
                            ' point only if Download has finished writing it by then.
                            FD.Download("ftp://www.lanecare.example/MachineManual/Operators_Manual_ KPlus_B_2_11.pdf", targetdrv & "Jalmeria\KOSIManuals\KustodianPlus\")
                            Process.Start(targetdrv & "Jalmeria\KOSIManuals\KustodianPlus\Operators_Manual_ KPlus_B_2_11.pdf")
                        ElseIf MDR = Windows.Forms.DialogResult.No Then
                            Process.Start("ftp://www.lanecare.example/MachineManual/Operators_Manual_ KPlus_B_2_11.pdf")
                        End If
                    End If

                ' KustodianION leaves the choice of manual to a separate selection dialog, shown
                ' through its default instance.
                Case Machine.KustodianION
                    Call frmSelectIONManual.ShowDialog()

                ' Two model groups share one PDF each, with the same download-or-online choice as
                ' KustodianPlus. A WalkerTC or IONTC model outside both groups opens nothing.
                Case Machine.WalkerTC, Machine.IONTC

                    Select Case mm
                        Case MachineAndModel.WalkerM28, MachineAndModel.WalkerM29, MachineAndModel.WalkerM32, MachineAndModel.WalkerM33, MachineAndModel.WalkerM33A, MachineAndModel.IONM28, MachineAndModel.IONM29, MachineAndModel.IONM32, MachineAndModel.IONM33, MachineAndModel.IONM33A
                            'These have the EDG File type labled KWIONModelC.pdf
                            For i = 0 To drvs.Length - 1
                                If File.Exists(drvs(i) & "Jalmeria\KOSIManuals\WalkerIONModelC\KWIONModelC.pdf") Then
                                    Process.Start(drvs(i) & "Jalmeria\KOSIManuals\WalkerIONModelC\KWIONModelC.pdf")
                                    common.manualsfound = True
                                    Exit Sub
                                Else
                                    common.manualsfound = False
                                End If
                            Next
                            If common.manualsfound = False Then 'Asking the user if they want to view the manual on the web or if they want to download it.
                                Dim VideoOptions As New VideoOptions
                                VideoOptions.Text = "Manual Options"
                                VideoOptions.gbVideo.Text = "Select an Option"
                                VideoOptions.ShowDialog()
                                Dim MDR As DialogResult = VideoOptions.DialogResult
                                Application.DoEvents()
                                If MDR = Windows.Forms.DialogResult.Yes Then
                                    PBar.Visible = True
                                    mMessage = "Downloading Manual Please Wait"
                                    mWait = New Thread(AddressOf DoWait)
                                    mWait.Start()
                                    FD.Download("http://www.lanecare.example/KOSI/KOSIManuals/WalkerIONModelC\KWIONModelC.pdf", targetdrv & "Jalmeria\KOSIManuals\WalkerIONModelC\")
                                    Process.Start(targetdrv & "Jalmeria\KOSIManuals\WalkerIONModelC\KWIONModelC.pdf")
                                ElseIf MDR = Windows.Forms.DialogResult.No Then
                                    Process.Start("http://www.lanecare.example/KOSI/KOSIManuals/WalkerIONModelC\KWIONModelC.pdf")
                                End If
                            End If
                        Case MachineAndModel.WalkerM30, MachineAndModel.WalkerM31, MachineAndModel.WalkerM32L, MachineAndModel.WalkerM31A, MachineAndModel.IONM30, MachineAndModel.IONM31, MachineAndModel.IONM31A
                            'These have the EDG File type labled 'Kustodian_Walker_IonD_Operators_Manual 2_11.pdf
                            For i = 0 To drvs.Length - 1
                                If File.Exists(drvs(i) & "Jalmeria\KOSIManuals\WalkerIONModelD\Kustodian_Walker_IonD_Operators_Manual 2_11.pdf") Then
                                    Process.Start(drvs(i) & "Jalmeria\KOSIManuals\WalkerIONModelD\Kustodian_Walker_IonD_Operators_Manual 2_11.pdf")
                                    common.manualsfound = True
                                    Exit Sub
                                Else
                                    common.manualsfound = False
                                End If
                            Next
                            If common.manualsfound = False Then 'Asking the user if they want to view the manual on the web or if they want to download it.
                                Dim VideoOptions As New VideoOptions
                                VideoOptions.Text = "Manual Options"
                                VideoOptions.gbVideo.Text = "Select an Option"
                                VideoOptions.ShowDialog()
                                Dim MDR As DialogResult = VideoOptions.DialogResult
                                Application.DoEvents()
                                If MDR = Windows.Forms.DialogResult.Yes Then
                                    PBar.Visible = True
                                    mMessage = "Downloading Manual Please Wait"
                                    mWait = New Thread(AddressOf DoWait)
                                    mWait.Start()
                                    FD.Download("ftp://www.lanecare.example/MachineManual/Kustodian_Walker_IonD_Operators_Manual 2_11.pdf", targetdrv & "Jalmeria\KOSIManuals\WalkerIONModelD\")
                                    Process.Start(targetdrv & "Jalmeria\KOSIManuals\WalkerIONModelD\Kustodian_Walker_IonD_Operators_Manual 2_11.pdf")
                                ElseIf MDR = Windows.Forms.DialogResult.No Then
                                    Process.Start("ftp://www.lanecare.example/MachineManual/Kustodian_Walker_IonD_Operators_Manual 2_11.pdf")
                                End If
                            End If
                    End Select
                ' Same flow as KustodianPlus, except that no wait thread is started, so only the
                ' progress bar shows during the download.
                Case Machine.KustodianWalker
                    For i = 0 To drvs.Length - 1
                        If File.Exists(drvs(i) & "Jalmeria\KOSIManuals\KustodianWalker\Walker.pdf") Then
                            Process.Start(drvs(i) & "Jalmeria\KOSIManuals\KustodianWalker\Walker.pdf")
                            common.manualsfound = True
                            Exit Sub
                        Else
                            common.manualsfound = False
                        End If
                    Next
                    If common.manualsfound = False Then 'Asking the user if they want to view the manual on the web or if they want to download it.
                        Dim VideoOptions As New VideoOptions
                        VideoOptions.Text = "Manual Options"
                        VideoOptions.gbVideo.Text = "Select an Option"
                        VideoOptions.ShowDialog()
                        Dim MDR As DialogResult = VideoOptions.DialogResult
                        Application.DoEvents()
                        If MDR = Windows.Forms.DialogResult.Yes Then
                            PBar.Visible = True
                            FD.Download("http://www.lanecare.example/KOSI/KOSIManuals/KustodianWalker/Walker.pdf", targetdrv & "Jalmeria\KOSIManuals\KustodianWalker\")
                            Process.Start(targetdrv & "Jalmeria\KOSIManuals\KustodianWalker\Walker.pdf")
                        ElseIf MDR = Windows.Forms.DialogResult.No Then
                            Process.Start("http://www.lanecare.example/KOSI/KOSIManuals/KustodianWalker/Walker.pdf")
                        End If
                    End If
                ' Tries the Jalmeria path, then the older PhoenixSO path, then the web copy.
                ' Unlike the PDF branches it does not touch manualsfound.
                Case Machine.PhoenixSModelB

                    For i = 0 To drvs.Length - 1
                        If File.Exists(drvs(i) & "Jalmeria\KOSIManuals\PSMB\B\index.htm") Then
                            Process.Start(drvs(i) & "Jalmeria\KOSIManuals\PSMB\B\index.htm")
                            Exit Sub
                        End If
                    Next
                    For i = 0 To drvs.Length - 1
                        If File.Exists(drvs(i) & "PhoenixSO\Manual\b\index.htm") Then
                            Process.Start(drvs(i) & "PhoenixSO\Manual\b\index.htm")
                            Exit Sub
                        End If
                    Next
                    Process.Start("http://www.lanecare.example/KOSI/KOSIManuals/PSMB/b/index.htm")
                ' PhoenixSModelC sets manualsfound only when the Jalmeria copy is found; the older
                ' PhoenixS path and the web fallback leave the flag as it was.
                Case Machine.PhoenixSModelC

                    For i = 0 To drvs.Length - 1
                        If File.Exists(drvs(i) & "Jalmeria\KOSIManuals\PSMC\C\index.htm") Then
                            Process.Start(drvs(i) & "Jalmeria\KOSIManuals\PSMC\C\index.htm")
                            common.manualsfound = True
                            Exit Sub
                        End If
                    Next
                    For i = 0 To drvs.Length - 1
                        If File.Exists(drvs(i) & "PhoenixS\Manual\c\index.htm") Then
                            Process.Start(drvs(i) & "PhoenixS\Manual\c\index.htm")
                            Exit Sub
                        End If
                    Next
                    Process.Start("http://www.lanecare.example/KOSI/KOSIManuals/PSMC/c/index.htm")
                ' Standard models fall into four manual folders, and any model not listed uses the
                ' same ac\a manual as the S3002 to S3006 group.
                Case Machine.Standard
                    Select Case mm
                        Case MachineAndModel.StandardE1003, MachineAndModel.StandardE1004, MachineAndModel.StandardE1005, MachineAndModel.StandardE1105, MachineAndModel.StandardSE918, MachineAndModel.StandardSE919, MachineAndModel.StandardE1106, MachineAndModel.StandardE1001, MachineAndModel.StandardE1002, MachineAndModel.StandardSE908
                            For i = 0 To drvs.Length - 1
                                If File.Exists(drvs(i) & "Jalmeria\KOSIManuals\Standard\elite\b\index.htm") Then
                                    Process.Start(drvs(i) & "Jalmeria\KOSIManuals\Standard\elite\b\index.htm")
                                    Exit Sub
                                End If
                            Next
                            For i = 0 To drvs.Length - 1
                                If File.Exists(drvs(i) & "Standard\Manual\elite\b\index.htm") Then
                                    Process.Start(drvs(i) & "Standard\Manual\elite\b\index.htm")
                                    Exit Sub
                                End If
                            Next
                            Process.Start("http://www.lanecare.example/KOSI/KOSIManuals/Standard/elite/b/index.htm")
                        Case MachineAndModel.StandardE1107, MachineAndModel.StandardE1108

                            For i = 0 To drvs.Length - 1
                                If File.Exists(drvs(i) & "Jalmeria\KOSIManuals\Standard\elite\e\index.htm") Then
                                    Process.Start(drvs(i) & "Jalmeria\KOSIManuals\Standard\elite\e\index.htm")
                                    Exit Sub
                                End If
                            Next
                            For i = 0 To drvs.Length - 1
                                If File.Exists(drvs(i) & "Standard\Manual\elite\e\index.htm") Then
                                    Process.Start(drvs(i) & "Standard\Manual\elite\e\index.htm")
                                    Exit Sub
                                End If
                            Next
                            Process.Start("http://www.lanecare.example/KOSI/KOSIManuals/Standard/elite/e/index.htm")

                        Case MachineAndModel.PhoenixSModelC3004, MachineAndModel.StandardS3003, MachineAndModel.StandardS3005, MachineAndModel.StandardS3006, MachineAndModel.StandardS3002

                            For i = 0 To drvs.Length - 1
                                If File.Exists(drvs(i) & "Jalmeria\KOSIManuals\Standard\ac\a\index.htm") Then
                                    Process.Start(drvs(i) & "Jalmeria\KOSIManuals\Standard\ac\a\index.htm")
                                    Exit Sub
                                End If
                            Next
                            For i = 0 To drvs.Length - 1
                                If File.Exists(drvs(i) & "Standard\Manual\ac\a\index.htm") Then
                                    Process.Start(drvs(i) & "Standard\Manual\ac\a\index.htm")
                                    Exit Sub
                                End If
                            Next
                            Process.Start("http://www.lanecare.example/KOSI/KOSIManuals/Standard/ac/a/index.htm")

                        Case MachineAndModel.StandardVB818, MachineAndModel.StandardVB808

                            For i = 0 To drvs.Length - 1
                                If File.Exists(drvs(i) & "Jalmeria\KOSIManuals\Standard\ac\b\index.htm") Then
                                    Process.Start(drvs(i) & "Jalmeria\KOSIManuals\Standard\ac\b\index.htm")
                                    Exit Sub
                                End If
                            Next
                            For i = 0 To drvs.Length - 1
                                If File.Exists(drvs(i) & "Standard\Manual\ac\b\index.htm") Then
                                    Process.Start(drvs(i) & "Standard\Manual\ac\b\index.htm")
                                    Exit Sub
                                End If
                            Next
                            Process.Start("http://www.lanecare.example/KOSI/KOSIManuals/Standard/ac/b/index.htm")

                        Case Else
                            For i = 0 To drvs.Length - 1
                                If File.Exists(drvs(i) & "Jalmeria\KOSIManuals\Standard\ac\a\index.htm") Then
                                    Process.Start(drvs(i) & "Jalmeria\KOSIManuals\Standard\ac\a\index.htm")
                                    Exit Sub
                                End If
                            Next
                            For i = 0 To drvs.Length - 1
                                If File.Exists(drvs(i) & "Standard\Manual\ac\a\index.htm") Then
                                    Process.Start(drvs(i) & "Standard\Manual\ac\a\index.htm")
                                    Exit Sub
                                End If
                            Next
                            Process.Start("http://www.lanecare.example/KOSI/KOSIManuals/Standard/ac/a/index.htm")

                    End Select
            End Select
        Catch ex As Exception
            ' Shows only the exception text, with an empty caption.
            MessageBox.Show(ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Exit Sub
    End Sub
    ''' <summary>
    ''' Opens a topic in KOSIHelp.chm from the application folder, choosing the topic page from the
    ''' machine family and model. A family or model with no matching case leaves strFile empty, and
    ''' ShowHelp is then called with an empty topic. Exceptions are shown in a message box.
    ''' </summary>
    Sub OpenMaintenanceProcedures()
        Dim mm As MachineAndModel
        Dim mMach As Machine
        Dim strFile As String = ""
        Try
            mMach = Machines.GetMachine(My.Settings.MT)
            mm = CType(My.Settings.MT, MachineAndModel)

            Select Case mMach
                ' Machine value 0 is split by model into four topics; a value-0 model outside them
                ' keeps the empty topic.
                Case 0
                    Select Case mm
                        Case MachineAndModel.Kustodian7P, MachineAndModel.Kustodian7R
                            strFile = "ModelA.html"
                        Case MachineAndModel.Kustodian8K
                            strFile = "ModelB.html"
                        Case MachineAndModel.Kustodian8L, MachineAndModel.Kustodian8R, MachineAndModel.Kustodian9A
                            strFile = "ModelC8L8R9A.html"
                        Case MachineAndModel.Kustodian9D, MachineAndModel.Kustodian9E, MachineAndModel.Kustodian9F, MachineAndModel.Kustodian9G, MachineAndModel.Kustodian9H
                            strFile = "ModelD.html"
                    End Select
                Case Machine.KustodianPlus
                    strFile = "KustodianPlus.html"
                Case Machine.KustodianION
                    strFile = "KustodianION.html"
                Case Machine.PhoenixSModelB
                    strFile = "PhoenixSModelB.html"
                Case Machine.PhoenixSModelC
                    strFile = "PhoenixSModelC.html"
                ' Standard models use the same four groups as OpenElectronicManual, with unlisted
                ' models on StandardACModelA.html.
                Case Machine.Standard
                    Select Case mm
                        Case MachineAndModel.StandardE1003, MachineAndModel.StandardE1004, MachineAndModel.StandardE1005, MachineAndModel.StandardE1105, MachineAndModel.StandardSE918, MachineAndModel.StandardSE919, MachineAndModel.StandardE1106, MachineAndModel.StandardE1001, MachineAndModel.StandardE1002, MachineAndModel.StandardSE908
                            strFile = "StandardEliteModelB.html"
                        Case MachineAndModel.StandardE1107, MachineAndModel.StandardE1108
                            strFile = "StandardEliteModelE.html"
                        Case MachineAndModel.PhoenixSModelC3004, MachineAndModel.StandardS3003, MachineAndModel.StandardS3005, MachineAndModel.StandardS3006, MachineAndModel.StandardS3002
                            strFile = "StandardACModelA.html"
                        Case MachineAndModel.StandardVB818, MachineAndModel.StandardVB808
                            strFile = "StandardACModelB.html"
                        Case Else
                            strFile = "StandardACModelA.html"
                    End Select
                ' KustodianWalker has its own topic, and both TC families share one topic.
                Case Machine.KustodianWalker
                    strFile = "KustodianWalker.html"
                Case Machine.IONTC, Machine.WalkerTC
                    strFile = "KustodianWalkerIONModelC1.html"
            End Select
            ' AppPath must end with a separator, since the file name is appended to it directly.
            Help.ShowHelp(Me, common.AppPath & "KOSIHelp.chm", HelpNavigator.Topic, strFile)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "TALMERA", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the pattern wizard page; DoSystemMenu shows this item only when Brush is Y and the
    ''' machine is neither WalkerTC nor IONTC.
    ''' </summary>
    Private Sub mnuPatternWizard_Click(sender As System.Object, e As System.EventArgs) Handles mnuPatternWizard.Click
        openfromIntance(New NoviceDesigner)
    End Sub
    ''' <summary>
    ''' Machine values 7 and 8 get no designer from this item; every other machine opens the
    ''' Graphical page with the House3 argument.
    ''' </summary>
    Private Sub mnuInterActiveDesigner_Click(sender As System.Object, e As System.EventArgs) Handles mnuInterActiveDesigner.Click
        Dim mMach As Machine = Machines.GetMachine(My.Settings.MT)
        Select Case mMach
            Case 7, 8
            Case Else
                openfromIntance(New Graphical("House3"))
        End Select
    End Sub
    ''' <summary>
    ''' Home replaces the current page first, then the chosen designer opens as a modal dialog over
    ''' it, so frmDialog stays on Home while the designer is open. Machine values 7 and 8 get
    ''' DesignerTC, the eight listed models get DesignerCP1L, and the rest get Designer.
    ''' </summary>
    Private Sub mnuAdvancedDesigner_Click(sender As System.Object, e As System.EventArgs) Handles mnuAdvancedDesigner.Click
        OpenForm(New Home)
        Dim mMach As Machine = Machines.GetMachine(My.Settings.MT)
        Dim mMachNum As MachineAndModel = CType(My.Settings.MT, MachineAndModel)
        Select Case mMach
            Case 7, 8
                Dim d As New DesignerTC
                d.ShowDialog()

            Case Else
                Select Case mMachNum
                    Case MachineAndModel.Kustodian9K, MachineAndModel.Kustodian9L, MachineAndModel.KustodianPlusA3, MachineAndModel.KustodianPlusA2, MachineAndModel.KustodianIONI23, MachineAndModel.KustodianIONI24, MachineAndModel.KustodianWalkerZTR48, MachineAndModel.KustodianWalkerZTR49
                        Dim D As New DesignerCP1L
                        D.ShowDialog()

                    Case Else
                        Dim D As New Designer
                        D.ShowDialog()
                End Select


        End Select
    End Sub
    ''' <summary>
    ''' Opens the same modal designer over Home whatever the machine; DoSystemMenu makes this item
    ''' visible only for the listed TC model ranges.
    ''' </summary>
    Private Sub mnuAdvancedClassicDesignerMicsPerLoad_Click(sender As Object, e As EventArgs) Handles mnuAdvancedClassicDesignerMicsPerLoad.Click
        OpenForm(New Home)
        Dim D As New OmronDriverDesignerTC
        D.ShowDialog()
    End Sub
    ''' <summary>
    ''' Machine values 7 and 8 get the TC browser and every other machine gets the standard browser,
    ''' both as hosted pages.
    ''' </summary>
    Private Sub mnuPatternBrowser_Click(sender As System.Object, e As System.EventArgs) Handles mnuPatternBrowser.Click
        Dim mMach As Machine = Machines.GetMachine(My.Settings.MT)

        Select Case mMach
            Case 7, 8
                Dim D As New frmPatternBrowserTC
                openfromIntance(D)
            Case Else
                Dim D As New frmPatternBrowser
                openfromIntance(D)
        End Select

    End Sub
    ''' <summary>
    ''' The About box is modal and owned by this window. ShowDialog does not dispose the form, so it
    ''' is disposed explicitly after it closes.
    ''' </summary>
    Private Sub mnuAbout_Click(sender As System.Object, e As System.EventArgs) Handles mnuAbout.Click
        Dim AboutBox As New frmAboutBox
        AboutBox.ShowDialog(Me)
        AboutBox.Dispose()
    End Sub
    ''' <summary>
    ''' IONTC and WalkerTC always use ClockTC. The four Kustodian families use ClockTC only for the
    ''' eight listed models and Clock otherwise, and every other family uses Clock.
    ''' </summary>
    Private Sub mnuMachineDateTime_Click(sender As System.Object, e As System.EventArgs) Handles mnuMachineDateTime.Click
        Dim mMach As Machine = Machines.GetMachine(My.Settings.MT)
        Dim mm As MachineAndModel = CType(My.Settings.MT, MachineAndModel)
        Select Case mMach
            Case Machine.IONTC, Machine.WalkerTC
                openfromIntance(New ClockTC)
            Case Machine.Kustodian, Machine.KustodianPlus, Machine.KustodianION, Machine.KustodianWalker
                Select Case mm
                    Case MachineAndModel.Kustodian9K, MachineAndModel.Kustodian9L, MachineAndModel.KustodianPlusA3, MachineAndModel.KustodianPlusA2, MachineAndModel.KustodianIONI23, MachineAndModel.KustodianIONI24, MachineAndModel.KustodianWalkerZTR48, MachineAndModel.KustodianWalkerZTR49
                        openfromIntance(New ClockTC)

                    Case Else
                        openfromIntance(New Clock)
                End Select

            Case Else
                openfromIntance(New Clock)
        End Select

    End Sub
    Private Sub mnuCenterInformation_Click(sender As System.Object, e As System.EventArgs) Handles mnuCenterInformation.Click
        openfromIntance(New CenterInfo)

    End Sub
    ''' <summary>
    ''' When the device sync check fails, a localized balloon (string 1372 with an English fallback)
    ''' is shown and no page opens.
    ''' </summary>
    Private Sub mnuPocketKosiPatternExchanger_Click(sender As System.Object, e As System.EventArgs) Handles mnuPocketKosiPatternExchanger.Click
        If common.isAcvtiveSyncInstalled() = False Then
            common.doBalloon(MLString.ml_string(1372, "Please connect your device to your PC using ActiveSync."), 10)
            Exit Sub
        End If
        Dim D As Form
        D = New frmTransferPatterns
        openfromIntance(D)
    End Sub
    ''' <summary>
    ''' Same check and message as the item above, but it opens the mobile transfer page.
    ''' </summary>
    Private Sub mnuTalmeRaMobilePatternExchanger_Click(sender As Object, e As EventArgs) Handles mnuTalmeRaMobilePatternExchanger.Click
        If common.isAcvtiveSyncInstalled() = False Then
            common.doBalloon(MLString.ml_string(1372, "Please connect your device to your PC using ActiveSync."), 10)
            Exit Sub
        End If
        Dim D As Form
        D = New TalmeRaMobileTransferPatterns
        openfromIntance(D)
    End Sub
    ''' <summary>
    ''' Machine values 7 and 8 use SevenDayPlanner. For other machines both listed model groups open
    ''' SevenDayCP1L, and all remaining models open frm7DayPlanner.
    ''' </summary>
    Private Sub mnu7DayPlanner_Click(sender As System.Object, e As System.EventArgs) Handles mnu7DayPlanner.Click
        Dim mm As MachineAndModel = CType(My.Settings.MT, MachineAndModel)
        Dim mMach As Machine = Machines.GetMachine(My.Settings.MT)
        Select Case mMach
            Case 7, 8
                openfromIntance(New SevenDayPlanner())
            Case Else
                Select Case mm
                    Case MachineAndModel.Kustodian9K, MachineAndModel.Kustodian9L

                        Dim D As New SevenDayCP1L
                        openfromIntance(D)

                    Case MachineAndModel.KustodianPlusA3, MachineAndModel.KustodianPlusA2, MachineAndModel.KustodianIONI23, MachineAndModel.KustodianIONI24, MachineAndModel.KustodianWalkerZTR48, MachineAndModel.KustodianWalkerZTR49
                        openfromIntance(New SevenDayCP1L)
                    Case Else

                        openfromIntance(New frm7DayPlanner())
                End Select
        End Select
    End Sub
    Private Sub mnuLaneTapes_Click(sender As System.Object, e As System.EventArgs) Handles mnuLaneTapes.Click
    End Sub
    Private Sub mnuProductCalculator_Click(sender As System.Object, e As System.EventArgs) Handles mnuProductCalculator.Click, mnuProductCalcOnline.Click
        ' Clicking the parent item or its Online item opens the web calculator; Spreadsheet opens
        ' the sheet.
        Process.Start("http://www.lanecare.example/productcalculator")

    End Sub
    Private Sub mnuProductCalcSpreadsheet_Click(sender As Object, e As EventArgs) Handles mnuProductCalcSpreadsheet.Click
        openfromIntance(New ProductCalculator)
    End Sub
    ''' <summary>
    ''' openfromIntance shows the settings page without waiting, so DoSystemMenu runs right after it
    ''' opens, using the MT value current at that moment.
    ''' </summary>
    Private Sub mnuSubKosiSettings_Click(sender As System.Object, e As System.EventArgs) Handles mnuSubKosiSettings.Click
        OpenForm(New frmKosiSettings)

        DoSystemMenu()
    End Sub

    Private Sub mnuAutoProgramSelect_Click(sender As System.Object, e As System.EventArgs) Handles mnuAutoProgramSelect.Click
        openfromIntance(New frmAutoPS())
    End Sub
    ''' <summary>
    ''' Both listed groups open the 09 settings page, and every other model opens SSPXSMB.
    ''' </summary>
    Private Sub mnuSystemControlSettings_Click(sender As System.Object, e As System.EventArgs) Handles mnuSystemControlSettings.Click
        Dim mm As MachineAndModel = CType(My.Settings.MT, MachineAndModel)
        Select Case mm
            Case MachineAndModel.PhoenixSModelB2003, MachineAndModel.PhoenixSModelB2004, MachineAndModel.PhoenixSModelB2005, MachineAndModel.PhoenixSModelB2006, MachineAndModel.PhoenixSModelB2007
                openfromIntance(New SSPXSMB09) ' -------------------------- PhoenixS Model B Settings (AutoSelect Pattern Changes 
            Case MachineAndModel.StandardE1003, MachineAndModel.StandardE1004, MachineAndModel.StandardE1005, MachineAndModel.StandardE1105, MachineAndModel.StandardE1107, MachineAndModel.StandardE1108, MachineAndModel.StandardE1106, MachineAndModel.StandardE1001, MachineAndModel.StandardE1002
                openfromIntance(New SSPXSMB09) ' -------------------------- PhoenixS Model B Settings (AutoSelect Pattern Changes 
            Case Else
                openfromIntance(New SSPXSMB) ' -------------------------- PhoenixS Model B Settings (AutoSelect Pattern Changes 
        End Select


    End Sub
    ''' <summary>
    ''' The listed PhoenixSModelC and Standard models open SSSTPXSMC09, and all other models open
    ''' SSST.
    ''' </summary>
    Private Sub mnuSystemMonitored_Click(sender As System.Object, e As System.EventArgs) Handles mnuSystemMonitored.Click
        Dim mm As MachineAndModel = CType(My.Settings.MT, MachineAndModel)
        Select Case mm
            Case MachineAndModel.PhoenixSModelC3003, MachineAndModel.PhoenixSModelC3004, MachineAndModel.PhoenixSModelC3005, MachineAndModel.PhoenixSModelC3006, MachineAndModel.PhoenixSModelC3001, MachineAndModel.PhoenixSModelC3002, MachineAndModel.StandardS3003, MachineAndModel.StandardS3004, MachineAndModel.StandardS3005, MachineAndModel.StandardS3006, MachineAndModel.StandardE1003, MachineAndModel.StandardE1004, MachineAndModel.StandardE1005, MachineAndModel.StandardE1007, MachineAndModel.StandardE1105, MachineAndModel.StandardE1106, MachineAndModel.StandardE1107, MachineAndModel.StandardE1108, MachineAndModel.StandardE1109, MachineAndModel.StandardE1110, MachineAndModel.StandardS3002, MachineAndModel.StandardE1001, MachineAndModel.StandardE1002
                openfromIntance(New SSSTPXSMC09) '---------------------------------------'PhoenixS Model C Settings (Extended Floor Heat Control) 
            Case Else
                openfromIntance(New SSST)
        End Select

    End Sub
    ''' <summary>
    ''' MachineAndModel values 11 and 12 open the CP1L variant; all others open SSKUST.
    ''' </summary>
    Private Sub mnuSystemSettingsKUST_Click(sender As System.Object, e As System.EventArgs) Handles mnuSystemSettingsKUST.Click
        Dim mm As MachineAndModel = CType(My.Settings.MT, MachineAndModel)

        Select Case mm
            Case 11, 12
                openfromIntance(New SSKUSTCP1L())
            Case Else
                openfromIntance(New SSKUST())
        End Select

    End Sub
    ''' <summary>
    ''' MachineAndModel values 31, 32, 167 and 168 open the CP1L variant; all others open SSKPIO.
    ''' </summary>
    Private Sub mnuSystemSettingsKPKIO_Click(sender As System.Object, e As System.EventArgs) Handles mnuSystemSettingsKPKIO.Click
        Dim mm As MachineAndModel = CType(My.Settings.MT, MachineAndModel)
        Dim mMach As Machine = Machines.GetMachine(My.Settings.MT)
        Select Case mm
            Case 31, 32, 167, 168
                openfromIntance(New SSKPIO_CP1L())
            Case Else
                openfromIntance(New SSKPIO())
        End Select

    End Sub
    Private Sub ElectronicManualToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ElectronicManualToolStripMenuItem.Click
        OpenElectronicManual()
    End Sub

    Private Sub MaintenanceVideosToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        openfromIntance(New Videos)

    End Sub
    Private Sub mnuMaintenanceProcedures_Click(sender As System.Object, e As System.EventArgs) Handles mnuMaintenanceProcedures.Click
        OpenMaintenanceProcedures()
    End Sub
    Private Sub mnuHelpTutorialVideos_Click(sender As System.Object, e As System.EventArgs) Handles mnuHelpTutorialVideos.Click
        openfromIntance(New frmHelp)

    End Sub
    ''' <summary>
    ''' Help links open fixed web pages in the default browser through Process.Start; a failure to
    ''' start one is not caught in these handlers.
    ''' </summary>
    Private Sub mnuFAQ_Click(sender As System.Object, e As System.EventArgs) Handles mnuFAQ.Click
        Process.Start("http://www.lanecare.example/support/fofaq.asp")

    End Sub
    Private Sub mnuContact_Click(sender As System.Object, e As System.EventArgs) Handles mnuContact.Click
        Process.Start("http://www.lanecare.example/contact-us-form")
    End Sub
    Private Sub mnuKnowledgeBase_Click(sender As System.Object, e As System.EventArgs) Handles mnuKnowledgeBase.Click
        Process.Start("http://lanecare.example/kb/")
    End Sub
    Private Sub mnuWritetoUs_Click(sender As System.Object, e As System.EventArgs)
        Process.Start("http://www.lanecare.example/contact/contact-write.asp")
    End Sub
    ''' <summary>
    ''' Opens a local HTML page from the web-default folder under AppPath with its associated
    ''' program.
    ''' </summary>
    Private Sub SENDYOURToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SENDYOURToolStripMenuItem.Click
        Process.Start(common.AppPath() & "web-default\pattern-upload.html")
    End Sub
    Private Sub mnuJalmeriaEvents_Click(sender As System.Object, e As System.EventArgs) Handles mnuJalmeriaEvents.Click
        Process.Start("http://www.lanecare.example/schedules/foEvents.asp")
    End Sub
    ''' <summary>
    ''' Checks connectivity through common.GotInternet before opening the library page; without a
    ''' connection a balloon appears and nothing opens.
    ''' </summary>
    Private Sub KEGELPATTERNDLIBRARYToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles KEGELPATTERNDLIBRARYToolStripMenuItem.Click
        If common.GotInternet = False Then
            common.doBalloon("This feature requires an Internet Connection!", 3)
            Exit Sub
        End If
        Process.Start("http://patternlibrary.lanecare.example/PatternLibrary.aspx")
    End Sub
    Private Sub mnuHome_Click(sender As System.Object, e As System.EventArgs) Handles mnuHome.Click
        openfromIntance(New Home)
    End Sub
    ''' <summary>
    ''' Models 189 and 190 use the CP1L settings page; the same split appears in the walk, turn and
    ''' skipping handlers below.
    ''' </summary>
    Private Sub mnuSystemSettingsKWalker_Click(sender As System.Object, e As System.EventArgs) Handles mnuSystemSettingsKWalker.Click
        Dim mm As MachineAndModel = CType(My.Settings.MT, MachineAndModel)

        Select Case mm
            Case 189, 190
                openfromIntance(New SSKWalkerCP1L)
            Case Else
                openfromIntance(New SSKWalkerC)
        End Select


    End Sub
    ''' <summary>
    ''' Pattern history opens as a modal dialog, so the current page stays open behind it.
    ''' </summary>
    Private Sub MNUPatternDownloadHistory_Click(sender As System.Object, e As System.EventArgs) Handles MNUPatternDownloadHistory.Click
        Dim frmP As New PatternHistory
        frmP.ShowDialog()
    End Sub

    ''' <summary>
    ''' Models 189 and 190 open the CP1L standard skipping page. DoSystemMenu retitles this item
    ''' STANDARD SKIPPING for KustodianWalker.
    ''' </summary>
    Private Sub mnuWalkSetup_Click(sender As System.Object, e As System.EventArgs) Handles mnuWalkSetup.Click
        Dim mm As MachineAndModel = CType(My.Settings.MT, MachineAndModel)
        Select Case mm
            Case 189, 190
                openfromIntance(New StandardSkippingCP1L)
            Case Else
                openfromIntance(New StandardSkipping)
        End Select
    End Sub
    Private Sub mnuMoveMachine_Click(sender As System.Object, e As System.EventArgs) Handles mnuMoveMachine.Click
        openfromIntance(New Move)
    End Sub
    Private Sub mnuStartMachine_Click(sender As System.Object, e As System.EventArgs) Handles mnuStartMachine.Click
        openfromIntance(New StartMachine)

    End Sub
    ''' <summary>
    ''' Uses the raw number: 182 and 184 to 188 open SpeedSettings, 189 and 190 open the CP1L page,
    ''' and anything else, such as 183, opens SpeedKW.
    ''' </summary>
    Private Sub mnuSpeed_Click(sender As System.Object, e As System.EventArgs) Handles mnuSpeed.Click
        Select Case CInt(My.Settings.MT)
            Case 182, 184 To 188
                openfromIntance(New SpeedSettings)
            Case 189, 190
                openfromIntance(New SpeedKWCP1L)
            Case Else
                openfromIntance(New SpeedKW)
        End Select

    End Sub
    Private Sub mnuOutputTests_Click(sender As System.Object, e As System.EventArgs) Handles mnuOutputTests.Click
        openfromIntance(New OutputTestKW)
    End Sub
    Private Sub mnuOilVolumeTest_Click(sender As System.Object, e As System.EventArgs) Handles mnuOilVolumeTest.Click
        openfromIntance(New OilVolumeTest)
    End Sub
    Private Sub mnuCleanerVolumeTest_Click(sender As System.Object, e As System.EventArgs) Handles mnuCleanerVolumeTest.Click
        openfromIntance(New CleanerVolumeKW)
    End Sub
    ''' <summary>
    ''' Opens VersionText.txt from the application folder with the program associated with text
    ''' files.
    ''' </summary>
    Private Sub mnuVersion_Click(sender As System.Object, e As System.EventArgs) Handles mnuVersion.Click
        Process.Start(common.AppPath() & "VersionText.txt")
    End Sub
    ''' <summary>
    ''' These library items open fixed web pages without the connectivity check used by the pattern
    ''' library item above, even though this one opens the same page.
    ''' </summary>
    Private Sub mnuPatternLibrary_Click(sender As System.Object, e As System.EventArgs) Handles mnuPatternLibrary.Click
        Process.Start("http://patternlibrary.lanecare.example/PatternLibrary.aspx")
    End Sub
    Private Sub mnuWhitePapers_Click(sender As System.Object, e As System.EventArgs) Handles mnuWhitePapers.Click
        Process.Start("http://www.lanecare.example/white-papers-articles/")
    End Sub
    Private Sub mnuCaseStudiesandTournaments_Click(sender As System.Object, e As System.EventArgs) Handles mnuCaseStudiesandTournaments.Click
        Process.Start("http://lanecare.example/library/foarticles.asp?byazitipi=2")

    End Sub
    Private Sub mnuTechTips_Click(sender As System.Object, e As System.EventArgs) Handles mnuTechTips.Click
        Process.Start("http://www.lanecare.example/tech-tips-and-tricks/")
    End Sub
    Private Sub mnuManualsWeb_Click(sender As System.Object, e As System.EventArgs) Handles mnuManualsWeb.Click
        Process.Start("http://www.lanecare.example/downloads#lanemachinemanuals")
    End Sub
    Private Sub mnuMSDSSheets_Click(sender As System.Object, e As System.EventArgs) Handles mnuMSDSSheets.Click
        Process.Start("http://www.lanecare.example/downloads#sds")

    End Sub
    Private Sub mnuProductCatalogues_Click(sender As System.Object, e As System.EventArgs) Handles mnuProductCatalogues.Click
        Process.Start("http://www.lanecare.example/downloads#productcatalogs")
    End Sub
    ''' <summary>
    ''' Aborting the wait thread ends the modal Wait dialog that DoWait shows on it; the check only
    ''' guards against no thread ever having been started. A localized Download Complete balloon
    ''' then appears and the progress bar is hidden.
    ''' </summary>
    Private Sub FD_DownloadCompleted(sender As Object, e As Pantheon.Software.Networking.FileDownloadCompletedEventArgs) Handles FD.DownloadCompleted
        If mWait IsNot Nothing Then mWait.Abort()
        Call common.doBalloon(MLString.ml_string(1474, "Download Complete!"), 3)
        PBar.Visible = False
    End Sub
    Private Sub FD_DownloadProgressChanged(sender As Object, e As Pantheon.Software.Networking.FileDownloadProgressChangedEventArgs) Handles FD.DownloadProgressChanged
        ' Copies the downloader's percentage straight into the bar, which accepts only values
        ' between its Minimum and Maximum.
        PBar.Value = e.ProgressPercentage
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs)
        Videos.ShowDialog()
    End Sub
    ''' <summary>
    ''' Models 189 and 190 use the CP1L custom skipping page, and other models use the standard one.
    ''' </summary>
    Private Sub mnuWalkCustom_Click(sender As Object, e As EventArgs) Handles mnuWalkCustom.Click
        Dim mm As MachineAndModel = CType(My.Settings.MT, MachineAndModel)
        Select Case mm
            Case 189, 190
                openfromIntance(New CustomSkippingCP1L)
            Case Else
                openfromIntance(New CustomSkipping)
        End Select
    End Sub
    ''' <summary>
    ''' Models 189 and 190 use the CP1L lane-to-lane adjust page, and other models use the standard
    ''' one.
    ''' </summary>
    Private Sub mnuWalkDistance_Click(sender As Object, e As EventArgs) Handles mnuWalkDistance.Click
        Dim mm As MachineAndModel = CType(My.Settings.MT, MachineAndModel)
        Select Case mm
            Case 189, 190
                openfromIntance(New LaneToLaneGlobalAdjustCP1L)
            Case Else
                openfromIntance(New LaneToLaneGlobalAdjust)
        End Select
    End Sub
    ''' <summary>
    ''' Only machine values 0, 1, 5 and 6 get a keypad: the eight listed models use the CP1L keypad
    ''' and the rest of those machines the CPM2A keypad. Any other machine only gets a balloon.
    ''' </summary>
    Private Sub mnuLIVEKEYPAD_Click(sender As Object, e As EventArgs) Handles mnuLIVEKEYPAD.Click
        Dim mm As MachineAndModel = CType(My.Settings.MT, MachineAndModel)
        Dim mMach As Machine = Machines.GetMachine(My.Settings.MT)
        Select Case mMach
            Case 0, 1, 5, 6
                Select Case mm
                    Case MachineAndModel.Kustodian9K, MachineAndModel.Kustodian9L, MachineAndModel.KustodianPlusA2, MachineAndModel.KustodianPlusA3, MachineAndModel.KustodianIONI23, MachineAndModel.KustodianIONI24, MachineAndModel.KustodianWalkerZTR48, MachineAndModel.KustodianWalkerZTR49
                        openfromIntance(New CP1LKeypad)

                    Case Else
                        Dim s As New CPM2AKeypad
                        openfromIntance(s)
                End Select
            Case Else
                common.doBalloon("Must be Kustodian Class machine with CPM2A or CP1L PLC", 5)
        End Select
    End Sub

    ''' <summary>
    ''' Models 189 and 190 use TurnSettingsCP1L. DoSystemMenu enables this item only for 182 and 184
    ''' to 190.
    ''' </summary>
    Private Sub mnuTURNSETTINGS_Click(sender As Object, e As EventArgs) Handles mnuTURNSETTINGS.Click
        Dim mm As MachineAndModel = CType(My.Settings.MT, MachineAndModel)
        Select Case mm
            Case 189, 190
                openfromIntance(New TurnSettingsCP1L)
            Case Else
                openfromIntance(New TurnSettings)
        End Select
    End Sub

    Private Sub mnuJalmeriaPatternReports_Click(sender As Object, e As EventArgs) Handles mnuJalmeriaPatternReports.Click
        ' Uses the default form instance, so the same PelreLia object is shown each time.
        PelreLia.ShowDialog()
    End Sub


    ''' <summary>
    ''' Machine values 7 and 8 and the eight listed models use DMCheckerT; all other models use
    ''' DMCheckerC.
    ''' </summary>
    Private Sub mnuDMChecker_Click(sender As Object, e As EventArgs) Handles mnuDMChecker.Click
        Dim mm As MachineAndModel = CType(My.Settings.MT, MachineAndModel)
        Dim mMach As Machine = Machines.GetMachine(My.Settings.MT)
        Select Case mMach
            Case 7, 8
                openfromIntance(New DMCheckerT)
            Case Else
                Select Case mm
                    Case MachineAndModel.Kustodian9K, MachineAndModel.Kustodian9L, MachineAndModel.KustodianPlusA2, MachineAndModel.KustodianPlusA3, MachineAndModel.KustodianIONI24, MachineAndModel.KustodianIONI23, MachineAndModel.KustodianWalkerZTR48, MachineAndModel.KustodianWalkerZTR49
                        openfromIntance(New DMCheckerT)
                    Case Else
                        openfromIntance(New DMCheckerC)
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Opens the error page only for machine values 7 and 8; other machines get no response.
    ''' </summary>
    Private Sub mnuMachineErrors_Click(sender As Object, e As EventArgs) Handles mnuMachineErrors.Click
        Dim mMach As Machine = Machines.GetMachine(My.Settings.MT)

        Select Case mMach
            Case 7, 8
                openfromIntance(New MachineErrors)
            Case Else

                Exit Select


        End Select

    End Sub

    ''' <summary>
    ''' Same rule as the errors item: only machine values 7 and 8 open the usage page.
    ''' </summary>
    Private Sub mnuMachineUsage_Click(sender As Object, e As EventArgs) Handles mnuMachineUsage.Click
        Dim mMach As Machine = Machines.GetMachine(My.Settings.MT)

        Select Case mMach
            Case 7, 8
                openfromIntance(New LanesMileHours)
            Case Else

                Exit Select


        End Select
    End Sub

    ''' <summary>
    ''' Machine values 7 and 8 and the eight listed models use SaveWrtePLCData; other models use the
    ''' CPM2A variant.
    ''' </summary>
    Private Sub mnuPLCSetupData_Click(sender As Object, e As EventArgs) Handles mnuPLCSetupData.Click
        Dim mm As MachineAndModel = CType(My.Settings.MT, MachineAndModel)
        Dim mMach As Machine = Machines.GetMachine(My.Settings.MT)
        Select Case mMach
            Case 7, 8
                openfromIntance(New SaveWrtePLCData)
            Case Else

                Select Case mm
                    Case MachineAndModel.Kustodian9K, MachineAndModel.Kustodian9L, MachineAndModel.KustodianPlusA2, MachineAndModel.KustodianPlusA3, MachineAndModel.KustodianIONI24, MachineAndModel.KustodianIONI23, MachineAndModel.KustodianWalkerZTR48, MachineAndModel.KustodianWalkerZTR49
                        openfromIntance(New SaveWrtePLCData)
                    Case Else
                        openfromIntance((New SaveWrritePLCDataCPM2A))
                End Select


        End Select
    End Sub
    ''' <summary>
    ''' This item and the two after it open their pages without checking the machine type.
    ''' </summary>
    Private Sub mnuStandardSkipping_Click(sender As Object, e As EventArgs) Handles mnuStandardSkipping.Click
        openfromIntance(New StandardLaneToLane)
    End Sub
    Private Sub mnuLanetoLaneGlobal_Click(sender As Object, e As EventArgs) Handles mnuLanetoLaneGlobal.Click
        openfromIntance(New GlobalLaneToLane)
    End Sub
    Private Sub mnuCustomSkipping_Click(sender As Object, e As EventArgs) Handles mnuCustomSkipping.Click
        openfromIntance(New CustomSkippingT)
    End Sub

    ''' <summary>
    ''' Opens the whole help file with its associated viewer, unlike OpenMaintenanceProcedures,
    ''' which jumps to a topic.
    ''' </summary>
    Private Sub mnuKOSIHELP_Click(sender As Object, e As EventArgs) Handles mnuKOSIHELP.Click
        Process.Start(common.AppPath() & "KOSIHELP.chm")
    End Sub

    Private Sub mnuCompareTapes_Click(sender As System.Object, e As System.EventArgs) Handles mnuCompareTapes.Click
        openfromIntance(New CompareTapes)
    End Sub
    Private Sub mnuExtractTapes_Click(sender As System.Object, e As System.EventArgs) Handles mnuExtractTapes.Click
        openfromIntance(New TapeExtractor)
    End Sub
    Private Sub mnuPATTERNGLOBALSETTINGS_Click(sender As Object, e As EventArgs) Handles mnuPATTERNGLOBALSETTINGS.Click

        openfromIntance(New PatternGlobalSS)
    End Sub
    ''' <summary>
    ''' After DoSystemMenu the item has no sub-items, so a click only shows a balloon saying where
    ''' the PLC software moved.
    ''' </summary>
    Private Sub mnuJalmeriaUtilies_Click(sender As Object, e As EventArgs) Handles mnuJalmeriaUtilies.Click
        common.doBalloon("PLC Software has been moved to the Tools - PLC Software Menu", 5)
    End Sub
    ''' <summary>
    ''' Looks for the installed PLC program on C: and then on D:, and starts the first one found;
    ''' otherwise it runs the setup program from the application folder.
    ''' </summary>
    Private Sub mnuPLCSOFTWARE_Click(sender As Object, e As EventArgs) Handles mnuPLCSOFTWARE.Click
        If File.Exists("C:\PLCSoftware\PLCSoft.exe") Then
            Process.Start("C:\PLCSoftware\PLCSoft.exe")
            Exit Sub
        End If
        If File.Exists("D:\PLCSoftware\PLCSoft.exe") Then
            Process.Start("D:\PLCSoftware\PLCSoft.exe")
            Exit Sub
        End If
        Process.Start(common.AppPath & "PLCsetup.exe")
    End Sub
    ''' <summary>
    ''' Hovering opens the drop-down without a click. The other top-level menus below do the same,
    ''' except Home.
    ''' </summary>
    Private Sub mnuKosiSettings_MouseHover(sender As Object, e As EventArgs) Handles mnuKosiSettings.MouseHover
        mnuKosiSettings.ShowDropDown()
    End Sub
    Private Sub mnuMachineSettings_MouseHover(sender As Object, e As EventArgs) Handles mnuMachineSettings.MouseHover
        mnuMachineSettings.ShowDropDown()
    End Sub
    Private Sub mnuPatternDesign_MouseHover(sender As Object, e As EventArgs) Handles mnuPatternDesign.MouseHover
        mnuPatternDesign.ShowDropDown()
    End Sub
    Private Sub mnuTools_MouseHover(sender As Object, e As EventArgs) Handles mnuTools.MouseHover
        mnuTools.ShowDropDown()
    End Sub
    Private Sub mnuLibrary_MouseHover(sender As Object, e As EventArgs) Handles mnuLibrary.MouseHover
        mnuLibrary.ShowDropDown()
    End Sub
    Private Sub mnuHome_MouseHover(sender As Object, e As EventArgs) Handles mnuHome.MouseHover
    End Sub
    Private Sub mnuHelp_MouseHover(sender As Object, e As EventArgs) Handles mnuHelp.MouseHover
        mnuHelp.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Machine values 7 and 8 and the eight listed models use the CP1H extractor; the rest use the
    ''' CPM2A/C200 one.
    ''' </summary>
    Private Sub mnuPLCExtractor_Click(sender As Object, e As EventArgs) Handles mnuPLCExtractor.Click
        Dim mm As MachineAndModel = CType(My.Settings.MT, MachineAndModel)
        Dim mMach As Machine = Machines.GetMachine(My.Settings.MT)
        Select Case mMach
            Case 7, 8
                openfromIntance(New CP1H_Extract)
            Case Else
                Select Case mm
                    Case MachineAndModel.Kustodian9K, MachineAndModel.Kustodian9L, MachineAndModel.KustodianPlusA2, MachineAndModel.KustodianPlusA3, MachineAndModel.KustodianIONI24, MachineAndModel.KustodianIONI23, MachineAndModel.KustodianWalkerZTR48, MachineAndModel.KustodianWalkerZTR49
                        openfromIntance(New CP1H_Extract)
                    Case Else
                        openfromIntance(New CPM2A_C200_Extract)
                End Select
        End Select

    End Sub
    Private Sub mnuMAINTENANCEVIDEOS_Click(sender As Object, e As EventArgs) Handles mnuMAINTENANCEVIDEOS.Click
        openfromIntance(New Videos)
    End Sub

    ''' <summary>
    ''' Shown as a modal dialog, leaving the current page in place.
    ''' </summary>
    Private Sub mnuReadWriteAllPatterns_Click(sender As Object, e As EventArgs) Handles mnuReadWriteAllPatterns.Click
        Dim D As New ReadWriteAllPatterns
        D.ShowDialog()
    End Sub

    ''' <summary>
    ''' Machine values 6, 7 and 8 open HRCP1H whichever model is set; all other machines open HRC.
    ''' </summary>
    Private Sub mnuHRManagement_Click(sender As Object, e As EventArgs) Handles mnuHRManagement.Click
        Dim mm As MachineAndModel = CType(My.Settings.MT, MachineAndModel)
        Dim mMach As Machine = Machines.GetMachine(My.Settings.MT)
        Select Case mMach
            Case 6, 7, 8
                If mm = MachineAndModel.KustodianWalkerZTR48 Or mm = MachineAndModel.KustodianWalkerZTR49 Then

                    openfromIntance(New HRCP1H)
                Else

                    openfromIntance(New HRCP1H)
                End If


            Case Else
                openfromIntance(New HRC)

        End Select

    End Sub

    ''' <summary>
    ''' Cloth settings open modally only for machine values 0, 1, 5, 6, 7 and 8; any other machine
    ''' gets no response.
    ''' </summary>
    Private Sub mnuKlothSettings_Click(sender As Object, e As EventArgs) Handles mnuKlothSettings.Click
        Dim mm As MachineAndModel = CType(My.Settings.MT, MachineAndModel)
        Dim mMach As Machine = Machines.GetMachine(My.Settings.MT)
        Select Case mMach
            Case 0, 1, 5, 6, 7, 8
                Dim C As New ClothSettingsC
                C.ShowDialog()
            Case Else

        End Select
    End Sub
#End Region
End Class

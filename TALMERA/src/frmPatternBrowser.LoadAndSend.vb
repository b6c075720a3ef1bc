' Loads pattern files from two application folders into the browser and picks a pattern sender and
' slot count from the saved machine setting. It then downloads a validated pattern to a chosen
' machine slot. The Load handler fills Patterns and the list, creates mSender, builds one menu
' item per slot and opens the sender's PLC port. A slot menu click reads the slot number,
' validates mPattern and calls SendPattern, which shows a wait dialog on a separate thread. The
' sender's events abort that thread and report the outcome; a finished send also records the slot,
' pattern name and date.
Imports TALMERA.Jalmeria
Imports kosicomm

Partial Public Class frmPatternBrowser
    Inherits System.Windows.Forms.Form

    Private Sub frmPatternBrowser_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Threading.Thread.Sleep(250)
    End Sub

    Private Sub frmPatternBrowser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Patterns and index are reset before listing so entries start at 0; the Patterns folder
        ' is listed first and PreLoaded is appended after it.
        L.Items.Clear()
        index = 0
        For i = 0 To 1499
            Patterns(i) = ""
        Next

        ListPatterns("Patterns")
        ListPatterns("PreLoaded")

        mThoughtware = My.Settings.Thoughtware

        mMath = Machines.GetMathType(My.Settings.MT)
        mMachine = Machines.GetMachine(My.Settings.MT)
        mModel = CType(My.Settings.MT, MachineAndModel)

        lblformTitle.Text = MLString.ml_string(912, "Pattern Browser:  ") & Machines.EnumToMachineAndModelString(CType(My.Settings.MT, MachineAndModel))

        ' Any exception in this block, including a failed port open, shows the same COM port
        ' balloon. LoadMenus relies on mSlots having been set by the Select above.
        Try
            Select Case mMachine
                Case Machine.Kustodian
                    mSender = New KustPatternSR(My.Settings.Comm, mModel, mThoughtware)
                    mSlots = 4
                Case Machine.KustodianPlus
                    mSender = New KustPlusPatternSR(My.Settings.Comm, mModel)
                    mSlots = 4
                Case Machine.KustodianION
                    mSender = New KustIONPatternSR(My.Settings.Comm, mModel)
                    mSlots = 4
                Case Machine.KustodianWalker
                    mSender = New KustWalkerPatternSR(My.Settings.Comm, mModel)
                    mSlots = 4
                Case Machine.PhoenixSModelB
                    mSender = New PXSBPatternSR(My.Settings.Comm, mModel)
                    mSlots = 7
                Case Machine.PhoenixSModelC
                    mSender = New PXSCPatternSR(My.Settings.Comm, mModel)
                    mSlots = 7
                Case Machine.Standard
                    mSender = New StandardPatternSR(My.Settings.Comm, mModel)
                    mSlots = 7
            End Select

            LoadMenus()

            mSender.PLC.Open()
        Catch ex As Exception
            common.doBalloon(MLString.ml_string(1479, "Error connecting to communication port, be sure you are using the right COM number"), 3)
        End Try

    End Sub

    Private Sub LoadMenus()

        ' Adds items 1 to mSlots, which is 4 for the Kustodian models and 7 for the others. Every
        ' item shares one click handler that reads the slot back from the item's text.
        For i = 1 To mSlots
            Dim item As ToolStripMenuItem = CType(mnuSendtoMachine.DropDownItems.Add(MLString.ml_string(846, " to slot #") & " " & i.ToString), ToolStripMenuItem)
            AddHandler item.Click, AddressOf Me.mnu_slot_ItemClick
        Next

    End Sub

    Sub mnu_slot_ItemClick(ByVal sender As Object, ByVal e As EventArgs)

        If L.Text <> "" Then

            Try
                Dim s As String = CType(sender, ToolStripMenuItem).Text
                Dim slot As Integer = 0
                ' Each digit restarts parsing from that position to the end, so the last pass
                ' wins. For " to slot # 3", the only digit gives slot 3.
                For a = 0 To s.Length - 1
                    If Char.IsDigit(s.Chars(a)) = True Then
                        slot = CInt(s.Substring(a))
                    End If
                Next
                ' Stored before sending so mSender_PatternSent can log the slot afterwards.
                common.DownloadSlot = slot.ToString
                Dim ErrMsg As String = mPattern.Validate()
                If ErrMsg = "" Then
                    PopulatePatternArrays()
                    SendPattern(slot)
                Else
                    MessageBoxEx.Show(ErrMsg, MLString.ml_string(844, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
                End If

            Catch ex As Exception
                MessageBoxEx.Show(ex.Message, MLString.ml_string(844, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
            End Try

        End If

    End Sub

    Private Sub SendPattern(ByVal slot As Integer)

        msg = MLString.ml_string(845, "Download ") + mPattern.Pattern +
                                MLString.ml_string(846, " to slot #") & slot.ToString & vbLf &
                                MLString.ml_string(847, " in lane machine?")

        If common.DoQuestionBalloon(msg) = DialogResult.Yes Then

            mMessage = MLString.ml_string(848, "Sending Pattern...")
            ' The wait dialog runs on its own thread so it stays up while the send call below runs
            ' on this one; the sender's event handlers end it by aborting the thread.
            mWait = New System.Threading.Thread(AddressOf Me.DoWait)
            mWait.Start()

            ' The last argument is True only when the configured math type is Old_Math.
            mSender.SendPattern(slot, mPattern, mMath = MathType.Old_Math)

        End If

    End Sub

    Private Sub DoWait()

        ' ShowDialog blocks this worker thread until the dialog closes or the thread is aborted.
        With New Wait
            .CustomText = mMessage
            .ShowDialog()
        End With

    End Sub

    Private Sub mSender_GotPattern(ByVal pattern As Jalmeria.Pattern) Handles mSender.GotPattern

        ' The received pattern replaces mPattern, the object that the slot handler validates and
        ' sends.
        mPattern = pattern
        mChanged = True

        If IsNothing(mWait) = False Then
            mWait.Abort()
        End If

    End Sub

    Private Sub mSender_PatternSent() Handles mSender.PatternSent

        If IsNothing(mWait) = False Then
            mWait.Abort()
        End If

        common.doBalloon(MLString.ml_string(1474, "Download Complete!"), 3)

        ' The date goes through a short-date string and back, which leaves today's date with no
        ' time part.
        common.AddDownloadedPattern(common.DownloadSlot, lblSelectedPattern.Text, CDate(DateTime.Today.ToShortDateString))

    End Sub

    Private Sub mSender_PatternTimedOut() Handles mSender.PatternTimedOut

        If IsNothing(mWait) = False Then
            mWait.Abort()
        End If
        common.doBalloon(MLString.ml_string(1475, "Pattern Timed out"), 3)

    End Sub

    Private Sub mSender_GotError(ByVal msg As String) Handles mSender.GotError

        If IsNothing(mWait) = False Then
            mWait.Abort()
        End If

        MessageBoxEx.Show(msg, "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")

    End Sub

    Private Sub ListPatterns(ByVal Folder As String)

        Dim patternI() As String = IO.Directory.GetFiles(common.AppPath & Folder)

        For Each patternL As String In patternI
            ' The path is stored before the extension test, but index advances only for kept
            ' files. A skipped file's path is therefore overwritten by the next one, so Patterns
            ' stays aligned with the added items.
            Patterns(index) = patternL
            Dim startpos As Integer = patternL.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1

            ' For a path ending in \abc.txt, s is "txt" and the added item is "abc.txt". The test
            ' is case-sensitive, and a path with no dot gives endpos 0, so s is the whole path and
            ' the file is skipped.
            Dim endpos As Integer = patternL.LastIndexOf(".") + 1
            Dim s As String = patternL.Substring(endpos)
            If s = "txt" Or s = "bru" Or s = "rol" Then
                Dim tt As String = patternL.Substring(startpos)
                L.Items.Add(tt)
                index += 1
            End If
        Next
    End Sub

End Class

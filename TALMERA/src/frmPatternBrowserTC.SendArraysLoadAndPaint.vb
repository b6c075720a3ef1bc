' Implements a pattern browser form that lists pattern files, opens and paints a selected pattern
' on a spreadsheet grid, and downloads it to a numbered slot on the lane machine. The Load handler
' fills the file list, picks the sender and slot count from the settings, builds one menu item per
' slot and opens the port. Clicking a slot item checks the thoughtware, validates mPattern, parses
' the slot number, flattens mPattern into the CommonData arrays and then asks before sending. The
' sender's events close the wait dialog thread held in mWait and report the outcome, and
' common.DownloadSlot carries the slot from the click to the completion handler.
Imports TALMERA.Jalmeria
Imports TALMERA.MLString

Partial Public Class frmPatternBrowserTC
    Inherits System.Windows.Forms.Form

#Region "Start Stop Array Populator"
    ''' <summary>
    ''' Writes each reverse screen as a pair, Start at RStartStop(2k) and 40 minus Stop at
    ''' RStartStop(2k+1), for up to 15 screens, then pads every remaining slot through 29 with 2.
    ''' With ScreensUsed = 2, slots 0 to 3 come from Reverses(0) and Reverses(1), slots 4 to 29
    ''' become 2, and the result is RStartStop(29) = 2. When ScreensUsed is 15, the result is 40
    ''' minus the Stop of Reverses(14).
    ''' </summary>
    Private Function ReverseStartStopDMValueArray(ScreensUsed As Integer) As Integer
        '' Reverse Start
        Dim RStartCount As Integer = 0
        ' Zeroes the first 30 slots so that slots not reached before an exception hold 0 and no
        ' values remain from the previous pattern.
        Array.Clear(CommonData.RStartStop, 0, 30)
        ' Any exception, such as reading a reverse screen past the end of Reverses, is swallowed,
        ' leaves the array partly filled and drops to the final Return 0.
        Try
            CommonData.RStartStop(0) = mPattern.Reverses(0).Start
            ' Stop is stored as its distance from 40: a Stop of 35 is written as 5.
            CommonData.RStartStop(1) = 40 - mPattern.Reverses(0).Stop
            RStartCount = RStartCount + 1
            ' The count is compared only after a pair is written, so the first screen is always
            ' read, and a ScreensUsed of 0 never matches any count.
            If RStartCount = ScreensUsed Then
                ' Padding with 2 starts right after the last written pair, so the array always
                ' holds 30 defined values.
                For i As Integer = 2 To 29
                    CommonData.RStartStop(i) = 2
                Next
                Return CommonData.RStartStop(29)
            Else
                CommonData.RStartStop(2) = mPattern.Reverses(1).Start
                CommonData.RStartStop(3) = 40 - mPattern.Reverses(1).Stop
                RStartCount = RStartCount + 1
                If RStartCount = ScreensUsed Then
                    For i As Integer = 4 To 29
                        CommonData.RStartStop(i) = 2
                    Next
                    Return CommonData.RStartStop(29)
                Else
                    CommonData.RStartStop(4) = mPattern.Reverses(2).Start
                    CommonData.RStartStop(5) = 40 - mPattern.Reverses(2).Stop
                    RStartCount = RStartCount + 1
                    If RStartCount = ScreensUsed Then
                        For i As Integer = 6 To 29
                            CommonData.RStartStop(i) = 2
                        Next
                        Return CommonData.RStartStop(29)
                    Else
                        CommonData.RStartStop(6) = mPattern.Reverses(3).Start
                        CommonData.RStartStop(7) = 40 - mPattern.Reverses(3).Stop
                        RStartCount = RStartCount + 1
                        If RStartCount = ScreensUsed Then
                            For i As Integer = 8 To 29
                                CommonData.RStartStop(i) = 2
                            Next
                            Return CommonData.RStartStop(29)
                        Else
                            CommonData.RStartStop(8) = mPattern.Reverses(4).Start
                            CommonData.RStartStop(9) = 40 - mPattern.Reverses(4).Stop
                            RStartCount = RStartCount + 1
                            If RStartCount = ScreensUsed Then
                                For i As Integer = 10 To 29
                                    CommonData.RStartStop(i) = 2
                                Next
                                Return CommonData.RStartStop(29)
                            Else
                                CommonData.RStartStop(10) = mPattern.Reverses(5).Start
                                CommonData.RStartStop(11) = 40 - mPattern.Reverses(5).Stop
                                RStartCount = RStartCount + 1
                                If RStartCount = ScreensUsed Then
                                    For i As Integer = 12 To 29
                                        CommonData.RStartStop(i) = 2
                                    Next
                                    Return CommonData.RStartStop(29)
                                Else
                                    CommonData.RStartStop(12) = mPattern.Reverses(6).Start
                                    CommonData.RStartStop(13) = 40 - mPattern.Reverses(6).Stop
                                    RStartCount = RStartCount + 1
                                    If RStartCount = ScreensUsed Then
                                        For i As Integer = 14 To 29
                                            CommonData.RStartStop(i) = 2
                                        Next
                                        Return CommonData.RStartStop(29)
                                    Else
                                        CommonData.RStartStop(14) = mPattern.Reverses(7).Start
                                        CommonData.RStartStop(15) = 40 - mPattern.Reverses(7).Stop
                                        RStartCount = RStartCount + 1
                                        If RStartCount = ScreensUsed Then
                                            For i As Integer = 16 To 29
                                                CommonData.RStartStop(i) = 2
                                            Next
                                            Return CommonData.RStartStop(29)
                                        Else
                                            CommonData.RStartStop(16) = mPattern.Reverses(8).Start
                                            CommonData.RStartStop(17) = 40 - mPattern.Reverses(8).Stop
                                            RStartCount = RStartCount + 1
                                            If RStartCount = ScreensUsed Then
                                                For i As Integer = 18 To 29
                                                    CommonData.RStartStop(i) = 2
                                                Next
                                                Return CommonData.RStartStop(29)
                                            Else
                                                CommonData.RStartStop(18) = mPattern.Reverses(9).Start
                                                CommonData.RStartStop(19) = 40 - mPattern.Reverses(9).Stop
                                                RStartCount = RStartCount + 1
                                                If RStartCount = ScreensUsed Then
                                                    For i As Integer = 20 To 29
                                                        CommonData.RStartStop(i) = 2
                                                    Next
                                                    Return CommonData.RStartStop(29)
                                                Else
                                                    CommonData.RStartStop(20) = mPattern.Reverses(10).Start
                                                    CommonData.RStartStop(21) = 40 - mPattern.Reverses(10).Stop
                                                    RStartCount = RStartCount + 1
                                                    If RStartCount = ScreensUsed Then
                                                        For i As Integer = 22 To 29
                                                            CommonData.RStartStop(i) = 2
                                                        Next
                                                        Return CommonData.RStartStop(29)
                                                    Else
                                                        CommonData.RStartStop(22) = mPattern.Reverses(11).Start
                                                        CommonData.RStartStop(23) = 40 - mPattern.Reverses(11).Stop
                                                        RStartCount = RStartCount + 1
                                                        If RStartCount = ScreensUsed Then
                                                            For i As Integer = 24 To 29
                                                                CommonData.RStartStop(i) = 2
                                                            Next
                                                            Return CommonData.RStartStop(29)
                                                        Else
                                                            CommonData.RStartStop(24) = mPattern.Reverses(12).Start
                                                            CommonData.RStartStop(25) = 40 - mPattern.Reverses(12).Stop
                                                            RStartCount = RStartCount + 1
                                                            If RStartCount = ScreensUsed Then
                                                                For i As Integer = 26 To 29
                                                                    CommonData.RStartStop(i) = 2
                                                                Next
                                                                Return CommonData.RStartStop(29)
                                                            Else
                                                                CommonData.RStartStop(26) = mPattern.Reverses(13).Start
                                                                CommonData.RStartStop(27) = 40 - mPattern.Reverses(13).Stop
                                                                RStartCount = RStartCount + 1
                                                                If RStartCount = ScreensUsed Then
                                                                    For i As Integer = 28 To 29
                                                                        CommonData.RStartStop(i) = 2
                                                                    Next
                                                                    Return CommonData.RStartStop(29)
                                                                Else
                                                                    CommonData.RStartStop(28) = mPattern.Reverses(14).Start
                                                                    CommonData.RStartStop(29) = 40 - mPattern.Reverses(14).Stop
                                                                    RStartCount = RStartCount + 1
                                                                    'so we don't fall through to the default return
                                                                    If RStartCount = ScreensUsed Then
                                                                        Return CommonData.RStartStop(29)
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
        ' Reached after a caught exception, or when ScreensUsed matched none of the counts 1 to 15
        ' and no earlier Return ran.
        Return 0
    End Function
    ''' <summary>
    ''' Copies the Loads of the first ScreensUsed forward screens into FLoads(0 ..), zero-fills the
    ''' slots up to 14 and returns FLoads(14). That result is 0 unless all 15 slots came from
    ''' screens. PopulatePatternArrays passes Forwards.Count, so the loop reads only screens that
    ''' exist.
    ''' </summary>
    Private Function ForwardLoadDMValueArray(ScreensUsed As Integer) As Integer
        Dim FLoadCount As Integer = 0
        ' Clears the 15 slots first, so a failure partway leaves zeros after the last copied
        ' screen.
        Array.Clear(CommonData.FLoads, 0, 15)
        ' An exception in the copy loop is swallowed, and the function returns 0 with only the
        ' slots written before the failure filled.
        Try
            '' Load the values for the selected screens
            Do Until FLoadCount = ScreensUsed
                CommonData.FLoads(FLoadCount) = mPattern.Forwards(FLoadCount).Loads
                FLoadCount = FLoadCount + 1
            Loop
            '' blank the rest of the slots
            For i As Integer = FLoadCount To 14
                CommonData.FLoads(i) = 0
            Next
            ' The returned value is discarded by PopulatePatternArrays; the filled CommonData
            ' array is the real output.
            Return CommonData.FLoads(14)
        Catch ex As Exception

        End Try
        Return 0
    End Function
    ''' <summary>
    ''' Mirrors ForwardLoadDMValueArray for the reverse screens: Reverses(k).Loads goes to
    ''' RLoads(k), and slots after the last screen through 14 are 0.
    ''' </summary>
    Private Function ReverseLoadDMValueArray(ScreensUsed As Integer) As Integer
        '' Reverse Start
        Dim RLoadCount As Integer = 0
        Array.Clear(CommonData.RLoads, 0, 15)
        Try
            '' Load the values for the selected screens
            Do Until RLoadCount = ScreensUsed
                CommonData.RLoads(RLoadCount) = mPattern.Reverses(RLoadCount).Loads
                RLoadCount = RLoadCount + 1
            Loop
            '' blank the rest of the slots
            For i As Integer = RLoadCount To 14
                CommonData.RLoads(i) = 0
            Next
            Return CommonData.RLoads(14)
        Catch ex As Exception

        End Try
        Return 0
    End Function
    ''' <summary>
    ''' Copies the Speed of each forward screen into FSpeeds and fills the unused slots through 14
    ''' with 10 rather than 0. With 3 screens, slots 0 to 2 hold the screen speeds, slots 3 to 14
    ''' hold 10, and the function returns 10.
    ''' </summary>
    Private Function ForwardSpeedDMValueArray(ScreensUsed As Integer) As Integer
        '' Forward Speeds
        Dim FSpeedCount As Integer = 0
        Array.Clear(CommonData.FSpeeds, 0, 15)
        Try
            Do Until FSpeedCount = ScreensUsed
                CommonData.FSpeeds(FSpeedCount) = mPattern.Forwards(FSpeedCount).Speed
                FSpeedCount = FSpeedCount + 1
            Loop
            ''make the rest 10, what else?
            For i As Integer = FSpeedCount To 14
                CommonData.FSpeeds(i) = 10
            Next
            Return CommonData.FSpeeds(14)
        Catch ex As Exception

        End Try
        Return 0
    End Function
    ''' <summary>
    ''' Reverse counterpart of ForwardSpeedDMValueArray: RSpeeds(k) takes Reverses(k).Speed, and the
    ''' unused slots through 14 are set to 10.
    ''' </summary>
    Private Function ReverseSpeedDMValueArray(ScreensUsed As Integer) As Integer
        '' Reverse Speeds
        Dim RSpeedCount As Integer = 0
        Array.Clear(CommonData.RSpeeds, 0, 15)
        Try
            Do Until RSpeedCount = ScreensUsed
                CommonData.RSpeeds(RSpeedCount) = mPattern.Reverses(RSpeedCount).Speed
                RSpeedCount = RSpeedCount + 1
            Loop
            ''make the rest 10
            For i As Integer = RSpeedCount To 14
                CommonData.RSpeeds(i) = 10
            Next
            Return CommonData.RSpeeds(14)
        Catch ex As Exception

        End Try
        Return 0
    End Function
    ''' <summary>
    ''' Stores each forward screen's EndFootage scaled by 10 as an integer, and fills the unused
    ''' slots with the pattern Travel scaled by 10. An unused slot on a 40 Travel pattern therefore
    ''' holds 400.
    ''' </summary>
    Private Function ForwardEndFootageDMValueArray(ScreensUsed As Integer) As Integer
        '' Forward End Footage
        Dim FEndFootageCount As Integer = 0
        Array.Clear(CommonData.FEndFootage, 0, 15)
        Try
            Do Until FEndFootageCount = ScreensUsed
                ' CInt rounds half to even after scaling, so an EndFootage of 12.35 becomes 123.5
                ' and then 124, while 12.25 becomes 122.5 and then 122.
                CommonData.FEndFootage(FEndFootageCount) = CInt(mPattern.Forwards(FEndFootageCount).EndFootage * 10)
                FEndFootageCount = FEndFootageCount + 1
            Loop
            ''make the rest the pattern distance
            For i As Integer = FEndFootageCount To 14
                CommonData.FEndFootage(i) = mPattern.Travel * 10
            Next
            Return CommonData.FEndFootage(14)
        Catch ex As Exception

        End Try
        Return 0
    End Function
    ''' <summary>
    ''' Same scaling as the forward end footage, but unused reverse slots through 14 are set to 0
    ''' instead of the travel distance.
    ''' </summary>
    Private Function ReverseEndFootageDMValueArray(ScreensUsed As Integer) As Integer
        '' Reverse End Footage
        Dim REndFootageCount As Integer = 0
        Array.Clear(CommonData.REndFootage, 0, 15)
        Try
            Do Until REndFootageCount = ScreensUsed
                CommonData.REndFootage(REndFootageCount) = CInt(mPattern.Reverses(REndFootageCount).EndFootage * 10)
                REndFootageCount = REndFootageCount + 1
            Loop
            '' blank the rest of the slots
            For i As Integer = REndFootageCount To 14
                CommonData.REndFootage(i) = 0
            Next

            Return CommonData.REndFootage(14)
        Catch ex As Exception

        End Try
        Return 0
    End Function
    ''' <summary>
    ''' Joins the two 15-slot load arrays into the 30-slot Loads array, forward first: Loads(0..14)
    ''' take FLoads, and Loads(17), for example, takes RLoads(2). It must run after both load
    ''' populators, or it copies stale values.
    ''' </summary>
    Private Sub AddLoadArrays()
        For i As Integer = 0 To 29
            If i <= 14 Then
                CommonData.Loads(i) = CommonData.FLoads(i)
            Else
                CommonData.Loads(i) = CommonData.RLoads(i - 15)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Joins FSpeeds and RSpeeds into Speeds with the same layout, forward in 0 to 14 and reverse
    ''' in 15 to 29.
    ''' </summary>
    Private Sub AddSpeedArrays()
        For i As Integer = 0 To 29
            If i <= 14 Then
                CommonData.Speeds(i) = CommonData.FSpeeds(i)
            Else
                CommonData.Speeds(i) = CommonData.RSpeeds(i - 15)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Joins FEndFootage and REndFootage into EndFootage, forward in slots 0 to 14 and reverse in
    ''' slots 15 to 29.
    ''' </summary>
    Private Sub AddEndFootageArrays()
        For i As Integer = 0 To 29
            If i <= 14 Then
                CommonData.EndFootage(i) = CommonData.FEndFootage(i)
            Else
                CommonData.EndFootage(i) = CommonData.REndFootage(i - 15)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Joins the two 30-slot start/stop arrays into the 60-slot StartStop. Forward pairs occupy 0
    ''' to 29 and reverse pairs 30 to 59, so StartStop(31) is RStartStop(1), the converted Stop of
    ''' the first reverse screen.
    ''' </summary>
    Private Sub AddStartStopArrays()
        For i As Integer = 0 To 59
            If i <= 29 Then
                CommonData.StartStop(i) = CommonData.FStartStop(i)
            Else
                CommonData.StartStop(i) = CommonData.RStartStop(i - 30)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Flattens mPattern into the CommonData arrays in two stages. The per-direction arrays are
    ''' filled first, and the Add routines then merge them, so the order of the two stages matters.
    ''' It is called from the slot click just before SendPattern, and it discards every populator's
    ''' return value.
    ''' </summary>
    Private Sub PopulatePatternArrays()
        '' Start by getting the number of screens the pattern will use
        Dim ForwardScreens As Integer = mPattern.Forwards.Count
        Dim ReverseScreens As Integer = mPattern.Reverses.Count
        ''Populate the start stop arrays
        ForwardStartStopDMValueArray(ForwardScreens)
        ReverseStartStopDMValueArray(ReverseScreens)
        ', loads)
        ForwardLoadDMValueArray(ForwardScreens)
        ReverseLoadDMValueArray(ReverseScreens)
        ', speeds)
        ForwardSpeedDMValueArray(ForwardScreens)
        ReverseSpeedDMValueArray(ReverseScreens)
        ', EndFootage  
        ForwardEndFootageDMValueArray(ForwardScreens)
        ReverseEndFootageDMValueArray(ReverseScreens)

        '' Next populate the DMArrays in the CommonData Module
        AddStartStopArrays()
        AddLoadArrays()
        AddSpeedArrays()
        AddEndFootageArrays()
    End Sub
#End Region

    ''' <summary>
    ''' Blocks the UI thread for 250 ms before the form finishes closing.
    ''' </summary>
    Private Sub frmPatternBrowser_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        System.Threading.Thread.Sleep(250)
    End Sub

    Private Sub frmPatternBrowser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Clearing the list and resetting index and Patterns keeps L.Items(k) and Patterns(k) in
        ' step, because ListPatterns appends to both from index.
        L.Items.Clear()

        index = 0
        For i As Integer = 0 To 1499
            Patterns(i) = ""
        Next
        ' Both folders feed the same list, "Patterns" first and then "PreLoaded". Each folder must
        ' exist under common.AppPath, since GetFiles throws otherwise and these calls sit outside
        ' the Try.
        ListPatterns("Patterns")
        ListPatterns("PreLoaded")

        ' One setting, MT, drives the math type, machine, model and title, so all four stay
        ' consistent with each other.
        mThoughtware = My.Settings.Thoughtware
        mMath = Machines.GetMathType(My.Settings.MT)
        mMachine = Machines.GetMachine(My.Settings.MT)
        mModel = CType(My.Settings.MT, MachineAndModel)

        lblformTitle.Text = ml_string(912, "Pattern Browser:  ") & Jalmeria.Machines.EnumToMachineAndModelString(CType(My.Settings.MT, MachineAndModel))

        Try
            ' Both machine cases set the same machine name, the same sender and 30 slots. For any
            ' other machine, mSender and mSlots keep whatever values they already had.
            Select Case mMachine
                Case Machine.WalkerTC
                    common.CurrentMachine = Machine.WalkerTC.ToString
                    mSender = New WalkerTCREadWrite(My.Settings.Comm, mModel)
                    mSlots = 30
                Case Machine.IONTC
                    common.CurrentMachine = Machine.WalkerTC.ToString
                    mSender = New WalkerTCREadWrite(My.Settings.Comm, mModel)
                    mSlots = 30
            End Select
            'Set the menus up
            LoadMenus()

            ' Open the port for communicating
            mSender.PLC.Open()
        Catch ex As Exception
            ' Any exception in the sender setup, the menu build or the port open ends up here and
            ' is reported only as a balloon.
            common.doBalloon(ml_string(1479, "Error connecting to communication port, be sure you are using the right COM number"), 3)

        End Try

    End Sub


    ''' <summary>
    ''' Adds one "to slot #" item per slot, numbered 1 to mSlots, and all of them share
    ''' mnu_slot_ItemClick. That handler recovers the slot number from the item text, so the text
    ''' must end in the number. Each call adds a further set of items.
    ''' </summary>
    Private Sub LoadMenus()
        For i As Integer = 1 To mSlots
            'Add the menuitem and set Click EventHandler for it
            AddHandler CType(mnuSendtoMachine.DropDownItems.Add(ml_string(1299, " to slot #") & " " & i.ToString), System.Windows.Forms.ToolStripMenuItem).Click, AddressOf mnu_slot_ItemClick
        Next
    End Sub
    ''' <summary>
    ''' Handles a click on any slot item by running the checks, parsing the slot, flattening the
    ''' pattern and sending it. It stops early if the search text is empty, if the thoughtware check
    ''' fails or if validation reports an error.
    ''' </summary>
    Public Sub mnu_slot_ItemClick(ByVal sender As Object, _
                        ByVal e As System.EventArgs)
        ''If the Search box is empty then don't attempt to open anything, even if one of the items was previously selected 
        If L.Text = "" Then
            Exit Sub
        End If

        ' A false result from the thoughtware read stops the download. Any wait thread still
        ' running is aborted so no wait dialog is left open.
        If Not mSender.PLC.ReadThoughtware("16100", 3) Then
            common.doBalloon(ml_string(1487, "Thoughtware in Lane Machine and KOSI must Match"), 5)
            If Not IsNothing(mWait) Then mWait.Abort()
            Exit Sub
        End If

        ' We have to make sure the loaded pattern is good before we download it.
        Dim msg As String = mPattern.Validate
        If msg <> "" Then
            MessageBoxEx.Show(msg, ml_string(844, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
            Exit Sub
        Else
            Try
                'Strip off the slot number from the text
                Dim str As String = CType(sender, System.Windows.Forms.ToolStripMenuItem).Text
                Dim slot As Integer = 0
                ' At the first digit, the whole rest of the text is converted to an Integer and
                ' appended to "0". For " to slot # 12" this gives "012", which becomes 12, and the
                ' loop exits because 12 is greater than 9. For slot 5 the loop simply runs to the
                ' end of the text. A digit earlier in the translated label would make the
                ' conversion throw, and the Catch would show the message.
                For i As Integer = 0 To str.Length - 1
                    If Char.IsDigit(str.Chars(i)) Then
                        slot = CType(slot & CType(str.Substring(i), Integer), Integer)
                        'THIS SETS THE GLOBAL!
                        common.DownloadSlot = slot.ToString
                        If slot > 9 Then Exit For
                    End If
                Next
                ' The CommonData arrays are rebuilt from the current mPattern on every send.
                PopulatePatternArrays()
                SendPattern(slot)


            Catch ex As Exception
                MessageBoxEx.Show(ex.Message, ml_string(844, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Asks for confirmation with the pattern name and slot. On Yes it starts the wait dialog
    ''' thread before calling the sender, so the dialog is up during the transfer. One of the
    ''' sender's event handlers later aborts that thread.
    ''' </summary>
    Private Sub SendPattern(ByVal slot As Integer)
        msg = ml_string(845, "Download ") & mPattern.Pattern & ml_string(846, " to slot #") & slot.ToString & vbLf & ml_string(847, " in lane machine?")
        If DoQuestionBalloon(msg) = Windows.Forms.DialogResult.Yes Then
            ' mMessage must be set before the thread starts, because DoWait reads it to label the
            ' dialog.
            mMessage = ml_string(848, "Sending Pattern...")
            mWait = New System.Threading.Thread(AddressOf DoWait)
            mWait.Start()
            mSender.SendPattern(slot, mPattern)
        End If
    End Sub

    ''' <summary>
    ''' Runs on the separate thread started by SendPattern. ShowDialog gives the Wait form its own
    ''' message loop, and it blocks this thread until the dialog closes or an event handler aborts
    ''' the thread.
    ''' </summary>
    Private Sub DoWait()
        Dim frm As New Wait
        frm.CustomText = mMessage
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Replaces the current pattern with the one received from the machine, flags it as changed and
    ''' closes the wait dialog.
    ''' </summary>
    Private Sub mSender_GotPattern(ByVal pattern As Jalmeria.Pattern) Handles mSender.GotPattern
        mPattern = pattern
        mChanged = True
        If Not IsNothing(mWait) Then mWait.Abort()
    End Sub

    ''' <summary>
    ''' On success, closes the wait dialog and records the download with the slot from
    ''' common.DownloadSlot, the label's pattern name and today's short date.
    ''' </summary>
    Private Sub mSender_PatternSent() Handles mSender.PatternSent
        If Not IsNothing(mWait) Then mWait.Abort()
        doBalloon(ml_string(1474, "Download Complete!"), 3)
        AddDownloadedPattern(common.DownloadSlot, Me.lblSelectedPattern.Text, Date.Today.ToShortDateString)
    End Sub

    ''' <summary>
    ''' On timeout, closes the wait dialog and only shows a balloon. Nothing is recorded.
    ''' </summary>
    Private Sub mSender_PatternTimedOut() Handles mSender.PatternTimedOut
        If Not IsNothing(mWait) Then mWait.Abort()
        doBalloon(ml_string(1475, "Pattern Timed out"), 3)
    End Sub

    ''' <summary>
    ''' Closes the wait dialog and shows the sender's error text in an error box.
    ''' </summary>
    Private Sub mSender_GotError(ByVal msg As String) Handles mSender.GotError
        If Not IsNothing(mWait) Then mWait.Abort()
        MessageBoxEx.Show(msg, "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
    End Sub

    ''' <summary>
    ''' Appends every pattern file in the folder under common.AppPath to the list box by bare file
    ''' name, and stores its full path at the shared index. Only the extensions txt, bru and rol are
    ''' listed. The comparison is case-sensitive, so ".TXT" is skipped.
    ''' </summary>
    Private Sub ListPatterns(ByVal Folder As String)
        Dim fPath As String
        Dim shortPath As String

        Dim FileNames() As String = System.IO.Directory.GetFiles(common.AppPath & Folder)

        '' Run thrugh once and set the order to 0
        For Each fPath In FileNames
            ' The path is stored before the extension check, but index advances only for listed
            ' files, so the next file overwrites the slot of a skipped one and Patterns(k) stays
            ' matched to L.Items(k).
            Patterns(index) = fPath

            ' For "Patterns\House.txt", startPos points just past the last separator, giving
            ' "House.txt", and extensionPos points past the last dot, giving "txt". A name without
            ' a dot gives 0, so Extension is the whole path and the file is not listed.
            Dim startPos As Integer = fPath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1
            'get start pos so we chop off the app path and just show the file name in the listbox
            Dim extensionPos As Integer = fPath.LastIndexOf(".") + 1
            'get the extension pos so we can check the file type

            Dim Extension As String = fPath.Substring(extensionPos)
            If Extension = "txt" Or Extension = "bru" Or Extension = "rol" Then
                shortPath = fPath.Substring(startPos)
                L.Items.Add(shortPath)
                index += 1
            End If
        Next


    End Sub

    ''' <summary>
    ''' Paints mPattern on the FpLane sheet. Footage i maps to row 59 - i, so the grid is drawn
    ''' upward from row 59, and board j from 2 to 38 maps to column j - 1. The painting runs in
    ''' stages that repaint earlier colors. The stages read back cell colors, so changing any color
    ''' can change which cells the fourth stage fills.
    ''' </summary>
    Private Sub DoPaint()
        Dim contact As Integer
        Dim G As Integer
        Dim R As Integer
        Dim B As Integer

        R = 0
        G = 0
        B = 255


        ' Stage one paints a tan background on rows 5 to 59 across columns 1 to 37, clearing any
        ' earlier drawing.
        For i As Integer = 1 To 55
            For j As Integer = 1 To 37
                Me.FpLane.ActiveSheet.Cells((60 - i), j).BackColor = Color.FromArgb(253, 209, 119)
            Next
        Next

        ' Stage two paints a gradient over rows 59 up to 60 - Travel. R and G rise by 10 per row
        ' and B stays at 255, so the first row is (10,10,255) and R and G reach 255 from the 26th
        ' row.
        For i As Integer = 1 To mPattern.Travel
            '   Add 10
            G = G + 10
            R = R + 10
            For j As Integer = 1 To 37
                'keep them no higher than 255

                If G > 255 Then G = 255
                If R > 255 Then R = 255

                Me.FpLane.ActiveSheet.Cells((60 - i), j).BackColor = Color.FromArgb(R, G, B)
            Next
        Next
        'Load
        For i As Integer = 0 To mPattern.Travel
            For j As Integer = 2 To 38
                contact = mPattern.GetGraph(j, i)
                Select Case contact
                    Case 1
                        FpLane.ActiveSheet.Cells(59 - i, j - 1).BackColor = Color.FromArgb(0, 0, 255)
                    Case 2
                        FpLane.ActiveSheet.Cells(59 - i, j - 1).BackColor = Color.FromArgb(0, 0, 255)
                    Case 3
                        FpLane.ActiveSheet.Cells(59 - i, j - 1).BackColor = Color.FromArgb(0, 0, 255)
                End Select
            Next
        Next

        ' Stage four walks each column upward. Where the cell above has nonzero green and the
        ' current cell has zero green, that is the top contact cell of a run, and it repaints from
        ' there to Travel with a new gradient. R and G restart at 0 and 55, so the first cell is
        ' (7,62,255). Reading row 58 - i requires Travel to be at most 58.
        For j As Integer = 2 To 38
            For i As Integer = 0 To mPattern.Travel
                R = 0
                G = 55
                Dim DR As Integer = FpLane.ActiveSheet.Cells(59 - i, j - 1).BackColor.R
                Dim DG As Integer = FpLane.ActiveSheet.Cells(59 - i, j - 1).BackColor.G
                Dim DB As Integer = Me.FpLane.ActiveSheet.Cells(59 - i, j - 1).BackColor.B
                Dim PDR As Byte = Me.FpLane.ActiveSheet.Cells((59 - i) - 1, j - 1).BackColor.R
                Dim PDG As Byte = Me.FpLane.ActiveSheet.Cells((59 - i) - 1, j - 1).BackColor.G
                Dim PDB As Byte = Me.FpLane.ActiveSheet.Cells((59 - i) - 1, j - 1).BackColor.B
                If PDG <> 0 And DG = 0 Then
                    'fill the rest in
                    For x As Integer = i To mPattern.Travel
                        R = R + 7
                        G = G + 7
                        If R > 255 Then R = 255
                        If G > 255 Then G = 255
                        Me.FpLane.ActiveSheet.Cells(59 - x, j - 1).BackColor = Color.FromArgb(R, G, 255)
                    Next
                End If
            Next
        Next

        ' Stage five repaints the contact cells over the stage-four fill, DarkTurquoise for 1,
        ' MediumBlue for 2 and DarkBlue for 3, so the contact value is visible.
        For i As Integer = 0 To mPattern.Travel
            For j As Integer = 2 To 38
                Select Case mPattern.GetGraph(j, i)
                    Case 1
                        FpLane.ActiveSheet.Cells(59 - i, j - 1).BackColor = Color.DarkTurquoise
                    Case 2
                        FpLane.ActiveSheet.Cells(59 - i, j - 1).BackColor = Color.MediumBlue
                    Case 3
                        FpLane.ActiveSheet.Cells(59 - i, j - 1).BackColor = Color.DarkBlue
                End Select
            Next
        Next
        ' Stage six paints row 60 gray across columns 0 to 38.
        For i As Integer = 0 To 38
            FpLane.ActiveSheet.Cells(60, i).BackColor = Color.Gray
        Next
    End Sub

    ''' <summary>
    ''' Opens the pattern selected in the list, updates the labels and ends with a call to Ratios.
    ''' </summary>
    Private Sub OpenPattern()
        'First we make sure the pattern loaded correctly
        Dim pat As New Jalmeria.Pattern(mMath)
        Try
            pat.OpenPattern(Patterns(L.SelectedIndex))
            PatternPath = Patterns(L.SelectedIndex)
        Catch ex As Exception
            doBalloon(ml_string(1482, "Invalid Pattern File"), 3)
            Exit Sub
        End Try
        ' The validated file is opened a second time into a new mPattern, so the throwaway copy is
        ' never used again.
        mPattern = New Pattern(mMath)
        mPattern.OpenPattern(PatternPath)
        lblPatternDistance.Text = ml_string(913, "Pattern Distance: ") & CType(mPattern.Travel, String)
        lblSelectedPattern.Text = mPattern.Pattern
        ' Oil totals are shown with two decimals, and the total label sums the forward and reverse
        ' values.
        lblForwardOil.Text = ml_string(914, "Forward Oil: ") & FormatNumber(mPattern.TotalOil(Direction.Forward), 2).ToString & " mL"
        lblReverseOil.Text = ml_string(915, "Reverse Oil: ") & FormatNumber(mPattern.TotalOil(Direction.Reverse), 2).ToString & " mL"
        lblTotalOil.Text = ml_string(916, "Total Oil: ") & FormatNumber(mPattern.TotalOil(Direction.Forward) + mPattern.TotalOil(Direction.Reverse), 2).ToString & " mL"

        ' Ratios runs after mPattern and the labels are updated, so it sees the newly opened
        ' pattern.
        Ratios()
    End Sub


End Class

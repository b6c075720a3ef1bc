Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports TALMERA
Imports Xunit

''' <summary>Skipping, walk settings, clock, keypad, test/maintenance tools and extractors, against the PLC stand-in on COM1.</summary>
Public Class ToolsTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance per test, so each test gets its own PlcStandIn, disposed last in
    ''' Dispose.
    ''' </summary>
    Private ReadOnly mStandIn As New PlcStandIn
    Private ReadOnly mCloser As New DialogCloser
    Private ReadOnly mSettings As Global.TALMERA.My.MySettings = Global.TALMERA.My.MySettings.Default
    ''' <summary>
    ''' The snapshot is taken when the fields are set up, before the constructor changes Comm and
    ''' Lanes and before Open changes MT.
    ''' </summary>
    Private ReadOnly mOld As Object() = {mSettings.MT, mSettings.Lanes, mSettings.Comm}
    Private mForm As Form

    Public Sub New()
        mSettings.Comm = "1"
        ' Six lanes give the five lane pairs the skipping tests read, and they match the DM 304
        ' value of 6 that the planner tests expect.
        mSettings.Lanes = "6"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Only the last form opened through Open is closed and disposed.
        If mForm IsNot Nothing Then mForm.Close() : mForm.Dispose()
        mSettings.MT = CInt(mOld(0)) : mSettings.Lanes = CStr(mOld(1)) : mSettings.Comm = CStr(mOld(2))
        mCloser.Dispose()
        mStandIn.Dispose()
    End Sub

    ''' <summary>
    ''' This is the live word array of the PLC, so writes here are what the program reads and reads
    ''' here are what it wrote.
    ''' </summary>
    Private Function DM As UShort()
        Return mStandIn.Server.Memory("DM")
    End Function

    Private Function Mem(area As String, address As Integer) As Integer
        ' The word comes back as an Integer, so it compares directly with the hex literals the
        ' tests use.
        Return mStandIn.Server.Memory(area)(address)
    End Function

    ''' <summary>The driver's network path (a name with a ".", TCP port 5000), led to the stand-in; returns the name.</summary>
    Private Function NetPath() As String
        ' Only one connection is relayed; the listener stops as soon as it has been accepted.
        Dim listener As New TcpListener(IPAddress.Parse("127.0.0.66"), 5000)
        listener.Start()
        Dim relay As New Thread(Sub()
                                    Using client = listener.AcceptTcpClient(), plc As New TcpClient("127.0.0.1", mStandIn.Server.Ports(0))
                                        listener.Stop()
                                        ' The reverse direction runs on a background thread, while
                                        ' the relay thread copies the forward direction; Using
                                        ' closes both sockets when the client's stream ends.
                                        Dim back As New Thread(Sub() plc.GetStream().CopyTo(client.GetStream())) With {.IsBackground = True}
                                        back.Start()
                                        client.GetStream().CopyTo(plc.GetStream())
                                    End Using
                                End Sub) With {.IsBackground = True}
        relay.Start()
        ' The address is returned for the form's PortName, where a "." makes the driver use TCP.
        Return "127.0.0.66"
    End Function

    ''' <summary>A file the program reads from its folder, put there from the test's folder.</summary>
    Private Shared Sub AppFile(name As String)
        ' The copy overwrites, so a file left by an earlier run is replaced.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name), Path.Combine(Application.StartupPath, name), True)
    End Sub

    ''' <summary>Shows the form the menu opens for the machine model.</summary>
    Private Function Open(Of T As {Form, New})(model As Integer) As T
        ' MT is set before the form is built, so its constructor and Load see the model.
        mSettings.MT = model
        Dim f As New T
        mForm = f
        f.Show()
        ' One round of the message loop lets the Load and Shown handlers run before the test acts.
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Lets the forms and the port threads work until done() holds (at most 5 s), then lets the
    ''' reply to what done() saw in the stand-in's memory reach the form.</summary>
    Private Shared Sub WaitFor(done As Func(Of Boolean))
        ' After done() holds, ten rounds of 10 ms, about 100 ms, let the reply to that write reach
        ' the form.
        Assert.True(Pump(done, 5))
        For i = 1 To 10
            Application.DoEvents()
            Thread.Sleep(10)
        Next
    End Sub

    ''' <summary>Lets replies that are under way arrive.</summary>
    Private Shared Sub Settle()
        ' A fixed 300 ms of message loop, for waits that have no condition to check.
        Dim until = Date.Now.AddMilliseconds(300)
        While Date.Now < until
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>Waits until the program's box with this text has been shown and closed again.</summary>
    Private Sub WaitForBox(text As String)
        ' Both conditions must hold: the text was recorded, and no fMessageBox is still visible.
        WaitFor(Function() mCloser.Messages.Contains(text) AndAlso Application.OpenForms.OfType(Of fMessageBox)().All(Function(b) Not b.Visible))
    End Sub

    ''' <summary>Clicks a button, or any control (the NineRays buttons) through its OnClick.</summary>
    Private Shared Sub Click(c As Control)
        ' Standard buttons click through IButtonControl; other controls get their protected
        ' OnClick, called through reflection.
        If TypeOf c Is IButtonControl Then
            CType(c, IButtonControl).PerformClick()
        Else
            GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
        End If
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub StandardSkippingReadsAndSendsTheLeftToRightWalk()
        ' Six words from DM 310: the five lane pairs of six lanes read as 200 to 204, and DM 315
        ' lies past them. Bcd(204) is &H204, which shows as "204" in row 4.
        For i = 0 To 5
            DM()(310 + i) = Bcd(200 + i)
        Next
        Dim f = Open(Of StandardSkipping)(MachineAndModel.KustodianWalkerZTR39)
        Click(f.btnReadLeftToRight)
        WaitForBox("Read Successful")
        Assert.Equal("204", f.grdLefttoRight.Sheets(0).GetText(4, 1))
        f.grdLefttoRight.Sheets(0).SetText(0, 1, "300")
        Click(f.btnSendLeftToRight)
        WaitForBox("Data Write Complete")
        ' Rows 1-4 go back as read; a word past the last lane pair is 227 or 197 by its parity.
        Assert.Equal({300, 201, 202, 203, 204, 227, 197}.Select(AddressOf Bcd), DM().Skip(310).Take(7))
    End Sub

    <Fact>
    Public Sub LaneToLaneGlobalAdjustReadsRightToLeftReversedAndSendsItBack()
        ' Ninety words from DM 399 hold 300 to 389 in BCD, so DM 488 holds Bcd(389).
        For i = 0 To 89
            DM()(399 + i) = Bcd(300 + i)
        Next
        Dim f = Open(Of LaneToLaneGlobalAdjust)(MachineAndModel.KustodianWalkerZTR40)
        Click(f.btnReadRightToLeft)
        WaitForBox("Read Successful")
        ' Row 0 is the highest lane pair: the last word of the block at 0479.
        Assert.Equal("389", f.grdRightToLeft.Sheets(0).GetText(0, 1))
        ' Row r comes from DM 488 − r, so row 4 is DM 484, which holds 385.
        Assert.Equal("385", f.grdRightToLeft.Sheets(0).GetText(4, 1))
        f.grdRightToLeft.Sheets(0).SetText(0, 1, "250")
        Click(f.btnSendRightToLeft)
        WaitForBox("Data Write Complete")
        ' The edited row 0 goes back to DM 488 and row 4 to DM 484 unchanged; DM 483 and 482, past
        ' the five rows, get 197 and 227.
        Assert.Equal({250, 385, 197, 227}.Select(AddressOf Bcd), {DM()(488), DM()(484), DM()(483), DM()(482)})
    End Sub

    <Fact>
    Public Sub LaneToLaneGlobalAdjustTCSendsBeforeAnyRead()
        ' Words past the grid rows were never read; the serial line does not open here, so each send ends in the balloon.
        Dim f = Open(Of LaneToLaneGlobalAdjustTC)(MachineAndModel.KustodianWalkerZTR40)
        Click(f.btnSendLeftToRight)
        Click(f.btnSendRightToLeft)
        ' Exactly two of the balloon messages, one for each send.
        WaitFor(Function() mCloser.Messages.Where(Function(m) m = "No connection check Port").Count() = 2)
    End Sub

    <Fact>
    Public Sub GlobalLaneToLaneOpensASavedFileWhenTheLaneCountWasNeverRead()
        ' A table "System" with the four columns and two lane pair rows, in the layout the form
        ' reads from a saved file.
        Dim saved As New DataSet
        Dim table = saved.Tables.Add("System")
        For Each column In {"Lanes", "Value", "Inches", "Centimeter"}
            table.Columns.Add(column)
        Next
        table.Rows.Add("1-2", "200", "62", "157.48")
        table.Rows.Add("2-3", "210", "65.1", "165.35")
        Dim file = Path.Combine(Path.GetTempPath(), "GlobalLaneToLane LR.xml")
        saved.WriteXml(file)
        ' The form makes its two file folders in the program's folder; those it makes go again at the end.
        Dim made = {"GlobalSkipLaneToLaneLR", "GlobalSkipLaneToLaneRL"}.Select(Function(n) Path.Combine(Application.StartupPath, n)).Where(Function(d) Not Directory.Exists(d)).ToList()
        Try
            ' The serial line does not open here, so the lane count never arrives and no grid is built.
            Dim f = Open(Of GlobalLaneToLane)(MachineAndModel.StandardS3003)
            Settle()
            ' OpenPatternFromFile is private; "L" loads the file into the left-to-right grid,
            ' which is filled from the file's rows even though no lane count was read.
            GetType(GlobalLaneToLane).GetMethod("OpenPatternFromFile", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {file, "L"})
            Assert.Equal({"200", "210"}, {f.grdLeftToRight.Sheets(0).GetText(0, 1), f.grdLeftToRight.Sheets(0).GetText(1, 1)})
        Finally
            IO.File.Delete(file)
            ' Only the folders this test made, and only those left empty, are deleted.
            For Each folder In made.Where(Function(d) Directory.Exists(d) AndAlso Not Directory.EnumerateFileSystemEntries(d).Any())
                Directory.Delete(folder)
            Next
        End Try
    End Sub

    <Fact>
    Public Sub CustomSkippingSendsSkipOneLane()
        Dim f = Open(Of CustomSkipping)(MachineAndModel.KustodianWalkerZTR40)
        ' Skip 1 Lane fills the grid before anything is sent; column 5 of row 0 becomes "3".
        Click(f.btnSkip1LaneLeftRight)
        Assert.Equal("3", f.grdLefttoRight.Sheets(0).GetText(0, 5))
        Click(f.btnSendLeftToRight)
        WaitForBox("Data Write Complete")
        ' The send writes 425 in BCD to DM 310 and 311, and 197 to DM 312.
        Assert.Equal({425, 425, 197}.Select(AddressOf Bcd), DM().Skip(310).Take(3))
    End Sub

    <Fact>
    Public Sub MoveMachineWritesTheMoveCommand()
        Dim f = Open(Of Move)(MachineAndModel.KustodianWalkerZTR40)
        Click(f.btnReverse)
        ' Reverse sets CIO 13 to 8; Settle then lets the reply arrive before the next click.
        WaitFor(Function() Mem("CIO", 13) = 8)
        Settle()
        Click(f.btnStop)
        ' Stop sets the same word back to 0.
        WaitFor(Function() Mem("CIO", 13) = 0)
    End Sub

    <Fact>
    Public Sub MoveMachineWritesACommandAfterReconnecting()
        ' A command given while the link is down closes it mid-command; a later link must still carry commands.
        mStandIn.Server.Stop()
        Dim f = Open(Of Move)(MachineAndModel.KustodianWalkerZTR40)
        Click(f.btnReverse)
        ' A new PlcStandIn is up before Connect, and the second Reverse must reach it.
        Using again As New PlcStandIn
            Click(f.btnConnect)
            Click(f.btnReverse)
            WaitFor(Function() again.Server.Memory("CIO")(13) = 8)
        End Using
    End Sub

    <Fact>
    Public Sub StartMachineShowsTheLanesAndStartsTheChosenMode()
        ' DM 67 holds the start lane and DM 87 the end lane; the form shows them as 3 and 4 once
        ' it has read them.
        DM()(67) = Bcd(3) : DM()(87) = Bcd(4)
        Dim f = Open(Of StartMachine)(MachineAndModel.KustodianWalkerZTR40)
        WaitFor(Function() f.cboEndLane.Text = "4" AndAlso f.cboStartLane.Text = "3")
        ' Index 0 is lane 1 and index 5 is lane 6, which Start writes back to DM 67 and DM 87.
        f.cboStartLane.SelectedIndex = 0
        f.cboEndLane.SelectedIndex = 5
        f.cboOperationMode.SelectedIndex = 2
        Click(f.btnStart)
        ' Mode index 2 sets HR 15 to 8; HR 2 becomes 4 and HR 16 becomes 0.
        WaitFor(Function() Mem("HR", 15) = 8)
        Assert.Equal({1, 6}.Select(AddressOf Bcd), {DM()(67), DM()(87)})
        Assert.Equal({4, 0}, {Mem("HR", 2), Mem("HR", 16)})
    End Sub

    <Fact>
    Public Sub SpeedReadsTheDriveSpeedsOfAWalkerAndSendsThem()
        ' PutText stores "39" as one word: '3' × 256 + '9', which is &H3339.
        PutText(DM(), 585, "39")
        For i = 0 To 9
            ' DM 681 to 690 hold 30 to 39 in BCD; the low onto-lane speed is read from DM 688, so
            ' it shows 37.
            DM()(681 + i) = Bcd(30 + i)
        Next
        Dim f = Open(Of SpeedKW)(MachineAndModel.KustodianWalkerZTR39)
        Click(f.btnRead)
        WaitForBox("Read Successful")
        Assert.Equal("37", f.cboLowOntoLane.Text)
        f.cboLowOntoLane.Text = "40"
        Click(f.btnSend)
        WaitForBox("Download Complete!")
        ' The edited 40 goes to DM 688, the speeds read from DM 689 and 690 go back as they were,
        ' and DM 692 gets 52.
        Assert.Equal({40, 38, 39, 52}.Select(AddressOf Bcd), {DM()(688), DM()(689), DM()(690), DM()(692)})
    End Sub

    <Fact>
    Public Sub SpeedRefusesAnotherMachine()
        ' The identity word holds "9A" and not the "39" of the speed test, and the read refuses
        ' it.
        PutText(DM(), 585, "9A")
        DM()(681) = Bcd(30)
        Dim f = Open(Of SpeedKW)(MachineAndModel.KustodianWalkerZTR39)
        Click(f.btnRead)
        WaitForBox("This is not a the correct lane machine")
        ' No speeds were filled in after the refusal.
        Assert.Equal("", f.cbo10ips.Text)
    End Sub

    <Fact>
    Public Sub SpeedSendsNothingBeforeARead()
        DM()(681) = Bcd(30)
        Dim f = Open(Of SpeedKW)(MachineAndModel.KustodianWalkerZTR39)
        Click(f.btnSend)
        Settle()
        ' Without a read, Send leaves DM 681 as it was.
        Assert.Equal(Bcd(30), DM()(681))
    End Sub

    <Fact>
    Public Sub OutputTestSwitchesTheChosenOutputOnAndOffAgain()
        ' CIO 19 starts at 1, and choosing function 3 clears it to 0 before anything is switched
        ' on.
        mStandIn.Server.Memory("CIO")(19) = 1
        Dim f = Open(Of OutputTestKW)(MachineAndModel.KustodianWalkerZTR40)
        f.cboFunction.SelectedIndex = 3
        WaitFor(Function() Mem("CIO", 19) = 0)
        Settle()
        Click(f.btnOn)
        ' On sets the word to &H10 and the label to ON.
        WaitFor(Function() Mem("CIO", 19) = &H10)
        Assert.Equal("ON", f.lblOnOff.Text)
        ' The timer switches it off after 750 ms.
        WaitFor(Function() Mem("CIO", 19) = 0 AndAlso f.lblOnOff.Text = "OFF")
    End Sub

    <Fact>
    Public Sub OutputTestSwitchesTheOutputOffWhenClosed()
        Dim f = Open(Of OutputTestKW)(MachineAndModel.KustodianWalkerZTR40)
        f.cboFunction.SelectedIndex = 3
        Settle()
        Click(f.btnOn)
        WaitFor(Function() Mem("CIO", 19) = &H10)
        ' Closing the form while the output is on sets CIO 19 back to 0.
        f.Close()
        WaitFor(Function() Mem("CIO", 19) = 0)
    End Sub

    <Fact>
    Public Sub OilVolumeTestRunsThePumpAndTheChosenProgram()
        Dim f = Open(Of OilVolumeTest)(MachineAndModel.KustodianWalkerZTR40)
        Click(f.btnOilPump)
        ' The pump sets HR 15 to &H40 and HR 19 to &H80.
        WaitFor(Function() Mem("HR", 15) = &H40)
        Assert.Equal(&H80, Mem("HR", 19))
        f.cboProgram.SelectedIndex = 2
        ' Program index 2 writes 3 to DM 1248 as a plain value, not in BCD.
        WaitFor(Function() DM()(1248) = 3)
        Settle()
        Click(f.btnStart)
        ' Start sets CIO 19 to &H8000, and it drops back to 0; Stop then sets HR 19 to 1.
        WaitFor(Function() Mem("CIO", 19) = &H8000)
        WaitFor(Function() Mem("CIO", 19) = 0)
        Click(f.btnStop)
        WaitFor(Function() Mem("HR", 19) = 1)
    End Sub

    <Fact>
    Public Sub CleanerVolumeTestEnablesTheTestThenDisablesIt()
        Dim f = Open(Of CleanerVolumeKW)(MachineAndModel.KustodianWalkerZTR40)
        Click(f.btnTest)
        ' Test writes &H2020 to DM 125 and &H80 to HR 19, and Disable sets HR 19 to 1.
        WaitFor(Function() DM()(125) = &H2020)
        Assert.Equal(&H80, Mem("HR", 19))
        Click(f.btnDisable)
        WaitFor(Function() Mem("HR", 19) = 1)
    End Sub

    <Fact>
    Public Sub ClockShowsTheMachineClockAndSetsItFromThisComputer()
        mStandIn.Server.Clock = New Date(2024, 3, 5, 9, 7, 4)
        Dim f = Open(Of Clock)(MachineAndModel.Kustodian9A)
        Click(f.cmdDisplay)
        ' The date shows in the long date format of the current culture.
        WaitFor(Function() f.lblMDate.Text = New Date(2024, 3, 5).ToLongDateString)
        Click(f.cmdSet)
        WaitForBox("Clock Set Successful")
        ' Set copies this computer's time, so the clock in PlcStandIn must be within 3 s of now.
        Assert.InRange((mStandIn.Server.Clock - Date.Now).TotalSeconds, -3, 3)
    End Sub

    <Fact>
    Public Sub ClockTellsOfAnUnsetMachineClockAndLetsDisplayAgain()
        ' AR 21 bit 14 stops the clock words, so they keep the month 0 of an unset clock.
        Dim ar = mStandIn.Server.Memory("AR")
        ar(21) = &H4000 : ar(20) = &H2400 : ar(19) = &H509 : ar(18) = &H704
        Dim f = Open(Of Clock)(MachineAndModel.Kustodian9A)
        Click(f.cmdDisplay)
        ' Display is enabled again, and exactly one box has been shown.
        WaitFor(Function() f.cmdDisplay.Enabled AndAlso mCloser.Messages.Count = 1)
    End Sub

    <Fact>
    Public Sub SevenDayPlannerReadsADayAndSendsIt()
        ' DM 304 holds the lane count 6, which matches the Lanes setting; DM 1257/1258 and DM 1073
        ' to 1084 hold the values the day at index 1 reads.
        DM()(304) = Bcd(6)
        DM()(1257) = Bcd(3) : DM()(1258) = Bcd(5)
        DM()(1073) = Bcd(1) : DM()(1074) = Bcd(6)
        For i = 2 To 11
            DM()(1073 + i) = Bcd(200)
        Next
        Dim f = Open(Of frm7DayPlanner)(MachineAndModel.Kustodian9A)
        f.cboWeekdays.SelectedIndex = 1
        Click(f.cmdRead)
        WaitForBox("Read Successful")
        WaitFor(Function() f.cmdSend.Enabled)
        ' Row 0 shows 3 from DM 1257 and 1 and 6 from DM 1073 and 1074; row 1 column 2 is empty.
        Assert.Equal({"3", "1", "6", ""}, {f.grd.Sheets(0).GetText(0, 1), f.grd.Sheets(0).GetText(0, 2), f.grd.Sheets(0).GetText(0, 3), f.grd.Sheets(0).GetText(1, 2)})
        f.grd.Sheets(0).SetText(0, 1, "7")
        Click(f.cmdSend)
        WaitForBox("Download Complete!")
        ' Only the edited cell changes: DM 1257 becomes 7, and the other words go back as they
        ' were read.
        Assert.Equal({7, 5, 1, 6, 200}.Select(AddressOf Bcd), {DM()(1257), DM()(1258), DM()(1073), DM()(1074), DM()(1075)})
    End Sub

    <Fact>
    Public Sub SevenDayPlannerSendsAClearedProgramCellAsProgramOne()
        DM()(304) = Bcd(6)
        DM()(1257) = Bcd(3)
        DM()(1073) = Bcd(1) : DM()(1074) = Bcd(6)
        For i = 2 To 11
            DM()(1073 + i) = Bcd(200)
        Next
        Dim f = Open(Of frm7DayPlanner)(MachineAndModel.Kustodian9A)
        f.cboWeekdays.SelectedIndex = 1
        Click(f.cmdRead)
        WaitForBox("Read Successful")
        WaitFor(Function() f.cmdSend.Enabled)
        ' As the blank first item of the program list leaves the cell.
        f.grd.Sheets(0).SetText(0, 1, "")
        Click(f.cmdSend)
        WaitForBox("Download Complete!")
        ' The emptied cell is sent as program 1 in BCD.
        Assert.Equal(Bcd(1), DM()(1257))
    End Sub

    <Fact>
    Public Sub SevenDayPlannerStopsWhenTheMachineHasOtherLanes()
        ' Eight lanes in the machine against the six in the settings makes the read stop.
        DM()(304) = Bcd(8)
        Dim f = Open(Of frm7DayPlanner)(MachineAndModel.Kustodian9A)
        f.cboWeekdays.SelectedIndex = 0
        Click(f.cmdRead)
        WaitForBox("The Lane count in [Center Information] and what is in the Lane Machine must match")
        ' The label ends with the machine's count, and Send stays disabled.
        Assert.EndsWith("8", f.lblLanes.Text)
        Assert.False(f.cmdSend.Enabled)
    End Sub

    <Fact>
    Public Sub KeypadShowsTheMachineDisplayAndPressesKeys()
        ' DM 20 holds 100 in BCD, and the text is placed from DM 100: 32 characters in 16 words,
        ' where the first 16 characters go to Display1 and the rest to Display2.
        DM()(20) = Bcd(100)
        PutText(DM(), 100, "KUSTODIAN  READYLANE 01 OIL ON  ")
        Dim log As New StringWriter
        Dim logWriter = TextWriter.Synchronized(log)
        ' Every command the server receives is logged to this writer, and the key presses are
        ' checked there.
        mStandIn.Server.Log = logWriter
        ' The stand-in writes from its own thread; the synchronized writer's lock keeps reads whole.
        Dim logText = Function()
                          SyncLock logWriter
                              Return log.ToString()
                          End SyncLock
                      End Function
        Dim f = Open(Of CPM2AKeypad)(MachineAndModel.KustodianWalkerZTR40)
        WaitFor(Function() f.Display2.Text = "LANE 01 OIL ON  ")
        Assert.Equal("KUSTODIAN  READY", f.Display1.Text)
        Click(f.btnEnter)
        ' The wait is on the first of the two writes; the second is then asserted as already
        ' logged.
        WaitFor(Function() logText().Contains("@00WR02010000"))
        Assert.Contains("@00WR02010010", logText())
    End Sub

    <Fact>
    Public Sub DMCheckerWritesAndReadsAWordAndShowsAnHRWord()
        Dim f = Open(Of DMCheckerC)(MachineAndModel.Kustodian9A)
        ' The value's digits are written as hex digits, so "1234" becomes &H1234 at DM 1000.
        f.txtWriteAddress.Text = "1000" : f.txtValue.Text = "1234"
        Click(f.btnWrite)
        WaitForBox("Value of 1234 was written  to Data Memory 1000")
        Assert.Equal(&H1234, DM()(1000))
        f.txtStartAddress.Text = "1000"
        Click(f.btnRead)
        WaitFor(Function() f.txtReadValue.Text = "1234")
        ' HR 15 is set to 0 and On is checked first, so only the read can select Off.
        mStandIn.Server.Memory("HR")(15) = 0
        f.txtHRAddress.Text = "15"
        f.rdOn.Checked = True
        Click(f.btnReadHR)
        WaitFor(Function() f.rdOff.Checked)
    End Sub

    <Fact>
    Public Sub DMCheckerWritesTheOnOffChoiceToTheHRWord()
        Dim f = Open(Of DMCheckerC)(MachineAndModel.Kustodian7P)
        f.txtHRAddress.Text = "6"
        f.rdOn.Checked = True
        Click(f.btnWriteHR)
        ' On writes 1 to HR 6 and Off writes 0, and each write adds one box.
        WaitFor(Function() Mem("HR", 6) = 1 AndAlso mCloser.Messages.Count = 1)
        f.rdOff.Checked = True
        Click(f.btnWriteHR)
        WaitFor(Function() Mem("HR", 6) = 0 AndAlso mCloser.Messages.Count = 2)
    End Sub

    <Fact>
    Public Sub HRManagementTogglesTheBitAfterConfirmation()
        mStandIn.Server.Memory("HR")(4) = 1
        Dim f = Open(Of HRC)(MachineAndModel.Kustodian9A)
        ' The form's driver is moved to the relay from NetPath.
        f.HostLinkCom1.PortName = NetPath()
        Using confirm As New Windows.Forms.Timer With {.Interval = 50, .Enabled = True}
            ' Any HRDialog that shows has its button clicked within 50 ms, which confirms the
            ' change.
            AddHandler confirm.Tick, Sub() Application.OpenForms.OfType(Of HRDialog).ToList().ForEach(Sub(d) d.btnHR.PerformClick())
            ' Address 4.08 is bit 8 of HR 4: 1 + 256 gives &H101.
            f.txtHR.Text = "4.08"
            Click(f.btnHR)
            WaitForBox("H4.08 Val set to 1")
        End Using
        WaitFor(Function() Mem("HR", 4) = &H101)
    End Sub

    <Fact>
    Public Sub HRManagementRefusesAnAddressWithoutOnePoint()
        Dim f = Open(Of HRC)(MachineAndModel.Kustodian9A)
        ' With no point, the text cannot be split into a word and a bit.
        f.txtHR.Text = "408"
        Click(f.btnHR)
        WaitForBox("Incorrect Format of HR address")
    End Sub

    <Fact>
    Public Sub PlcExtractorSavesTheDataMemoryAndWritesDataBack()
        Dim software = Path.Combine(Application.StartupPath, "Software")
        Directory.CreateDirectory(software)
        ' The first and the last word of DM 0 to 5999 are marked, so both ends of the saved data
        ' can be found.
        DM()(0) = &H1234 : DM()(5999) = &H42
        Dim f = Open(Of CPM2A_C200_Extract)(MachineAndModel.Kustodian9A)
        Click(f.btnExtractData)
        WaitFor(Function() f.lblDataFilePath.Text.EndsWith("MyData.xml") AndAlso f.btnExtractData.Enabled)
        Dim saved As New DataSet
        saved.ReadXml(Path.Combine(software, "MyData.xml"))
        ' The saved file has 302 rows; row 1 starts with the frame that holds DM 0, and row 300
        ' holds the &H42 from DM 5999.
        Assert.Equal(302, saved.Tables(0).Rows.Count)
        Assert.StartsWith("@00RD0012340000", saved.Tables(0).Rows(1)("Values").ToString)
        Assert.Contains("00000042", saved.Tables(0).Rows(300)("Values").ToString)

        ' Write Data sends back what S3008.xml holds.
        File.Copy(Path.Combine(software, "MyData.xml"), Path.Combine(software, "S3008.xml"), True)
        ' The two words are cleared, so the asserts can only pass if Write Data wrote them.
        DM()(0) = 0 : DM()(5999) = 0
        Click(f.btnWriteData)
        WaitForBox("Data Write Complete")
        Assert.Equal({&H1234, &H42}, {Mem("DM", 0), Mem("DM", 5999)})
    End Sub

    <Fact>
    Public Sub PlcExtractorSavesTheProgram()
        ' The program bytes given to PlcStandIn are saved as the hex text 1234ABCD.
        mStandIn.Server.Program.AddRange(New Byte() {&H12, &H34, &HAB, &HCD})
        Dim f = Open(Of CPM2A_C200_Extract)(MachineAndModel.Kustodian9A)
        Click(f.btnExtractProgram)
        WaitForBox("Program Read Finished")
        WaitFor(Function() f.lblProgramFilePath.Text.EndsWith("MyProgram.xml"))
        ' Backslashes in the label's path are turned into slashes before the file is read.
        Assert.Contains("<Values>1234ABCD</Values>", File.ReadAllText(f.lblProgramFilePath.Text.Replace("\", "/")))
    End Sub

    <Fact>
    Public Sub PlcExtractorOfACP1LMachineSavesTheProgramReadWithFins()
        mStandIn.Server.Program.AddRange(New Byte() {&H12, &H34, &HAB, &HCD})
        ' With the Kustodian9K model the CP1H form saves the program as MyProgram.txt.
        Dim f = Open(Of CP1H_Extract)(MachineAndModel.Kustodian9K)
        Click(f.btnExtractProgram)
        WaitForBox("Program Read Finished")
        WaitFor(Function() f.lblProgramFilePath.Text.EndsWith("MyProgram.txt"))
        Assert.StartsWith("1234ABCD", File.ReadAllText(f.lblProgramFilePath.Text.Replace("\", "/")))
    End Sub

    <Fact>
    Public Sub ProductCalculatorShowsTheSpreadsheet()
        ' The spreadsheet is copied into the program's folder, where the form loads it.
        AppFile("Product Calculator3.xlsx")
        Dim f = Open(Of ProductCalculator)(MachineAndModel.Kustodian9A)
        Assert.Equal("Product Calculator", f.grd.Sheets(0).GetText(0, 0))
        Assert.Equal(17, f.grd.Sheets(0).ColumnCount)
    End Sub

    <Fact>
    Public Sub ProductCalculatorRoundsEveryContainerCountUp()
        Dim f = Open(Of frmProductCalculator)(MachineAndModel.Kustodian9A)
        f.drpLane.Text = "10"
        Click(f.cmdCalculate)
        ' 10 lanes x 30 microliters a day: 9000 a month is 1.9 containers of 4730, so 2.
        Assert.Equal({"2", "24"}, {f.txtCondPerMonthConatiner.Text, f.txtCondPerYearContainer.Text})
    End Sub

    <Fact>
    Public Sub ProductCalculatorCountsTheYearsCasesFromTheYearsNeed()
        Dim f = Open(Of frmProductCalculator)(MachineAndModel.Kustodian9A)
        f.drpLane.Text = "10"
        Click(f.cmdCalculate)
        ' A year takes 23.2 containers of conditioner (6 cases of 4), 18.3 of cleaner (10 cases of 2)
        ' and 2.6 cases of cloths: not 12 times the one case a month takes.
        Assert.Equal({"6", "10", "3"}, {f.txtCondPerYearCase.Text, f.txtCleanPerYearCase.Text, f.txtCothPerYearCase.Text})
    End Sub

    <Fact>
    Public Sub JalmeriaPatternReportsListsAndOpensEveryReportNamed()
        ' This is recorded before CreateDirectory, so the folder is removed at the end only if
        ' this test made it.
        Dim madeReports = Not Directory.Exists(Path.Combine(Application.StartupPath, "Reports"))
        Dim reports = Directory.CreateDirectory(Path.Combine(Application.StartupPath, "Reports")).FullName
        Dim list = Path.Combine(Application.StartupPath, "JalmeriaReports.txt"), opened = Path.Combine(Path.GetTempPath(), "ReportOpened.txt")
        ' The old list file is kept as bytes and written back at the end, or deleted if there was
        ' none.
        Dim kept = If(File.Exists(list), File.ReadAllBytes(list), Nothing)
        File.Delete(opened)
        ' Each report is a script that notes its name when started, as a viewer would show it.
        For Each name In {"House", "Sport"}
            File.WriteAllText(Path.Combine(reports, name & ".pdf"), "#!/bin/sh" & vbLf & "echo " & name & " >> '" & opened & "'" & vbLf)
            ' Each file is made executable, so starting a report runs its script.
            Process.Start("chmod", "+x """ & Path.Combine(reports, name & ".pdf") & """").WaitForExit()
        Next
        ' listed is in the folder's order, and the form is expected to list the reports in that
        ' order too.
        Dim listed = Directory.GetFiles(reports).Select(Function(f) Path.GetFileName(f)).Where(Function(n) n = "House.pdf" OrElse n = "Sport.pdf").ToArray()
        ' Named in the other order than the folder lists them.
        File.WriteAllLines(list, listed.Reverse())
        Try
            Dim f = Open(Of PelreLia)(MachineAndModel.Kustodian9A)
            Assert.Equal(listed, f.PatternList.Items.Cast(Of String))
            For i = 0 To 1
                f.PatternList.SelectedIndex = i
                Click(f.btnReport)
                ' Each click has to add one more line to the opened file before the next report is
                ' picked.
                WaitFor(Function() File.Exists(opened) AndAlso File.ReadAllLines(opened).Length = i + 1)
            Next
            Assert.Equal(listed.Select(Function(n) Path.GetFileNameWithoutExtension(n)), File.ReadAllLines(opened))
        Finally
            If kept Is Nothing Then File.Delete(list) Else File.WriteAllBytes(list, kept)
            For Each name In {"House.pdf", "Sport.pdf", opened}
                ' Path.Combine returns opened unchanged because it is a rooted path, so the same
                ' call deletes it as well.
                File.Delete(Path.Combine(reports, name))
            Next
            ' Only the report files are removed first, so Delete without recursion is enough.
            If madeReports Then Directory.Delete(reports)
        End Try
    End Sub

    <Fact>
    Public Sub LaneToLaneGlobalAdjustSendsRightToLeftAsReadAfterALeftToRightSend()
        For i = 0 To 89
            DM()(399 + i) = Bcd(300 + i)
        Next
        Dim f = Open(Of LaneToLaneGlobalAdjust)(MachineAndModel.KustodianWalkerZTR40)
        For Each pair In {(f.btnReadLeftToRight, "Read Successful"), (f.btnReadRightToLeft, "Read Successful"), (f.btnSendLeftToRight, "Data Write Complete"), (f.btnSendRightToLeft, "Data Write Complete")}
            ' Messages is cleared before each click, so each wait is for a box from that click.
            mCloser.Messages.Clear()
            Click(pair.Item1)
            WaitForBox(pair.Item2)
        Next
        ' The words past the lane rows still get 227 or 197 by the parity of the word read there.
        Assert.Equal({197, 227}.Select(AddressOf Bcd), {DM()(483), DM()(482)})
    End Sub

    <Fact>
    Public Sub PlcExtractorFreesThePortWhenWriteDataIsDone()
        Dim software = Directory.CreateDirectory(Path.Combine(Application.StartupPath, "Software")).FullName
        ' A one-row S3008.xml holding a single data frame.
        File.WriteAllText(Path.Combine(software, "S3008.xml"), "<NewDataSet><Data><Values>@00RD00123400*</Values></Data></NewDataSet>")
        Dim f = Open(Of CPM2A_C200_Extract)(MachineAndModel.Kustodian9A)
        Click(f.btnWriteData)
        WaitForBox("Data Write Complete")
        ' The frame's 1234 arrives at DM 0 as &H1234.
        Assert.Equal(&H1234, Mem("DM", 0))
        ' Both extract buttons become enabled again once the write is done.
        WaitFor(Function() f.btnExtractData.Enabled AndAlso f.btnExtractProgram.Enabled)
    End Sub
End Class

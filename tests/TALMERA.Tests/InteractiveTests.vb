Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports TALMERA
Imports Xunit

''' <summary>
''' The Pattern Wizard and the Interactive Designer on a Kustodian 7P (PLC stand-in on COM1), the
''' mics-per-load designer over the driver's network path, and DesignerTC without its serial line.
''' </summary>
Public Class InteractiveTests
    Implements IDisposable

    Private ReadOnly mStandIn As New PlcStandIn
    Private ReadOnly mDm As UShort() = mStandIn.Server.Memory("DM")
    Private ReadOnly mCloser As New DialogCloser
    Private ReadOnly mSettings As Global.TALMERA.My.MySettings = Global.TALMERA.My.MySettings.Default
    Private ReadOnly mOld As Object()
    Private ReadOnly mApp As String = Application.StartupPath
    Private ReadOnly mWritten As New List(Of String)
    Private ReadOnly mFolders As New List(Of String)
    Private ReadOnly mForms As New List(Of Form)

    Public Sub New()
        mOld = {mSettings.MT, mSettings.Comm, mSettings.LastPatternOpened, mSettings.UseMicsPerLoad, mSettings.EnableHelpQMarks, mSettings.Brush}
        mSettings.MT = MachineAndModel.Kustodian7P
        mSettings.Comm = "1"
        mDm(73) = &H4B55 ' "KU"
        mDm(585) = &H3750 ' "7P"
        ' AppPath is the test host's folder: the wizard's and the start's data files are put there, and removed at the end.
        For Each folder In {"PreLoaded", "Patterns", "PatternArchive", "Reports", "Tapes"}
            If Not Directory.Exists(Path.Combine(mApp, folder)) Then mFolders.Add(Directory.CreateDirectory(Path.Combine(mApp, folder)).FullName)
        Next
        Dim names = {"lanes.xml", "InitialNewWalkerPatternSettingsDMs.xml", "kazi.wav"}.Concat(Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PreLoaded")).Select(Function(f) Path.Combine("PreLoaded", Path.GetFileName(f))))
        For Each name In names.Concat({"Patterns.xml"})
            If Not File.Exists(Path.Combine(mApp, name)) Then mWritten.Add(Path.Combine(mApp, name))
        Next
        For Each name In names
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name), Path.Combine(mApp, name), True)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' A sender's last balloon runs on the PLC line's thread: the loop runs on until it has closed
        ' there, as Mono's X11 driver stalls when the next test builds forms meanwhile.
        Dim settle = Date.Now.AddMilliseconds(500)
        Pump(Function() Date.Now > settle AndAlso Not Application.OpenForms.OfType(Of fMessageBox)().Any())
        For Each f In mForms
            f.Dispose()
        Next
        For Each f In mWritten
            File.Delete(f)
        Next
        For Each folder In mFolders
            If Not Directory.EnumerateFileSystemEntries(folder).Any() Then Directory.Delete(folder)
        Next
        mSettings.MT = mOld(0) : mSettings.Comm = mOld(1) : mSettings.LastPatternOpened = mOld(2)
        mSettings.UseMicsPerLoad = mOld(3) : mSettings.EnableHelpQMarks = mOld(4) : mSettings.Brush = mOld(5)
        mCloser.Dispose()
        mStandIn.Dispose()
    End Sub

    Private Function Shown(Of T As Form)(frm As T) As T
        mForms.Add(frm)
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>Opens the Interactive Designer as the menu does, on House3.</summary>
    Private Function OpenHouse3() As Graphical
        Dim frm = Shown(New Graphical("House3"))
        Assert.True(Pump(Function() frm.txtName.Text = "House3"))
        Return frm
    End Function

    ''' <summary>Sends the designer's pattern to slot 1 and waits for the stand-in to take it.</summary>
    Private Sub SendToSlot1(frm As Graphical)
        frm.mnuSendtoMachine.DropDownItems(0).PerformClick()
        Assert.True(Pump(Function() mCloser.Messages.Contains("Download Complete!")), String.Join("|", mCloser.Messages))
        ' The send is kept in the history after the box, on the PLC line's thread.
        Dim history = Path.Combine(mApp, "Patterns.xml")
        Assert.True(Pump(Function() File.Exists(history) AndAlso File.ReadAllText(history).Contains("<Name>" & frm.txtName.Text & "</Name>")))
    End Sub

    <Fact>
    Public Sub WizardSendsTheRatedPresetToTheChosenSlot()
        Dim frm = Shown(New NoviceDesigner)
        ' Synthetic (1) + Mid-life (1) + second lineage (1): House3.
        frm.drpLaneType.SelectedIndex = 1
        frm.drpAge.SelectedIndex = 1
        frm.drpLineage.SelectedIndex = 1
        frm.drpSlot.SelectedIndex = 1
        frm.BtnSend.PerformClick()
        Assert.True(Pump(Function() mCloser.Messages.Contains("Download Complete!")), String.Join("|", mCloser.Messages))
        Assert.Equal("Download House3 to slot #2" & vbLf & " in lane machine?", mCloser.Messages(0))
        ' Slot 2: travel 40 after the two start settings, then House3's forward pairs and loads.
        Assert.Equal(&H40US, mDm(736))
        Assert.Equal({0US, &H38US, 0US, &H38US, 1US, &H37US}, mDm.Skip(1310).Take(6).ToArray())
        Assert.Equal({2US, 2US, 1US, 1US, 1US, 0US}, mDm.Skip(1640).Take(6).ToArray())
    End Sub

    <Fact>
    Public Sub WizardOpenClosesItselfAndShowsTheRatedPresetInTheDesigner()
        Dim main = Global.TALMERA.My.MyProject.Forms.MdiMain
        Try
            ' The wizard is the main window's child, as the menu opens it.
            Dim wizard = Shown(New NoviceDesigner)
            main.frmDialog = wizard
            wizard.RbtnSport.Checked = True
            ' Wood (0) + Old (2) + third lineage (2): Sport4.
            wizard.drpLaneType.SelectedIndex = 0
            wizard.drpAge.SelectedIndex = 2
            wizard.drpLineage.SelectedIndex = 2
            wizard.BtnOpen.PerformClick()
            Assert.True(wizard.IsDisposed)
            Dim designer = Assert.IsType(Of Graphical)(main.frmDialog)
            mForms.Add(designer)
            Assert.Same(main, designer.MdiParent)
            ' The main window is not shown here, so the child's load is run directly.
            GetType(Form).GetMethod("OnLoad", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(designer, {EventArgs.Empty})
            Assert.True(Pump(Function() designer.txtName.Text = "Sport4"))
        Finally
            main.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub WizardIsOnTheMenuWithTheBrushAndHouseAfterSportOpensHouse()
        mSettings.Brush = "Y"
        Dim main = Global.TALMERA.My.MyProject.Forms.MdiMain
        Try
            ' The start builds the menus (the Reports folder is there, so no report template is needed).
            main.Show()
            Assert.True(Pump(Function() TypeOf main.frmDialog Is Home))
            Assert.True(main.mnuPatternWizard.Available)
            main.mnuPatternWizard.PerformClick()
            Dim wizard = Assert.IsType(Of NoviceDesigner)(main.frmDialog)
            wizard.RbtnSport.PerformClick()
            wizard.RbtnHouse.PerformClick()
            Assert.False(wizard.RbtnSport.Checked)
            ' Wood (0) + Old (2) + third lineage (2): House4.
            wizard.drpLaneType.SelectedIndex = 0
            wizard.drpAge.SelectedIndex = 2
            wizard.drpLineage.SelectedIndex = 2
            wizard.BtnOpen.PerformClick()
            Dim designer = Assert.IsType(Of Graphical)(main.frmDialog)
            Assert.True(Pump(Function() designer.txtName.Text = "House4"))
        Finally
            main.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub InteractiveDesignerSendsTheAdjustedHouse3AndKeepsItInTheHistory()
        Dim frm = OpenHouse3()
        Assert.Equal("Valid Pattern", frm.lblCommentVal.Text)
        ' "Not enough hook" takes a foot off the 40 ft pattern.
        frm.drpAdjustments.SelectedIndex = 0
        frm.cmdDo.PerformClick()
        SendToSlot1(frm)
        Assert.Equal(&H39US, mDm(733))
        Assert.Equal({2US, 2US, 1US, 1US, 1US}, mDm.Skip(1610).Take(5).ToArray())
    End Sub

    <Fact>
    Public Sub UndoTakesBackEachAdjustmentInTurn()
        Dim frm = OpenHouse3()
        frm.drpAdjustments.SelectedIndex = 0
        frm.cmdDo.PerformClick()
        frm.cmdDo.PerformClick()
        frm.cmdUndo.PerformClick()
        Assert.True(frm.cmdUndo.Enabled)
        frm.cmdUndo.PerformClick()
        Assert.False(frm.cmdUndo.Enabled)
        SendToSlot1(frm)
        Assert.Equal(&H40US, mDm(733))
    End Sub

    <Fact>
    Public Sub UndoTakesBackANarrowing()
        Dim frm = OpenHouse3()
        SendToSlot1(frm)
        Dim sent = mDm.ToArray()
        ' "More area" moves the two points at the inner limit a board inward; undo puts them back.
        frm.drpAdjustments.SelectedIndex = 5
        frm.cmdDo.PerformClick()
        frm.cmdUndo.PerformClick()
        mCloser.Messages.Clear()
        SendToSlot1(frm)
        Assert.Equal(sent, mDm.ToArray())
    End Sub

    <Fact>
    Public Sub NewPatternIsNotSentUntilItHasANameAndLoads()
        Dim frm = OpenHouse3()
        frm.mnuNewPattern.PerformClick()
        frm.mnuSendtoMachine.DropDownItems(0).PerformClick()
        Assert.True(Pump(Function() mCloser.Messages.Any(Function(m) m.Contains("Loads are incomplete"))), String.Join("|", mCloser.Messages))
        Assert.Contains("Pattern must have a name", mCloser.Messages.Last())
        Assert.Equal(0US, mDm(733))
    End Sub

    <Fact>
    Public Sub MicsPerLoadDesignerWritesSlot30OverTheDriversNetworkPath()
        mSettings.MT = MachineAndModel.WalkerM31
        mSettings.UseMicsPerLoad = True
        mSettings.LastPatternOpened = "None"
        mSettings.EnableHelpQMarks = False
        Dim file = Path.Combine(mApp, "Patterns", "InteractiveMics.txt")
        IO.File.Copy(Path.Combine(mApp, "PreLoaded", "Tourn2.bru"), file, True)
        mWritten.Add(file)
        ' The driver's network path: a port name with a dot is TCP port 5000 on that host. A running
        ' PLC stand-in may hold 127.0.0.1:5000, so 127.0.0.63:5000 relays to the one of this test.
        Dim relay As New TcpListener(IPAddress.Parse("127.0.0.63"), 5000)
        relay.Start()
        relay.AcceptTcpClientAsync().ContinueWith(Sub(t)
                                                      Dim plc As New TcpClient("127.0.0.1", mStandIn.Server.Ports(0))
                                                      t.Result.GetStream().CopyToAsync(plc.GetStream())
                                                      plc.GetStream().CopyToAsync(t.Result.GetStream())
                                                  End Sub)
        Try
            Dim frm = Shown(New OmronDriverDesignerTC)
            Dim flags = BindingFlags.NonPublic Or BindingFlags.Instance
            Dim sender = GetType(OmronDriverDesignerTC).GetField("_mSender", flags).GetValue(frm)
            Dim omron As Object = GetType(PatternReadWrite).GetField("_mOmron", flags).GetValue(sender)
            omron.PortName = "127.0.0.63"
            frm.cboPatternsFolder.SelectedItem = frm.cboPatternsFolder.Items.Cast(Of String).First(Function(i) i.EndsWith("InteractiveMics.txt"))
            Assert.Equal("Tourn2", frm.txtName.Text)
            frm.mnuSendtoMachine.DropDownItems(0).PerformClick()
            Assert.True(Pump(Function() mCloser.Messages.Contains("Download Complete!")), String.Join("|", mCloser.Messages))
            Assert.True(Pump(Function() IO.File.ReadAllText(Path.Combine(mApp, "Patterns.xml")).Contains("Tourn2")))
            ' Slot 30: name at D15580 ("To"), pump volume and travel in its settings block, loads at D5750 + 870.
            Assert.Equal(&H546FUS, mDm(15580))
            Assert.Equal({&H40US, &H40US}, {mDm(2523), mDm(2524)})
            Assert.Equal({2US, 2US, 1US, 1US, 1US}, mDm.Skip(6620).Take(5).ToArray())
            ' Mics per load on: bit H26.05 set; the 7 forward screens' default microliters at D9320, the pump volume after.
            Assert.Equal(&H20US, mStandIn.Server.Memory("HR")(26) And &H20US)
            Assert.Equal({&H50US, &H50US, &H40US}, mDm.Skip(9325).Take(3).ToArray())
        Finally
            relay.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub DesignerTcWithoutItsSerialLineSendsNothing()
        mSettings.MT = MachineAndModel.WalkerM31
        mSettings.LastPatternOpened = "None"
        mSettings.EnableHelpQMarks = False
        Dim frm = Shown(New DesignerTC)
        Assert.True(Pump(Function() frm.mnuSendtoMachine.DropDownItems.Count = 30))
        ' The thoughtware check comes first and finds no machine on the line.
        frm.mnuSendtoMachine.DropDownItems(0).PerformClick()
        Assert.True(Pump(Function() mCloser.Messages.Contains("Thoughtware in Lane Machine and KOSI must Match")), String.Join("|", mCloser.Messages))
        Assert.Equal("No connection check port.", mCloser.Messages(0))
    End Sub
End Class

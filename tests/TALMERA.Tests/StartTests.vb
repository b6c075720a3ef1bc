Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports OmronDriver131.Omron
Imports TALMERA
Imports TALMERA.Jalmeria
Imports Xunit

''' <summary>The main window as the start shows it, Home, Center Information and KOSI Settings, opened from its menus.</summary>
Public Class StartTests
    Implements IDisposable

    ''' <summary>
    ''' Messages holds the text of each box the program shows, and the tests compare against it;
    ''' Dispose disposes it last, after the settings are saved back.
    ''' </summary>
    Private ReadOnly mCloser As New DialogCloser
    ''' <summary>
    ''' This is the shared default settings instance, so every change a test makes here stays until
    ''' Dispose writes back the values kept in mOld.
    ''' </summary>
    Private ReadOnly mSettings As Global.TALMERA.My.MySettings = Global.TALMERA.My.MySettings.Default
    ''' <summary>
    ''' The values are kept in the order MT, Machine, TW, Comm, Brush, Center, Lanes, CustomLogo;
    ''' Dispose restores them by index, so both orders must match.
    ''' </summary>
    Private ReadOnly mOld As Object()
    ''' <summary>The program's folder (the test host's here); what the start makes there is removed at the end.</summary>
    Private ReadOnly mApp As String = common.AppPath()
    ''' <summary>
    ''' Paths under mApp that did not exist before the test; Dispose deletes each one, and a folder
    ''' together with its contents.
    ''' </summary>
    Private ReadOnly mMade As New List(Of String)
    ''' <summary>
    ''' Set by Start; Dispose closes it only when a test opened the window.
    ''' </summary>
    Private mMain As MdiMain

    ''' <summary>
    ''' xUnit builds a new instance for each test, so the snapshot and the fixed settings are taken
    ''' again before every test.
    ''' </summary>
    Public Sub New()
        ' The snapshot is taken before the next line overwrites the values.
        mOld = {mSettings.MT, mSettings.Machine, mSettings.TW, mSettings.Comm, mSettings.Brush, mSettings.Center, mSettings.Lanes, mSettings.CustomLogo}
        ' A fixed model makes the title, labels and menus the tests assert predictable, and Comm
        ' "1" is why the battery test finds the driver on COM1.
        mSettings.MT = MachineAndModel.Kustodian7P : mSettings.Machine = 0 : mSettings.TW = 0 : mSettings.Comm = "1" : mSettings.Brush = "N"
        ' Both File and Directory are checked because Reports and Tapes are folders; only entries
        ' missing now are recorded, so Dispose removes only what the test run made.
        For Each name In {"Reports", "Tapes", "Patterns.xml", "PressReport.rtf", "kazi.wav"}
            If Not File.Exists(mApp & name) AndAlso Not Directory.Exists(mApp & name) Then mMade.Add(mApp & name)
        Next
        ' The copies come from the test's output folder; they are already listed in mMade, so
        ' Dispose removes them again.
        For Each name In {"PressReport.rtf", "kazi.wav"}
            If Not File.Exists(mApp & name) Then File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name), mApp & name)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The window is closed before the made files and folders are deleted and before the
        ' settings are restored.
        If mMain IsNot Nothing Then mMain.Close()
        For Each made In mMade
            ' A recorded path that the start never created reaches File.Delete, which does not
            ' throw for a missing file.
            If Directory.Exists(made) Then Directory.Delete(made, True) Else File.Delete(made)
        Next
        mSettings.MT = mOld(0) : mSettings.Machine = mOld(1) : mSettings.TW = mOld(2) : mSettings.Comm = mOld(3)
        mSettings.Brush = mOld(4) : mSettings.Center = mOld(5) : mSettings.Lanes = mOld(6) : mSettings.CustomLogo = mOld(7)
        ' Save writes the restored values out, so a later run starts from them and not from the
        ' test's values.
        mSettings.Save()
        mCloser.Dispose()
    End Sub

    ''' <summary>Shows the main window as the start does and waits for Home in it.</summary>
    Private Function Start() As MdiMain
        ' The project's default MdiMain instance is used, which is the one the program's own code
        ' reaches through My.Forms.
        mMain = Global.TALMERA.My.MyProject.Forms.MdiMain
        mMain.Show()
        ' Pump keeps the message loop running until Home is the hosted dialog or 10 s pass; a
        ' timeout fails the test here.
        Assert.True(Pump(Function() TypeOf mMain.frmDialog Is Home))
        Return mMain
    End Function

    Private Function OpenKosiSettings() As frmKosiSettings
        ' The menu click swaps the hosted dialog before it returns, so frmDialog can be cast right
        ' away; the cast fails if the menu opened anything else.
        Start().mnuSubKosiSettings.PerformClick()
        Return DirectCast(mMain.frmDialog, frmKosiSettings)
    End Function

    <Fact>
    Public Sub StartShowsHomeUnderTheModelsTitleAndMenus()
        Dim home = DirectCast(Start().frmDialog, Home)
        ' The title and the label follow from MT = Kustodian7P, which the constructor set.
        Assert.Equal("Jalmeria KOSI 2011 - Kustodian 7P ( Old Math )", mMain.Text)
        Assert.Equal("for KUSTODIAN", home.lblModel.Text)
        Assert.Equal("version " & GetType(Home).Assembly.GetName().Version.ToString(), home.lblApplicationVersion.Text)
        Assert.True(home.btnBatteryCheck.Visible)
        Assert.True(mMain.mnuSystemSettingsKUST.Available)
        Assert.False(mMain.mnuWalkSettingsTC.Available)
        ' The start puts PressReport.rtf under Reports and makes Tapes; both were recorded in
        ' mMade and are removed at the end.
        Assert.True(File.Exists(mApp & "Reports\PressReport.rtf"))
        Assert.True(Directory.Exists(mApp & "Tapes"))
    End Sub

    ''' <summary>The driver's network path (a port name with a ".", TCP port 5000) is led to the PLC stand-in.</summary>
    <Fact>
    Public Sub BatteryCheckReadsWord253AndReportsGood()
        Using standIn As New PlcStandIn, gateway As New TcpListenerHost(standIn.Server.Ports(0))
            ' The word is set before the window starts; with this value the test expects the box
            ' "Battery Good".
            standIn.Server.Memory("CIO")(253) = &H2000
            Dim home = DirectCast(Start().frmDialog, Home)
            ' InitialzeDriver is not public, so it is called through reflection, with the name
            ' spelled as it stands.
            GetType(Home).GetMethod("InitialzeDriver", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(home, Nothing)
            Dim driverOf = Function() CType(GetType(Home).GetProperty("mOmron", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(home), HostLinkCom)
            Assert.Equal("COM1", driverOf().PortName)
            ' A port name with a "." sends the driver over TCP to port 5000 on that address, which
            ' is the gateway.
            driverOf().PortName = gateway.Host
            home.btnBatteryCheck.PerformClick()
            ' The check has finished once a box has been shown and the driver has been released.
            Assert.True(Pump(Function() mCloser.Messages.Count > 0 AndAlso driverOf() Is Nothing))
            Assert.Equal({"Battery Good"}, mCloser.Messages.ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub CenterInformationShowsTheLogoRemovesItAndSavesOnApply()
        ' A 4×4 PNG in the temp folder gives the form a real image path to load.
        Dim logo = Path.Combine(Path.GetTempPath(), "StartTestsLogo.png")
        Using bmp As New Drawing.Bitmap(4, 4)
            bmp.Save(logo, Drawing.Imaging.ImageFormat.Png)
        End Using
        mSettings.CustomLogo = logo
        Start().mnuCenterInformation.PerformClick()
        Dim info = DirectCast(mMain.frmDialog, CenterInfo)
        ' The picture box loads the path from the CustomLogo setting as it is.
        Assert.Equal(logo, info.PicCenterLogo.ImageLocation)
        info.cmdRemoveCustomLogo.PerformClick()
        ' Removing the logo hides its own button.
        Assert.False(info.cmdRemoveCustomLogo.Visible)
        info.txtCenter.Text = "Lucky Lanes"
        info.drpLanes.Text = "32"
        info.cmdApply.PerformClick()
        ' The temp image is deleted before the asserts, so it goes even when one of them fails.
        File.Delete(logo)
        Assert.Equal({"Information Saved"}, mCloser.Messages.ToArray())
        ' Apply saved all three values: the name, the lane count as text, and the logo setting
        ' cleared by the removal.
        Assert.Equal({"Lucky Lanes", "32", ""}, {mSettings.Center, mSettings.Lanes, mSettings.CustomLogo})
    End Sub

    <Fact>
    Public Sub CenterInformationWithoutALaneCountSavesNothing()
        ' A known name lets the test show that the refused OK left it unchanged.
        mSettings.Center = "Old Name"
        Start().mnuCenterInformation.PerformClick()
        Dim info = DirectCast(mMain.frmDialog, CenterInfo)
        info.txtCenter.Text = "New Name"
        ' An index of -1 clears the choice, so the form has no lane count.
        info.drpLanes.SelectedIndex = -1
        info.cmdOK.PerformClick()
        Assert.Equal({"Invalid Number of Lanes"}, mCloser.Messages.ToArray())
        ' After the refusal the dialog is still the hosted form, and nothing was saved.
        Assert.Same(info, mMain.frmDialog)
        Assert.Equal("Old Name", mSettings.Center)
    End Sub

    ''' <summary>Write Center Name shows for the listed 32-lane Walker models only.</summary>
    <Fact>
    Public Sub CenterInformationShowsWriteCenterNameForA32LaneWalker()
        ' Each call sets the model and opens Center Information again, so the button's visibility
        ' is read from a form built for that model.
        Dim shown = Function(model As MachineAndModel)
                        mSettings.MT = model
                        mMain.mnuCenterInformation.PerformClick()
                        Return DirectCast(mMain.frmDialog, CenterInfo).btnWriteCenterName.Visible
                    End Function
        Start()
        ' The calls run left to right, so the models are tried in the order Kustodian7P,
        ' WalkerM32L, WalkerM28.
        Assert.Equal({False, True, False}, {shown(MachineAndModel.Kustodian7P), shown(MachineAndModel.WalkerM32L), shown(MachineAndModel.WalkerM28)})
    End Sub

    <Fact>
    Public Sub KosiSettingsMachineChoiceSavesTheModelAndRebuildsTheMenus()
        Dim kosi = OpenKosiSettings()
        ' The item is found by its text; if "Walker TC" were missing, IndexOf would give -1 and
        ' clear the choice.
        kosi.drpMachine.SelectedIndex = kosi.drpMachine.Items.IndexOf("Walker TC")
        kosi.cmdApply.PerformClick()
        ' The "Walker TC" item is saved as MT = WalkerM28.
        Assert.Equal(MachineAndModel.WalkerM28, CType(mSettings.MT, MachineAndModel))
        ' Apply rebuilds the title and menus while the settings form is still open.
        Assert.Equal("Jalmeria KOSI 2011 - WalkerTC M28( New Math )", mMain.Text)
        Assert.True(mMain.mnuWalkSettingsTC.Available)
        Assert.False(mMain.mnuSystemSettingsKUST.Available)
        ' OK goes back to Home, which hides the battery button for this model and adds a prefix to
        ' the title.
        kosi.cmdOK.PerformClick()
        Assert.False(DirectCast(mMain.frmDialog, Home).btnBatteryCheck.Visible)
        Assert.Equal("Walker Touch Screen Jalmeria KOSI 2011 - WalkerTC M28( New Math )", mMain.Text)
    End Sub

    ''' <summary>Each lane machine in the list gives firmware of the family it names, and the menus follow.</summary>
    <Fact>
    Public Sub EachLaneMachineChoiceGivesItsFamily()
        Dim kosi = OpenKosiSettings()
        ' The loop runs backwards, so the last choice is index 0; the menus asserted after the
        ' loop are those of the first item.
        For i = kosi.drpMachine.Items.Count - 1 To 0 Step -1
            kosi.drpMachine.SelectedIndex = i
            ' Selecting an item sets MT at once, with no Apply; an item "Walker TC" would have to
            ' parse as WalkerTC once its spaces are removed and match Machines.GetMachine of the
            ' saved model.
            Assert.Equal([Enum].Parse(GetType(Machine), kosi.drpMachine.Text.Replace(" ", "")), Machines.GetMachine(mSettings.MT))
        Next
        Assert.True(mMain.mnuSystemSettingsKUST.Available)
        Assert.False(mMain.mnuWalkSettingsTC.Available)
    End Sub

    <Fact>
    Public Sub GetPatternsWithoutThePreviousDatabaseReportsIt()
        Dim kosi = OpenKosiSettings()
        ' The first click comes before any previous machine has been chosen and gives the first
        ' box.
        kosi.btnGetPatterns.PerformClick()
        kosi.cboPrevious.SelectedIndex = 0
        ' The second click, with the first previous machine chosen, gives two more boxes; only the
        ' third one's text is checked.
        kosi.btnGetPatterns.PerformClick()
        Assert.Equal(3, mCloser.Messages.Count)
        Assert.Equal("Select Previous Machine to Import Patterns", mCloser.Messages(0))
        Assert.Equal("Failed to connect to KOSI database", mCloser.Messages(2))
    End Sub

    ''' <summary>Listens on 127.0.0.2, port 5000 (the driver's network path), and passes the bytes to and from a port on 127.0.0.1.</summary>
    Private Class TcpListenerHost
        Implements IDisposable

        ''' <summary>
        ''' The driver gets this address as its PortName; the listener binds only this address, at
        ''' port 5000.
        ''' </summary>
        Public ReadOnly Host As String = "127.0.0.2"
        Private ReadOnly mListener As New TcpListener(IPAddress.Parse(Host), 5000)
        ''' <summary>
        ''' Both ends of the one relayed connection; Dispose closes them, which ends the two copy
        ''' tasks.
        ''' </summary>
        Private ReadOnly mClients As New List(Of TcpClient)

        Public Sub New(port As Integer)
            mListener.Start()
            ' Only one connection is accepted; the continuation runs on a pool thread, not on the
            ' UI thread.
            mListener.AcceptTcpClientAsync().ContinueWith(
                Sub(t)
                    ' The accept faults when Dispose stops the listener before any client came,
                    ' and then nothing is connected.
                    If t.IsFaulted Then Return
                    ' The connection to the PLC is opened only once the driver has connected.
                    Dim plc As New TcpClient("127.0.0.1", port)
                    mClients.AddRange({t.Result, plc})
                    ' One task copies each way, and each ends when either side closes its stream.
                    Tasks.Task.Run(Sub() t.Result.GetStream().CopyTo(plc.GetStream()))
                    Tasks.Task.Run(Sub() plc.GetStream().CopyTo(t.Result.GetStream()))
                End Sub)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Stopping the listener first makes an accept still waiting fault, which the
            ' continuation ignores.
            mListener.Stop()
            mClients.ForEach(Sub(c) c.Close())
        End Sub
    End Class
End Class

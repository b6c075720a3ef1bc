Imports System.Drawing
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports TALMERA
Imports TALMERA.Jalmeria
Imports Xunit

''' <summary>The pattern browsers and the device pattern exchangers, with the PLC stand-in on COM1.</summary>
Public Class BrowserTests
    Implements IDisposable

    Private ReadOnly mStandIn As New PlcStandIn
    Private ReadOnly mCloser As New DialogCloser
    Private ReadOnly mSettings As Global.TALMERA.My.MySettings = Global.TALMERA.My.MySettings.Default
    Private ReadOnly mOld As Object()
    Private ReadOnly mFile As String = common.AppPath() & "Patterns\BrowserTest.txt"
    Private ReadOnly mDevice As String = Path.Combine(Path.GetTempPath(), "BrowserTestsDevice")
    Private ReadOnly mMade As New List(Of String)
    Private mForm As Form

    Public Sub New()
        mOld = {mSettings.MT, mSettings.Comm, mSettings.LastPatternOpened, mSettings.EnableHelpQMarks}
        mSettings.MT = MachineAndModel.Kustodian7P
        mSettings.Comm = "1"
        Dim dm = mStandIn.Server.Memory("DM")
        dm(73) = &H4B55 ' "KU"
        dm(585) = &H3750 ' "7P"
        ' AppPath is the test host's folder: what is made there is removed at the end.
        Dim shipped = {"InitialPatternSettingsKUSTOld.xml", "InitialNewWalkerPatternSettingsDMs.xml", "PressReport.rtf", "kazi.wav"}
        For Each made In {"Patterns", "PatternArchive", "PreLoaded", "Patterns.xml", "Reports", "Reports\PressReport.rtf", "Tapes"}.Concat(shipped).Select(Function(n) common.AppPath() & n)
            If Not File.Exists(made) AndAlso Not Directory.Exists(made) Then mMade.Insert(0, made)
        Next
        ' The main window's start and the designers' settings grids read these from there too.
        For Each name In shipped.Where(Function(n) Not File.Exists(common.AppPath() & n))
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name), common.AppPath() & name)
        Next
        Directory.CreateDirectory(common.AppPath() & "Patterns")
        Directory.CreateDirectory(common.AppPath() & "PatternArchive")
        Directory.CreateDirectory(common.AppPath() & "PreLoaded")
        MakePattern(Machines.GetMathType(MachineAndModel.Kustodian7P)).SaveAs(mFile, "Kustodian")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If mForm IsNot Nothing Then mForm.Dispose()
        File.Delete(mFile)
        For Each made In mMade
            If File.Exists(made) Then File.Delete(made) Else If Directory.Exists(made) AndAlso Not Directory.EnumerateFileSystemEntries(made).Any() Then Directory.Delete(made)
        Next
        If Directory.Exists(mDevice) Then Directory.Delete(mDevice, True)
        Environment.SetEnvironmentVariable("OPENNETCF_RAPI_DEVICEFOLDER", Nothing)
        mSettings.MT = mOld(0) : mSettings.Comm = mOld(1) : mSettings.LastPatternOpened = mOld(2) : mSettings.EnableHelpQMarks = mOld(3)
        mCloser.Dispose()
        mStandIn.Dispose()
    End Sub

    ''' <summary>Forward: 3 loads on boards 2-38, 4 on 10-30, then buff to 40 ft; reverse: 2 loads on 8-32, then buff to the foul line.</summary>
    Private Shared Function MakePattern(math As MathType) As Pattern
        Dim p As New Pattern(math) With {.Pattern = "BrowserTest", .FVPB = 50, .RTravel = 40}
        p.Travel = 40
        p.Forwards.Add(2, 38, 3, 14, 0)
        p.Forwards.Add(10, 30, 4, 16, 0)
        p.Forwards.Add(2, 38, 0, 20, 40)
        p.Reverses.Add(2, 38, 0, 20, 40)
        p.Reverses.Add(8, 32, 2, 14, 0)
        p.Reverses.Add(2, 38, 0, 20, 0)
        Return p
    End Function

    ''' <summary>Opens the browser as the menu does and selects the test pattern.</summary>
    Private Function OpenBrowser() As frmPatternBrowser
        Dim frm As New frmPatternBrowser
        mForm = frm
        frm.Show()
        frm.L.SelectedIndex = frm.L.Items.IndexOf("BrowserTest.txt")
        Return frm
    End Function

    <Fact>
    Public Sub SelectingAPatternShowsItsOilRatiosAndLane()
        Dim frm = OpenBrowser()
        Assert.Equal("BrowserTest", frm.lblSelectedPattern.Text)
        Assert.EndsWith("12.25 mL", frm.lblTotalOil.Text)
        ' Board 20 takes 50 x (3 + 4 + 2) = 450, board 2 only the first forward screen's 150.
        Assert.Equal("3.00", frm.lblL202.Text)
        Assert.Equal("1.00", frm.lblL2015.Text)
        ' At the foul line board 2 has forward oil only, board 20 forward and reverse.
        Assert.Equal(Color.DarkTurquoise, frm.FpLane.ActiveSheet.Cells(59, 1).BackColor)
        Assert.Equal(Color.DarkBlue, frm.FpLane.ActiveSheet.Cells(59, 19).BackColor)
    End Sub

    <Fact>
    Public Sub SendToSlotTwoWritesThePatternIntoTheMachine()
        Dim frm = OpenBrowser()
        Assert.Equal(4, frm.mnuSendtoMachine.DropDownItems.Count)
        common.DownloadSlot = ""
        frm.mnuSendtoMachine.DropDownItems(1).PerformClick()
        Assert.True(Pump(Function() mCloser.Messages.Contains("Download Complete!")))
        ' The send is kept in the history after the box, on the PLC line's thread.
        Dim history = common.AppPath() & "Patterns.xml"
        Assert.True(Pump(Function() File.Exists(history) AndAlso System.Text.RegularExpressions.Regex.IsMatch(File.ReadAllText(history), "<Programs>2</Programs>\s*<Name>BrowserTest</Name>")))
        ' The wait box ends with its thread and leaves no window behind.
        Assert.True(Pump(Function() Not Application.OpenForms.OfType(Of Wait)().Any()))
        Dim dm = mStandIn.Server.Memory("DM")
        ' Slot 2's words, in BCD: travel after its two start settings, then start-2/stop pairs and loads.
        Assert.Equal(&H40US, dm(736))
        Assert.Equal({0US, &H38US, 8US, &H30US, 0US, &H38US, 2US}, dm.Skip(1310).Take(7).ToArray())
        Assert.Equal({3US, 4US, 0US}, dm.Skip(1640).Take(3).ToArray())
        Assert.Equal(0US, dm(733))
    End Sub

    <Fact>
    Public Sub AdvancedDesignerOpensAsChildOfTheMainWindow()
        Dim frm = OpenBrowser()
        Dim main = Global.TALMERA.My.MyProject.Forms.MdiMain
        Try
            frm.mnuAdvancedDesigner.PerformClick()
            ' The main window is not shown here, so its child stays hidden and does not load.
            Dim designer = Assert.IsType(Of Designer)(main.frmDialog)
            Assert.Same(main, designer.MdiParent)
        Finally
            main.Dispose()
        End Try
    End Sub

    ''' <summary>Shows the main window as the start does, picks the test pattern in its Pattern Browser and opens the Advanced Designer from there.</summary>
    Private Function OpenInDesigner(Of T As Form)() As T
        Dim main = Global.TALMERA.My.MyProject.Forms.MdiMain
        mForm = main
        mSettings.LastPatternOpened = "None"
        mSettings.EnableHelpQMarks = False
        main.Show()
        Assert.True(Pump(Function() TypeOf main.frmDialog Is Home))
        main.mnuPatternBrowser.PerformClick()
        Dim list = CType(main.frmDialog.Controls.Find("L", True)(0), ListBox)
        list.SelectedIndex = list.Items.IndexOf("BrowserTest.txt")
        CType(main.frmDialog.Controls.Find("mnuMain", True)(0), ToolStrip).Items("mnuAdvancedDesigner").PerformClick()
        Return Assert.IsType(Of T)(main.frmDialog)
    End Function

    <Fact>
    Public Sub AdvancedDesignerShowsTheBrowsedPatternsLoads()
        Dim designer = OpenInDesigner(Of Designer)()
        Assert.Equal("BrowserTest", designer.txtName.Text)
        Assert.Empty(mCloser.Messages)
        Assert.Equal("12.25 mL", designer.lblOVT.Text)
        Assert.Equal({3, 3}, {designer.FpForward.ActiveSheet.RowCount, designer.FpReverse.ActiveSheet.RowCount})
        Assert.Equal({"50", "40", "40"}, Enumerable.Range(0, 3).Select(Function(r) CStr(designer.grdInitialSettings(3, r).Value)))
    End Sub

    <Fact>
    Public Sub TcAdvancedDesignerShowsTheBrowsedPatternsLoads()
        mSettings.MT = MachineAndModel.WalkerM31
        Dim designer = OpenInDesigner(Of DesignerTC)()
        Assert.Equal("BrowserTest", designer.txtName.Text)
        Assert.Equal({3, 3}, {designer.FpForward.ActiveSheet.RowCount, designer.FpReverse.ActiveSheet.RowCount})
        Assert.Equal({"50", "40", "40"}, Enumerable.Range(0, 3).Select(Function(r) CStr(designer.grdTCSettings(3, r).Value)))
    End Sub

    <Fact>
    Public Sub TcBrowserListsPatternsAndOffersThirtySlots()
        mSettings.MT = MachineAndModel.WalkerM28
        Dim frm As New frmPatternBrowserTC
        mForm = frm
        frm.Show()
        frm.L.SelectedIndex = frm.L.Items.IndexOf("BrowserTest.txt")
        Assert.Equal("BrowserTest", frm.lblSelectedPattern.Text)
        Assert.Equal(30, frm.mnuSendtoMachine.DropDownItems.Count)
    End Sub

    ''' <summary>Opens an exchanger on a device folder holding folder\Device.txt, lists both sides and sends the test pattern to the device.</summary>
    Private Function SendToDevice(exchanger As Form, folder As String) As String
        Directory.CreateDirectory(Path.Combine(mDevice, folder))
        File.WriteAllText(Path.Combine(mDevice, folder, "Device.txt"), "")
        Environment.SetEnvironmentVariable("OPENNETCF_RAPI_DEVICEFOLDER", mDevice)
        mForm = exchanger
        exchanger.Show()
        Dim device = CType(exchanger.Controls.Find("L", True)(0), ListBox), desktop = CType(exchanger.Controls.Find("L2", True)(0), ListBox)
        CType(exchanger.Controls.Find("cmdSend", True)(0), Button).PerformClick()
        Assert.Equal({"Device.txt"}, device.Items.Cast(Of String)())
        desktop.SelectedIndex = desktop.Items.IndexOf("BrowserTest.txt")
        CType(exchanger.Controls.Find("btnDeskToPocket", True)(0), Button).PerformClick()
        Assert.Contains("BrowserTest.txt", device.Items.Cast(Of String)())
        Return Path.Combine(mDevice, folder, "BrowserTest.txt")
    End Function

    <Fact>
    Public Sub PocketKosiExchangerCopiesAPatternToTheSdCard()
        Dim onDevice = SendToDevice(New frmTransferPatterns, Path.Combine("SD Card", "Patterns"))
        Assert.Equal(File.ReadAllText(mFile), File.ReadAllText(onDevice))
    End Sub

    <Fact>
    Public Sub TalmeRaMobileExchangerCopiesAPatternToItsFolder()
        Dim onDevice = SendToDevice(New TalmeRaMobileTransferPatterns, Path.Combine("Program Files", "TalmeRaMobile", "Patterns"))
        Assert.Equal(File.ReadAllText(mFile), File.ReadAllText(onDevice))
    End Sub
End Class

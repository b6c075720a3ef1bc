' Home is the start form that shows the configured machine and can run a battery check over a
' serial link. On load, it reads the saved language and machine type from settings. It then sets
' the thread's UI culture, attaches the support links, loads a local start page into the browser,
' and labels this form and the main window for the machine family. The battery button builds the
' driver if none exists and starts an asynchronous read. The DataReceived handler reports the
' result in a balloon and disposes the driver, so each finished check reconnects next time.
Imports System.Threading
Imports System.IO.Ports
Imports PelreLia
Imports System.Globalization
Imports OmronDriver131.Omron
Imports OmronDriver131.Common


Public Class Home

    ''' <summary>
    ''' WithEvents wires mOmron_DataReceived; the field is Nothing until InitialzeDriver runs and
    ''' again after KillOmron.
    ''' </summary>
    Private WithEvents mOmron As HostLinkCom

    ''' <summary>
    ''' A driver that still exists, such as one whose read never answered, is reused rather than
    ''' rebuilt. The frame is 9600 baud, 7 data bits, even parity and two stop bits.
    ''' </summary>
    Private Sub InitialzeDriver()
        If IsNothing(mOmron) Then
            mOmron = New HostLinkCom
            mOmron.BaudRate = 9600
            mOmron.DataBits = 7
            mOmron.Parity = System.IO.Ports.Parity.Even
            mOmron.StopBits = StopBits.Two
            ' A Comm setting of "3" gives the port name "COM3".
            mOmron.PortName = "COM" + My.Settings.Comm
            mOmron.TreatDataAsHex = False
            ' Async mode makes replies arrive through the DataReceived event instead of as return
            ' values.
            mOmron.AsyncMode = True
        End If
    End Sub

    ''' <summary>
    ''' Clearing the field after Dispose lets the next InitialzeDriver build a fresh connection.
    ''' </summary>
    Private Sub KillOmron()
        mOmron.Dispose()
        mOmron = Nothing
    End Sub

    Private Sub frmStartup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim lnewlang As String
        lnewlang = My.Settings.Lang
        ' The saved language name, such as "de-DE", sets the UI culture for this thread only.
        SelectedCulture = New CultureInfo(lnewlang)
        Thread.CurrentThread.CurrentUICulture = SelectedCulture
        ' Characters 0 to 12 of the label become the link, and its target is stored as LinkData
        ' for the click handler.
        lnkSupport.Links.Add(0, 13, "http://www.vendor.example/")
        lnkSupportMail.Links.Add(0, 21, "mailto:support@vendor.example")

        Dim lModel As MachineAndModel
        Dim lMachine As Machine

        ' The same MT setting is read two ways: cast to a model for the second Select, and
        ' resolved to a machine family for the first.
        lModel = CType(My.Settings.MT, MachineAndModel)
        lMachine = Jalmeria.Machines.GetMachine(My.Settings.MT)
        ' Where the browser has no engine (Mono) it throws here; the page then stays blank, and the
        ' browser leaves the form, as it throws again when a modal window disables Home.
        Try
            BROWSERCTRL.Url = New Uri(AppPath() + "web-default\index.html")
        Catch ex As NullReferenceException
            BROWSERCTRL.Parent = Nothing
        End Try

        ' This is reset to visible first, because either Select below may hide it.
        btnBatteryCheck.Visible = True

        ' A family not listed here leaves the labels and the main window title unchanged and skips
        ' DoSystemMenu.
        Select Case lMachine
            Case Machine.WalkerTC
                lblModel.Text = "Walker Touch Screen for KUSTODIAN"
                btnBatteryCheck.Visible = False
                MdiMain.DoSystemMenu()
                MdiMain.Text = "Walker Touch Screen Jalmeria KOSI 2011 - " + Jalmeria.Machines.EnumToMachineAndModelString(CType(My.Settings.MT, MachineAndModel))
            Case Machine.IONTC
                lblModel.Text = "ION Touch Screen for KUSTODIAN"
                btnBatteryCheck.Visible = False
                MdiMain.DoSystemMenu()
                MdiMain.Text = "ION Touch Screen Jalmeria KOSI 2011 - " + Jalmeria.Machines.EnumToMachineAndModelString(CType(My.Settings.MT, MachineAndModel))
            Case Machine.Kustodian
                lblModel.Text = "for KUSTODIAN"
                MdiMain.DoSystemMenu()
                MdiMain.Text = "Jalmeria KOSI 2011 - " + Jalmeria.Machines.EnumToMachineAndModelString(CType(My.Settings.MT, MachineAndModel))
            Case Machine.KustodianPlus
                lblModel.Text = "for KUSTODIAN PLUS"
                MdiMain.DoSystemMenu()
                MdiMain.Text = "Jalmeria KOSI 2011 - " + Jalmeria.Machines.EnumToMachineAndModelString(CType(My.Settings.MT, MachineAndModel))
            Case Machine.KustodianION
                lblModel.Text = "for KUSTODIAN ION"
                MdiMain.DoSystemMenu()
                MdiMain.Text = "Jalmeria KOSI 2011 - " + Jalmeria.Machines.EnumToMachineAndModelString(CType(My.Settings.MT, MachineAndModel))
            Case Machine.KustodianWalker
                lblModel.Text = "for KUSTODIAN WALKER"
                MdiMain.DoSystemMenu()
                MdiMain.Text = "Jalmeria KOSI 2011 - " + Jalmeria.Machines.EnumToMachineAndModelString(CType(My.Settings.MT, MachineAndModel))
            Case Machine.PhoenixSModelB
                lblModel.Text = "for PHOENIX S MODEL B"
                MdiMain.DoSystemMenu()
                MdiMain.Text = "Jalmeria KOSI 2011 - " + Jalmeria.Machines.EnumToMachineAndModelString(CType(My.Settings.MT, MachineAndModel))
            Case Machine.PhoenixSModelC
                lblModel.Text = "for PHOENIX S MODEL C"
                MdiMain.DoSystemMenu()
                MdiMain.Text = "Jalmeria KOSI 2011 - " + Jalmeria.Machines.EnumToMachineAndModelString(CType(My.Settings.MT, MachineAndModel))
            Case Machine.Standard
                lblModel.Text = "for STANDARD"
                MdiMain.DoSystemMenu()
                MdiMain.Text = "Jalmeria KOSI 2011 - " + Jalmeria.Machines.EnumToMachineAndModelString(CType(My.Settings.MT, MachineAndModel))
        End Select

        ' These models hide the battery check even when their family shows it.
        Select Case lModel
            Case MachineAndModel.Kustodian9K,
                 MachineAndModel.Kustodian9L,
                 MachineAndModel.KustodianPlusA2,
                 MachineAndModel.KustodianPlusA3,
                 MachineAndModel.KustodianIONI23,
                 MachineAndModel.KustodianIONI24,
                 MachineAndModel.KustodianWalkerZTR48,
                 MachineAndModel.KustodianWalkerZTR49
                btnBatteryCheck.Visible = False
        End Select

        lblApplicationVersion.Text = ml_string(905, "version ") + My.Application.Info.Version.ToString()
        Me.Opacity = 100.0

    End Sub

    ''' <summary>
    ''' Nothing equals an empty string in VB, so a link with no data starts nothing; otherwise the
    ''' shell opens the URL with its default handler.
    ''' </summary>
    Private Sub lnkSupport_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkSupport.LinkClicked
        Dim lURL As String
        lURL = CStr(e.Link.LinkData)
        If Nothing <> lURL Then
            System.Diagnostics.Process.Start(lURL)
        End If
    End Sub

    ''' <summary>
    ''' The mailto target is handed to the shell, which opens the default mail client.
    ''' </summary>
    Private Sub lnkSupportMail_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkSupportMail.LinkClicked
        Dim lURL As String
        lURL = CStr(e.Link.LinkData)
        If Nothing <> lURL Then
            System.Diagnostics.Process.Start(lURL)
        End If
    End Sub

    Private Sub btnBatteryCheck_Click(sender As Object, e As EventArgs) Handles btnBatteryCheck.Click
        InitialzeDriver()
        ' There is a 150 ms pause after setup before the read is sent.
        Thread.Sleep(150)
        ' The reply to this read is handled in mOmron_DataReceived, not here.
        mOmron.ReadAny("253")
    End Sub


    Private Sub mOmron_DataReceived(sender As Object, e As PlcComEventArgs) Handles mOmron.DataReceived
        ' Only the first value counts: exactly &H2000 (8192) shows the good message, and any other
        ' value shows the low message.
        If CInt(e.Values(0)) = &H2000 Then
            doBalloon("Battery Good", 4)
        Else
            doBalloon("Battery Low. There will be a Red flashing light on PLC", 4)
        End If
        ' The driver is disposed after every reply, so a second click opens the port again.
        KillOmron()
    End Sub

End Class

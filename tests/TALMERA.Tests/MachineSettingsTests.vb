Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports TALMERA
Imports Xunit

''' <summary>Machine Settings screens (system settings, auto program select, PLC setup data, turn, cloth) against the PLC stand-in on COM1.</summary>
Public Class MachineSettingsTests
    Implements IDisposable

    Private ReadOnly mStandIn As New PlcStandIn
    ''' <summary>
    ''' Messages gathers the texts of the boxes it sees; WaitForBox reads it and clears it.
    ''' </summary>
    Private ReadOnly mCloser As New DialogCloser
    Private ReadOnly mSettings As Global.TALMERA.My.MySettings = Global.TALMERA.My.MySettings.Default
    ''' <summary>
    ''' Snapshot of the three settings the tests change, kept as Objects; Dispose casts them back by
    ''' position (0 MT, 1 Lanes, 2 Comm), so the order here must match there.
    ''' </summary>
    Private ReadOnly mOld As Object() = {mSettings.MT, mSettings.Lanes, mSettings.Comm}
    ''' <summary>
    ''' Only the form Open showed last; Dispose closes just this one, so a test that opens a second
    ''' form closes the first itself.
    ''' </summary>
    Private mForm As Form

    Public Sub New()
        mSettings.Comm = "1"
        ' The screens read their rows and defaults from the program's folder, the test host's here.
        For Each f In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory).Where(Function(n) n.EndsWith(".xml") OrElse n.EndsWith(".txt"))
            Dim target = Path.Combine(Application.StartupPath, Path.GetFileName(f))
            ' Skipped when the test host's folder already is the program's folder, since File.Copy
            ' onto the same file throws.
            If Path.GetFullPath(target) <> Path.GetFullPath(f) Then File.Copy(f, target, True)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Nothing when a test never opened a form.
        If mForm IsNot Nothing Then mForm.Close() : mForm.Dispose()
        ' The casts undo the Object boxing of the snapshot.
        mSettings.MT = CInt(mOld(0)) : mSettings.Lanes = CStr(mOld(1)) : mSettings.Comm = CStr(mOld(2))
        mCloser.Dispose()
        mStandIn.Dispose()
    End Sub

    Private Function DM() As UShort()
        Return mStandIn.Server.Memory("DM")
    End Function

    ''' <summary>
    ''' Fills consecutive words from address, each passed through Bcd; PutBcd(72, 5, 50) sets DM 72
    ''' and DM 73.
    ''' </summary>
    Private Sub PutBcd(address As Integer, ParamArray values As Integer())
        For i = 0 To values.Length - 1
            DM()(address + i) = Bcd(values(i))
        Next
    End Sub

    Private Function Open(Of T As {Form, New})(model As Integer) As T
        ' The model is set before the form is built, so the form sees it from its first read.
        mSettings.MT = model
        Dim f As New T
        mForm = f
        ' Show raises Load, and DoEvents lets the queued messages of the new form run before the
        ' test touches it.
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Private Shared Sub WaitFor(done As Func(Of Boolean))
        ' Fails the test when Pump reports that the condition never held.
        Assert.True(Pump(done, 8))
    End Sub

    ''' <summary>Waits until the program's box with this text has been shown and closed.</summary>
    Private Sub WaitForBox(text As String)
        ' Both the text and no visible program box are required, so the next click does not race a
        ' box still open.
        WaitFor(Function() mCloser.Messages.Contains(text) AndAlso Application.OpenForms.OfType(Of fMessageBox)().All(Function(b) Not b.Visible))
        ' Cleared so a later wait for the same text, such as a second read, cannot pass on an old
        ' entry.
        mCloser.Messages.Clear()
    End Sub

    Private Shared Sub Click(b As Button)
        b.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>Column 3 (the values) of rows 0 to count - 1 of a FarPoint grid.</summary>
    Private Shared Function Values(g As FarPoint.Win.Spread.FpSpread, count As Integer) As String()
        Return Enumerable.Range(0, count).Select(Function(r) g.Sheets(0).GetText(r, 3)).ToArray()
    End Function

    <Fact>
    Public Sub KustodianSettingsReadTheRowsAndSendFromRow3()
        ' The two words checked as machine and model; "9A" matches Kustodian9A.
        PutText(DM(), 73, "KU") : PutText(DM(), 585, "9A")
        ' Values 1 to 22 in DM 600 to 621, so grid row n holds DM 600 + n.
        PutBcd(600, Enumerable.Range(1, 22).ToArray())
        Dim f = Open(Of SSKUST)(MachineAndModel.Kustodian9A)
        Click(f.btnRead)
        WaitForBox("Read Successful")
        WaitFor(Function() Values(f.grd, 22).SequenceEqual(Enumerable.Range(1, 22).Select(Function(n) n.ToString)))
        ' Row 0 is changed to 99 but DM 600 must stay 1; row 5 (DM 605) becomes 70.
        f.grd.Sheets(0).SetText(0, 3, "99")
        f.grd.Sheets(0).SetText(5, 3, "70")
        Click(f.btnSend)
        WaitForBox("Download Complete!")
        ' Rows 0 to 2 (odometer and hours) are shown only, never sent.
        Assert.Equal({1, 70, 22}.Select(AddressOf Bcd), {DM()(600), DM()(605), DM()(621)})
    End Sub

    <Fact>
    Public Sub KustodianSettingsRefuseAnotherModel()
        ' "9D" differs from the chosen Kustodian9A, so the read is refused even though DM 600
        ' holds 5.
        PutText(DM(), 73, "KU") : PutText(DM(), 585, "9D")
        DM()(600) = Bcd(5)
        Dim f = Open(Of SSKUST)(MachineAndModel.Kustodian9A)
        Click(f.btnRead)
        WaitForBox("This is not the correct Lane Machine")
        ' The refused read leaves the value cell of row 0 empty.
        Assert.Equal("", f.grd.Sheets(0).GetText(0, 3))
    End Sub

    <Fact>
    Public Sub KustodianSettingsReadAgainAfterARefusal()
        PutText(DM(), 73, "KU") : PutText(DM(), 585, "9D")
        PutBcd(600, Enumerable.Range(1, 22).ToArray())
        Dim f = Open(Of SSKUST)(MachineAndModel.Kustodian9A)
        Click(f.btnRead)
        WaitForBox("This is not the correct Lane Machine")
        ' With the model word now matching, the second read must succeed, so a refusal must not
        ' leave the screen stuck.
        PutText(DM(), 585, "9A")
        Click(f.btnRead)
        WaitForBox("Read Successful")
    End Sub

    <Fact>
    Public Sub DefaultSettingsFillTheGridFromTheModelsFile()
        Dim f = Open(Of SSKUST)(MachineAndModel.Kustodian9E)
        Click(f.btnDisplayDefaultSettings)
        ' The file was copied to the program folder by the constructor; the array comparison also
        ' requires it to have exactly 18 lines.
        Assert.Equal(File.ReadAllLines(common.AppPath() & "DefaultKustodianSettings9E.txt"), Values(f.grd, 18))
    End Sub

    <Fact>
    Public Sub CP1LScreensShowTheRowsOfTheirGroup()
        ' Each screen's row count depends on its model group: 18 for 9K, 13 for Plus A2, 12 for
        ' ION I23.
        Assert.Equal(18, Open(Of SSKUSTCP1L)(MachineAndModel.Kustodian9K).grd.Sheets(0).RowCount)
        ' Closed here because Open replaces mForm and Dispose would close only the last form.
        mForm.Close()
        Assert.Equal(13, Open(Of SSKPIO_CP1L)(MachineAndModel.KustodianPlusA2).grd.Sheets(0).RowCount)
        mForm.Close()
        Assert.Equal(12, Open(Of SSKPIO_CP1L)(MachineAndModel.KustodianIONI23).grd.Sheets(0).RowCount)
    End Sub

    <Fact>
    Public Sub IonSettingsReadThroughTheIonChecks()
        ' Both texts carry a trailing space, as the ion checks are given them.
        PutText(DM(), 73, "I ") : PutText(DM(), 585, "6 ")
        ' Values 21 to 32 in DM 600 to 611, expected in the 12 value cells.
        PutBcd(600, Enumerable.Range(21, 12).ToArray())
        Dim f = Open(Of SSKPIO)(MachineAndModel.KustodianIONI16)
        Click(f.btnRead)
        WaitForBox("Read Successful")
        WaitFor(Function() Values(f.grd, 12).SequenceEqual(Enumerable.Range(21, 12).Select(Function(n) n.ToString)))
    End Sub

    <Fact>
    Public Sub WalkerStopOnApproachMovesTheFourDistancesAndIsSent()
        ' This model is checked at DM 94, not DM 73.
        PutText(DM(), 94, "KW") : PutText(DM(), 585, "39")
        ' Row n reads DM 600 + n: rows 14 to 17 start at 150, 160, 170 and 180, row 19 at 240 and
        ' row 22 at 515.
        PutBcd(600, 2, 1, 1, 1, 80, 40, 30, 8, 8, 5, 0, 0, 0, 20, 150, 160, 170, 180, 80, 240, 120, 120, 515)
        Dim f = Open(Of SSKWalkerC)(MachineAndModel.KustodianWalkerZTR39)
        Click(f.btnRead)
        WaitForBox("Read Successful")
        ' Row 22 is the last word read, so waiting for 515 means the whole grid is filled.
        WaitFor(Function() f.grd.Sheets(0).GetText(22, 3) = "515")
        ' Choosing 250 for Stop On Approach (row 19) moves rows 14 to 17 by the same 10.
        GetType(SSKWalkerC).GetMethod("grd_CellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {f.grd, New FarPoint.Win.Spread.CellClickEventArgs(19, 3)})
        f.cboValue.SelectedItem = 250
        ' 240 to 250 is +10, so rows 14 to 17 move from 150–180 to 160–190.
        Assert.Equal({"160", "170", "180", "190"}, Values(f.grd, 18).Skip(14))
        Click(f.btnSend)
        WaitForBox("Download Complete!")
        ' DM 614 to 619 take rows 14 to 19; row 18 keeps 80.
        Assert.Equal({160, 170, 180, 190, 80, 250}.Select(AddressOf Bcd), DM().Skip(614).Take(6))
    End Sub

    <Fact>
    Public Sub PhoenixBControlSettingsReadTheMonitoredRowsAndTheHrRow()
        ' HR 25 feeds the first monitored row, and 2000 in HR 99 is what row 12 shows as "Yes".
        mStandIn.Server.Memory("HR")(25) = Bcd(7)
        mStandIn.Server.Memory("HR")(99) = Bcd(2000)
        ' DM 30 feeds the second monitored row; DM 72 and 73 are rows 0 and 1, and DM 22 is row
        ' 11.
        PutBcd(30, 31, 32) : PutBcd(72, 5, 50) : PutBcd(22, 400)
        Dim f = Open(Of SSPXSMB)(MachineAndModel.PhoenixSModelB2000)
        Click(f.btnRead)
        WaitForBox("Read Successful")
        ' This grid's Item takes the column first, so Item(3, 12) is the value cell of row 12.
        WaitFor(Function() "7".Equals(f.grdMonitored.Item(3, 0).Value) AndAlso "Yes".Equals(f.grd.Item(3, 12).Value))
        Assert.Equal({"7", "31"}, {f.grdMonitored.Item(3, 0).Value, f.grdMonitored.Item(3, 1).Value})
        Assert.Equal({"5", "400", "Yes"}, {f.grd.Item(3, 0).Value, f.grd.Item(3, 11).Value, f.grd.Item(3, 12).Value})
        f.grd.Item(3, 12).Value = "No"
        f.grd.Item(3, 1).Value = "60"
        Click(f.btnSend)
        WaitForBox("Download Complete!")
        ' Row 1's 60 goes to DM 73, and "No" in row 12 clears HR 99.
        Assert.Equal({5, 60, 400}.Select(AddressOf Bcd), {DM()(72), DM()(73), DM()(22)})
        WaitFor(Function() mStandIn.Server.Memory("HR")(99) = 0)
    End Sub

    <Fact>
    Public Sub PhoenixBSettingsSendTheYesNoRowToHr99()
        ' Model text at DM 1019 and the software word at DM 1013 for this 2005 machine.
        PutText(DM(), 1019, "ST") : PutText(DM(), 1013, "ST2005")
        PutBcd(72, Enumerable.Range(1, 12).ToArray())
        Dim f = Open(Of SSPXSMB09)(MachineAndModel.PhoenixSModelB2005)
        Click(f.btnRead)
        WaitForBox("Read Successful")
        ' HR 99 is not set in this test, and row 12 reads "No".
        WaitFor(Function() f.grd.Sheets(0).GetText(12, 3) = "No")
        f.grd.Sheets(0).SetText(12, 3, "Yes")
        Click(f.btnSend)
        WaitForBox("Download Complete!")
        ' "Yes" is sent as 2000 in HR 99.
        Assert.Equal(Bcd(2000), mStandIn.Server.Memory("HR")(99))
        ' Rows 0 to 11 are DM 72 to 83, so row 11's value 12 is in DM 83.
        Assert.Equal(Bcd(12), DM()(83))
    End Sub

    <Fact>
    Public Sub StandardSettingsTakeTheESoftwareWordWhenTheSWordDiffers()
        ' The S word at DM 1013 does not match E1003, while the E word at DM 1029 does; the read
        ' must go by the latter.
        PutText(DM(), 1019, "ST") : PutText(DM(), 1013, "S3003 ") : PutText(DM(), 1029, "E1003 ")
        PutBcd(72, Enumerable.Range(1, 14).ToArray())
        Dim f = Open(Of SSSTPXSMC09)(MachineAndModel.StandardE1003)
        Click(f.btnRead)
        WaitForBox("Read Successful")
        WaitFor(Function() Values(f.grd, 14).SequenceEqual(Enumerable.Range(1, 14).Select(Function(n) n.ToString)))
        f.grd.Sheets(0).SetText(13, 3, "30")
        Click(f.btnSend)
        WaitForBox("Download Complete!")
        ' Rows 0 to 13 are DM 72 to 85, so row 13's 30 lands in DM 85.
        Assert.Equal(Bcd(30), DM()(85))
    End Sub

    <Fact>
    Public Sub StandardE1109SettingsAreRead()
        PutText(DM(), 1019, "ST") : PutText(DM(), 1013, "S3003 ") : PutText(DM(), 1029, "E1109 ")
        ' This model has 11 rows, DM 72 to 82.
        PutBcd(72, Enumerable.Range(1, 11).ToArray())
        Dim f = Open(Of SSSTPXSMC09)(MachineAndModel.StandardE1109)
        Click(f.btnRead)
        WaitForBox("Read Successful")
        WaitFor(Function() Values(f.grd, 11).SequenceEqual(Enumerable.Range(1, 11).Select(Function(n) n.ToString)))
    End Sub

    <Fact>
    Public Sub AutoProgramSelectShowsTheReadDayAgainFromItsFile()
        mSettings.Lanes = "6"
        PutBcd(4808, 6)
        PutBcd(3007, 1, 2, 3, 4, 5, 6)
        PutBcd(3073, 1, 4, 5, 6, 200, 200, 1, 6, 200, 200, 200, 200)
        ' Deleted so that a 1.xml left by the constructor's copy or an earlier run cannot supply
        ' what is shown after the day is reselected.
        File.Delete(common.AppPath() & "1.xml")
        Dim f = Open(Of frmAutoPS)(MachineAndModel.PhoenixSModelB2005)
        f.cboWeekdays.SelectedIndex = 1
        Click(f.cmdRead)
        WaitForBox("Read Successful")
        WaitFor(Function() f.grd.Sheets(0).GetText(5, 0) = "PM3")
        ' SelectedIndexChanged fires only on a change, so the day is left and chosen again to make
        ' the screen reload day 1.
        f.cboWeekdays.SelectedIndex = 0
        f.cboWeekdays.SelectedIndex = 1
        Assert.Equal({"2", "5", "6", ""}, {f.grd.Sheets(0).GetText(1, 1), f.grd.Sheets(0).GetText(1, 2), f.grd.Sheets(0).GetText(1, 3), f.grd.Sheets(0).GetText(2, 2)})
    End Sub

    <Fact>
    Public Sub AutoProgramSelectSendsAClearedProgramCellAsProgramOne()
        mSettings.Lanes = "6"
        PutBcd(4808, 6)
        ' DM 3007 starts at 3, so finding 1 there afterwards proves the send wrote it.
        PutBcd(3007, 3, 2, 3, 4, 5, 6)
        PutBcd(3073, 1, 4, 5, 6, 200, 200, 1, 6, 200, 200, 200, 200)
        Dim f = Open(Of frmAutoPS)(MachineAndModel.PhoenixSModelB2005)
        f.cboWeekdays.SelectedIndex = 1
        Click(f.cmdRead)
        WaitForBox("Read Successful")
        ' The send button being enabled marks the read as finished.
        WaitFor(Function() f.cmdSend.Enabled)
        ' As the blank first item of the program list leaves the cell.
        f.grd.Sheets(0).SetText(0, 1, "")
        Click(f.cmdSend)
        WaitForBox("Download Complete!")
        Assert.Equal(Bcd(1), DM()(3007))
    End Sub

    <Fact>
    Public Sub PlcSetupDataReadsTheDataMemoryAndWritesItBack()
        ' Raw hex words, not Bcd, shown as four hex digits.
        DM()(25) = &H1A2B : DM()(5999) = &HBEEF
        Dim f = Open(Of SaveWrritePLCDataCPM2A)(MachineAndModel.Kustodian9A)
        Click(f.btnReadSave)
        WaitForBox("Read Successful")
        ' Twenty words per row: DM 25 is row 1, column 5 (1 × 20 + 5) and DM 5999 is row 299,
        ' column 19 (299 × 20 + 19).
        Assert.Equal({"1A2B", "BEEF"}, {f.grd.Sheets(0).GetText(1, 5), f.grd.Sheets(0).GetText(299, 19)})
        DM()(25) = 0 : DM()(5999) = 0
        Click(f.btnWrite)
        WaitForBox("Data Write Complete")
        Assert.Equal({&H1A2BUS, &HBEEFUS}, {DM()(25), DM()(5999)})
    End Sub

    <Fact>
    Public Sub TurnSettingsSendEveryRowAfterARead()
        PutText(DM(), 585, "42")
        ' Rows 0 to 7 are DM 757 to 764.
        PutBcd(757, 101, 102, 103, 104, 105, 106, 107, 108)
        Dim f = Open(Of TurnSettings)(MachineAndModel.KustodianWalkerZTR42)
        Click(f.btnRead)
        WaitForBox("Read Successful")
        WaitFor(Function() f.grd.Rows.Count > 7 AndAlso "108".Equals(f.grd.Item(3, 7).Value))
        f.grd.Item(3, 7).Value = "150"
        ' Zeroed before the send so that the rows left unchanged must also be written.
        PutBcd(757, 0, 0, 0, 0, 0, 0, 0, 0)
        Click(f.btnSend)
        WaitForBox("Download Complete!")
        Assert.Equal({101, 102, 103, 104, 105, 106, 107, 150}.Select(AddressOf Bcd), DM().Skip(757).Take(8))
    End Sub

    <Fact>
    Public Sub ClothSettingsSetK2OnAPlusMachineAndShowIt()
        Dim f = Open(Of ClothSettingsC)(MachineAndModel.KustodianPlus9K)
        Click(f.btnSetK2)
        WaitFor(Function() f.lblinput10OverTravelTime.Text = "Input 10 over travel time: 4")
        ' Nothing was put in DM, so 11 in DM 507, 35 in DM 4 and 4 in DM 47 come from the program;
        ' the label waited for is the last to change.
        Assert.Equal({11, 35, 4}.Select(AddressOf Bcd), {DM()(507), DM()(4), DM()(47)})
        Assert.Equal({"Unwind Time: 11", "Advance Unwind Time: 35"}, {f.lblResultUnwindTine.Text, f.lblNumberOfLanesToAdvanve.Text})
    End Sub
End Class

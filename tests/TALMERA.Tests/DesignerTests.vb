Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports TALMERA
Imports TALMERA.Jalmeria
Imports Xunit

''' <summary>
''' The Advanced (classic) Designer as Pattern Design ▸ Advanced Designer opens it, on the first-run
''' Kustodian 7P (old math) and on a Standard S3003 (new math), with the PLC stand-in on COM1.
''' </summary>
Public Class DesignerTests
    Implements IDisposable

    ''' <summary>Files of the program's folder (AppPath, the test host's folder here) a test may read or write; put back at the end.</summary>
    Private Shared ReadOnly AppFiles As String() = {"InitialPatternSettingsKUSTOld.xml", "InitialPatternSettingsStandardPXSMC.xml", "InitialPatternSettingsKUSTNew.xml", "Pattern.xls",
        "rptStandardReport.xml", "rpt3DReport.xml", "PelreLia.txt", "Patterns.xml", "lane.jpg", "comp.jpg", "forward.bmp", "reverse.bmp", "arrowzone.jpg", "trackzone.jpg", "forward.jpg", "reverse.jpg",
        "InitialNewWalkerPatternSettingsDMs.xml"}
    ''' <summary>
    ''' A new instance of this class is built for each test, so every test gets its own PLC server
    ''' and DM array; Dispose disposes it last of the test's objects.
    ''' </summary>
    Private ReadOnly mStandIn As New PlcStandIn
    ''' <summary>
    ''' Tests set words here before a designer opens and read back through Words what a send left;
    ''' indexes are DM word addresses, so mDM(734) is DM 734.
    ''' </summary>
    Private ReadOnly mDM As UShort() = mStandIn.Server.Memory("DM")
    ''' <summary>
    ''' Tests read Messages as the texts of the boxes seen so far, in order, and clear it between
    ''' steps when only later boxes matter.
    ''' </summary>
    Private ReadOnly mCloser As New DialogCloser
    Private ReadOnly mSettings As Global.TALMERA.My.MySettings = Global.TALMERA.My.MySettings.Default
    ''' <summary>
    ''' Holds MT, Comm, LastPatternOpened, EnableHelpQMarks and InitialDirectory in that order;
    ''' Dispose restores them by index, so both places must keep the same order.
    ''' </summary>
    Private ReadOnly mOldSettings As Object()
    ''' <summary>
    ''' Maps each AppFiles path to the bytes it held before the test, or to Nothing when it did not
    ''' exist; Dispose writes the bytes back or deletes the file.
    ''' </summary>
    Private ReadOnly mKept As New Dictionary(Of String, Byte())
    ''' <summary>
    ''' Pattern, copy and export files a test creates; Dispose deletes them before restoring mKept.
    ''' File.Delete on a missing path does not throw, so adding a file that was never written is
    ''' harmless.
    ''' </summary>
    Private ReadOnly mWritten As New List(Of String)
    ''' <summary>
    ''' Only folders this instance created, so folders that were already there are never removed.
    ''' </summary>
    Private ReadOnly mFolders As New List(Of String)
    ''' <summary>
    ''' Failures raised on the UI thread, either through Application.ThreadException or inside an
    ''' Answer callback; Dispose throws them after cleanup so the test fails even when its own
    ''' asserts passed.
    ''' </summary>
    Private ReadOnly mFailures As New List(Of Exception)
    Private ReadOnly mApp As String = Application.StartupPath
    ''' <summary>
    ''' The last classic designer opened by OpenDesigner or assigned by a test; Dispose disposes it
    ''' before any file is restored. Tests that use DesignerTC or DesignerCP1L dispose those through
    ''' Using instead.
    ''' </summary>
    Private mForm As Designer

    Public Sub New()
        ' The handler is attached first, so a UI-thread exception raised while a test runs is
        ' recorded rather than ending the application.
        AddHandler Application.ThreadException, AddressOf OnThreadException
        ' The old values are captured before any of them is changed, so Dispose puts back what was
        ' there before the test.
        mOldSettings = {mSettings.MT, mSettings.Comm, mSettings.LastPatternOpened, mSettings.EnableHelpQMarks, mSettings.InitialDirectory}
        mSettings.Comm = "1"
        ' "None" makes a designer start with no pattern from an earlier run;
        ' PatternFromPreLoadedIsSavedUnderPatterns sets a path here instead to have one opened at
        ' start.
        mSettings.LastPatternOpened = "None"
        mSettings.EnableHelpQMarks = False
        ' Words 73 and 585 serve the Kustodian 7P tests and words 1013-1015 and 1019 the Standard
        ' S3003 theory row. SendToAnotherLaneMachineIsRefused and
        ' SendToAnotherLaneMachineAfterASendIsRefused set word 73 to 0, and that alone makes the
        ' send refused.
        mDM(73) = &H4B55 ' "KU"
        mDM(585) = &H3750 ' "7P"
        mDM(1019) = &H5354 ' "ST"
        mDM(1013) = &H5333 : mDM(1014) = &H3030 : mDM(1015) = &H3320 ' "S3003 "
        For Each folder In {"Patterns", "PatternArchive", "PreLoaded", "Tapes"}
            ' The folder is recorded only when this call created it, which is why the Exists check
            ' comes first.
            If Not Directory.Exists(Path.Combine(mApp, folder)) Then mFolders.Add(Directory.CreateDirectory(Path.Combine(mApp, folder)).FullName)
        Next
        For Each name In AppFiles
            ' shipped is the copy beside the test assembly; file is the one the program reads from
            ' its startup folder.
            Dim file = Path.Combine(mApp, name), shipped = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name)
            ' The snapshot is taken before the copy below, so a file that was absent is recorded
            ' as Nothing and removed again in Dispose.
            mKept(file) = If(IO.File.Exists(file), IO.File.ReadAllBytes(file), Nothing)
            ' A missing file is filled from the shipped copy. When neither exists the file stays
            ' missing, and only the test that needs it will notice.
            If Not IO.File.Exists(file) AndAlso IO.File.Exists(shipped) Then IO.File.Copy(shipped, file)
        Next
    End Sub

    ''' <summary>
    ''' Cleanup order matters. The form goes first so it stops using files and the port, then files
    ''' and folders are put back, then settings are restored and saved, and only then are the closer
    ''' and the PLC server disposed. Failures are thrown last, so every step runs.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If mForm IsNot Nothing Then mForm.Dispose()
        For Each file In mWritten
            IO.File.Delete(file)
        Next
        For Each kept In mKept
            ' Files the test created, such as Patterns.xml written by a send, are deleted; files
            ' that existed get their old bytes back, including defaults a test rewrote, such as
            ' InitialPatternSettingsKUSTOld.xml.
            If kept.Value Is Nothing Then IO.File.Delete(kept.Key) Else IO.File.WriteAllBytes(kept.Key, kept.Value)
        Next
        For Each folder In mFolders
            ' A folder that still holds entries, for instance one the program filled, is left in
            ' place.
            If Not Directory.EnumerateFileSystemEntries(folder).Any() Then Directory.Delete(folder)
        Next
        mSettings.MT = mOldSettings(0) : mSettings.Comm = mOldSettings(1) : mSettings.LastPatternOpened = mOldSettings(2)
        mSettings.EnableHelpQMarks = mOldSettings(3) : mSettings.InitialDirectory = mOldSettings(4)
        ' Save persists the restored values, so settings a designer changed and saved during the
        ' test do not carry over to later runs.
        mSettings.Save()
        mCloser.Dispose()
        mStandIn.Dispose()
        RemoveHandler Application.ThreadException, AddressOf OnThreadException
        ' Thrown only after all cleanup, so a recorded UI-thread failure cannot leave files,
        ' settings or the port behind.
        If mFailures.Any() Then Throw New AggregateException(mFailures)
    End Sub

    ''' <summary>
    ''' The designers end their wait windows with Thread.Abort, which may land in a window procedure;
    ''' without a handler Mono then exits the application, closing every form. Other exceptions fail the test.
    ''' </summary>
    Private Sub OnThreadException(sender As Object, e As ThreadExceptionEventArgs)
        ' Thread aborts from the wait windows are expected and ignored; every other exception is
        ' kept for Dispose.
        If Not TypeOf e.Exception Is ThreadAbortException Then mFailures.Add(e.Exception)
    End Sub

    ''' <summary>
    ''' While the returned timer runs, each dialog of type T that shows is handed to answerIt once. What
    ''' answerIt throws closes the dialog and fails the test at its end (a timer stops on an exception).
    ''' </summary>
    Private Function Answer(Of T As Form)(answerIt As Action(Of T)) As IDisposable
        ' HashSet.Add returns False for a form already handled, so each dialog instance is
        ' answered once even while it stays visible across ticks.
        Dim seen As New HashSet(Of Form)
        ' A Windows Forms timer ticks on the UI thread whenever messages are pumped, including
        ' inside a modal dialog's loop, so it can answer the dialog while the PerformClick that
        ' opened it is still blocked.
        Dim tmr As New Windows.Forms.Timer With {.Interval = 50, .Enabled = True}
        AddHandler tmr.Tick, Sub()
                                 ' ToList takes a snapshot, because answerIt may close forms and
                                 ' change Application.OpenForms while the loop runs. Only visible
                                 ' forms count, so a dialog is not answered before it shows.
                                 For Each f In Application.OpenForms.OfType(Of T)().Where(Function(x) x.Visible AndAlso seen.Add(x)).ToList()
                                     Try
                                         answerIt(f)
                                     Catch ex As Exception
                                         mFailures.Add(ex)
                                         ' Closing the dialog lets the blocked call return, so the
                                         ' test reaches Dispose, where the recorded exception
                                         ' fails it.
                                         f.Close()
                                     End Try
                                 Next
                             End Sub
        ' Returned as IDisposable, so End Using disposes the timer and answering stops with the
        ' block.
        Return tmr
    End Function

    ''' <summary>Writes a two-way pattern with the program's Pattern class into an AppPath folder.</summary>
    Private Function WritePattern(folder As String, name As String) As String
        ' The math type comes from whatever MT holds at the call, so callers set MT first.
        ' OpenDesigner does this, and the TC tests set WalkerM31 beforehand.
        Dim p As New Pattern(Machines.GetMathType(mSettings.MT)) With {.Pattern = name, .Travel = 40, .RTravel = 35, .FVPB = 50}
        ' Add returns a String that is empty when the load is accepted, so the three results
        ' joined must be empty, or the first message shows in the failure. Stops 35, 30 and 38
        ' later display as 5R, 10R and 2R.
        Assert.Equal("", p.Forwards.Add(5, 35, 3, 14, 0) & p.Forwards.Add(10, 30, 2, 18, 0) & p.Forwards.Add(2, 38, 0, 26, 40))
        ' Reverse loads: 2-38 with no loads at speed 30, 8-32 with 2 loads at 14, then 2-38 with
        ' no loads at 14. The first row displays its end footage as 35.0, the RTravel.
        Assert.Equal("", p.Reverses.Add(2, 38, 0, 30, 0) & p.Reverses.Add(8, 32, 2, 14, 0) & p.Reverses.Add(2, 38, 0, 14, 0))
        Dim file = Path.Combine(mApp, folder, name & ".txt")
        ' Line index 1 of the saved file is the pattern name and line index 2 the notes; several
        ' tests read those lines back.
        p.SaveAsTC(file, "Kustodian")
        ' Registered for deletion even when a test later moves the file, because deleting a
        ' missing file does nothing.
        mWritten.Add(file)
        Return file
    End Function

    ''' <summary>Opens the designer for model as the menu does and waits for its load; with name, picks that pattern in the Patterns or PatternArchive combo.</summary>
    Private Function OpenDesigner(model As MachineAndModel, Optional name As String = Nothing) As Designer
        ' MT is set before WritePattern, so a pattern written here uses the math of the model
        ' being opened.
        mSettings.MT = model
        ' An existing file with that name is reused rather than rewritten.
        If name IsNot Nothing AndAlso Not IO.File.Exists(Path.Combine(mApp, "Patterns", name & ".txt")) Then WritePattern("Patterns", name)
        mForm = New Designer
        mForm.Show()
        ' Waits until the settings grid holds more than its new row, and until either the read
        ' menu is filled or a box was shown. Without an answering port the menu stays empty, but
        ' the connection error box ends the wait.
        Assert.True(Pump(Function() mForm.grdInitialSettings.RowCount > 1 AndAlso mForm.mnuReadFromMachine.DropDownItems.Count + mCloser.Messages.Count > 0))
        ' Both combos are searched; when the name is listed in both, the PatternArchive pick comes
        ' last and wins. Selecting an item is what opens the pattern.
        For Each combo In {mForm.cboPatternsFolder, mForm.cboPatternArchive}
            Dim item = combo.Items.Cast(Of String).FirstOrDefault(Function(n) n = name & ".txt")
            If item IsNot Nothing Then combo.SelectedItem = item
        Next
        ' With no name given the designer keeps what it opened by itself, so there is nothing to
        ' check.
        If name IsNot Nothing Then Assert.Equal(name, mForm.txtName.Text)
        Return mForm
    End Function

    ''' <summary>The rows of a load grid as text: start, stop, loads, speed, end footage.</summary>
    Private Shared Function Rows(grid As FarPoint.Win.Spread.FpSpread) As String()
        ' Columns 0, 1, 2, 3 and 6 give start, stop, loads, speed and end footage. GetText returns
        ' the shown text, so boards appear as 5L or 5R and footage as 5.0.
        Return Enumerable.Range(0, grid.Sheets(0).RowCount).Select(Function(r) String.Join(",", {0, 1, 2, 3, 6}.Select(Function(c) grid.Sheets(0).GetText(r, c)))).ToArray()
    End Function

    ''' <summary>Words of the stand-in's DM as sent on the wire (four digits each).</summary>
    Private Function Words(address As Integer, count As Integer) As String
        ' Words are printed as four hex digits, which reads BCD as decimal: travel 40 stored as
        ' &H40 shows as 0040.
        Return String.Join(" ", mDM.Skip(address).Take(count).Select(Function(w) w.ToString("X4")))
    End Function

    ''' <summary>
    ''' Menu items are zero-based, hence slot - 1. The method waits until at least two boxes have
    ''' been recorded and takes the last one as the send's outcome.
    ''' </summary>
    Private Function SendSlot(slot As Integer) As String()
        mForm.mnuSendtoMachine.DropDownItems(slot - 1).PerformClick()
        Assert.True(Pump(Function() mCloser.Messages.Count > 1))
        ' A send is kept in the history once the "Download Complete!" box closes, on the PLC line's thread.
        Dim history = Path.Combine(mApp, "Patterns.xml")
        ' Only a completed send is followed by a history entry, and it is written after its box
        ' closes, so the method waits for the pattern's name to appear in Patterns.xml.
        If mCloser.Messages.Last() = "Download Complete!" Then Assert.True(Pump(Function() File.Exists(history) AndAlso File.ReadAllText(history).Contains(mForm.txtName.Text)))
        ' Returns every box text so far, so callers that chain sends clear mCloser.Messages in
        ' between.
        Return mCloser.Messages.ToArray()
    End Function

    ''' <summary>
    ''' Opens an existing pattern on Kustodian 7P. Four slots appear in each menu, the grid shows
    ''' the model defaults, and the first forward row's stop of 35 shows as 5R.
    ''' </summary>
    <Fact>
    Public Sub OpenConnectsAndFillsTheSlotMenusAndSettingsGrid()
        Dim frm = OpenDesigner(MachineAndModel.Kustodian7P, "vdesign Open")
        Assert.Equal("Advanced Classic Designer " & Machines.EnumToMachineAndModelString(MachineAndModel.Kustodian7P), frm.Text)
        Assert.Equal(4, frm.mnuSendtoMachine.DropDownItems.Count)
        Assert.Equal(4, frm.mnuReadFromMachine.DropDownItems.Count)
        Assert.True(frm.mnuSendtoMachine.Visible)
        ' InitialPatternSettingsKUSTOld.xml: volume, forward and reverse distance, dust, start cleaning.
        Assert.Equal({"50", "40", "35"}, Enumerable.Range(0, 3).Select(Function(r) CStr(frm.grdInitialSettings(3, r).Value)))
        ' The combos list file names; picking one opens it.
        Assert.Equal("vdesign Open", frm.txtName.Text)
        Assert.Equal("Pattern Name: from Patterns Folder", frm.lblPatternName.Text)
        Assert.Equal({"5L,5R,3,14,5.0", "10L,10R,2,18,10.0", "2L,2R,0,26,40.0"}, Rows(frm.FpForward))
        Assert.Empty(mCloser.Messages)
    End Sub

    <Fact>
    Public Sub OpenWithoutAnAnsweringPortHidesSendAndRead()
        ' Port 0 lets the system pick a free port; the listener is stopped at once, so nothing
        ' answers on it afterwards.
        Dim closedPort As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        closedPort.Start()
        ' The base is set one below the freed port, which with Comm set to "1" points the COM port
        ' at the port where nothing listens.
        Environment.SetEnvironmentVariable("OPENNETCF_SERIAL_BASEPORT", (CType(closedPort.LocalEndpoint, Net.IPEndPoint).Port - 1).ToString())
        closedPort.Stop()
        Dim frm = OpenDesigner(MachineAndModel.Kustodian7P)
        Assert.False(frm.mnuSendtoMachine.Visible)
        Assert.False(frm.mnuReadFromMachine.Visible)
        Assert.Contains("Error connecting to communication port, be sure you are using the right COM number", mCloser.Messages)
    End Sub

    <Fact>
    Public Sub NewPatternIsBuiltWithTheLoadCombos()
        Dim frm = OpenDesigner(MachineAndModel.Kustodian7P)
        ' The myInputBox asking for the name is answered by the timer while mnuNewPattern's click
        ' is still running.
        Using Answer(Of myInputBox)(Sub(b)
                                        b.txtResult.Text = "vdesign New"
                                        b.btnOK.PerformClick()
                                    End Sub)
            frm.mnuNewPattern.PerformClick()
        End Using
        Assert.Equal("vdesign New", frm.txtName.Text)
        ' Starting a new pattern leaves LastPatternOpened unchanged.
        Assert.Equal("None", mSettings.LastPatternOpened)
        ' Each entry is start index, loads, speed and end footage. The start board is the index
        ' plus 2, so 3 gives 5L, 8 gives 10L, and on reverse 0 gives 2L and 6 gives 8L.
        For Each load In {({3, "3", "14", ""}), ({8, "2", "18", ""}), ({0, "0", "26", "40"})}
            frm.drpFStart.SelectedIndex = load(0)
            frm.drpFLoads.Text = load(1)
            frm.drpFSpeed.Text = load(2)
            ' The end footage is typed only for the last load; the others are computed from loads
            ' and speed.
            If load(3) <> "" Then frm.drpFEnd.Text = load(3)
            frm.cmdFAdd.PerformClick()
        Next
        For Each load In {({0, "0", "30", ""}), ({6, "2", "14", ""}), ({0, "0", "14", "0"})}
            frm.drpRStart.SelectedIndex = load(0)
            frm.drpRLoads.Text = load(1)
            frm.drpRSpeed.Text = load(2)
            If load(3) <> "" Then frm.drpREnd.Text = load(3)
            frm.cmdRAdd.PerformClick()
        Next
        ' Boards: start index 3 is 5L, stop is 38 - index; end footages follow loads and speed.
        Assert.Equal({"5L,5R,3,14,5.0", "10L,10R,2,18,10.0", "2L,2R,0,26,40.0"}, Rows(frm.FpForward))
        Assert.Equal({"2L,2R,0,30,35.0", "8L,8R,2,14,32.0", "2L,2R,0,14,0.0"}, Rows(frm.FpReverse))
        ' The reverse question is the only box shown, so adding the reverse loads raises nothing
        ' further.
        Assert.Equal({"Will this pattern require reverse settings?"}, mCloser.Messages)
        ' 50 uL per board per load: forward 31 boards x 3 loads + 21 x 2, reverse 25 x 2, gives
        ' 185 board-loads x 50 = 9250 uL, shown as 9.25 mL.
        Assert.Equal("9.25 mL", frm.lblOVT.Text)
    End Sub

    <Fact>
    Public Sub NewPatternCancelledKeepsTheOpenPattern()
        Dim frm = OpenDesigner(MachineAndModel.Kustodian7P, "vdesign Keep")
        ' Cancel on the name prompt must leave the opened pattern in place, as the save below
        ' proves by writing back under its old name.
        Using Answer(Of myInputBox)(Sub(b) b.btnCancel.PerformClick())
            frm.mnuNewPattern.PerformClick()
        End Using
        frm.mnuSavePattern.PerformClick()
        Assert.Equal({"Pattern Saved"}, mCloser.Messages)
        Assert.Equal("vdesign Keep", File.ReadAllLines(Path.Combine(mApp, "Patterns", "vdesign Keep.txt"))(1))
    End Sub

    <Fact>
    Public Sub EditInsertAndDeleteRowsReworkTheLoads()
        Dim frm = OpenDesigner(MachineAndModel.Kustodian7P, "vdesign Edit")
        ' AddSelection takes row, column, row count and column count, so this selects all 9
        ' columns of row 1.
        frm.FpForward.ActiveSheet.AddSelection(1, 0, 1, 9)
        frm.EditRowToolStripMenuItem.PerformClick()
        Assert.Equal("Edit Load", frm.cmdFAdd.Text)
        frm.drpFLoads.Text = "4"
        frm.cmdFAdd.PerformClick()
        ' Raising the second load from 2 to 4 loads moves its end from 10.0 to 15.0, and the
        ' following row keeps its typed 40.0.
        Assert.Equal({"5L,5R,3,14,5.0", "10L,10R,4,18,15.0", "2L,2R,0,26,40.0"}, Rows(frm.FpForward))
        ' Insert puts the new load before the selected row, so none goes before the first.
        frm.FpForward.ActiveSheet.AddSelection(0, 0, 1, 9)
        frm.InsertRowToolStripMenuItem.PerformClick()
        frm.drpFStart.SelectedIndex = 5
        frm.drpFLoads.Text = "1"
        frm.cmdFAdd.PerformClick()
        Assert.Equal("Can't add a new first row", mCloser.Messages.Last())
        frm.FpForward.ActiveSheet.ClearSelection()
        frm.FpForward.ActiveSheet.AddSelection(1, 0, 1, 9)
        ' Inserted before row 1: index 5 gives 7L, with 1 load at speed 10 ending at 6.0. The next
        ' load's end then moves from 15.0 to 16.0.
        frm.cmdFAdd.PerformClick()
        Assert.Equal({"5L,5R,3,14,5.0", "7L,7R,1,10,6.0", "10L,10R,4,18,16.0", "2L,2R,0,26,40.0"}, Rows(frm.FpForward))
        frm.FpForward.ActiveSheet.AddSelection(1, 0, 1, 9)
        frm.DeleteRowToolStripMenuItem.PerformClick()
        ' Deleting the inserted row restores the footages to 5.0, 15.0 and 40.0.
        Assert.Equal({"5L,5R,3,14,5.0", "10L,10R,4,18,15.0", "2L,2R,0,26,40.0"}, Rows(frm.FpForward))
        frm.FpReverse.ActiveSheet.AddSelection(1, 0, 1, 9)
        ' Deletes from the selected reverse row through the last one, leaving only row 0.
        frm.DeleteRowsToTheEndToolStripMenuItem2.PerformClick()
        Assert.Equal({"2L,2R,0,30,35.0"}, Rows(frm.FpReverse))
    End Sub

    <Fact>
    Public Sub InitialSettingsGridChangesThePatternAndTheModelDefaults()
        Dim frm = OpenDesigner(MachineAndModel.Kustodian7P, "vdesign Grid")
        ' The SetIntialPattern dialog for grid row 1 is answered with 45, and the label is checked
        ' to make sure the right row opened it.
        Using Answer(Of SetIntialPattern)(Sub(d)
                                              Assert.Equal("Forward Oil Distance", d.lblItem.Text)
                                              d.cboValue.Text = "45"
                                              d.btnOk.PerformClick()
                                          End Sub)
            frm.grdInitialSettings.CurrentCell = frm.grdInitialSettings(0, 1)
            ' The click handler is private, so it is called through reflection with the same cell
            ' as CurrentCell.
            GetType(Designer).GetMethod("grdInitialSettings_CellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {frm.grdInitialSettings, New DataGridViewCellEventArgs(0, 1)})
        End Using
        ' The forward distance drives the last forward load's end footage, 40.0 to 45.0.
        Assert.Equal("2L,2R,0,26,45.0", Rows(frm.FpForward).Last())
        Dim defaults As New DataSet
        defaults.ReadXml(Path.Combine(mApp, "InitialPatternSettingsKUSTOld.xml"))
        ' The new value is also written to the model's defaults file, which mKept restores in
        ' Dispose.
        Assert.Equal("45", defaults.Tables(0).Rows(1)("Value"))
    End Sub

    <Fact>
    Public Sub ClickOnTheSettingsGridsEmptyNewRowOpensNothing()
        Dim frm = OpenDesigner(MachineAndModel.Kustodian7P, "vdesign NewRow")
        ' The last row of an editable grid is its new row, which has no setting behind it.
        Dim newRow = frm.grdInitialSettings.RowCount - 1
        Assert.True(frm.grdInitialSettings.Rows(newRow).IsNewRow)
        GetType(Designer).GetMethod("grdInitialSettings_CellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {frm.grdInitialSettings, New DataGridViewCellEventArgs(0, newRow)})
        Assert.Empty(mCloser.Messages)
    End Sub

    <Fact>
    Public Sub TouchScreenSettingDialogKeepsTheValueWhenOkIsPressedAtOnce()
        mSettings.MT = MachineAndModel.WalkerM31
        ' With WalkerM31 set, pressing OK without touching the combo must still give back the
        ' value passed in as "1".
        Using d As New SetIntialPattern(10, "Setting 10", "1", 40, 35)
            d.Show()
            d.btnOk.PerformClick()
            Assert.Equal(1, d.ComboValue)
        End Using
    End Sub

    <Fact>
    Public Sub SaveWritesTheOpenPatternBack()
        Dim frm = OpenDesigner(MachineAndModel.Kustodian7P, "vdesign Save")
        frm.txtNotes.Text = "oiled for league"
        frm.mnuSavePattern.PerformClick()
        ' Line index 2 of the pattern file holds the notes.
        Assert.Equal("oiled for league", File.ReadAllLines(Path.Combine(mApp, "Patterns", "vdesign Save.txt"))(2))
        Assert.Contains("Pattern Saved", mCloser.Messages)
    End Sub

    <Fact>
    Public Sub OpenReadsAPatternWhoseReservedLinesAreBlank()
        Dim file = WritePattern("Patterns", "vdesign Blank")
        Dim lines = IO.File.ReadAllLines(file)
        lines(244) = "" : lines(253) = "" : lines(254) = ""
        IO.File.WriteAllLines(file, lines)
        Dim frm = OpenDesigner(MachineAndModel.Kustodian7P, "vdesign Blank")
        Assert.Equal({"5L,5R,3,14,5.0", "10L,10R,2,18,10.0", "2L,2R,0,26,40.0"}, Rows(frm.FpForward))
    End Sub

    <Fact>
    Public Sub SaveKeepsTheDropBrushInReverseOfTheOpenedFile()
        Dim file = WritePattern("Patterns", "vdesign Drop")
        Dim lines = IO.File.ReadAllLines(file)
        ' Line index 255 is set to 30 by hand; a save from the designer must write the same value
        ' back.
        lines(255) = "30"
        IO.File.WriteAllLines(file, lines)
        Dim frm = OpenDesigner(MachineAndModel.Kustodian7P, "vdesign Drop")
        frm.mnuSavePattern.PerformClick()
        Assert.Equal("30", IO.File.ReadAllLines(file)(255))
    End Sub

    <Fact>
    Public Sub PatternFromPreLoadedIsSavedUnderPatterns()
        Dim preloaded = WritePattern("PreLoaded", "vdesign Pre")
        mWritten.Add(Path.Combine(mApp, "Patterns", "vdesign Pre.txt"))
        ' The path is built with a backslash, as the program stores it; the designer opens this
        ' file at start because no name is passed to OpenDesigner.
        mSettings.LastPatternOpened = mApp & "\PreLoaded\vdesign Pre.txt"
        Dim frm = OpenDesigner(MachineAndModel.Kustodian7P)
        frm.txtNotes.Text = "changed"
        frm.mnuSavePattern.PerformClick()
        Assert.Equal("changed", File.ReadAllLines(Path.Combine(mApp, "Patterns", "vdesign Pre.txt"))(2))
        ' The PreLoaded file keeps its empty notes line, so the save went only to Patterns.
        Assert.Equal("", File.ReadAllLines(preloaded)(2))
    End Sub

    <Fact>
    Public Sub SaveAsToTheArchiveListsTheCopy()
        Dim frm = OpenDesigner(MachineAndModel.Kustodian7P, "vdesign SaveAs")
        ' Registered before the save so that Dispose removes the copy even if an assert fails.
        mWritten.Add(Path.Combine(mApp, "PatternArchive", "vdesign Copy.txt"))
        Using Answer(Of SaveAs)(Sub(d)
                                    d.txtName.Text = "vdesign Copy"
                                    ' rdArchive sends the copy to PatternArchive, which the
                                    ' asserts read from.
                                    d.rdArchive.PerformClick()
                                    d.btnOK.PerformClick()
                                End Sub)
            frm.mnuSavePatternAs.PerformClick()
        End Using
        Assert.Equal("vdesign Copy", File.ReadAllLines(Path.Combine(mApp, "PatternArchive", "vdesign Copy.txt"))(1))
        Assert.Contains("vdesign Copy.txt", frm.cboPatternArchive.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub MoveToTheArchiveMovesTheFileAndReopensIt()
        Dim file = WritePattern("Patterns", "vdesign Move")
        Dim moved = Path.Combine(mApp, "PatternArchive", "vdesign Move.txt")
        mWritten.Add(moved)
        Dim frm = OpenDesigner(MachineAndModel.Kustodian7P, "vdesign Move")
        Using Answer(Of MovePattern)(Sub(d)
                                         ' The source is shown relative to AppPath, and the
                                         ' Patterns choice is hidden because the file is already
                                         ' there.
                                         Assert.Equal("Patterns\vdesign Move.txt", d.lblSource.Text)
                                         Assert.False(d.rdPatterns.Visible)
                                         d.btnOK.PerformClick()
                                     End Sub)
            frm.mnuMovePattern.PerformClick()
        End Using
        Assert.True(IO.File.Exists(moved))
        Assert.False(IO.File.Exists(file))
        ' After the move the designer reopens the file from its new folder, and the label shows
        ' that folder.
        Assert.Equal("Pattern Name: from PatternArchive Folder", frm.lblPatternName.Text)
        Assert.Contains("vdesign Move.txt", frm.cboPatternArchive.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheFileAfterTheQuestion()
        Dim frm = OpenDesigner(MachineAndModel.Kustodian7P, "vdesign Delete")
        ' The delete question comes as a myInputBox and is answered with btnCancel; the asserts
        ' then expect the file gone and unlisted.
        Using Answer(Of myInputBox)(Sub(b) b.btnCancel.PerformClick())
            frm.mnuDeletePattern.PerformClick()
        End Using
        Assert.False(IO.File.Exists(Path.Combine(mApp, "Patterns", "vdesign Delete.txt")))
        Assert.DoesNotContain("vdesign Delete.txt", frm.cboPatternsFolder.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub TransferBrushConversionSetsTheTransferSpeeds()
        Dim frm = OpenDesigner(MachineAndModel.Kustodian7P, "vdesign Brush")
        frm.TransferBrushConversionToolStripMenuItem1.PerformClick()
        ' Forward: 10 first, 14 after it, 30 last; reverse: 30 first, 10 only from 10 ft in.
        Assert.Equal({"10", "14", "30"}, Rows(frm.FpForward).Select(Function(r) r.Split(","c)(3)))
        ' Field 3 of each Rows entry is the speed.
        Assert.Equal({"30", "14", "14"}, Rows(frm.FpReverse).Select(Function(r) r.Split(","c)(3)))
    End Sub

    <Fact>
    Public Sub SendWritesTheSlotAsKustPatternSRLaysItOutAndKeepsHistory()
        Dim frm = OpenDesigner(MachineAndModel.Kustodian7P, "vdesign Send")
        ' Slot 2's start settings sit three words after slot 1's, at 734 against 731.
        Assert.Equal("Download Complete!", SendSlot(2).Last())
        ' Slot 2: start settings DM 734, start/stop pairs DM 1310 (forward) and 1340 (reverse), start
        ' stored 2 lower; loads DM 1640/1655, speeds DM 1760/1775, end footage DM 1520/1535, unused
        ' speeds 10, unused forward footage the travel. Old math sends footage in whole feet.
        Assert.Equal("0000 0001 0040", Words(734, 3))
        ' Start 5 is stored as 3, start 10 as 8 and start 2 as 0; the stops 35, 30 and 38 go as
        ' written.
        Assert.Equal("0003 0035 0008 0030 0000 0038 0002", Words(1310, 7))
        Assert.Equal("0000 0038 0006 0032 0000 0038 0002", Words(1340, 7))
        Assert.Equal("0003 0002 0000", Words(1640, 3))
        Assert.Equal("0000 0002 0000", Words(1655, 3))
        ' Three speeds are used and the fourth word holds 10.
        Assert.Equal("0014 0018 0026 0010", Words(1760, 4))
        Assert.Equal("0030 0014 0014 0010", Words(1775, 4))
        ' The travel, 40, fills the fourth forward footage as well as the third load's end.
        Assert.Equal("0005 0010 0040 0040", Words(1520, 4))
        Assert.Equal("0035 0032 0000", Words(1535, 3))
        Dim history As New DataSet
        history.ReadXml(Path.Combine(mApp, "Patterns.xml"))
        Dim row = history.Tables(0).Rows(history.Tables(0).Rows.Count - 1)
        ' The newest history row is the last one, holding the slot as Programs and the pattern's
        ' name.
        Assert.Equal({"2", "vdesign Send"}, {CStr(row("Programs")), CStr(row("Name"))})
    End Sub

    <Fact>
    Public Sub SendToAnotherLaneMachineIsRefused()
        ' Cleared before the designer opens, so even the first send is refused.
        mDM(73) = 0
        Dim frm = OpenDesigner(MachineAndModel.Kustodian7P, "vdesign Refused")
        Assert.Equal("This is not the correct lane machine", SendSlot(1).Last())
        ' Slot 1's start words, DM 731-733, stay zero, so a refused send writes nothing there.
        Assert.Equal("0000 0000 0000", Words(731, 3))
    End Sub

    <Fact>
    Public Sub SendToAnotherLaneMachineAfterASendIsRefused()
        Dim frm = OpenDesigner(MachineAndModel.Kustodian7P, "vdesign Refused After")
        Assert.Equal("Download Complete!", SendSlot(1).Last())
        ' Cleared only after a completed send, so a refusal is not decided only once when the port
        ' opens.
        mDM(73) = 0
        mCloser.Messages.Clear()
        Assert.Equal("This is not the correct lane machine", SendSlot(2).Last())
        Assert.Equal("0000 0000 0000", Words(734, 3))
    End Sub

    <Theory>
    <InlineData(MachineAndModel.Kustodian7P, 4)>
    <InlineData(MachineAndModel.StandardS3003, 7)>
    Public Sub ReadFromTheSlotGivesBackWhatWasSent(model As MachineAndModel, slot As Integer)
        Dim frm = OpenDesigner(model, "vdesign Read")
        ' The read menu lists one item per slot: 4 on Kustodian 7P and 7 on Standard S3003, so the
        ' last slot is used.
        Assert.Equal(slot, frm.mnuReadFromMachine.DropDownItems.Count)
        Dim sent = {Rows(frm.FpForward), Rows(frm.FpReverse)}
        SendSlot(slot)
        ' The brush conversion changes the speeds, so the NotEqual proves the read that follows
        ' really replaces the rows.
        frm.TransferBrushConversionToolStripMenuItem1.PerformClick()
        Assert.NotEqual(sent, {Rows(frm.FpForward), Rows(frm.FpReverse)})
        mCloser.Messages.Clear()
        frm.mnuReadFromMachine.DropDownItems(slot - 1).PerformClick()
        Assert.True(Pump(Function() mCloser.Messages.Contains("Read Successful")))
        Assert.Equal(sent, {Rows(frm.FpForward), Rows(frm.FpReverse)})
    End Sub

    <Fact>
    Public Sub GraphsAndReportsShowTheOpenPattern()
        Dim frm = OpenDesigner(MachineAndModel.Kustodian7P, "vdesign Graph")
        Dim tabs As New List(Of Integer), reports As New List(Of Object)
        ' The report previews are answered on their own timer, so they can still be closed while a
        ' GraphsC callback that opened them is running.
        Using Answer(Of C1ReportPreview)(Sub(r)
                                             reports.Add(r.C1R.Document)
                                             r.Close()
                                         End Sub)
            Using Answer(Of GraphsC)(Sub(g)
                                         tabs.Add(g.C1DockingTab.SelectedIndex)
                                         Assert.Equal("vdesign Graph", g.lblPattern.Text)
                                         ' Only the first graph window opens the two reports,
                                         ' which is why exactly two documents are expected.
                                         If tabs.Count = 1 Then g.mnuNewPattern.PerformClick() : g.mnuStandard3D.PerformClick()
                                         g.Close()
                                     End Sub)
                frm.mnuOverheadGraph.PerformClick()
                frm.muCompositeGraph.PerformClick()
                frm.mnu3DGraph.PerformClick()
            End Using
        End Using
        ' Overhead, composite and 3D open the graph window on tabs 0, 1 and 2.
        Assert.Equal({0, 1, 2}, tabs)
        Assert.Equal(2, reports.Count)
        Assert.DoesNotContain(Nothing, reports)
        ' comp.jpg is listed in AppFiles, so the image written here is removed or restored in
        ' Dispose.
        Assert.True(IO.File.Exists(Path.Combine(mApp, "comp.jpg")))
    End Sub

    <Fact>
    Public Sub GraphDataGridShowsEachFieldUnderItsHeader()
        Dim frm = OpenDesigner(MachineAndModel.Kustodian7P, "vdesign Data")
        Dim shown As New List(Of String)
        Using Answer(Of GraphsC)(Sub(g)
                                     For Each sheet In {g.fpData.Sheets(0), g.fpData.Sheets(1)}
                                         ' Row 1 of sheet 0 is the second forward load and row 1
                                         ' of sheet 1 the second reverse load; each column is
                                         ' printed as its label and its text.
                                         shown.Add(String.Join(",", Enumerable.Range(0, 9).Select(Function(c) sheet.Columns(c).Label & " " & sheet.GetText(1, c))))
                                     Next
                                     g.Close()
                                 End Sub)
            frm.mnuOverheadGraph.PerformClick()
        End Using
        ' The second load each way: 10L-10R (21 boards) and 8L-8R (25 boards), 2 loads each, 50 uL a board.
        Assert.Equal({"Start 10L,Stop 10R,Loads 2,Speed 18,Crossed 42,Start 5.0,End 10.0,Feet 5.0,T.Oil 2100",
                      "Start 8L,Stop 8R,Loads 2,Speed 14,Crossed 50,Start 35.0,End 32.0,Feet -3.0,T.Oil 2500"}, shown)
    End Sub

    <Fact>
    Public Sub ThreeDGraphAddsEachReversePassOnceToTheForwardOil()
        Dim frm = OpenDesigner(MachineAndModel.Kustodian7P, "vdesign 3D")
        Dim added As New List(Of Double)
        Using Answer(Of GraphsC)(Sub(g)
                                     Dim grid = g.Lane3D.ChartGroups.Group0.ChartData.SetGrid
                                     ' Boards 6 and 8 take the same forward oil (the 5L-5R screen only); the reverse 8L-8R
                                     ' screens at speed 14 cover board 8, the loaded one at foot 33, the closing one at foot 20.
                                     added.Add(grid(8, 33) - grid(6, 33))
                                     added.Add(grid(8, 20) - grid(6, 20))
                                     g.Close()
                                 End Sub)
            frm.mnu3DGraph.PerformClick()
        End Using
        ' Both differences must match to four decimal places, so each reverse pass is added once
        ' at both feet, with none counted twice.
        Assert.Equal(339 / 14, added(0), 4)
        Assert.Equal(339 / 14, added(1), 4)
    End Sub

    <Fact>
    Public Sub ExcelExportFillsTheTemplateWithTheLoads()
        Dim frm = OpenDesigner(MachineAndModel.Kustodian7P, "vdesign Excel")
        Dim xls = Path.Combine(mApp, "Patterns", "vdesign Excel.xls")
        mWritten.Add(xls)
        frm.mnuExcel.PerformClick()
        Dim sheet = XDocument.Load(xls)
        ' Cells are looked up by their Index attributes in the sheet's namespace; for that, every
        ' row and cell the test reads must carry an explicit Index.
        Dim cell = Function(r As Integer, c As Integer) sheet.Descendants().First(Function(e) e.Name.LocalName = "Row" AndAlso CStr(e.Attribute(e.Name.Namespace + "Index")) = r.ToString()) _
            .Elements().First(Function(e) CStr(e.Attribute(e.Name.Namespace + "Index")) = c.ToString()).Value
        ' Row 1, column 7 holds the pattern name.
        Assert.Equal("vdesign Excel", cell(1, 7))
        ' Forward rows from B11, reverse rows from B32: start, stop (their L/R dropped), loads, speed.
        Assert.Equal({"10", "10", "2", "18"}, Enumerable.Range(2, 4).Select(Function(c) cell(12, c)))
        Assert.Equal({"8", "8", "2", "14"}, Enumerable.Range(2, 4).Select(Function(c) cell(33, c)))
    End Sub

    <Fact>
    Public Sub EmailSendsThePatternFileToTheSmtpServer()
        Dim frm = OpenDesigner(MachineAndModel.Kustodian7P, "vdesign Mail")
        Dim server As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        server.Start()
        ' The SMTP host and port come from these variables, pointed at the sink listening on the
        ' ephemeral port.
        Environment.SetEnvironmentVariable("SmtpHost", "127.0.0.1")
        Environment.SetEnvironmentVariable("SmtpPort", CType(server.LocalEndpoint, Net.IPEndPoint).Port.ToString())
        Dim mail = SmtpSink(server)
        Using Answer(Of EmailPattern)(Sub(m)
                                          m.txtTo.Text = "lanes@mail.example"
                                          m.txtFrom.Text = "me@mail.example"
                                          m.txtSubject.Text = "House"
                                          m.btnSend.PerformClick()
                                          m.Close()
                                      End Sub)
            frm.mnuEmailPattern.PerformClick()
        End Using
        ' Stopped only after the dialog closed, since the sink keeps accepting clients until one
        ' delivers DATA.
        server.Stop()
        Assert.True(mail.Wait(5000))
        Assert.Contains("Subject: DO NOT REPLY House", mail.Result)
        Assert.Contains("filename=""vdesign Mail.txt""", mail.Result)
        ' The pattern is saved before it is mailed, so the save box comes first.
        Assert.Equal({"Pattern Saved", "Email Sent"}, mCloser.Messages)
    End Sub

    <Fact>
    Public Sub DesignerOpenedWithAPathEmailsThatPattern()
        ' LastPatternOpened points at a different file, so the email must use the path given to
        ' the constructor, not the last one opened.
        mSettings.LastPatternOpened = WritePattern("Patterns", "vdesign Last")
        Dim given = WritePattern("Patterns", "vdesign Given")
        mSettings.MT = MachineAndModel.Kustodian7P
        mForm = New Designer(given)
        mForm.Show()
        Assert.True(Pump(Function() mForm.txtName.Text = "vdesign Given"))
        Dim emailed As String = Nothing
        Using Answer(Of EmailPattern)(Sub(m)
                                          emailed = m.lblPattternPath.Text
                                          m.Close()
                                      End Sub)
            mForm.mnuEmailPattern.PerformClick()
        End Using
        Assert.Equal(given, emailed)
    End Sub

    ''' <summary>An SMTP sink: answers each client and gives back what the first DATA carried.</summary>
    Private Shared Function SmtpSink(listener As Net.Sockets.TcpListener) As Task(Of String)
        ' Runs on a pool thread, so the UI thread stays free to pump the EmailPattern dialog while
        ' the client talks to it.
        Return Task.Run(Function()
                            Dim data As New Text.StringBuilder
                            Do
                                Using client = listener.AcceptTcpClient(), reader As New StreamReader(client.GetStream()), writer As New StreamWriter(client.GetStream()) With {.AutoFlush = True, .NewLine = vbCrLf}
                                    ' Every command line gets one reply: 354 for DATA and 250
                                    ' otherwise, greetings included.
                                    writer.WriteLine("220 sink")
                                    Dim inData = False
                                    Do
                                        Dim line = reader.ReadLine()
                                        If line Is Nothing OrElse line.StartsWith("QUIT") Then Exit Do
                                        ' A lone "." ends the data, is not recorded, and is
                                        ' answered 250 ok because inData is already False.
                                        If inData AndAlso line = "." Then inData = False
                                        If inData Then data.AppendLine(line) Else writer.WriteLine(If(line = "DATA", "354 go", "250 ok"))
                                        ' Set after the reply, so the DATA line itself is not
                                        ' recorded.
                                        inData = inData OrElse line = "DATA"
                                    Loop
                                End Using
                            Loop Until data.Length > 0
                            Return data.ToString()
                        End Function)
    End Function

    <Fact>
    Public Sub HistoryListsTheDownloadsAndClearsThem()
        Dim frm = OpenDesigner(MachineAndModel.Kustodian7P)
        ' Slot "3" is recorded by hand, so the history shows an entry without any send.
        common.AddDownloadedPattern("3", "vdesign History", New Date(2024, 3, 5))
        Dim shown As New List(Of String)
        Using Answer(Of PatternHistory)(Sub(h)
                                            shown.AddRange(Enumerable.Range(0, h.grd.Sheets(0).RowCount).Select(Function(r) h.grd.Sheets(0).GetText(r, 1)))
                                            h.mnuClearPatternDownloadHistory.PerformClick()
                                        End Sub)
            frm.mnuHistory.PerformClick()
        End Using
        Assert.Contains("vdesign History", shown)
        ' Clearing the history deletes Patterns.xml itself, not just its rows.
        Assert.False(IO.File.Exists(Path.Combine(mApp, "Patterns.xml")))
    End Sub

    <Fact>
    Public Sub TapeGraphsChartTheTapeNamedLikeThePattern()
        Dim tape = Path.Combine(mApp, "Tapes", "vdesign Tape.xml")
        mWritten.Add(tape)
        Dim readings As New LMReadings
        Dim reading As New LMReadings.LMReading With {.Id = 1, .CenterName = "Main Lanes", .LaneNumber = 3, .TapeDate = New Date(2024, 3, 5), .Distance = 40, .PatternName = "vdesign Tape", .Board2 = "2"}
        For board = 1 To 39
            ' A tent over boards 1-39 that peaks at 20 on board 20; boards 5 and 35 both read 5.
            reading(board) = 20 - Math.Abs(20 - board)
        Next
        readings.Add(reading)
        ' WriteXML reads schema.xml beside the program's assembly.
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "schema.xml"), Path.Combine(Path.GetDirectoryName(GetType(LMReadings).Assembly.Location), "schema.xml"), True)
        ' WriteXML reports success as True; the tape is named like the pattern and sits in Tapes.
        Assert.True(readings.WriteXML(tape))
        Dim frm = OpenDesigner(MachineAndModel.Kustodian7P, "vdesign Tape")
        ' The menu is enabled because a tape named like the open pattern exists.
        Assert.True(frm.mnuTapeGraphs.Enabled)
        Dim charted As String = Nothing
        Using Answer(Of CompareTapes)(Sub(c)
                                          Assert.Equal(mApp & "\Tapes\vdesign Tape.xml", c.TapePath)
                                          charted = c.CompareChartJalmeria.ChartGroups(0).ChartData.SeriesList(1).Label
                                          c.Close()
                                      End Sub)
            frm.mnuTapeGraphs.PerformClick()
        End Using
        ' The series label joins the pattern name and the 40 ft distance.
        Assert.Equal("vdesign Tape 40 Ft", charted)
    End Sub

    <Fact>
    Public Sub CP1LDesignerOpensWithItsSlotsAndSettingsGrid()
        mSettings.MT = MachineAndModel.Kustodian9K
        Using frm As New DesignerCP1L
            frm.Show()
            ' Waits for the settings grid and for the read menu to fill.
            Assert.True(Pump(Function() frm.grdInitialSettings.RowCount > 1 AndAlso frm.mnuReadFromMachine.DropDownItems.Count > 0))
            ' PLCTC.Open reports a port that cannot open as False, so the menus stay; a send then
            ' stops at the sender's open-port check.
            Assert.Equal(4, frm.mnuSendtoMachine.DropDownItems.Count)
            Assert.Equal({"50", "40", "35"}, Enumerable.Range(0, 3).Select(Function(r) CStr(frm.grdInitialSettings(3, r).Value)))
            Assert.Empty(mCloser.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub CP1LReverseDistanceBeforeThePatternDistanceKeepsTheUnsetMarker()
        mSettings.MT = MachineAndModel.Kustodian9K
        Using frm As New DesignerCP1L
            frm.Show()
            Assert.True(Pump(Function() frm.grdInitialSettings.RowCount > 1 AndAlso frm.mnuReadFromMachine.DropDownItems.Count > 0))
            ' The pattern distance is set to -1 first, so the reverse row written next keeps -1.
            frm.grdInitialSettings(3, 1).Value = "-1"
            frm.grdInitialSettings(3, 2).Value = "30"
            Assert.Equal("-1", CStr(frm.grdInitialSettings(3, 2).Value))
            ' The pattern distance row reads the reverse row as a number.
            frm.grdInitialSettings(3, 1).Value = "40"
            ' Changing the pattern distance afterwards does not rewrite the reverse row.
            Assert.Equal("-1", CStr(frm.grdInitialSettings(3, 2).Value))
        End Using
    End Sub

    <Fact>
    Public Sub TcNewPatternCancelledKeepsTheOpenPattern()
        mSettings.MT = MachineAndModel.WalkerM31
        Dim file = WritePattern("Patterns", "vdesign TC Keep")
        ' DesignerTC opens the path given to its constructor; the wait checks the name it loaded.
        Using frm As New DesignerTC(file)
            frm.Show()
            Assert.True(Pump(Function() frm.grdTCSettings.RowCount > 1 AndAlso frm.txtName.Text = "vdesign TC Keep"))
            Using Answer(Of myInputBox)(Sub(b) b.btnCancel.PerformClick())
                frm.mnuNewPattern.PerformClick()
            End Using
            frm.txtNotes.Text = "kept"
            frm.mnuSavePattern.PerformClick()
            Assert.Contains("Pattern Saved", mCloser.Messages)
            ' The save goes back to the opened file, notes on line index 2.
            Assert.Equal("kept", IO.File.ReadAllLines(file)(2))
        End Using
    End Sub

    <Fact>
    Public Sub TcNewPatternTakesEachSettingFromItsOwnRow()
        mSettings.MT = MachineAndModel.WalkerM31
        Using frm As New DesignerTC
            frm.Show()
            Assert.True(Pump(Function() frm.grdTCSettings.RowCount > 18 AndAlso frm.mnuReadFromMachine.DropDownItems.Count + mCloser.Messages.Count > 0))
            Using Answer(Of myInputBox)(Sub(b)
                                            b.txtResult.Text = "vdesign TC New"
                                            b.btnOK.PerformClick()
                                        End Sub)
                frm.mnuNewPattern.PerformClick()
            End Using
            ' mPattern is private, so reflection is used to read the pattern that the new-pattern
            ' step built.
            Dim pattern = CType(GetType(DesignerTC).GetProperty("mPattern", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm), Pattern)
            ' InitialNewWalkerPatternSettingsDMs.xml: forward distance 40 (row 1), back end strip speed adjust 4552 (row 18).
            Assert.Equal({40, 4552}, {pattern.Travel, pattern.BackEndStripSpeedAdjustment})
        End Using
    End Sub

    <Fact>
    Public Sub TcOpenAfterAFailedSaveKeepsTheEditedPattern()
        mSettings.MT = MachineAndModel.WalkerM31
        Dim first = WritePattern("Patterns", "vdesign TC First")
        WritePattern("Patterns", "vdesign TC Second")
        Using frm As New DesignerTC(first)
            frm.Show()
            Assert.True(Pump(Function() frm.grdTCSettings.RowCount > 1 AndAlso frm.txtName.Text = "vdesign TC First"))
            ' Mono's paths use "/", so the Patterns combo lists each file with its folder.
            Dim pick = Sub(name As String) frm.cboPatternsFolder.SelectedItem = frm.cboPatternsFolder.Items.Cast(Of String).First(Function(i) i.EndsWith(name))
            ' Yes to saving the changed pattern, which saves it, before the second one opens.
            frm.txtNotes.Text = "changed"
            pick("vdesign TC Second.txt")
            Assert.Equal("vdesign TC Second", frm.txtName.Text)
            ' Yes again, but a pattern without a name can't be saved: it stays open.
            frm.txtName.Text = ""
            pick("vdesign TC First.txt")
            Assert.Equal("", frm.txtName.Text)
            ' The save question shows once per switch; only the first switch saves, and the second
            ' ends with Pattern Error.
            Assert.Equal({"Pattern has changed, do you want to Save changes?", "Pattern Saved", "Pattern has changed, do you want to Save changes?", "Pattern Error"}, mCloser.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub TcClickOnTheSettingsGridsEmptyNewRowOpensNothing()
        mSettings.MT = MachineAndModel.WalkerM31
        Using frm As New DesignerTC
            frm.Show()
            Assert.True(Pump(Function() frm.grdTCSettings.RowCount > 18 AndAlso frm.mnuReadFromMachine.DropDownItems.Count + mCloser.Messages.Count > 0))
            Dim newRow = frm.grdTCSettings.RowCount - 1
            Assert.True(frm.grdTCSettings.Rows(newRow).IsNewRow)
            ' The private handler is called for the new row's cell, as a click on it would.
            GetType(DesignerTC).GetMethod("grdTCSettings_CellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {frm.grdTCSettings, New DataGridViewCellEventArgs(0, newRow)})
            Assert.Empty(mCloser.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub TransferBrushConversionIsSavedBeforeAnotherPatternOpens()
        WritePattern("Patterns", "vdesign Brush Next")
        Dim frm = OpenDesigner(MachineAndModel.Kustodian7P, "vdesign Brush Kept")
        ' The brush conversion marks the pattern as changed without any typing, and the boxes it
        ' showed are cleared so only the later question is checked.
        frm.TransferBrushConversionToolStripMenuItem1.PerformClick()
        mCloser.Messages.Clear()
        frm.cboPatternsFolder.SelectedItem = "vdesign Brush Next.txt"
        Assert.Equal("vdesign Brush Next", frm.txtName.Text)
        ' Switching patterns asks to save, so the conversion is not lost silently.
        Assert.Contains("Pattern has changed, do you want to Save changes?", mCloser.Messages)
    End Sub
End Class

Imports System.Windows.Forms
Imports TALMERA
Imports Xunit

''' <summary>Bodies that were empty or stopped short: PLCTC's BCD write, clear and thoughtware check, the mics-per-load pattern's setup, MessageBoxEx's don't-show-again.</summary>
Public Class BodiesTests

    ''' <summary>Runs check with the machine setting MT set to model, then puts the old value back.</summary>
    Private Shared Sub WithModel(model As Integer, check As Action)
        Dim old As Integer = Global.TALMERA.My.MySettings.Default.MT
        Global.TALMERA.My.MySettings.Default.MT = model
        Try
            check()
        Finally
            Global.TALMERA.My.MySettings.Default.MT = old
        End Try
    End Sub

    <Fact>
    Public Sub PatternMicsPerLoadTakesItsMathFromTheMachineSetting()
        WithModel(MachineAndModel.WalkerM29, Sub() Assert.Equal(MathType.New_Math, New PatternMicsPerLoad().MathType))
        WithModel(MachineAndModel.HawkII, Sub() Assert.Equal(MathType.Old_Math, New PatternMicsPerLoad().MathType))
    End Sub

    <Fact>
    Public Sub ThoughtwareMatchesOnlyTheVersionsOfTheSetModel()
        WithModel(MachineAndModel.WalkerM29, Sub()
                                                 Using plc As New PLCTC(1)
                                                     Assert.True(plc.ThoughtwareMatches("M 2.9A"))
                                                     Assert.True(plc.ThoughtwareMatches("M 2.91"))
                                                     Assert.False(plc.ThoughtwareMatches("M 2.8 "))
                                                     Assert.False(plc.ThoughtwareMatches("M 2.9"))
                                                 End Using
                                             End Sub)
    End Sub

    <Fact>
    Public Sub WriteBCDWhileBusyRaisesWriteErrorAndClearEndsTheWait()
        Using plc As New PLCTC(1)
            ' The port is closed here, so the frame cannot go out and the write stays pending.
            Assert.Throws(Of InvalidOperationException)(Sub() plc.WriteBCD(PLCTC.MemoryType.DM, "1000", {1234}))
            Assert.True(plc.IsBusy)
            Dim errors As Integer = 0
            AddHandler plc.WriteError, Sub(type, initial) errors += 1
            plc.WriteBCD(PLCTC.MemoryType.DM, "1000", {1})
            Assert.Equal(1, errors)
            Assert.Throws(Of InvalidOperationException)(Sub() plc.Clear())
            Assert.False(plc.IsBusy)
        End Using
    End Sub

    <Fact>
    Public Sub MessageBoxExWithACodeOffersDontShowAgainAndKeepsToIt()
        ' The box is ticked and closed only when its tick box shows; otherwise it times out after 1 s.
        Using tmr As New Timer With {.Interval = 50, .Enabled = True}
            AddHandler tmr.Tick, Sub()
                                     For Each box In Application.OpenForms.OfType(Of fMessageBox)().Where(Function(f) f.chkDontShowAgain.Visible).ToList()
                                         box.chkDontShowAgain.Checked = True
                                         box.DialogResult = DialogResult.OK
                                     Next
                                 End Sub
            Dim show = Function() MessageBoxEx.Show("Tip", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 1, "BodiesTip")
            Assert.Equal(DialogResult.OK, show())
            Assert.Equal(DialogResult.None, show())
        End Using
    End Sub
End Class

Imports System.Threading
Imports PlcSimulator
Imports Xunit

''' <summary>The program's PLC class against the PLC stand-in, hosted here on a free port.</summary>
Public Class PlcTests
    Implements IDisposable

    Private ReadOnly mStandIn As New PlcStandIn
    Private ReadOnly mServer As PlcServer = mStandIn.Server
    Private ReadOnly mPlc As PLC

    Public Sub New()
        mPlc = New PLC(1, 4000)
        mPlc.Open()
    End Sub

    Private Function ReadDM100() As Integer()
        Dim values As Integer() = Nothing
        Dim done As New ManualResetEventSlim
        ' The handler is added before Read so that a fast reply is not missed; done is set from
        ' the reply's handler.
        AddHandler mPlc.ReadDone, Sub(type, initial, message, v, bcd, text)
                                      values = v
                                      done.Set()
                                  End Sub
        mPlc.Read(PLC.MemoryType.DM, "100", 5)
        ' Fails rather than hangs when no ReadDone arrives within five seconds.
        Assert.True(done.Wait(5000))
        Return values
    End Function

    <Fact>
    Public Sub ReadReturnsWhatWriteStored()
        Dim written As New ManualResetEventSlim
        AddHandler mPlc.AfterWriteDone, Sub(type, initial) written.Set()
        ' 0 and 9999 are among the values, so both ends of four-digit words go through the write
        ' and read.
        mPlc.Write(PLC.MemoryType.DM, "100", {12, 3456, 0, 9999, 7})
        Assert.True(written.Wait(5000))
        Assert.Equal({12, 3456, 0, 9999, 7}, ReadDM100())
    End Sub

    <Fact>
    Public Sub ReadWriteClockReadsTheStandInsClock()
        ReadDM100()
        ' Only 18 characters from offset 27 are compared: eight for command and end code, then ten
        ' for five two-digit fields, so the seconds are left out.
        mServer.Clock = New DateTime(2024, 3, 5, 9, 7, 4)
        Dim message As String = Nothing
        Dim done As New ManualResetEventSlim
        AddHandler mPlc.ReadDone, Sub(type, initial, m, v, bcd, text)
                                      message = m
                                      done.Set()
                                  End Sub
        mPlc.ReadWriteClock(0, "")
        Assert.True(done.Wait(5000))
        ' Host Link and FINS headers, command 0701, end code 0000, then year to minute in BCD.
        Assert.Equal("07010000" & "2403050907", message.Substring(27, 18))
    End Sub

    <Fact>
    Public Sub ReadWithoutAWholeReplyFailsAfterTheGivenTimeOut()
        ' The test's thread stands for the program's form thread, where the port's replies arrive.
        SynchronizationContext.SetSynchronizationContext(New Windows.Forms.WindowsFormsSynchronizationContext())
        Using plc As New PLC(1, 1000)
            plc.Open()
            Dim failed As Boolean
            AddHandler plc.ReadError, Sub(type, initial) failed = True
            ' Forty words come back in two frames and PLC asks for no second one, so the reply never ends.
            plc.Read(PLC.MemoryType.DM, "100", 40)
            ' Pump runs the message loop, so replies posted to the set context are handled and the
            ' time-out can fire.
            Assert.True(Pump(Function() failed, 5))
        End Using
    End Sub

    <Theory>
    <InlineData("@00RD01000005", "@00RD13")>
    <InlineData("@00FA0800002000000000000000701", "@00FA13")>
    Public Sub FrameWithBadCheckSequenceGetsEndCode13(frame As String, expected As String)
        ' Flipping the low bit of the correct check sequence always gives a wrong one; X2 keeps it
        ' two hex digits before the "*" ending.
        Dim badFcs = (Convert.ToInt32(PlcServer.Fcs(frame), 16) Xor 1).ToString("X2")
        Assert.StartsWith(expected, mServer.Answer(frame & badFcs & "*"))
    End Sub

    ''' <summary>Reads the program with PLCSoftwareX and checks its frames joined are the stand-in's program.</summary>
    Private Sub ReadProgram(software As PLCSoftwareX)
        Dim held = String.Concat(mServer.Program.Select(Function(b) b.ToString("X2")))
        Dim program As ArrayList = Nothing
        Dim done As New ManualResetEventSlim
        AddHandler software.ReadingProgramDone, Sub(p)
                                                    program = p
                                                    done.Set()
                                                End Sub
        Assert.True(software.Open())
        software.ReadProgram()
        Assert.True(done.Wait(5000))
        Assert.Equal(held, String.Concat(program.ToArray()))
    End Sub

    <Fact>
    Public Sub PlcSoftwareXWritesBackTheProgramItReadInFrames()
        ' Two hundred bytes, 0 to 199; expected is taken now, as the program is cleared before the
        ' write.
        mServer.Program.AddRange(Enumerable.Range(0, 200).Select(Function(i) CByte(i)))
        Dim expected = mServer.Program.ToArray()
        Using software As New PLCSoftwareX(1, False)
            Dim written As New ManualResetEventSlim
            AddHandler software.WritingProgramDone, Sub() written.Set()
            ReadProgram(software)
            ' Emptied so the write has to rebuild all 200 bytes from what the read gathered.
            mServer.Program.Clear()
            software.WriteProgram()
            Assert.True(written.Wait(5000))
        End Using
        Assert.Equal(expected, mServer.Program.ToArray())
    End Sub

    <Fact>
    Public Sub PlcSoftwareXReadsTheProgramWithFinsForCP1H()
        ' Mod 256 keeps CByte from overflowing past 255 in these 300 bytes.
        mServer.Program.AddRange(Enumerable.Range(0, 300).Select(Function(i) CByte(i Mod 256)))
        ' True as the second argument selects the FINS read this test names; the write test passes
        ' False.
        Using software As New PLCSoftwareX(1, True)
            ReadProgram(software)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mPlc.Dispose()
        mStandIn.Dispose()
    End Sub
End Class

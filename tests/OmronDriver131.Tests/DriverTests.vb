Imports System.Collections.Generic
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports OmronDriver131.Common
Imports OmronDriver131.Omron
Imports Xunit

''' <summary>
''' A controller on 127.0.0.x:5000 (the driver's network path) that records each frame and sends
''' what the answer function returns for it (nothing when it returns Nothing).
''' </summary>
Friend Class FakePlc
    Implements IDisposable

    ''' <summary>
    ''' Bound to the given loopback address on port 5000, so every test below uses its own address
    ''' and no test's driver can reach another test's controller.
    ''' </summary>
    Private ReadOnly Listener As TcpListener
    ''' <summary>
    ''' Each complete frame received, in arrival order. It is added under a lock from the serving
    ''' thread, and tests read it only after the driver call that sent the frames has returned.
    ''' </summary>
    Public ReadOnly Frames As New List(Of String)

    Public Sub New(host As String, answer As Func(Of String, String))
        ' Listening starts in the constructor, before the driver is made, so the driver's first
        ' connect finds the port open instead of racing the serving thread.
        Listener = New TcpListener(IPAddress.Parse(host), 5000)
        Listener.Start()
        ' A background thread does not keep the test process alive if a driver never connects or
        ' never closes its connection.
        Dim t As New Thread(Sub() Serve(answer)) With {.IsBackground = True}
        t.Start()
    End Sub

    ''' <summary>
    ''' Accepts exactly one connection and reads it a byte at a time, each byte taken as one
    ''' character. The loop ends when the driver closes the stream (ReadByte gives -1). Any
    ''' exception, such as AcceptTcpClient failing after Dispose stops the listener, just ends the
    ''' thread.
    ''' </summary>
    Private Sub Serve(answer As Func(Of String, String))
        Try
            Using client As TcpClient = Listener.AcceptTcpClient(), s As NetworkStream = client.GetStream()
                Dim frame As New StringBuilder
                Do
                    Dim b As Integer = s.ReadByte()
                    If b < 0 Then Exit Do
                    frame.Append(ChrW(b))
                    ' A frame is complete when the text so far ends with "*" and a carriage
                    ' return, the trailer that WithFcs puts after the checksum.
                    If frame.ToString.EndsWith("*" & vbCr) Then
                        SyncLock Frames
                            Frames.Add(frame.ToString)
                        End SyncLock
                        ' The answer sees the whole frame before the buffer is cleared. A reply of
                        ' Nothing sends nothing, which is how NoReplyTimesOut makes the driver
                        ' wait in vain.
                        Dim reply As String = answer(frame.ToString)
                        frame.Clear()
                        ' reply.Length is used as the byte count, which only holds because ASCII
                        ' gives one byte per character.
                        If reply IsNot Nothing Then s.Write(Encoding.ASCII.GetBytes(reply), 0, reply.Length)
                    End If
                Loop
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Public Shared Function WithFcs(text As String) As String
        Dim fcs As Integer
        For Each c As Char In text
            fcs = fcs Xor AscW(c)
        Next
        Return text & fcs.ToString("X2") & "*" & vbCr
    End Function

    ''' <summary>A FINS reply to a request frame: echoed header with ICF C0, the SID and command code, then text.</summary>
    Public Shared Function FinsReply(request As String, text As String) As String
        ' The request header is 24 characters, so Substring(24, 6) takes the two-character SID and
        ' the four-character command code (in the read test these are "01" and "0101").
        Return WithFcs("@00FA00C00002000000000000" & request.Substring(24, 6) & text)
    End Function

    ''' <summary>
    ''' The two checksum characters sit just before the four-character trailer. Either "00" or "01"
    ''' is put in their place, whichever differs from the real checksum, so the check can never
    ''' pass.
    ''' </summary>
    Public Shared Function WrongFcs(reply As String) As String
        Dim fcs As String = reply.Substring(reply.Length - 4, 2)
        Return reply.Substring(0, reply.Length - 4) & If(fcs = "00", "01", "00") & "*" & vbCr
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stopping the listener ends a pending AcceptTcpClient but leaves an accepted connection
        ' open until the driver closes it.
        Listener.Stop()
    End Sub
End Class

Public Class DriverTests

    ''' <summary>
    ''' An IP address as PortName selects the network path (a COM name selects serial, as the later
    ''' tests show). TreatDataAsHex makes the tests expect words as the raw four hex digits.
    ''' </summary>
    Private Shared Function NewFins(host As String) As FINSHostLinkCom
        Return New FINSHostLinkCom With {.PortName = host, .TreatDataAsHex = True}
    End Function

    <Fact>
    Public Sub FrameCheckSequenceIsXorOfEveryCharacter()
        Dim frame As New List(Of Byte)(Encoding.ASCII.GetBytes("@00RD00000001"))
        ' The test's own worked value: the XOR of the characters of "@00RD00000001" is &H57, and
        ' the hex helpers round-trip it. A non-hex digit must raise FormatException.
        Assert.Equal(&H57, FrameCheckSequence(frame, frame.Count))
        Assert.Equal("57", ByteToHex(CByte(FrameCheckSequence(frame, frame.Count))))
        Assert.Equal(CByte(&H4F), HexToByte("4f"))
        Assert.Throws(Of FormatException)(Function() HexToByte("G1"))
    End Sub

    <Fact>
    Public Sub AddressesParseAreaWordAndBit()
        ' "H4.08" splits into area, word and bit. A bare number means the CIO area, leading zeros
        ' in the word are ignored, and an unknown area letter or a bit above 15 must throw.
        Dim a As New OmronPlcAddress("H4.08", 1)
        Assert.Equal("H", a.Area)
        Assert.Equal(4, a.Word)
        Assert.Equal(8, a.Bit)
        Assert.Equal("CIO", New OmronPlcAddress("201", 1).Area)
        Assert.Equal(304, New OmronPlcAddress("D00304", 1).Word)
        Assert.Throws(Of PlcDriverException)(Function() New OmronPlcAddress("X12", 1))
        Assert.Throws(Of PlcDriverException)(Function() New OmronPlcAddress("H4.16", 1))
    End Sub

    <Fact>
    Public Sub ReadSendsFinsMemoryAreaReadAndParsesWords()
        ' The reply text is the end code "0000" followed by the two requested words.
        Using plc As New FakePlc("127.0.0.21", Function(f) FakePlc.FinsReply(f, "0000" & "0425" & "4142")), d = NewFins("127.0.0.21")
            Dim values() As String = d.ReadAny("D00304", 2)
            Assert.Equal({"0425", "4142"}, values)
            ' Expected request: ICF 80, SID 01, command 0101 (memory area read), area 82 with word
            ' 0130 hex (304) and bit 00, then a count of 0002.
            Assert.Equal(FakePlc.WithFcs("@00FA0" & "800002000000000000" & "01" & "0101" & "82013000" & "0002"), plc.Frames(0))
        End Using
    End Sub

    <Fact>
    Public Sub WriteSendsWordsAndBitsInMemoryAreaWrite()
        Using plc As New FakePlc("127.0.0.22", Function(f) FakePlc.FinsReply(f, "0000")), d = NewFins("127.0.0.22")
            Assert.Equal("0000", d.WriteData(New OmronPlcAddress("D100", 2), {"425", "4142"}))
            d.WriteData("H26.05", "1")
            ' D100 becomes word 0064 hex, and "425" is padded to the four digits "0425". H26.05
            ' becomes area 32, word 001A (26) and bit 05, and one bit is written as "01".
            Assert.Contains("0102" & "82006400" & "0002" & "04254142", plc.Frames(0))
            Assert.Contains("0102" & "32001A05" & "0001" & "01", plc.Frames(1))
        End Using
    End Sub

    <Fact>
    Public Sub AsyncReadRaisesDataReceivedWithTheCallersAddress()
        Using plc As New FakePlc("127.0.0.23", Function(f) FakePlc.FinsReply(f, "0000" & "2000")), d = NewFins("127.0.0.23")
            d.TreatDataAsHex = False
            d.AsyncMode = True
            Dim got As PlcComEventArgs = Nothing
            Dim done As New ManualResetEvent(False)
            AddHandler d.DataReceived, Sub(s, e)
                                           got = e
                                           done.Set()
                                       End Sub
            ' In async mode ReadAny returns Nothing at once, and the result arrives through
            ' DataReceived on another thread. With TreatDataAsHex off, the word 2000 hex is
            ' reported as 8192. The 5-second wait keeps a missing event from hanging the test.
            Assert.Null(d.ReadAny("D00304", 1))
            Assert.True(done.WaitOne(5000))
            Assert.Equal("D00304", got.PlcAddress)
            Assert.Equal("8192", got.Values(0))
        End Using
    End Sub

    <Fact>
    Public Sub ErrorEndCodeFailsTheRequest()
        Using plc As New FakePlc("127.0.0.24", Function(f) FakePlc.FinsReply(f, "1103")), d = NewFins("127.0.0.24")
            ' A nonzero FINS end code must throw in sync mode and, after AsyncMode is set on the
            ' same driver, be reported through ComError instead, with the address first in the
            ' message.
            Dim ex As PlcDriverException = Assert.Throws(Of PlcDriverException)(Function() d.ReadAny("D9999", 1))
            Assert.Contains("1103", ex.Message)
            d.AsyncMode = True
            Dim message As String = Nothing
            Dim done As New ManualResetEvent(False)
            AddHandler d.ComError, Sub(s, e)
                                       message = e.ErrorMessage
                                       done.Set()
                                   End Sub
            d.ReadAny("D9999", 1)
            Assert.True(done.WaitOne(5000))
            Assert.StartsWith("D9999: FINS end code 1103", message)
        End Using
    End Sub

    <Fact>
    Public Sub BadFcsIsSentThreeTimesThenReported()
        Using plc As New FakePlc("127.0.0.25", Function(f) FakePlc.WrongFcs(FakePlc.FinsReply(f, "00000001"))), d = NewFins("127.0.0.25")
            Dim ex As PlcDriverException = Assert.Throws(Of PlcDriverException)(Function() d.ReadAny("D1", 1))
            Assert.Contains("Message send failure", ex.Message)
            ' Every reply carries a wrong checksum, so the expectation is exactly three sends of
            ' the same request before the failure is thrown.
            Assert.Equal(3, plc.Frames.Count)
        End Using
    End Sub

    <Fact>
    Public Sub NoReplyTimesOut()
        ' No reply at all must also give three sends, then the time-out error.
        Using plc As New FakePlc("127.0.0.26", Function(f) Nothing), d = NewFins("127.0.0.26")
            Dim ex As PlcDriverException = Assert.Throws(Of PlcDriverException)(Function() d.ReadAny("D1", 1))
            Assert.Contains("No Response from PLC", ex.Message)
            Assert.Equal(3, plc.Frames.Count)
        End Using
    End Sub

    <Fact>
    Public Sub PortThatCannotOpenFailsTheRequest()
        Using d = NewFins("127.0.0.27")
            Dim ex As PlcDriverException = Assert.Throws(Of PlcDriverException)(Function() d.ReadAny("D1", 1))
            Assert.Contains("Failed To Open 127.0.0.27", ex.Message)
        End Using
    End Sub

    <Fact>
    Public Sub SerialPortThatCannotOpenFailsOnceAndAtOnce()
        Using d As New FINSHostLinkCom With {.PortName = "COM9"}
            Dim errors As Integer
            ' Counts ComError events. A serial open failure must be reported only by the
            ' exception, without also raising the event, and within 5 seconds.
            AddHandler d.ComError, Sub(s, e) errors += 1
            Dim watch As Stopwatch = Stopwatch.StartNew()
            Assert.Throws(Of PlcDriverException)(Function() d.ReadAny("D1", 1))
            Assert.True(watch.ElapsedMilliseconds < 5000)
            Assert.Equal(0, errors)
        End Using
    End Sub

    <Fact>
    Public Sub NetworkPathOpensWithoutBaudRateAndSerialPortWithoutOneFails()
        Using plc As New FakePlc("127.0.0.30", Function(f) FakePlc.FinsReply(f, "0000" & "0001")), d = NewFins("127.0.0.30")
            ' A baud rate of 0 must not stop the network path. Switching the same driver to a COM
            ' name then needs a baud rate, so opening fails.
            d.BaudRate = 0
            Assert.Equal({"0001"}, d.ReadAny("D1", 1))
            d.PortName = "COM1"
            Dim ex As PlcDriverException = Assert.Throws(Of PlcDriverException)(Function() d.ReadAny("D1", 1))
            Assert.Contains("Failed To Open COM1", ex.Message)
        End Using
    End Sub

    <Fact>
    Public Sub ControllerClosingTheConnectionLeavesNoBusyReceiveLoop()
        ' This controller answers one frame and then closes the connection.
        Dim listener As New TcpListener(IPAddress.Parse("127.0.0.29"), 5000)
        listener.Start()
        Dim served As New Thread(Sub()
                                     Using client As TcpClient = listener.AcceptTcpClient(), s As NetworkStream = client.GetStream()
                                         Dim frame As New StringBuilder
                                         ' Reads one frame up to its trailer, answers it, and
                                         ' leaving the Using block closes the connection.
                                         Do Until frame.ToString.EndsWith("*" & vbCr)
                                             frame.Append(ChrW(s.ReadByte()))
                                         Loop
                                         Dim reply As String = FakePlc.FinsReply(frame.ToString, "0000" & "0001")
                                         s.Write(Encoding.ASCII.GetBytes(reply), 0, reply.Length)
                                     End Using
                                 End Sub) With {.IsBackground = True}
        served.Start()
        Try
            Using d = NewFins("127.0.0.29")
                Assert.Equal({"0001"}, d.ReadAny("D1", 1))
                ' Joining makes sure the controller has closed its end before CPU time is
                ' measured. The 200 ms sleep gives the driver time to see the close.
                Assert.True(served.Join(5000))
                Thread.Sleep(200)
                Dim before As TimeSpan = Process.GetCurrentProcess().TotalProcessorTime
                Thread.Sleep(1000)
                ' A receive loop that kept polling the closed stream would use close to the whole
                ' second of CPU time, far more than the 500 ms allowed.
                Assert.True((Process.GetCurrentProcess().TotalProcessorTime - before).TotalMilliseconds < 500)
            End Using
        Finally
            listener.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub HostLinkCModeReadsWordsAndReportsEndCodes()
        ' Only the read of word 0253 is answered with end code 00 and word 2000 hex; every other
        ' frame gets end code 14.
        Dim answer As Func(Of String, String) = Function(f) If(f.StartsWith("@00RR0253"), FakePlc.WithFcs("@00RR00" & "2000"), FakePlc.WithFcs("@00RD14"))
        Using plc As New FakePlc("127.0.0.28", answer), d As New HostLinkCom With {.PortName = "127.0.0.28"}
            Assert.Equal("8192", d.ReadAny("253"))
            Assert.Equal(FakePlc.WithFcs("@00RR02530001"), plc.Frames(0))
            ' Spells out the same frame literally: RR command, word 0253, count 0001 and checksum
            ' 45. This pins WithFcs itself as well as the driver.
            Assert.Equal("@00RR0253000145*" & vbCr, plc.Frames(0))
            ' D10 goes out as a different command, so it gets the end code 14 answer, which the
            ' error message must contain.
            Dim ex As PlcDriverException = Assert.Throws(Of PlcDriverException)(Function() d.ReadAny("D10", 1))
            Assert.Contains("end code 14", ex.Message)
        End Using
    End Sub
End Class

' Stand-in for the Omron PLC of the lane machines: its memory areas and clock, answering Host Link C-mode
' commands (with their program area: RP, WP, SC) and FINS commands wrapped in Host Link "FA" frames, over loopback TCP.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Linq
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Namespace PlcSimulator
    ''' <summary>One PLC reached through every port it listens on (loopback; port 0 takes a free one).</summary>
    Public Class PlcServer
        Private ReadOnly mAreas As New Dictionary(Of String, UShort()) From {
            {"DM", New UShort(32767) {}}, {"CIO", New UShort(6143) {}}, {"WR", New UShort(511) {}},
            {"HR", New UShort(511) {}}, {"AR", New UShort(959) {}}}
        Private mClockOffset As TimeSpan
        ''' <summary>Operating mode as SC sets it: 0 PROGRAM, 2 MONITOR, 3 RUN.</summary>
        Private mMode As Integer = 3
        Private ReadOnly mLock As New Object
        Private ReadOnly mListeners As New List(Of TcpListener)
        Private ReadOnly mClients As New List(Of TcpClient)

        ''' <summary>Where each frame and its reply are written (Nothing: nowhere).</summary>
        Public Property Log As TextWriter

        Public Sub New(ParamArray ports() As Integer)
            For Each p In ports
                mListeners.Add(New TcpListener(IPAddress.Loopback, p))
            Next
        End Sub

        ''' <summary>The ports listened on, once started.</summary>
        Public ReadOnly Property Ports As Integer()
            Get
                Return mListeners.Select(Function(l) CType(l.LocalEndpoint, IPEndPoint).Port).ToArray()
            End Get
        End Property

        ''' <summary>The words of an area: DM, CIO, WR, HR or AR.</summary>
        Public ReadOnly Property Memory(area As String) As UShort()
            Get
                Return mAreas(area)
            End Get
        End Property

        ''' <summary>The user program area (UM), as bytes; RP reads it whole, WP replaces it, FINS 0306 reads it.</summary>
        Public ReadOnly Property Program As New List(Of Byte)

        ''' <summary>The PLC's clock: starts at this machine's time and runs on from wherever it is set.</summary>
        Public Property Clock As DateTime
            Get
                Return DateTime.Now + mClockOffset
            End Get
            Set(value As DateTime)
                mClockOffset = value - DateTime.Now
            End Set
        End Property

        Public Sub Start()
            For Each l In mListeners
                l.Start()
                Dim listener = l
                Dim accepting As New Thread(Sub() AcceptLoop(listener)) With {.IsBackground = True}
                accepting.Start()
            Next
        End Sub

        Public Sub [Stop]()
            For Each l In mListeners
                l.Stop()
            Next
            SyncLock mClients
                For Each c In mClients
                    c.Close()
                Next
                mClients.Clear()
            End SyncLock
        End Sub

        ''' <summary>Loads starting memory. Each line: area (DM, CIO or IR, WR, HR, AR), decimal start address,
        ''' then words as four hex digits, as on the wire ("DM 100 0042 1234"); "#" starts a comment. Area UM is the program.</summary>
        Public Sub LoadMemory(path As String)
            For Each line In File.ReadAllLines(path)
                Dim f = line.Split("#"c)(0).Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                If f.Length < 3 Then Continue For
                Dim area = f(0).ToUpperInvariant()
                If area = "UM" Then
                    For i = 2 To f.Length - 1
                        Dim w = Convert.ToUInt16(f(i), 16), at = (CInt(f(1)) + i - 2) * 2
                        Do While Program.Count < at + 2
                            Program.Add(0)
                        Loop
                        Program(at) = CByte(w >> 8)
                        Program(at + 1) = CByte(w And &HFFUS)
                    Next
                    Continue For
                End If
                Dim words = mAreas(If(area = "IR", "CIO", area))
                For i = 2 To f.Length - 1
                    words(CInt(f(1)) + i - 2) = Convert.ToUInt16(f(i), 16)
                Next
            Next
        End Sub

        Private Sub AcceptLoop(listener As TcpListener)
            Try
                Do
                    Dim client = listener.AcceptTcpClient()
                    SyncLock mClients
                        mClients.Add(client)
                    End SyncLock
                    Dim serving As New Thread(Sub() Serve(client)) With {.IsBackground = True}
                    serving.Start()
                Loop
            Catch ex As SocketException
            Catch ex As ObjectDisposedException
            End Try
        End Sub

        ''' <summary>Collects frames from "@" to "*" CR and answers each; an "@" drops a partial frame, so a lone "@" resynchronises.
        ''' A frame ended by CR alone (delimiter) is joined to the next ones and answered with a CR; a lone CR asks for
        ''' the next frame of a reply sent in several.</summary>
        Private Sub Serve(client As TcpClient)
            Dim frame As New StringBuilder
            Dim command As String = Nothing
            Dim pending As New Queue(Of String)
            Dim buffer(4095) As Byte
            Try
                Dim stream = client.GetStream()
                Do
                    Dim count = stream.Read(buffer, 0, buffer.Length)
                    If count = 0 Then Exit Do
                    For i = 0 To count - 1
                        Dim c = ChrW(buffer(i))
                        If c = "@"c Then frame.Clear()
                        If c <> ControlChars.Cr Then
                            frame.Append(c)
                        Else
                            Dim text = frame.ToString(), reply As String = Nothing
                            frame.Clear()
                            If text = "" AndAlso pending.Count > 0 Then
                                reply = pending.Dequeue()
                            ElseIf text.StartsWith("@") OrElse (command IsNot Nothing AndAlso text <> "") Then
                                pending.Clear()
                                If text.StartsWith("@") Then command = ""
                                Dim last = text.EndsWith("*"), n = text.Length - If(text.EndsWith("*"), 3, 2)
                                Dim good = n >= 0 AndAlso CheckFcs(text.Substring(0, n + 2))
                                command &= text.Substring(0, Math.Max(n, 0))
                                If last OrElse Not good Then
                                    Dim frames = Respond(command, good)
                                    command = Nothing
                                    If frames IsNot Nothing Then
                                        For Each f In frames.Skip(1)
                                            pending.Enqueue(f)
                                        Next
                                        reply = frames(0)
                                    End If
                                Else
                                    reply = ControlChars.Cr
                                End If
                            End If
                            If reply IsNot Nothing Then
                                Dim bytes = Encoding.ASCII.GetBytes(reply)
                                stream.Write(bytes, 0, bytes.Length)
                            End If
                        End If
                    Next
                Loop
            Catch ex As IOException
            Catch ex As ObjectDisposedException
            Finally
                client.Close()
                SyncLock mClients
                    mClients.Remove(client)
                End SyncLock
            End Try
        End Sub

        ''' <summary>The reply to one frame ("@" through "*"): its frames, each with FCS and CR, the last with "*".</summary>
        Public Function Answer(frame As String) As String
            If frame.Length < 3 Then Return Nothing
            Dim frames = Respond(frame.Substring(0, frame.Length - 3), CheckFcs(frame.Substring(0, frame.Length - 1)))
            Return If(frames Is Nothing, Nothing, String.Concat(frames))
        End Function

        Private Shared Function CheckFcs(text As String) As Boolean
            Return String.Equals(text.Substring(text.Length - 2), Fcs(text.Substring(0, text.Length - 2)), StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>The reply to a command ("@" through its data, without FCS): Nothing for an abort (XZ) or a command too
        ''' short to answer. A C-mode reply longer than a frame is sent in frames of 30 words, then 31, as Host Link splits
        ''' them. End codes: 01/02 not executable in RUN/MONITOR mode, 13 bad FCS, 14 format error, 15 data out of range,
        ''' IC unknown command.</summary>
        Private Function Respond(frame As String, fcsGood As Boolean) As String()
            If frame.Length < 5 Then Return Nothing
            Dim header = frame.Substring(3, 2)
            Dim body = frame.Substring(5)
            Dim reply As String
            SyncLock mLock
                If Not fcsGood Then
                    reply = header & "13"
                Else
                    Select Case header
                        Case "RD", "RR", "RH", "RJ"
                            reply = header & ReadWords(AreaOf(header(1)), body)
                        Case "WD", "WR", "WH", "WJ"
                            reply = header & WriteWords(AreaOf(header(1)), body)
                        Case "FA"
                            reply = header & Fins(body)
                        Case "RP"
                            reply = header & If(body <> "", "14", "00" & String.Concat(Program.Select(Function(x) x.ToString("X2"))))
                        Case "WP"
                            reply = header & WriteProgram(body)
                        Case "SC"
                            reply = header & If(body.Length <> 2, "14", If(body = "00" OrElse body = "02" OrElse body = "03", "00", "15"))
                            If reply = "SC00" Then mMode = CInt(body)
                        Case "XZ"
                            Return Nothing
                        Case Else
                            reply = "IC"
                    End Select
                End If
            End SyncLock
            reply = "@" & frame.Substring(1, 2) & reply
            Dim frames As New List(Of String) From {reply.Substring(0, If(header = "FA", reply.Length, Math.Min(reply.Length, 127)))}
            For i = frames(0).Length To reply.Length - 1 Step 124
                frames.Add(reply.Substring(i, Math.Min(124, reply.Length - i)))
            Next
            Log?.WriteLine(frame & "  ->  " & reply)
            Return frames.Select(Function(f, i) f & Fcs(f) & If(i = frames.Count - 1, "*", "") & ControlChars.Cr).ToArray()
        End Function

        ''' <summary>C-mode program write, in PROGRAM mode only: the whole program as 4 hex digits a word.</summary>
        Private Function WriteProgram(body As String) As String
            If mMode <> 0 Then Return If(mMode = 3, "01", "02")
            If body.Length Mod 4 <> 0 Then Return "14"
            Dim bytes(body.Length \ 2 - 1) As Byte
            For i = 0 To bytes.Length - 1
                If Not Byte.TryParse(body.Substring(i * 2, 2), NumberStyles.AllowHexSpecifier, CultureInfo.InvariantCulture, bytes(i)) Then Return "15"
            Next
            Program.Clear()
            Program.AddRange(bytes)
            Return "00"
        End Function

        ''' <summary>The frame check sequence: every character XORed, as two hex digits.</summary>
        Public Shared Function Fcs(text As String) As String
            Dim sum = 0
            For Each c In text
                sum = sum Xor AscW(c)
            Next
            Return (sum And &HFF).ToString("X2")
        End Function

        Private Shared Function AreaOf(letter As Char) As String
            Select Case letter
                Case "D"c : Return "DM"
                Case "R"c : Return "CIO"
                Case "H"c : Return "HR"
                Case Else : Return "AR"
            End Select
        End Function

        ''' <summary>C-mode read: 4-digit decimal start word and count; the words as 4 hex digits each.</summary>
        Private Function ReadWords(area As String, body As String) As String
            Dim start, count As Integer
            If body.Length <> 8 Then Return "14"
            If Not Decimal4(body.Substring(0, 4), start) OrElse Not Decimal4(body.Substring(4), count) OrElse count = 0 _
                OrElse start + count > Math.Min(mAreas(area).Length, 10000) Then Return "15"
            If area = "AR" Then ArClock(False)
            Dim s As New StringBuilder("00")
            For i = start To start + count - 1
                s.Append(mAreas(area)(i).ToString("X4"))
            Next
            Return s.ToString()
        End Function

        ''' <summary>C-mode write: 4-digit decimal start word, then 4 hex digits a word.</summary>
        Private Function WriteWords(area As String, body As String) As String
            Dim start As Integer
            If body.Length < 8 OrElse body.Length Mod 4 <> 0 Then Return "14"
            Dim words(body.Length \ 4 - 2) As UShort
            If Not Decimal4(body.Substring(0, 4), start) OrElse start + words.Length > Math.Min(mAreas(area).Length, 10000) Then Return "15"
            For i = 0 To words.Length - 1
                If Not UShort.TryParse(body.Substring(4 + i * 4, 4), NumberStyles.AllowHexSpecifier, CultureInfo.InvariantCulture, words(i)) Then Return "15"
            Next
            If area = "AR" Then ArClock(False)
            words.CopyTo(mAreas(area), start)
            If area = "AR" Then ArClock(True)
            Return "00"
        End Function

        Private Shared Function Decimal4(text As String, ByRef value As Integer) As Boolean
            Return Integer.TryParse(text, NumberStyles.None, CultureInfo.InvariantCulture, value)
        End Function

        ''' <summary>AR 17-21 hold the clock as the CPM2A/C200H keep it in BCD: hour-minute, minute-second, day-hour,
        ''' year-month, day of week in AR 21's low byte. AR 21 bit 14 stops the words; bit 15 sets the clock from AR 18-20.</summary>
        Private Sub ArClock(written As Boolean)
            Dim ar = mAreas("AR")
            If written AndAlso (ar(21) And &H8000US) <> 0 Then
                Try
                    Clock = New DateTime(2000 + FromBcd(ar(20) >> 8), FromBcd(ar(20) And &HFFUS), FromBcd(ar(19) >> 8),
                                         FromBcd(ar(19) And &HFFUS), FromBcd(ar(18) >> 8), FromBcd(ar(18) And &HFFUS))
                Catch ex As ArgumentException
                End Try
                ar(21) = ar(21) And &H3FFFUS
            End If
            If (ar(21) And &H4000US) = 0 Then
                Dim t = Clock
                ar(17) = BcdWord(t.Hour, t.Minute)
                ar(18) = BcdWord(t.Minute, t.Second)
                ar(19) = BcdWord(t.Day, t.Hour)
                ar(20) = BcdWord(t.Year Mod 100, t.Month)
                ar(21) = (ar(21) And &HFF00US) Or CUShort(t.DayOfWeek)
            End If
        End Sub

        Private Shared Function ToBcd(value As Integer) As Byte
            Return CByte((value \ 10) * 16 + value Mod 10)
        End Function

        Private Shared Function BcdWord(high As Integer, low As Integer) As UShort
            Return CUShort(ToBcd(high) * 256 + ToBcd(low))
        End Function

        Private Shared Function FromBcd(value As Integer) As Integer
            If value > &HFF OrElse (value And &HF) > 9 OrElse (value >> 4) > 9 Then Throw New ArgumentException("Not BCD: " & value.ToString("X2"))
            Return (value >> 4) * 10 + (value And &HF)
        End Function

        ''' <summary>An FA frame's body: response wait time, then the FINS frame in hex, whose header is ICF DA2 SA2 SID, or the
        ''' whole ICF RSV GCT DNA DA1 DA2 SNA SA1 SA2 SID when ICF bit 7 (gateway) is set. Returns the Host Link end code and
        ''' the FINS response: header back to the sender, command, FINS end code, data.</summary>
        Private Function Fins(body As String) As String
            If body.Length Mod 2 <> 1 Then Return "14"
            Dim b(body.Length \ 2 - 1) As Byte
            For i = 0 To b.Length - 1
                If Not Byte.TryParse(body.Substring(1 + i * 2, 2), NumberStyles.AllowHexSpecifier, CultureInfo.InvariantCulture, b(i)) Then Return "14"
            Next
            If b.Length < 6 Then Return "14"
            Dim headerLength = If((b(0) And &H80) <> 0, 10, 4)
            If b.Length < headerLength + 2 Then Return "14"
            Dim response = b.Take(headerLength + 2).ToList()
            response(0) = response(0) Or CByte(&H40)
            If headerLength = 10 Then
                For i = 3 To 5
                    response(i) = b(i + 3)
                    response(i + 3) = b(i)
                Next
            Else
                response(1) = b(2)
                response(2) = b(1)
            End If
            Dim data As New List(Of Byte)
            Dim endCode = FinsCommand(b(headerLength) * 256 + b(headerLength + 1), b.Skip(headerLength + 2).ToArray(), data)
            response.Add(CByte(endCode >> 8))
            response.Add(CByte(endCode And &HFF))
            response.AddRange(data)
            Return "00" & String.Concat(response.Select(Function(x) x.ToString("X2")))
        End Function

        ''' <summary>FINS area codes: word areas DM 82, CIO B0, WR B1, HR B2, AR B3; their bit areas 02, 30-33.</summary>
        Private Shared Function FinsArea(code As Byte, ByRef isBit As Boolean) As String
            isBit = (code And &H80) = 0
            Select Case code And &H7F
                Case &H2 : Return "DM"
                Case &H30 : Return "CIO"
                Case &H31 : Return "WR"
                Case &H32 : Return "HR"
                Case &H33 : Return "AR"
                Case Else : Return Nothing
            End Select
        End Function

        ''' <summary>Memory area read 0101 and write 0102, program area read 0306, clock read 0701 and write 0702; the FINS end code (0 normal
        ''' end, 0401 undefined command, 1001/1002 too long/short, 1003 data and count differ, 1101 no such area,
        ''' 1103 address out of range, 110C parameter error).</summary>
        Private Function FinsCommand(command As Integer, p As Byte(), data As List(Of Byte)) As Integer
            Select Case command
                Case &H101, &H102
                    If p.Length < 6 Then Return &H1002
                    Dim isBit As Boolean
                    Dim area = FinsArea(p(0), isBit)
                    If area Is Nothing Then Return &H1101
                    Dim words = mAreas(area)
                    Dim start = p(1) * 256 + p(2), bit = CInt(p(3)), count = p(4) * 256 + p(5)
                    Dim size = If(isBit, 1, 2)
                    If command = &H101 AndAlso p.Length > 6 Then Return &H1001
                    If command = &H102 AndAlso p.Length - 6 <> count * size Then Return &H1003
                    If bit > 15 OrElse (Not isBit AndAlso bit <> 0) Then Return &H1103
                    If If(isBit, start * 16 + bit + count > words.Length * 16, start + count > words.Length) Then Return &H1103
                    If isBit AndAlso p.Skip(6).Any(Function(v) v > 1) Then Return &H110C
                    For i = 0 To count - 1
                        If isBit Then
                            Dim w = start + (bit + i) \ 16, mask = CUShort(1 << ((bit + i) Mod 16))
                            If command = &H101 Then
                                data.Add(If((words(w) And mask) <> 0, CByte(1), CByte(0)))
                            Else
                                words(w) = If(p(6 + i) = 1, words(w) Or mask, words(w) And Not mask)
                            End If
                        ElseIf command = &H101 Then
                            data.Add(CByte(words(start + i) >> 8))
                            data.Add(CByte(words(start + i) And &HFF))
                        Else
                            words(start + i) = CUShort(p(6 + i * 2) * 256 + p(7 + i * 2))
                        End If
                    Next
                Case &H306
                    ' Program no. FFFF, beginning word (a byte address), no. of bytes (a multiple of 4, at most 512); the
                    ' reply repeats them, with bit 15 of the count set when the data reach the program's end.
                    If p.Length < 8 Then Return &H1002
                    If p.Length > 8 Then Return &H1001
                    Dim start = 0L, count = p(6) * 256 + p(7)
                    For i = 2 To 5
                        start = start * 256 + p(i)
                    Next
                    If p(0) <> &HFF OrElse p(1) <> &HFF OrElse count Mod 4 <> 0 OrElse count > 512 Then Return &H110C
                    If start Mod 4 <> 0 OrElse start > Program.Count Then Return &H1103
                    count = CInt(Math.Min(count, Program.Count - start))
                    Dim sized = count Or If(start + count = Program.Count, &H8000, 0)
                    data.AddRange(p.Take(6))
                    data.AddRange({CByte(sized >> 8), CByte(sized And &HFF)})
                    data.AddRange(Program.Skip(CInt(start)).Take(count))
                Case &H701
                    If p.Length > 0 Then Return &H1001
                    Dim t = Clock
                    data.AddRange({ToBcd(t.Year Mod 100), ToBcd(t.Month), ToBcd(t.Day), ToBcd(t.Hour), ToBcd(t.Minute), ToBcd(t.Second), CByte(t.DayOfWeek)})
                Case &H702
                    ' Year, month, day, hour, minute in BCD; second and day of week may follow.
                    If p.Length < 5 Then Return &H1002
                    If p.Length > 7 Then Return &H1001
                    Try
                        Dim year = FromBcd(p(0))
                        Clock = New DateTime(If(year < 70, 2000, 1900) + year, FromBcd(p(1)), FromBcd(p(2)), FromBcd(p(3)), FromBcd(p(4)), If(p.Length > 5, FromBcd(p(5)), 0))
                    Catch ex As ArgumentException
                        Return &H110C
                    End Try
                Case Else
                    Return &H401
            End Select
            Return 0
        End Function
    End Class
End Namespace

''' <summary>
''' Sends one UDP request per call and blocks the calling thread until a reply arrives or the
''' receive timeout expires. A reply that arrives after its call has timed out stays queued on the
''' socket. Reads discard queued datagrams before sending, but a write may take it as its reply.
''' </summary>
Public Class PLC_Ethernet
    ''' <summary>
    ''' Both addresses come from the constructor's strings and are not changed afterwards.
    ''' </summary>
    Private Remote_IP As Net.IPAddress
    Private Local_IP As Net.IPAddress
    ''' <summary>
    ''' Every send goes to this address. Replies are received into Reply_EndPoint, so the sender of
    ''' a reply does not change where later sends go.
    ''' </summary>
    Private Remote_IPEndPoint As Net.IPEndPoint
    Private Reply_EndPoint As Net.EndPoint
    ''' <summary>
    ''' Supplies only the address family when the socket is created. No Bind call uses it, so the
    ''' socket gets a local port chosen by the system on its first SendTo.
    ''' </summary>
    Private Local_IPEndPoint As Net.IPEndPoint
    ''' <summary>
    ''' One datagram socket is shared by every request this instance makes. ReceiveTimeout is a
    ''' property of the socket, so each method sets it again before it receives.
    ''' </summary>
    Private Ethernet_Socket As Net.Sockets.Socket


    Public Event WriteDone()
    Public Event ClockWriteDone()
    ''' <summary>
    ''' Raised by the write methods after a datagram arrives within the timeout. The reply's
    ''' contents are not checked first.
    ''' </summary>
    Public Event AfterWriteDone(ByVal Initial As String)
    ''' <summary>
    ''' Initial is the start address exactly as the caller passed it, not its hex form. Values holds
    ''' the reply payload split into four-character hex words, in reply order.
    ''' </summary>
    Public Event ReadDone(ByVal Initial As String, ByVal values As String())
    Public Event AfterReadDone(ByVal Initial As String)
    ''' <summary>
    ''' Raised when a receive times out or when anything inside the Try throws. That includes an
    ''' exception thrown by a ReadDone, AfterReadDone or AfterWriteDone handler, so a failing
    ''' handler is reported as a device error for the same Initial.
    ''' </summary>
    Public Event GotError(ByVal Intitial As String)

    ''' <summary>
    ''' A string that is not a valid IP address makes IPAddress.Parse throw here, before any socket
    ''' is created.
    ''' </summary>
    Public Sub New(ByVal LocalIP As String, ByVal PLCIP As String)
        SetUDP(LocalIP, PLCIP)
    End Sub

    Private Sub SetUDP(ByVal LocalIP As String, ByVal PLCIP As String)
        Local_IP = Net.IPAddress.Parse(LocalIP)
        Remote_IP = Net.IPAddress.Parse(PLCIP)

        ' Requests are always sent to port 9600 on the PLC address.
        Remote_IPEndPoint = New Net.IPEndPoint(Remote_IP, 9600)
        Local_IPEndPoint = New Net.IPEndPoint(Local_IP, 9600)
        Ethernet_Socket = New Net.Sockets.Socket(Local_IPEndPoint.AddressFamily, Net.Sockets.SocketType.Dgram, Net.Sockets.ProtocolType.Udp)
        ' ReceiveFrom needs an EndPoint of the socket's address family to write the sender into.
        ' Port 0 only fills the slot, and every receive overwrites it.
        Reply_EndPoint = New Net.IPEndPoint(Local_IP, 0)
    End Sub

    ''' <summary>
    ''' Empties the socket's receive queue so that a read pairs its request with the datagram that
    ''' answers it, not with a late reply to an earlier request.
    ''' </summary>
    Private Sub Discard_Pending_Replies()
        Dim Stale_Buffer() As Byte = New Byte(1024) {}
        ' Before the first SendTo the socket is not bound, so IsBound short-circuits the check and
        ' Available is not queried. Each ReceiveFrom here runs only while Available reports data,
        ' so it does not wait for the timeout.
        While Ethernet_Socket.IsBound AndAlso Ethernet_Socket.Available > 0
            Ethernet_Socket.ReceiveFrom(Stale_Buffer, Reply_EndPoint)
        End While
    End Sub

    ''' <summary>
    ''' Sends the same one-word read that ReadDM would build for start "0000", and reports True if
    ''' any datagram comes back within 500 ms. No queued datagrams are discarded first, and the
    ''' reply is not parsed.
    ''' </summary>
    Public Function TestConnectionDM() As Boolean
        Dim Initial As String = "0000"
        Dim Length As Integer = 1
        Dim w_count As Integer
        Dim w_byte_count As Integer = 0
        Dim SendBuffer(17) As Byte
        Dim w_byte_string As String
        Dim W_CommandWord As String = ""
        Dim RecvBuffer() As Byte = New Byte(1024) {}
        Dim hx_pre As String
        Dim ln_pre As String
        Dim ln_post As String = ""
        ' Hex converts the string numerically, so "0000" gives "0", which the Select below pads
        ' back to "0000".
        hx_pre = Hex(Initial)
        ln_pre = Hex(Length)

        Select Case hx_pre.Length
            Case 0
                hx_pre = "0000"
            Case 1
                hx_pre = "000" & hx_pre
            Case 2
                hx_pre = "00" & hx_pre
            Case 3
                hx_pre = "0" & hx_pre
            Case Else
                hx_pre = hx_pre
        End Select

        ln_post = ln_pre
        While ln_post.Length < 4
            ln_post = ln_post.Insert(0, "0")
        End While
        W_CommandWord = "80000201C80001030000" & "01" & "01" & "82" & hx_pre & "00" & ln_post

        w_count = Len(W_CommandWord)

        ' The command string here is 36 hex characters: 20 for the fixed header and 16 for the
        ' rest. (36 - 2) / 2 = 17 gives an upper bound of 17, which is 18 bytes, one per character
        ' pair.
        ReDim SendBuffer((w_count - 2) / 2)

        For X = 1 To w_count Step 2
            w_byte_string = Mid(W_CommandWord, X, 2)
            ' Val reads each pair as a hex literal, so "C8" becomes 200. A pair always fits a
            ' Byte.
            SendBuffer(w_byte_count) = Val("&H" & w_byte_string)
            w_byte_count = w_byte_count + 1
        Next

        If Not Ethernet_Socket Is Nothing Then

            ' The send is outside the Try, so a send failure reaches the caller as an exception
            ' instead of returning False.
            Ethernet_Socket.SendTo(SendBuffer, Remote_IPEndPoint)
            Ethernet_Socket.ReceiveTimeout = 500
            Try
                Ethernet_Socket.ReceiveFrom(RecvBuffer, Reply_EndPoint)
                ' Any datagram counts as success, including a queued reply to an earlier timed-out
                ' request.
                Return True
            Catch ex As Exception
                Return False
            End Try

        End If
        Return False
    End Function

    ''' <summary>
    ''' Builds a 14-character string: two-digit year, month, day, hour, minute and second, then a
    ''' two-digit weekday. Each field is padded to two decimal digits. When the string is appended
    ''' to a command word, each decimal digit fills one nibble of a byte.
    ''' </summary>
    Private Function GetCurrentDateTime() As String
        Dim retString As String = ""
        Dim M_Month As String = ""
        Dim M_Day As String = ""
        Dim M_Hour As String = ""
        Dim M_Minute As String = ""
        Dim M_Second As String = ""
        Dim M_Week As String = ""
        ' Takes the last two digits of the four-digit year.
        retString = Date.Now.Year.ToString.Substring(2, 2)
        If Date.Now.Month.ToString.Length = 2 Then M_Month = Date.Now.Month.ToString Else M_Month += "0" & Date.Now.Month.ToString
        retString += M_Month
        If Date.Now.Day.ToString.Length = 2 Then M_Day = Date.Now.Day.ToString Else M_Day += "0" & Date.Now.Day.ToString
        retString += M_Day
        M_Hour = Date.Now.Hour.ToString
        If Date.Now.Hour.ToString.Length = 2 Then M_Hour = Date.Now.Hour.ToString Else M_Hour = "0" & Date.Now.Hour.ToString
        retString += M_Hour
        M_Minute = Date.Now.Minute.ToString
        If Date.Now.Minute.ToString.Length = 2 Then M_Minute = Date.Now.Minute.ToString Else M_Minute = "0" & Date.Now.Minute.ToString
        retString += M_Minute
        M_Second = Date.Now.Second.ToString
        If Date.Now.Second.ToString.Length = 2 Then M_Second = Date.Now.Second.ToString Else M_Second = "0" & Date.Now.Second.ToString
        retString += M_Second

        ' DayOfWeek.ToString gives the enum member name, which does not depend on culture. Sunday
        ' maps to "00" and Saturday to "06".
        Select Case Date.Now.DayOfWeek.ToString
            Case "Sunday"
                M_Week = "00"
            Case "Monday"
                M_Week = "01"
            Case "Tuesday"
                M_Week = "02"
            Case "Wednesday"
                M_Week = "03"
            Case "Thursday"
                M_Week = "04"
            Case "Friday"
                M_Week = "05"
            Case "Saturday"
                M_Week = "06"
        End Select
        retString += M_Week


        Return retString
    End Function

    ''' <summary>
    ''' Builds a read request for Length words starting at the address in Initial. It sends the
    ''' request, waits up to 200 ms and reports the outcome only through events. ReadHR and ReadCIO
    ''' differ from this method only in the byte placed before the address ("B2" and "B0" instead of
    ''' "82").
    ''' </summary>
    Public Sub ReadDM(ByVal Initial As String, ByVal Length As Integer)
        Dim w_count As Integer
        Dim w_byte_count As Integer = 0
        Dim SendBuffer(17) As Byte
        Dim w_byte_string As String
        Dim W_CommandWord As String = ""
        Dim RecvBuffer() As Byte = New Byte(1024) {}
        Dim hx_pre As String
        Dim ln_pre As String
        Dim ln_post As String = ""
        ' Initial must be a numeric string. For example, "100" gives Hex = "64", which is padded
        ' to "0064". A non-numeric string throws here, before anything is sent. A value above
        ' 65535 gives more than four hex digits, and the Case Else keeps them all.
        hx_pre = Hex(Initial)
        ln_pre = Hex(Length)

        Select Case hx_pre.Length
            Case 0
                hx_pre = "0000"
            Case 1
                hx_pre = "000" & hx_pre
            Case 2
                hx_pre = "00" & hx_pre
            Case 3
                hx_pre = "0" & hx_pre
            Case Else
                hx_pre = hx_pre
        End Select

        ' Length is padded to four hex digits, so 10 becomes "000A".
        ln_post = ln_pre
        While ln_post.Length < 4
            ln_post = ln_post.Insert(0, "0")
        End While
        ' With a four-digit address the request is always 36 hex characters. The address is
        ' followed by "00", then the word count.
        W_CommandWord = "80000201C80001030000" & "01" & "01" & "82" & hx_pre & "00" & ln_post

        w_count = Len(W_CommandWord)

        ReDim SendBuffer((w_count - 2) / 2)

        For X = 1 To w_count Step 2
            w_byte_string = Mid(W_CommandWord, X, 2)
            SendBuffer(w_byte_count) = Val("&H" & w_byte_string)
            w_byte_count = w_byte_count + 1
        Next

        If Not Ethernet_Socket Is Nothing Then
            Dim Count As Integer
            ' Stale datagrams are dropped before the send, so the next datagram received is
            ' treated as this request's reply.
            Discard_Pending_Replies()
            Ethernet_Socket.SendTo(SendBuffer, Remote_IPEndPoint)
            ' A receive that gets no datagram within 200 ms throws a SocketException. The Catch
            ' turns it into GotError.
            Ethernet_Socket.ReceiveTimeout = 200
            Try
                Count = Ethernet_Socket.ReceiveFrom(RecvBuffer, Reply_EndPoint)
                ' ReadDone comes before AfterReadDone, and both are raised on the calling thread
                ' before ReadDM returns.
                RaiseEvent ReadDone(Initial, Socket_Received_Data(RecvBuffer, Count))
                RaiseEvent AfterReadDone(Initial)
            Catch ex As Exception
                RaiseEvent GotError(Initial)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Builds a write request for the address and word count, followed by the values. It waits up
    ''' to 200 ms for any reply and then raises AfterWriteDone or GotError.
    ''' </summary>
    Public Sub WriteDM(ByVal Initial As String, ByVal Length As Integer, ByVal Values() As Integer)
        Dim w_count As Integer
        Dim w_byte_count As Integer = 0
        Dim SendBuffer(17) As Byte
        Dim w_byte_string As String
        Dim W_CommandWord As String = ""
        Dim RecvBuffer() As Byte = New Byte(1024) {}
        Dim hx_pre As String
        Dim ln_pre As String
        Dim ln_post As String = ""
        Dim value_temp() As String
        Dim value_string As String = Nothing
        hx_pre = Hex(Initial)
        ln_pre = Hex(Length)

        Select Case hx_pre.Length
            Case 0
                hx_pre = "0000"
            Case 1
                hx_pre = "000" & hx_pre
            Case 2
                hx_pre = "00" & hx_pre
            Case 3
                hx_pre = "0" & hx_pre
            Case Else
                hx_pre = hx_pre
        End Select

        ln_post = ln_pre

        While ln_post.Length < 4
            ln_post = ln_post.Insert(0, "0")
        End While

        ' Arrays are passed by reference, so the clamping below changes the caller's Values array
        ' itself.
        ReDim value_temp(Values.GetUpperBound(0))

        ' Each value is clamped to 0–9999 and padded to four decimal digits. Those digits are then
        ' read as hex, one digit per nibble. For example, 1234 is sent as bytes 12 34, 45 as 00
        ' 45, and 12000 is clamped to 9999 and sent as 99 99. An empty array adds no data.
        For X = 0 To Values.GetUpperBound(0)
            If Values(X) > 9999 Then Values(X) = 9999
            If Values(X) < 0 Then Values(X) = 0
            value_temp(X) = Values(X).ToString
            While value_temp(X).Length < 4
                value_temp(X) = value_temp(X).Insert(0, "0")
            End While
            value_string = value_string + value_temp(X)
        Next

        ' The word count sent comes from Length, not from how many values were supplied. The two
        ' can differ, and the request then carries Values.Length words of data regardless.
        W_CommandWord = "80000201C80001030000" & "01" & "02" & "82" & hx_pre & "00" & ln_post & value_string

        w_count = Len(W_CommandWord)

        ' Each value adds four hex characters, so n values give 36 + 4n characters and 18 + 2n
        ' bytes. For n = 2 the upper bound is (44 - 2) / 2 = 21, which is 22 bytes.
        ReDim SendBuffer((w_count - 2) / 2)

        For X = 1 To w_count Step 2
            w_byte_string = Mid(W_CommandWord, X, 2)
            SendBuffer(w_byte_count) = Val("&H" & w_byte_string)
            w_byte_count = w_byte_count + 1
        Next

        If Not Ethernet_Socket Is Nothing Then
            Dim Count As Integer
            ' No queued datagrams are discarded before a write, so a late reply to an earlier
            ' request can be accepted as this write's reply.
            Ethernet_Socket.SendTo(SendBuffer, Remote_IPEndPoint)
            Ethernet_Socket.ReceiveTimeout = 200
            Try
                Count = Ethernet_Socket.ReceiveFrom(RecvBuffer, Reply_EndPoint)
                ' The reply's contents are not examined, so any datagram within the timeout counts
                ' as a completed write.
                RaiseEvent AfterWriteDone(Initial)
            Catch ex As Exception
                RaiseEvent GotError(Initial)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Identical to ReadDM apart from "B2" in the command word. It discards queued datagrams, waits
    ''' up to 200 ms and reports through ReadDone, AfterReadDone or GotError.
    ''' </summary>
    Public Sub ReadHR(ByVal Initial As String, ByVal Length As Integer)
        Dim w_count As Integer
        Dim w_byte_count As Integer = 0
        Dim SendBuffer(17) As Byte
        Dim w_byte_string As String
        Dim W_CommandWord As String = ""
        Dim RecvBuffer() As Byte = New Byte(1024) {}
        Dim hx_pre As String
        Dim ln_pre As String
        Dim ln_post As String = ""
        hx_pre = Hex(Initial)
        ln_pre = Hex(Length)

        Select Case hx_pre.Length
            Case 0
                hx_pre = "0000"
            Case 1
                hx_pre = "000" & hx_pre
            Case 2
                hx_pre = "00" & hx_pre
            Case 3
                hx_pre = "0" & hx_pre
            Case Else
                hx_pre = hx_pre
        End Select

        ln_post = ln_pre
        While ln_post.Length < 4
            ln_post = ln_post.Insert(0, "0")
        End While
        W_CommandWord = "80000201C80001030000" & "01" & "01" & "B2" & hx_pre & "00" & ln_post

        w_count = Len(W_CommandWord)

        ReDim SendBuffer((w_count - 2) / 2)

        For X = 1 To w_count Step 2
            w_byte_string = Mid(W_CommandWord, X, 2)
            SendBuffer(w_byte_count) = Val("&H" & w_byte_string)
            w_byte_count = w_byte_count + 1
        Next

        If Not Ethernet_Socket Is Nothing Then
            Dim Count As Integer
            Discard_Pending_Replies()
            Ethernet_Socket.SendTo(SendBuffer, Remote_IPEndPoint)
            Ethernet_Socket.ReceiveTimeout = 200
            Try
                Count = Ethernet_Socket.ReceiveFrom(RecvBuffer, Reply_EndPoint)
                RaiseEvent ReadDone(Initial, Socket_Received_Data(RecvBuffer, Count))
                RaiseEvent AfterReadDone(Initial)
            Catch ex As Exception
                RaiseEvent GotError(Initial)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Identical to WriteDM apart from "B2" in the command word. Values are clamped in the caller's
    ''' array and encoded as four decimal digits per word.
    ''' </summary>
    Public Sub WriteHR(ByVal Initial As String, ByVal Length As Integer, ByVal Values() As Integer)
        Dim w_count As Integer
        Dim w_byte_count As Integer = 0
        Dim SendBuffer(17) As Byte
        Dim w_byte_string As String
        Dim W_CommandWord As String = ""
        Dim RecvBuffer() As Byte = New Byte(1024) {}
        Dim hx_pre As String
        Dim ln_pre As String
        Dim ln_post As String = ""
        Dim value_temp() As String
        Dim value_string As String = Nothing
        hx_pre = Hex(Initial)
        ln_pre = Hex(Length)

        Select Case hx_pre.Length
            Case 0
                hx_pre = "0000"
            Case 1
                hx_pre = "000" & hx_pre
            Case 2
                hx_pre = "00" & hx_pre
            Case 3
                hx_pre = "0" & hx_pre
            Case Else
                hx_pre = hx_pre
        End Select

        ln_post = ln_pre

        While ln_post.Length < 4
            ln_post = ln_post.Insert(0, "0")
        End While

        ReDim value_temp(Values.GetUpperBound(0))

        For X = 0 To Values.GetUpperBound(0)
            If Values(X) > 9999 Then Values(X) = 9999
            If Values(X) < 0 Then Values(X) = 0
            value_temp(X) = Values(X).ToString
            While value_temp(X).Length < 4
                value_temp(X) = value_temp(X).Insert(0, "0")
            End While
            value_string = value_string + value_temp(X)
        Next

        ' The value words follow the word count directly, in array order.
        W_CommandWord = "80000201C80001030000" & "01" & "02" & "B2" & hx_pre & "00" & ln_post & value_string

        w_count = Len(W_CommandWord)

        ReDim SendBuffer((w_count - 2) / 2)

        For X = 1 To w_count Step 2
            w_byte_string = Mid(W_CommandWord, X, 2)
            SendBuffer(w_byte_count) = Val("&H" & w_byte_string)
            w_byte_count = w_byte_count + 1
        Next

        If Not Ethernet_Socket Is Nothing Then
            Dim Count As Integer
            Ethernet_Socket.SendTo(SendBuffer, Remote_IPEndPoint)
            Ethernet_Socket.ReceiveTimeout = 200
            Try
                Count = Ethernet_Socket.ReceiveFrom(RecvBuffer, Reply_EndPoint)
                RaiseEvent AfterWriteDone(Initial)
            Catch ex As Exception
                RaiseEvent GotError(Initial)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Appends DateString unchanged to the fixed header and the "0702" command. Each pair of
    ''' characters becomes one byte, so DateString should be an even number of hex digits. The
    ''' 14-digit string GetCurrentDateTime builds has that form. Unlike the other methods, this one
    ''' does not check the socket for Nothing and does not discard queued datagrams.
    ''' </summary>
    Public Sub WriteClock(ByVal DateString As String)
        Dim w_count As Integer
        Dim w_byte_count As Integer = 0
        Dim SendBuffer(17) As Byte
        Dim w_byte_string As String
        Dim W_CommandWord As String = ""
        Dim RecvBuffer() As Byte = New Byte(1024) {}

        W_CommandWord = "80000201C80001030000" & "0702" & DateString
        w_count = Len(W_CommandWord)

        ReDim SendBuffer((w_count - 2) / 2)

        For X = 1 To w_count Step 2
            w_byte_string = Mid(W_CommandWord, X, 2)
            SendBuffer(w_byte_count) = Val("&H" & w_byte_string)
            w_byte_count = w_byte_count + 1
        Next

        Ethernet_Socket.SendTo(SendBuffer, Remote_IPEndPoint)
        ' Nothing is caught here. This waits up to 200 ms for a reply, and a timeout exception
        ' goes to the caller, as does a reply whose FINS end code (bytes 12 and 13) is not normal completion.
        Ethernet_Socket.ReceiveTimeout = 200
        Ethernet_Socket.ReceiveFrom(RecvBuffer, Reply_EndPoint)
        ' The masks clear the top bit of byte 12 and the top two bits of byte 13, so those bits
        ' alone do not make the write fail. A reply shorter than 14 bytes leaves zeros in those
        ' positions, because RecvBuffer is newly allocated on each call.
        If (RecvBuffer(12) And &H7F) <> 0 Or (RecvBuffer(13) And &H3F) <> 0 Then Throw New Exception("Clock write failed, FINS end code " & RecvBuffer(12).ToString("X2") & RecvBuffer(13).ToString("X2"))

        ' Raised only after the end code check passes.
        RaiseEvent ClockWriteDone()

    End Sub


    ''' <summary>
    ''' Identical to ReadDM apart from "B0" in the command word. The same discard, 200 ms timeout
    ''' and event sequence apply.
    ''' </summary>
    Public Sub ReadCIO(ByVal Initial As String, ByVal Length As Integer)
        Dim w_count As Integer
        Dim w_byte_count As Integer = 0
        Dim SendBuffer(17) As Byte
        Dim w_byte_string As String
        Dim W_CommandWord As String = ""
        Dim RecvBuffer() As Byte = New Byte(1024) {}
        Dim hx_pre As String
        Dim ln_pre As String
        Dim ln_post As String = ""
        hx_pre = Hex(Initial)
        ln_pre = Hex(Length)

        Select Case hx_pre.Length
            Case 0
                hx_pre = "0000"
            Case 1
                hx_pre = "000" & hx_pre
            Case 2
                hx_pre = "00" & hx_pre
            Case 3
                hx_pre = "0" & hx_pre
            Case Else
                hx_pre = hx_pre
        End Select

        ln_post = ln_pre
        While ln_post.Length < 4
            ln_post = ln_post.Insert(0, "0")
        End While
        W_CommandWord = "80000201C80001030000" & "01" & "01" & "B0" & hx_pre & "00" & ln_post

        w_count = Len(W_CommandWord)

        ReDim SendBuffer((w_count - 2) / 2)

        For X = 1 To w_count Step 2
            w_byte_string = Mid(W_CommandWord, X, 2)
            SendBuffer(w_byte_count) = Val("&H" & w_byte_string)
            w_byte_count = w_byte_count + 1
        Next

        If Not Ethernet_Socket Is Nothing Then
            Dim Count As Integer
            Discard_Pending_Replies()
            Ethernet_Socket.SendTo(SendBuffer, Remote_IPEndPoint)
            Ethernet_Socket.ReceiveTimeout = 200
            Try
                Count = Ethernet_Socket.ReceiveFrom(RecvBuffer, Reply_EndPoint)
                RaiseEvent ReadDone(Initial, Socket_Received_Data(RecvBuffer, Count))
                RaiseEvent AfterReadDone(Initial)
            Catch ex As Exception
                RaiseEvent GotError(Initial)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Identical to WriteDM apart from "B0" in the command word. The write also skips the discard
    ''' and accepts any datagram as its reply.
    ''' </summary>
    Public Sub WriteCIO(ByVal Initial As String, ByVal Length As Integer, ByVal Values() As Integer)
        Dim w_count As Integer
        Dim w_byte_count As Integer = 0
        Dim SendBuffer(17) As Byte
        Dim w_byte_string As String
        Dim W_CommandWord As String = ""
        Dim RecvBuffer() As Byte = New Byte(1024) {}
        Dim hx_pre As String
        Dim ln_pre As String
        Dim ln_post As String = ""
        Dim value_temp() As String
        Dim value_string As String = Nothing
        hx_pre = Hex(Initial)
        ln_pre = Hex(Length)

        Select Case hx_pre.Length
            Case 0
                hx_pre = "0000"
            Case 1
                hx_pre = "000" & hx_pre
            Case 2
                hx_pre = "00" & hx_pre
            Case 3
                hx_pre = "0" & hx_pre
            Case Else
                hx_pre = hx_pre
        End Select

        ln_post = ln_pre

        While ln_post.Length < 4
            ln_post = ln_post.Insert(0, "0")
        End While

        ReDim value_temp(Values.GetUpperBound(0))

        For X = 0 To Values.GetUpperBound(0)
            If Values(X) > 9999 Then Values(X) = 9999
            If Values(X) < 0 Then Values(X) = 0
            value_temp(X) = Values(X).ToString
            While value_temp(X).Length < 4
                value_temp(X) = value_temp(X).Insert(0, "0")
            End While
            value_string = value_string + value_temp(X)
        Next

        W_CommandWord = "80000201C80001030000" & "01" & "02" & "B0" & hx_pre & "00" & ln_post & value_string

        w_count = Len(W_CommandWord)

        ReDim SendBuffer((w_count - 2) / 2)

        For X = 1 To w_count Step 2
            w_byte_string = Mid(W_CommandWord, X, 2)
            SendBuffer(w_byte_count) = Val("&H" & w_byte_string)
            w_byte_count = w_byte_count + 1
        Next

        If Not Ethernet_Socket Is Nothing Then
            Dim Count As Integer
            Ethernet_Socket.SendTo(SendBuffer, Remote_IPEndPoint)
            Ethernet_Socket.ReceiveTimeout = 200
            Try
                Count = Ethernet_Socket.ReceiveFrom(RecvBuffer, Reply_EndPoint)
                RaiseEvent AfterWriteDone(Initial)
            Catch ex As Exception
                RaiseEvent GotError(Initial)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Sends the "0701" command and returns only the first four-character word of the reply
    ''' payload. That word is reply bytes 14 and 15 as hex. Nothing is caught, so a send failure or
    ''' a 200 ms timeout reaches the caller as an exception. A reply of 14 bytes or fewer gives
    ''' Nothing.
    ''' </summary>
    Public Function ReadClock() As String

        Dim w_count As Integer
        Dim w_byte_count As Integer = 0
        Dim SendBuffer(17) As Byte
        Dim w_byte_string As String
        Dim W_CommandWord As String = ""
        Dim RecvBuffer() As Byte = New Byte(1024) {}
        Dim Count As Integer

        W_CommandWord = "80000201C80001030000" & "0701"
        w_count = Len(W_CommandWord)

        ReDim SendBuffer((w_count - 2) / 2)

        For X = 1 To w_count Step 2
            w_byte_string = Mid(W_CommandWord, X, 2)
            SendBuffer(w_byte_count) = Val("&H" & w_byte_string)
            w_byte_count = w_byte_count + 1
        Next

        Discard_Pending_Replies()
        Ethernet_Socket.SendTo(SendBuffer, Remote_IPEndPoint)
        Ethernet_Socket.ReceiveTimeout = 200
        Count = Ethernet_Socket.ReceiveFrom(RecvBuffer, Reply_EndPoint)
        ' Socket_Received_Data always returns at least one slot, so index 0 exists even for an
        ' empty payload.
        Return Socket_Received_Data(RecvBuffer, Count)(0)
    End Function

    ''' <summary>
    ''' Turns the first RX_Count received bytes into two-digit uppercase hex. Bytes before index 14
    ''' are skipped, and the rest is split into four-character words. ReadDM, ReadHR, ReadCIO and
    ''' ReadClock all pass their replies through here.
    ''' </summary>
    Private Function Socket_Received_Data(ByVal RX_Data As Byte(), ByVal RX_Count As Integer) As String()
        Dim i, strt, Counter As Integer
        Dim Hold_var1 As String
        Dim Hold_String As String = ""
        ' Static locals in an instance method keep one copy per instance, reused across calls.
        ' Both arrays are cleared first so that entries from a longer earlier reply cannot leak
        ' into this result.
        Static Byte_Read As Byte() = New Byte(1024) {}
        Static tmp_string As String() = New String(1024) {}
        Dim Hold_String2 As String
        Dim Counter2 As Integer
        Dim RET_String() As String
        Array.Clear(Byte_Read, 0, Byte_Read.Length)
        Array.Clear(tmp_string, 0, tmp_string.Length)

        ' tmp_string is one-based: tmp_string(i) holds RX_Data(i - 1) as hex, so tmp_string(15) is
        ' the byte at zero-based index 14.
        For i = 1 To RX_Count
            Byte_Read(i) = Val(CStr(RX_Data(i - 1)))
            Hold_var1 = Hex(Byte_Read(i))
            If Len(Hold_var1) < 2 Then Hold_var1 = "0" & Hold_var1
            tmp_string(i) = Hold_var1
            Hold_String = Hold_String & Hold_var1
        Next

        Hold_String2 = ""
        ' Blocks of 20 starting at 15 are contiguous (15–34, 35–54 and so on), so together they
        ' cover every byte from index 15 up to RX_Count. Cleared entries past RX_Count are Nothing
        ' and add no text. For example, RX_Count = 18 runs one block, and only entries 15–18
        ' contribute, giving 8 hex characters.
        For strt = 15 To RX_Count Step 20
            Dim Temp_converted_string As String = ""

            For Counter = 0 To 19
                Temp_converted_string = Temp_converted_string & tmp_string(strt + Counter)
            Next
            Hold_String2 = Hold_String2 & Temp_converted_string
        Next

        Counter2 = 0
        ' The upper bound is (length - 1) \ 4, so there is one slot per word and a shorter last
        ' word gets its own slot. An empty payload gives one slot, which stays Nothing.
        ReDim RET_String((Hold_String2.Length - 1) \ 4)
        ' Eight characters give two words. If the payload has an odd number of bytes, the last
        ' word has two characters.
        For Counter = 0 To Hold_String2.Length - 1 Step 4
            RET_String(Counter2) = Hold_String2.Substring(Counter, Math.Min(4, Hold_String2.Length - Counter))
            Counter2 += 1
        Next

        Return RET_String
    End Function
End Class

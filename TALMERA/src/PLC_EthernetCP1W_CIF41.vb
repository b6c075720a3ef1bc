''' <summary>
''' Talks to a PLC over UDP port 9600 by building each request as a hex string, converting it to
''' bytes, and blocking up to 200 ms for one reply datagram. Every memory read or write sends the
''' same 20-character header, then a command, an area code, a four-digit hex address, 00 and a
''' four-digit hex word count. The write methods also append their values as four decimal digits
''' each. All calls share the one socket created in the constructor, and each send is preceded by
''' DiscardPendingReplies so that a late reply to an earlier request is not read as the answer. Read
''' results reach callers through ReadDone as four-hex-digit word strings cut from the reply by
''' Socket_Received_Data, and failures in the receive step raise GotError, all before the method
''' returns; the clock methods and TestConnectionDM return or throw instead.
''' </summary>
Public Class PLC_EthernetCP1W_CIF41

    '---------------------------------------------------------
    'CIF41 is a ethernet module card for CP1W PLC series.
    'However, ethernet card for CJ2 series have also similar protocol.
    '---------------------------------------------------------

    Private Remote_IP As System.Net.IPAddress
    Private Local_IP As System.Net.IPAddress
    ''' <summary>
    ''' Destination of every SendTo; the port is fixed at 9600 in SetUDP.
    ''' </summary>
    Private Remote_IPEndPoint As System.Net.IPEndPoint
    Private Reply_EndPoint As System.Net.EndPoint
    ''' <summary>
    ''' Only its AddressFamily is used, to choose the socket's family; the socket is never bound to
    ''' it, so the first SendTo binds the socket to a port chosen by the system.
    ''' </summary>
    Private Local_IPEndPoint As System.Net.IPEndPoint
    ''' <summary>
    ''' Shared by every request; each call sends one datagram and then blocks for one reply, so
    ''' replies are paired with requests only by order and by the draining done before each send.
    ''' </summary>
    Private Ethernet_Socket As System.Net.Sockets.Socket

#Region "Events"
    Public Event WriteDone() 'record was written
    Public Event ClockWriteDone() 'PLC clock was written
    ''' <summary>
    ''' Raised with the caller's Initial as soon as any datagram arrives after a write; the reply's
    ''' content is not examined.
    ''' </summary>
    Public Event AfterWriteDone(Initial As String)

    ''' <summary>
    ''' values holds one four-hex-digit string per word from the reply's data part, e.g. {"0057",
    ''' "1234"}.
    ''' </summary>
    Public Event ReadDone(Initial As String, values As String()) 'record location was read
    ''' <summary>
    ''' Raised right after ReadDone has returned, on the same thread and with the same Initial.
    ''' </summary>
    Public Event AfterReadDone(Initial As String)

    ''' <summary>
    ''' Raised with Initial when anything in the receive step throws: a 200 ms timeout, a data part
    ''' that cannot be cut into whole four-digit words, or an exception from a ReadDone or
    ''' AfterReadDone handler, because those handlers run inside the same Try.
    ''' </summary>
    Public Event GotError(Intitial As String)

#End Region

    ''' <summary>
    ''' IPAddress.Parse throws FormatException for text that is not an address, so a bad LocalIP or
    ''' PLCIP makes construction fail.
    ''' </summary>
    Sub New(LocalIP As String, PLCIP As String)
        SetUDP(LocalIP, PLCIP)
    End Sub

    'Setup local + PLC information
    Private Sub SetUDP(LocalIP As String, PLCIP As String)
        Local_IP = System.Net.IPAddress.Parse(LocalIP)
        Remote_IP = System.Net.IPAddress.Parse(PLCIP)

        Remote_IPEndPoint = New System.Net.IPEndPoint(Remote_IP, 9600)
        Local_IPEndPoint = New System.Net.IPEndPoint(Local_IP, 9600)

        ' The family of LocalIP decides IPv4 or IPv6 for the socket, so PLCIP must be of the same
        ' family or SendTo fails.
        Ethernet_Socket = New System.Net.Sockets.Socket(Local_IPEndPoint.AddressFamily, Net.Sockets.SocketType.Dgram, Net.Sockets.ProtocolType.Udp)
        ' Replies are received into Reply_EndPoint, so a reply's sender does not change where later sends go.
        Reply_EndPoint = New System.Net.IPEndPoint(Local_IP, 0)

    End Sub


    ''' <summary>
    ''' Sends the frame ReadDM would build for address 0 and count 1, and returns True as soon as
    ''' any datagram arrives within 200 ms; the reply's bytes are not checked. SendTo sits outside
    ''' the Try, so a send failure throws to the caller and does not return False.
    ''' </summary>
    Public Function TestConnectionDM() As Boolean
        Dim DM_Address As String = "0000"
        Dim IncomingDataCount As Integer = 1
        Dim DataArrayPosition As Integer = 0
        Dim FrameByteArray(17) As Byte
        Dim tmp_tring As String
        Dim FrameCurrentHexString As String = ""
        Dim FrameEndConstantString As String = ""
        Dim IncomingByteArray(1024) As Byte
        Dim IncomingDataString As String
        Dim MyResult As Boolean

        ' Hex applied to a string converts it as a number first, so "0000" becomes "0" and is
        ' padded back to "0000" below.
        DM_Address = Hex(DM_Address) 'DM address converted into Hex format
        Dim IncomingDataCountHex As String = Hex(IncomingDataCount) 'Incoming Data Length converted into Hex
        FrameEndConstantString = "80000300650000FB0004"
        FrameCurrentHexString = IncomingDataCountHex
        Dim i1 As Integer
        If DM_Address.Length = 0 Then DM_Address = "0000"
        If DM_Address.Length = 1 Then DM_Address = "000" + DM_Address
        If DM_Address.Length = 2 Then DM_Address = "00" + DM_Address
        If DM_Address.Length = 3 Then DM_Address = "0" + DM_Address
        While (FrameCurrentHexString.Length < 4)

            FrameCurrentHexString = FrameCurrentHexString.Insert(0, "0")
        End While
        ' This gives 36 hex characters: the 20-character header, 010182, address 0000, 00 and
        ' count 0001.
        IncomingDataString = FrameEndConstantString + "010182" + DM_Address + "00" + FrameCurrentHexString
        i1 = Len(IncomingDataString) 'Frame Data Array  length
        ' (36 - 2) / 2 = 17, so the array holds 18 bytes, one per hex pair.
        ReDim FrameByteArray(((i1 - 2) / 2))
        For j As Integer = 1 To i1 Step 2
            tmp_tring = Mid(IncomingDataString, j, 2)

            'used to add conversions vales to byteframe Array
            FrameByteArray(DataArrayPosition) = CType(Val("&H" & tmp_tring), Byte)
            DataArrayPosition = DataArrayPosition + 1

        Next
        If Ethernet_Socket Is Nothing = False Then
            DiscardPendingReplies(IncomingByteArray)
            Ethernet_Socket.SendTo(FrameByteArray, Remote_IPEndPoint)
            Ethernet_Socket.ReceiveTimeout = 200
            Try
                ' ReceiveFrom throws a SocketException once the 200 ms timeout passes, and that is
                ' what turns a silent PLC into False.
                Ethernet_Socket.ReceiveFrom(IncomingByteArray, Reply_EndPoint)
                MyResult = True
            Catch ex As Exception
                MyResult = False
            End Try
        Else
            MyResult = False
        End If

        Return MyResult

    End Function

    ''' <summary>
    ''' Builds a 14-digit string of two-digit year, month, day, hour, minute and second, followed by
    ''' the day of the week from 00 for Sunday to 06 for Saturday. Each field is zero-padded, so
    ''' 9:05:07 on a Wednesday ends in 09050703.
    ''' </summary>
    Private Function GetCurrentDateTime() As String

        Dim tmp_year As String = ""
        Dim tmp_month As String = ""
        Dim tmp_day As String = ""
        Dim tmp_hour As String = ""
        Dim tmp_minute As String = ""
        Dim tmp_second As String = ""
        Dim tmp_dayinweek As String = ""
        Dim tmp_dayinweek_twodigit As String = ""
        Dim FinalDateString As String

        ' Substring(2, 2) keeps the last two digits of the four-digit year.
        tmp_year = Date.Now.Year.ToString.Substring(2, 2)
        'YY-MM
        If Date.Now.Month.ToString.Length = 2 Then
            tmp_month = Date.Now.Month.ToString
        Else
            tmp_month = "0" + Date.Now.Month.ToString
        End If
        'DD
        If Date.Now.Day.ToString.Length = 2 Then
            tmp_day = Date.Now.Day.ToString
        Else
            tmp_day = "0" + Date.Now.Day.ToString
        End If
        'HH
        tmp_hour = Date.Now.Hour.ToString
        If Date.Now.Hour.ToString.Length = 2 Then
            tmp_hour = Date.Now.Hour.ToString
        Else
            tmp_hour = "0" + Date.Now.Hour.ToString
        End If
        'MM
        tmp_minute = Date.Now.Minute.ToString
        If Date.Now.Minute.ToString.Length = 2 Then
            tmp_minute = Date.Now.Minute.ToString
        Else
            tmp_minute = "0" + Date.Now.Minute.ToString
        End If
        'SS
        tmp_second = Date.Now.Second.ToString
        If Date.Now.Second.ToString.Length = 2 Then
            tmp_second = Date.Now.Second.ToString
        Else
            tmp_second = "0" + Date.Now.Second.ToString
        End If

        ' DayOfWeek.ToString returns the enum member's English name whatever the culture, and all
        ' seven members have a case, so one branch always sets the value.
        Select Case Date.Now.DayOfWeek.ToString
            Case "Sunday"
                tmp_dayinweek_twodigit = "00"
            Case "Monday"
                tmp_dayinweek_twodigit = "01"
            Case "Tuesday"
                tmp_dayinweek_twodigit = "02"
            Case "Wednesday"
                tmp_dayinweek_twodigit = "03"
            Case "Thursday"
                tmp_dayinweek_twodigit = "04"
            Case "Friday"
                tmp_dayinweek_twodigit = "05"
            Case "Saturday"
                tmp_dayinweek_twodigit = "06"
        End Select

        ' If this string is passed to WriteClock, each digit pair becomes one byte, so minute 05
        ' goes out as byte 0x05 and the digits are sent in BCD form.
        FinalDateString = tmp_year + tmp_month + tmp_day + tmp_hour + tmp_minute + tmp_second + tmp_dayinweek_twodigit

        Return FinalDateString

    End Function
    ''' <summary>
    ''' Reads Length words from decimal address Initial and reports them through ReadDone and then
    ''' AfterReadDone, or through GotError on a timeout. The call blocks for up to 200 ms and raises
    ''' its events before it returns. Nothing is raised when the socket is Nothing.
    ''' </summary>
    Public Sub ReadDM(Initial As String, Length As Integer)
        Dim DM_Address As String = Initial
        Dim IncomingDataCount As Integer = Length
        Dim DataArrayPosition As Integer = 0
        Dim FrameByteArray(17) As Byte
        Dim tmp_tring As String
        Dim FrameCurrentHexString As String = ""
        Dim FrameEndConstantString As String = ""
        Dim IncomingByteArray(1024) As Byte
        Dim IncomingDataString As String

        ' Initial must be a decimal number: "100" becomes "64" and is padded to "0064". The
        ' four-digit padding covers addresses up to 65535.
        DM_Address = Hex(DM_Address) 'DM address converted into Hex format
        Dim IncomingDataCountHex As String = Hex(IncomingDataCount) 'Incoming Data Length converted into Hex
        FrameEndConstantString = "80000300650000FB0004"
        ' A Length of 10 gives "A", which the loop below pads to "000A".
        FrameCurrentHexString = IncomingDataCountHex
        Dim i1 As Integer
        If DM_Address.Length = 0 Then DM_Address = "0000"
        If DM_Address.Length = 1 Then DM_Address = "000" + DM_Address
        If DM_Address.Length = 2 Then DM_Address = "00" + DM_Address
        If DM_Address.Length = 3 Then DM_Address = "0" + DM_Address
        While (FrameCurrentHexString.Length < 4)

            FrameCurrentHexString = FrameCurrentHexString.Insert(0, "0")
        End While
        ' The layout is header, 0101 for a read, 82 as the area code that sets these DM methods
        ' apart from HR (B2) and CIO (B0), four address digits, 00, then four count digits.
        IncomingDataString = FrameEndConstantString + "010182" + DM_Address + "00" + FrameCurrentHexString
        i1 = Len(IncomingDataString) 'Frame Data Array  length
        ' Every read and write frame has an even number of characters, so the division is exact;
        ' for the 36-character read it gives 17, which is 18 bytes.
        ReDim FrameByteArray(((i1 - 2) / 2))
        For j As Integer = 1 To i1 Step 2
            tmp_tring = Mid(IncomingDataString, j, 2)

            'used to add conversions vales to byteframe Array
            FrameByteArray(DataArrayPosition) = CType(Val("&H" & tmp_tring), Byte)
            DataArrayPosition = DataArrayPosition + 1

        Next
        If Ethernet_Socket Is Nothing = False Then
            ' Draining first makes sure the ReceiveFrom below reads the answer to this request and
            ' not a late reply to an earlier one.
            DiscardPendingReplies(IncomingByteArray)
            Ethernet_Socket.SendTo(FrameByteArray, Remote_IPEndPoint)
            Ethernet_Socket.ReceiveTimeout = 200
            Try
                ' tmp_length is the reply's byte count, and it limits how much of the 1025-byte
                ' buffer Socket_Received_Data reads.
                Dim tmp_length As Integer = Ethernet_Socket.ReceiveFrom(IncomingByteArray, Reply_EndPoint)
                RaiseEvent ReadDone(Initial, Socket_Received_Data(IncomingByteArray, tmp_length))
                RaiseEvent AfterReadDone(Initial)
            Catch ex As Exception
                RaiseEvent GotError(Initial)

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Writes Values starting at address Initial, with Length sent as the word count. Every element
    ''' of Values is appended whatever Length is, so the count and the data agree only when Length
    ''' equals Values.Length. The clamping below changes the caller's array in place.
    ''' </summary>
    Public Sub WriteDM(Initial As String, Length As Integer, Values() As Integer)
        'Convert variables into Hex
        Dim DM_Address As String = Initial
        Dim IncomingDataCount As Integer = Length
        Dim DataArrayPosition As Integer = 0
        Dim FrameByteArray(17) As Byte
        Dim tmp_tring As String
        Dim FrameCurrentHexString As String = ""
        Dim FrameEndConstantString As String = ""
        Dim IncomingByteArray(1024) As Byte
        Dim IncomingDataString As String
        ' Sized from Values, with one four-character string per value.
        Dim tmp_value_string_array(Values.GetUpperBound(0)) As String 'Used to store data value in text for conversion
        Dim text_values As String = Nothing

        DM_Address = Hex(DM_Address) 'DM address converted into Hex format
        Dim IncomingDataCountHex As String = Hex(IncomingDataCount) 'Incoming Data Length converted into Hex
        FrameEndConstantString = "80000300650000FB0004"
        FrameCurrentHexString = IncomingDataCountHex
        Dim i1 As Integer
        If DM_Address.Length = 0 Then DM_Address = "0000"
        If DM_Address.Length = 1 Then DM_Address = "000" + DM_Address
        If DM_Address.Length = 2 Then DM_Address = "00" + DM_Address
        If DM_Address.Length = 3 Then DM_Address = "0" + DM_Address
        While (FrameCurrentHexString.Length < 4)

            FrameCurrentHexString = FrameCurrentHexString.Insert(0, "0")
        End While
        'Original data values to text sections into case Hex content was less than 4

        For z As Integer = 0 To Values.GetUpperBound(0)
            ' Values are clamped to 0..9999 because each one is written as exactly four decimal
            ' digits; 12000 becomes 9999 and -5 becomes 0, in the caller's array as well.
            If (Values(z) > 9999) Then
                Values(z) = 9999
            End If
            If (Values(z) < 0) Then
                Values(z) = 0
            End If

            ' The decimal digits are later read as hex pairs, so 57 becomes "0057" and goes out as
            ' bytes 00 57, and 1234 goes out as 12 34.
            tmp_value_string_array(z) = Values(z).ToString

            While (tmp_value_string_array(z).Length < 4)
                tmp_value_string_array(z) = tmp_value_string_array(z).Insert(0, "0")
            End While

            text_values = text_values + tmp_value_string_array(z)
        Next

        ' 0102 takes the place of the read's 0101, and the values follow the count at four
        ' characters per word, which keeps the length even.
        IncomingDataString = FrameEndConstantString + "010282" + DM_Address + "00" + FrameCurrentHexString + text_values
        DiscardPendingReplies(IncomingByteArray)

        i1 = Len(IncomingDataString) 'Frame Data Array  length
        ReDim FrameByteArray(((i1 - 2) / 2))
        For j As Integer = 1 To i1 Step 2
            tmp_tring = Mid(IncomingDataString, j, 2)

            'used to add conversions vales to byteframe Array
            FrameByteArray(DataArrayPosition) = CType(Val("&H" & tmp_tring), Byte)
            DataArrayPosition = DataArrayPosition + 1

        Next
        If Ethernet_Socket Is Nothing = False Then
            Ethernet_Socket.SendTo(FrameByteArray, Remote_IPEndPoint)
            Ethernet_Socket.ReceiveTimeout = 200
            Try
                Dim tmp_length As Integer = Ethernet_Socket.ReceiveFrom(IncomingByteArray, Reply_EndPoint)
                ' Success here only means that some datagram arrived in time; the reply is not
                ' parsed.
                RaiseEvent AfterWriteDone(Initial)
            Catch ex As Exception
                RaiseEvent GotError(Initial)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Works the same way as ReadDM but uses area code B2. Its results arrive through the same
    ''' ReadDone event, so handlers shared between areas can tell calls apart only by Initial.
    ''' </summary>
    Public Sub ReadHR(Initial As String, Length As Integer)
        Dim DM_Address As String = Initial
        Dim IncomingDataCount As Integer = Length
        Dim DataArrayPosition As Integer = 0
        Dim FrameByteArray(17) As Byte
        Dim tmp_tring As String
        Dim FrameCurrentHexString As String = ""
        Dim FrameEndConstantString As String = ""
        Dim IncomingByteArray(1024) As Byte
        Dim IncomingDataString As String

        DM_Address = Hex(DM_Address) 'HR address converted into Hex format
        Dim IncomingDataCountHex As String = Hex(IncomingDataCount) 'Incoming Data Length converted into Hex
        FrameEndConstantString = "80000300650000FB0004"
        FrameCurrentHexString = IncomingDataCountHex
        Dim i1 As Integer
        If DM_Address.Length = 0 Then DM_Address = "0000"
        If DM_Address.Length = 1 Then DM_Address = "000" + DM_Address
        If DM_Address.Length = 2 Then DM_Address = "00" + DM_Address
        If DM_Address.Length = 3 Then DM_Address = "0" + DM_Address
        While (FrameCurrentHexString.Length < 4)

            FrameCurrentHexString = FrameCurrentHexString.Insert(0, "0")
        End While
        IncomingDataString = FrameEndConstantString + "0101B2" + DM_Address + "00" + FrameCurrentHexString
        DiscardPendingReplies(IncomingByteArray)
        i1 = Len(IncomingDataString) 'Frame Data Array  length
        ReDim FrameByteArray(((i1 - 2) / 2))
        For j As Integer = 1 To i1 Step 2
            tmp_tring = Mid(IncomingDataString, j, 2)

            'used to add conversions vales to byteframe Array
            FrameByteArray(DataArrayPosition) = CType(Val("&H" & tmp_tring), Byte)
            DataArrayPosition = DataArrayPosition + 1

        Next
        If Ethernet_Socket Is Nothing = False Then
            Ethernet_Socket.SendTo(FrameByteArray, Remote_IPEndPoint)
            Ethernet_Socket.ReceiveTimeout = 200
            Try
                Dim tmp_length As Integer = Ethernet_Socket.ReceiveFrom(IncomingByteArray, Reply_EndPoint)
                RaiseEvent ReadDone(Initial, Socket_Received_Data(IncomingByteArray, tmp_length))
                RaiseEvent AfterReadDone(Initial)
            Catch ex As Exception
                RaiseEvent GotError(Initial)

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Works the same way as WriteDM with area code B2, including the 0..9999 clamp applied to the
    ''' caller's array.
    ''' </summary>
    Public Sub WriteHR(Initial As String, Length As Integer, Values() As Integer)
        'Convert variables into Hex
        Dim DM_Address As String = Initial
        Dim IncomingDataCount As Integer = Length
        Dim DataArrayPosition As Integer = 0
        Dim FrameByteArray(17) As Byte
        Dim tmp_tring As String
        Dim FrameCurrentHexString As String = ""
        Dim FrameEndConstantString As String = ""
        Dim IncomingByteArray(1024) As Byte
        Dim IncomingDataString As String
        Dim tmp_value_string_array(Values.GetUpperBound(0)) As String 'Used to store data value in text for conversion
        Dim text_values As String = Nothing

        DM_Address = Hex(DM_Address) 'DM address converted into Hex format
        Dim IncomingDataCountHex As String = Hex(IncomingDataCount) 'Incoming Data Length converted into Hex


        FrameEndConstantString = "80000300650000FB0004"
        FrameCurrentHexString = IncomingDataCountHex
        Dim i1 As Integer
        If DM_Address.Length = 0 Then DM_Address = "0000"
        If DM_Address.Length = 1 Then DM_Address = "000" + DM_Address
        If DM_Address.Length = 2 Then DM_Address = "00" + DM_Address
        If DM_Address.Length = 3 Then DM_Address = "0" + DM_Address
        While (FrameCurrentHexString.Length < 4)

            FrameCurrentHexString = FrameCurrentHexString.Insert(0, "0")
        End While
        'Original data values to text sections into case Hex content was less than 4

        For z As Integer = 0 To Values.GetUpperBound(0)
            If (Values(z) > 9999) Then
                Values(z) = 9999
            End If
            If (Values(z) < 0) Then
                Values(z) = 0
            End If

            tmp_value_string_array(z) = Values(z).ToString

            While (tmp_value_string_array(z).Length < 4)
                tmp_value_string_array(z) = tmp_value_string_array(z).Insert(0, "0")
            End While

            text_values = text_values + tmp_value_string_array(z)
        Next

        IncomingDataString = FrameEndConstantString + "0102B2" + DM_Address + "00" + FrameCurrentHexString + text_values
        DiscardPendingReplies(IncomingByteArray)

        i1 = Len(IncomingDataString) 'Frame Data Array  length
        ReDim FrameByteArray(((i1 - 2) / 2))
        For j As Integer = 1 To i1 Step 2
            tmp_tring = Mid(IncomingDataString, j, 2)

            'used to add conversions vales to byteframe Array
            FrameByteArray(DataArrayPosition) = CType(Val("&H" & tmp_tring), Byte)
            DataArrayPosition = DataArrayPosition + 1

        Next
        If Ethernet_Socket Is Nothing = False Then
            Ethernet_Socket.SendTo(FrameByteArray, Remote_IPEndPoint)
            Ethernet_Socket.ReceiveTimeout = 200
            Try
                Dim tmp_length As Integer = Ethernet_Socket.ReceiveFrom(IncomingByteArray, Reply_EndPoint)
                RaiseEvent AfterWriteDone(Initial)
            Catch ex As Exception
                RaiseEvent GotError(Initial)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Sends 0702 followed by DateString read as hex digit pairs; a 14-digit string like the one
    ''' GetCurrentDateTime builds gives 38 characters and a 19-byte frame. DateString must have an
    ''' even number of hex digits for the pairs to line up.
    ''' </summary>
    Public Sub WriteClock(DateString As String)
        'Convert variables into Hex
        Dim DataArrayPosition As Integer = 0
        Dim FrameByteArray(17) As Byte
        Dim tmp_tring As String
        Dim FrameCurrentHexString As String = ""
        Dim FrameEndConstantString As String = ""
        Dim IncomingByteArray(1024) As Byte
        Dim IncomingDataString As String
        Dim IncomingDataLength As Integer

        ' Unlike the memory commands, this frame has no area, address or count; the date digits
        ' follow the command directly.
        IncomingDataString = "80000300650000FB0004" + "0702" + DateString

        IncomingDataLength = Len(IncomingDataString) 'Frame Data Array  length
        ReDim FrameByteArray(((IncomingDataLength - 2) / 2))
        For j As Integer = 1 To IncomingDataLength Step 2
            tmp_tring = Mid(IncomingDataString, j, 2)

            'used to add conversions vales to byteframe Array
            FrameByteArray(DataArrayPosition) = CType(Val("&H" & tmp_tring), Byte)
            DataArrayPosition = DataArrayPosition + 1

        Next
        ' There is no Nothing check and no Try here, so a send failure or a timeout throws to the
        ' caller. A reply whose FINS end code (bytes 12 and 13) is not normal completion also throws.
        DiscardPendingReplies(IncomingByteArray)
        Ethernet_Socket.SendTo(FrameByteArray, Remote_IPEndPoint)
        Ethernet_Socket.ReceiveTimeout = 200
        Ethernet_Socket.ReceiveFrom(IncomingByteArray, Reply_EndPoint)
        ' The masks clear bit 7 of byte 12 and bits 6 and 7 of byte 13 before the comparison with
        ' zero, so a reply with only those bits set still counts as a success.
        If (IncomingByteArray(12) And &H7F) <> 0 Or (IncomingByteArray(13) And &H3F) <> 0 Then Throw New Exception("Clock write failed, FINS end code " & IncomingByteArray(12).ToString("X2") & IncomingByteArray(13).ToString("X2"))

        'PLC Report: Write successful
        RaiseEvent ClockWriteDone()

    End Sub

    ''' <summary>
    ''' Works the same way as ReadDM with area code B0, reporting through the same events.
    ''' </summary>
    Public Sub ReadCIO(Initial As String, Length As Integer)
        Dim DM_Address As String = Initial
        Dim IncomingDataCount As Integer = Length
        Dim DataArrayPosition As Integer = 0
        Dim FrameByteArray(17) As Byte
        Dim tmp_tring As String
        Dim FrameCurrentHexString As String = ""
        Dim FrameEndConstantString As String = ""
        Dim IncomingByteArray(1024) As Byte
        Dim IncomingDataString As String

        DM_Address = Hex(DM_Address) 'CIO address converted into Hex format
        Dim IncomingDataCountHex As String = Hex(IncomingDataCount) 'Incoming Data Length converted into Hex
        FrameEndConstantString = "80000300650000FB0004"
        FrameCurrentHexString = IncomingDataCountHex
        Dim i1 As Integer
        If DM_Address.Length = 0 Then DM_Address = "0000"
        If DM_Address.Length = 1 Then DM_Address = "000" + DM_Address
        If DM_Address.Length = 2 Then DM_Address = "00" + DM_Address
        If DM_Address.Length = 3 Then DM_Address = "0" + DM_Address
        While (FrameCurrentHexString.Length < 4)

            FrameCurrentHexString = FrameCurrentHexString.Insert(0, "0")
        End While
        IncomingDataString = FrameEndConstantString + "0101B0" + DM_Address + "00" + FrameCurrentHexString
        DiscardPendingReplies(IncomingByteArray)
        i1 = Len(IncomingDataString) 'Frame Data Array  length
        ReDim FrameByteArray(((i1 - 2) / 2))
        For j As Integer = 1 To i1 Step 2
            tmp_tring = Mid(IncomingDataString, j, 2)

            'used to add conversions vales to byteframe Array
            FrameByteArray(DataArrayPosition) = CType(Val("&H" & tmp_tring), Byte)
            DataArrayPosition = DataArrayPosition + 1

        Next
        If Ethernet_Socket Is Nothing = False Then
            Ethernet_Socket.SendTo(FrameByteArray, Remote_IPEndPoint)
            Ethernet_Socket.ReceiveTimeout = 200
            Try
                Dim tmp_length As Integer = Ethernet_Socket.ReceiveFrom(IncomingByteArray, Reply_EndPoint)
                RaiseEvent ReadDone(Initial, Socket_Received_Data(IncomingByteArray, tmp_length))
                RaiseEvent AfterReadDone(Initial)
            Catch ex As Exception
                RaiseEvent GotError(Initial)

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Works the same way as WriteDM with area code B0, including the in-place clamp to 0..9999.
    ''' </summary>
    Public Sub WriteCIO(Initial As String, Length As Integer, Values() As Integer)
        'Convert variables into Hex
        Dim DM_Address As String = Initial
        Dim IncomingDataCount As Integer = Length
        Dim DataArrayPosition As Integer = 0
        Dim FrameByteArray(17) As Byte
        Dim tmp_tring As String
        Dim FrameCurrentHexString As String = ""
        Dim FrameEndConstantString As String = ""
        Dim IncomingByteArray(1024) As Byte
        Dim IncomingDataString As String
        Dim tmp_value_string_array(Values.GetUpperBound(0)) As String 'Used to store data value in text for conversion
        Dim text_values As String = Nothing

        DM_Address = Hex(DM_Address) 'CIO address converted into Hex format
        Dim IncomingDataCountHex As String = Hex(IncomingDataCount) 'Incoming Data Length converted into Hex


        FrameEndConstantString = "80000300650000FB0004"
        FrameCurrentHexString = IncomingDataCountHex
        Dim i1 As Integer
        If DM_Address.Length = 0 Then DM_Address = "0000"
        If DM_Address.Length = 1 Then DM_Address = "000" + DM_Address
        If DM_Address.Length = 2 Then DM_Address = "00" + DM_Address
        If DM_Address.Length = 3 Then DM_Address = "0" + DM_Address
        While (FrameCurrentHexString.Length < 4)

            FrameCurrentHexString = FrameCurrentHexString.Insert(0, "0")
        End While
        'Original data values to text sections into case Hex content was less than 4

        For z As Integer = 0 To Values.GetUpperBound(0)
            If (Values(z) > 9999) Then
                Values(z) = 9999
            End If
            If (Values(z) < 0) Then
                Values(z) = 0
            End If

            tmp_value_string_array(z) = Values(z).ToString

            While (tmp_value_string_array(z).Length < 4)
                tmp_value_string_array(z) = tmp_value_string_array(z).Insert(0, "0")
            End While

            text_values = text_values + tmp_value_string_array(z)
        Next

        IncomingDataString = FrameEndConstantString + "0102B0" + DM_Address + "00" + FrameCurrentHexString + text_values
        DiscardPendingReplies(IncomingByteArray)

        i1 = Len(IncomingDataString) 'Frame Data Array  length
        ReDim FrameByteArray(((i1 - 2) / 2))
        For j As Integer = 1 To i1 Step 2
            tmp_tring = Mid(IncomingDataString, j, 2)

            'used to add conversions vales to byteframe Array
            FrameByteArray(DataArrayPosition) = CType(Val("&H" & tmp_tring), Byte)
            DataArrayPosition = DataArrayPosition + 1

        Next
        If Ethernet_Socket Is Nothing = False Then
            Ethernet_Socket.SendTo(FrameByteArray, Remote_IPEndPoint)
            Ethernet_Socket.ReceiveTimeout = 200
            Try
                Dim tmp_length As Integer = Ethernet_Socket.ReceiveFrom(IncomingByteArray, Reply_EndPoint)
                RaiseEvent AfterWriteDone(Initial)
            Catch ex As Exception
                RaiseEvent GotError(Initial)
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Sends 0701 with no parameters and returns only the first element from Socket_Received_Data,
    ''' which is the first four hex digits after the 14-byte reply header; data bytes 12 34 give
    ''' "1234". A reply with no data bytes returns Nothing. Exceptions are not caught here.
    ''' </summary>
    Public Function ReadClock() As String
        'Read PLC clock time
        Dim FrameByteArray(17) As Byte
        Dim tmp_tring As String
        Dim FrameCurrentHexString As String = ""
        Dim IncomingByteArray(1024) As Byte
        Dim IncomingDataString As String
        Dim IncomingDataLength As Integer

        Dim DataArrayPosition As Integer = 0
        IncomingDataString = "80000300650000FB0004" + "0701"

        IncomingDataLength = Len(IncomingDataString) 'Frame Data Array  length
        ' The frame string is 24 characters, so (24 - 2) / 2 = 11 and the frame is 12 bytes.
        ReDim FrameByteArray(((IncomingDataLength - 2) / 2))
        For j As Integer = 1 To IncomingDataLength Step 2
            tmp_tring = Mid(IncomingDataString, j, 2)

            'used to add conversions vales to byteframe Array
            FrameByteArray(DataArrayPosition) = CType(Val("&H" & tmp_tring), Byte)
            DataArrayPosition = DataArrayPosition + 1

        Next
        DiscardPendingReplies(IncomingByteArray)
        Ethernet_Socket.SendTo(FrameByteArray, Remote_IPEndPoint)
        ' The same 200 ms timeout as the other calls is set here, so a missing reply throws to the
        ' caller.
        Ethernet_Socket.ReceiveTimeout = 200
        Dim incoming_length2 As Integer = Ethernet_Socket.ReceiveFrom(IncomingByteArray, Reply_EndPoint)
        Dim tmp_values() As String
        tmp_values = Socket_Received_Data(IncomingByteArray, incoming_length2)
        Return tmp_values(0)

    End Function


    ''' <summary>
    ''' Buffer is the caller's receive array; each drained datagram overwrites it, and the real
    ''' reply overwrites it again afterwards.
    ''' </summary>
    Private Sub DiscardPendingReplies(Buffer() As Byte)
        ' Replies still queued from an earlier request are read and ignored before a new one is sent.
        Dim tmp_endpoint As System.Net.EndPoint = Remote_IPEndPoint
        ' IsBound stays false until the first SendTo binds the socket, so the first request drains
        ' nothing. Available counts bytes already queued, so once the queue is empty the loop ends
        ' without blocking.
        While Ethernet_Socket IsNot Nothing AndAlso Ethernet_Socket.IsBound AndAlso Ethernet_Socket.Available > 0
            Ethernet_Socket.ReceiveFrom(Buffer, tmp_endpoint)
        End While
    End Sub

    ''' <summary>
    ''' Turns a reply into four-hex-digit word strings: each byte becomes two uppercase hex digits,
    ''' bytes 0 to 13 are skipped, and the rest is cut into groups of four. An 18-byte reply ending
    ''' 00 57 12 34 yields {"0057", "1234"}. The data part needs an even byte count, or the last
    ''' Substring(x, 4) runs past the end and throws, which the read methods report as GotError.
    ''' </summary>
    Private Function Socket_Received_Data(ByVal RX_Data() As Byte, ByVal RX_Count As Integer) As String()

        ' Static arrays persist between calls on this instance and are cleared at the start of
        ' each call, so no bytes from a longer earlier reply are left behind.
        Static values(1024) As Byte
        Dim i As Integer
        Dim tmp_value As String
        Dim tmp_string As String = ""
        ' This array is 1-based: RX_Data_String(i) holds the hex of RX_Data(i - 1).
        Static RX_Data_String(1024) As String
        Dim tmp_data_string As String

        Array.Clear(values, 0, values.Length)
        Array.Clear(RX_Data_String, 0, RX_Data_String.Length)

        'Create array of values of incoming data

        For i = 1 To RX_Count
            ' Val turns the byte into a Double that fits back into a Byte, so values(i) ends up
            ' equal to RX_Data(i - 1).
            values(i) = Val(RX_Data(i - 1))
            tmp_value = Hex(values(i))
            ' Hex drops leading zeros, so 5 comes out as "5" and is padded to "05" to keep two
            ' characters per byte.
            If Len(tmp_value) < 2 Then
                tmp_value = "0" + tmp_value
            End If
            RX_Data_String(i) = tmp_value
            tmp_string = tmp_string + tmp_value
        Next

        tmp_data_string = ""

        'Get parts of array into text
        For i = 15 To RX_Count Step 20
            Dim result As String = ""
            For j As Integer = 0 To 19
                ' Entries past RX_Count are not read, so i + j stays within the array.
                If i + j > RX_Count Then Exit For
                result = result + RX_Data_String(i + j)
            Next
            tmp_data_string = tmp_data_string + result

        Next

        Dim j1 As Integer = 0
        ' With 14 reply bytes or fewer the string is empty and (0 - 1) \ 4 is 0, so the
        ' result is a one-element array holding Nothing.
        ReDim Socket_Received_Data(((tmp_data_string.Length - 1) \ 4))
        ' Each step of 4 takes one word; with 8 characters, x takes the values 0 and 4, and the
        ' array sized (8 - 1) \ 4 = 1 holds two strings.
        For x As Integer = 0 To (tmp_data_string.Length - 1) Step 4
            Socket_Received_Data.SetValue(tmp_data_string.Substring(x, 4), j1)
            j1 = j1 + 1
        Next

    End Function
End Class

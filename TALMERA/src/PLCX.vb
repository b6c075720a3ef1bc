' Talks to a PLC over a serial port using ASCII command frames. Each public read or write method
' builds a frame of "@00", a two-letter command, a four-character start address and any data, then
' CheckSum appends an XOR check code, "*" and a carriage return before the bytes are sent. Only
' one request can be pending at a time: mAction records it, and a new call made while it is not
' None raises ReadError or WriteError and returns. Reply bytes arrive through DataReceived and are
' gathered in mMessage by ProcessReading or ProcessWriting until the reply is complete; the
' matching Done and AfterDone events are then raised. A timer started with each send drops the
' pending request and raises the error event if no complete reply arrives in time.
Imports OmronDriver131
Imports OpenNETCF.IO.Serial

Public Class PLCX
    Implements IDisposable

    ''' <summary>
    ''' COM port number, used only to build the device path in the constructor.
    ''' </summary>
    Private mCommPort As Int32

    Private WithEvents mPort As Port
    ''' <summary>
    ''' Reply text gathered across DataReceived calls; emptied before each send and on timeout.
    ''' </summary>
    Private mMessage As String
    ''' <summary>
    ''' Memory type of the pending request, passed to ReadDone and to the error events raised on
    ''' timeout; mType holds the same value for AfterReadDone and AfterWriteDone.
    ''' </summary>
    Private mCType As MemoryType
    ''' <summary>
    ''' Single-request lock: set just before a frame is sent, and cleared when a complete reply or a
    ''' timeout is handled.
    ''' </summary>
    Private mAction As CurrentAction
    ''' <summary>
    ''' Start address of the pending request, left-padded with zeros to at least four characters;
    ''' reported back in the completion and error events.
    ''' </summary>
    Private mInitial As String

    Private mType As MemoryType
    'Index mType to each return call back message
    Private WithEvents mTimeOut As New Windows.Forms.Timer
    ''' <summary>
    ''' Lets Dispose run its body only once.
    ''' </summary>
    Private mDisposed As Boolean = False

    Private Enum CurrentAction
        Reading
        Writing
        None
    End Enum

    Public Enum MemoryType
        DM
        AR
        IR
        HR
    End Enum

    ''' <summary>
    ''' message is the raw reply; values, valuesBCD and stringValue are HexToValues, HexToBCD and
    ''' HextoChar applied to it.
    ''' </summary>
    Public Event ReadDone(ByVal type As MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Int32, ByVal valuesBCD() As Int32, ByVal stringValue As String)
    Public Event WriteDone(ByVal message As String, ByVal responseCode As String)

    Public Event AfterReadDone(ByVal type As MemoryType, ByVal Initial As String)
    Public Event AfterWriteDone(ByVal type As MemoryType, ByVal Initial As String)

    Public Event WriteError(ByVal type As MemoryType, ByVal Initial As String)
    Public Event ReadError(ByVal type As MemoryType, ByVal Initial As String)

    Public Sub New()
        ' Defaults to COM1 with a 4000 ms reply timeout.
        Me.New(1, 4000)
    End Sub

    Public Sub New(ByVal portNumber As Int32, ByVal TimeOut As Integer)

        mCommPort = portNumber

        ' Port 3, for example, gives the device path "\\.\COM3".
        mPort = New Port("\\.\COM" & mCommPort, New HandshakeNone)

        'default settings
        mPort.Settings.BaudRate = BaudRates.CBR_9600 'Omron only supports upto 9600bps for now.
        ' Even parity, 7 data bits and 2 stop bits; the PLC port must use the same settings or
        ' frames and check codes will not match.
        mPort.Settings.Parity = Parity.even
        mPort.Settings.ByteSize = 7
        mPort.Settings.StopBits = StopBits.two

        mAction = CurrentAction.None
        ' The timeout is the TimeOut argument in milliseconds. It is a Windows Forms timer, so Tick runs only while
        ' the UI message loop is pumping.
        mTimeOut.Interval = TimeOut
    End Sub

    Public ReadOnly Property IsPortOpen() As Boolean
        Get
            Return mPort.IsOpen
        End Get
    End Property

    Public ReadOnly Property IsBusy() As Boolean
        Get
            ' True from the moment a frame is sent until its reply or timeout is handled, so
            ' callers can test it to avoid the error event.
            Return (mAction <> CurrentAction.None)
        End Get
    End Property

    Public Function Open() As Boolean
        Return mPort.Open
    End Function

    Public Function Close() As Boolean
        Return mPort.Close
    End Function

    ''' <summary>
    ''' Drops any pending request and sends a bare "@" without a check code. The timer keeps
    ''' running; if it fires, it finds mAction None and raises nothing.
    ''' </summary>
    Public Sub Clear()
        mAction = CurrentAction.None
        mMessage = ""

        Dim d As Byte()
        d = New System.Text.ASCIIEncoding().GetBytes("@")
        mPort.Output = d
    End Sub

    'This func writes BCD Values into PLC
    Public Sub WriteBCD(ByVal type As MemoryType, ByVal Initial As String, ByVal BCDValues() As Int32)
        Dim d As New Text.StringBuilder
        ' The error event carries the caller's arguments, not those of the request still pending.
        If mAction <> CurrentAction.None Then
            RaiseEvent WriteError(type, Initial)
            Exit Sub
        End If
        ' A type outside these four leaves the header empty.
        Select Case type
            Case MemoryType.DM
                d.Append("@00WD")
            Case MemoryType.AR
                d.Append("@00WJ")
            Case MemoryType.HR
                d.Append("@00WH")
            Case MemoryType.IR
                d.Append("@00WR")
        End Select

        mType = type
        mInitial = Initial

        ' Addresses longer than four characters are sent unchanged.
        While (mInitial.Length < 4)
            mInitial = mInitial.Insert(0, "0")
        End While

        d.Append(mInitial)
        ' Each value becomes four hex digits through BCDtoHex. For example, type DM, Initial "100"
        ' and values {255} give "@00WD010000FF" before the check code. A value above 65535 adds
        ' nothing to the frame.
        For i As Int32 = 0 To BCDValues.GetUpperBound(0)
            d.Append(BCDtoHex(BCDValues(i)))
        Next

        Dim S As String = CheckSum(d.ToString())
        mCType = type
        Dim B() As Byte = New Text.ASCIIEncoding().GetBytes(S)
        mMessage = ""
        ' State and timer are set before output so a reply arriving at once is routed to
        ' ProcessWriting.
        mAction = CurrentAction.Writing
        mTimeOut.Enabled = True
        mPort.Output = B
    End Sub

    'Write Values to PLC
    Public Sub Write(ByVal type As MemoryType, ByVal Initial As String, ByVal Values() As Int32)
        Dim d As New Text.StringBuilder
        Dim val() As String
        If mAction <> CurrentAction.None Then
            RaiseEvent WriteError(type, Initial)
            Exit Sub
        End If

        Select Case type
            Case MemoryType.DM
                d.Append("@00WD")
            Case MemoryType.AR
                d.Append("@00WJ")
            Case MemoryType.HR
                d.Append("@00WH")
            Case MemoryType.IR
                d.Append("@00WR")
        End Select

        mType = type
        mInitial = Initial

        While (mInitial.Length < 4)
            mInitial = mInitial.Insert(0, "0")
        End While

        d.Append(mInitial)
        'R into Dim to Assign the Values

        ReDim val(Values.GetUpperBound(0))
        ' Each value is clamped to 0..9999 and sent as four decimal digits, so 42 becomes "0042".
        ' The clamped value is stored back into the caller's array.
        For i As Int32 = 0 To Values.GetUpperBound(0)
            If Values(i) > 9999 Then
                Values(i) = 9999
            End If
            If Values(i) < 0 Then
                Values(i) = 0
            End If


            val(i) = Values(i).ToString
            While (val(i).Length < 4)
                val(i) = val(i).Insert(0, "0")
            End While
            'Appending the Array of Values
            d.Append(val(i))
        Next

        'Request for the check sum value for our messages.
        Dim S As String = CheckSum(d.ToString())
        mCType = type
        Dim B() As Byte = New Text.ASCIIEncoding().GetBytes(S)
        mMessage = ""
        mAction = CurrentAction.Writing
        mTimeOut.Enabled = True

        'Send a Writing request to our Device.

        mPort.Output = B
    End Sub

    Public Sub WriteValAsString(ByVal type As MemoryType, ByVal Initial As String, ByVal Values() As String)
        Dim d As New Text.StringBuilder
        Dim val() As String
        If mAction <> CurrentAction.None Then
            RaiseEvent WriteError(type, Initial)
            Exit Sub
        End If

        Select Case type
            Case MemoryType.DM
                d.Append("@00WD")
            Case MemoryType.AR
                d.Append("@00WJ")
            Case MemoryType.HR
                d.Append("@00WH")
            Case MemoryType.IR
                d.Append("@00WR")
        End Select

        mType = type
        mInitial = Initial

        While (mInitial.Length < 4)
            mInitial = mInitial.Insert(0, "0")
        End While

        d.Append(mInitial)
        'R into Dim to Assign the Values

        ReDim val(Values.GetUpperBound(0))
        For i As Int32 = 0 To Values.GetUpperBound(0)
            ' Strings are left-padded with "0" to four characters; longer strings are appended
            ' whole and their characters are not checked.
            val(i) = Values(i)
            While (val(i).Length < 4)
                val(i) = val(i).Insert(0, "0")
            End While
            'Appending the Array of Values
            d.Append(val(i))
        Next

        'Request for the check sum value for our messages.
        Dim S As String = CheckSum(d.ToString())
        mCType = type
        Dim B() As Byte = New Text.ASCIIEncoding().GetBytes(S)
        mMessage = ""
        mAction = CurrentAction.Writing
        mTimeOut.Enabled = True

        'Send a Writing request to our Device.

        mPort.Output = B
    End Sub

    Public Sub WriteStringInHex(ByVal type As MemoryType, ByVal Initial As String, ByVal Length As Int32, ByVal Values() As String)
        Dim header As String
        Dim val() As String
        Dim message As String
        Dim up As Int32
        Dim output() As Byte

        If mAction <> CurrentAction.None Then
            RaiseEvent WriteError(type, Initial)
            Exit Sub
        End If

        Select Case type
            Case MemoryType.DM
                ' header and message start as Nothing, which VB string concatenation treats as an
                ' empty string.
                header += "@00WD"
            Case MemoryType.AR
                header += "@00WJ"
            Case MemoryType.HR
                header += "@00WH"
            Case MemoryType.IR
                header += "@00WR"
        End Select

        mType = type
        mInitial = Initial

        ' Pads the address to four characters the same way the loops in the other methods do; four
        ' or more characters are kept unchanged.
        Dim l As Int32 = Len(mInitial)
        Select Case l
            Case 0
                mInitial = "0000"
            Case 1
                mInitial = "000" & mInitial
            Case 2
                mInitial = "00" & mInitial
            Case 3
                mInitial = "0" & mInitial
            Case Else
                mInitial = mInitial
        End Select

        'R into Dim to Assign the Values

        ReDim val(Values.GetUpperBound(0))
        up = Values.GetUpperBound(0)
        For i As Int32 = 0 To up
            val(i) = Values(i)
            While (val(i).Length < 4)
                val(i) = val(i).Insert(0, "0")
            End While
            'Appending the Array of Values
            message += val(i)
        Next

        ' The check code covers header, address and data together.
        message = CheckSum(header & mInitial & message)
        mCType = type
        output = New Text.ASCIIEncoding().GetBytes(message)
        mMessage = ""
        mAction = CurrentAction.Writing
        mTimeOut.Enabled = True


        mPort.Output = output
        ' AfterWriteDone is raised by ProcessWriting when the reply completes.
    End Sub

    Public Sub Read(ByVal type As MemoryType, ByVal Initial As String, ByVal length As Int32)
        Try
            Dim S As New Text.StringBuilder
            If mAction <> CurrentAction.None Then
                RaiseEvent ReadError(type, Initial)
                Exit Sub
            End If

            Select Case type
                Case MemoryType.DM
                    S.Append("@00RD")
                Case MemoryType.AR
                    S.Append("@00RJ")
                Case MemoryType.HR
                    S.Append("@00RH")
                Case MemoryType.IR
                    S.Append("@00RR")
            End Select

            mType = type
            mInitial = Initial

            Dim amount As String = length.ToString
            While (mInitial.Length < 4)
                mInitial = mInitial.Insert(0, "0")
            End While

            ' A count of more than four digits is sent unpadded.
            While (amount.Length < 4)
                amount = amount.Insert(0, "0")
            End While

            mCType = type

            Dim SStr As String
            SStr = CheckSum(S.ToString & mInitial & amount)
            Dim B() As Byte = New Text.ASCIIEncoding().GetBytes(SStr)
            mMessage = ""
            mAction = CurrentAction.Reading
            mTimeOut.Enabled = True

            mPort.Output = B
        Catch ex As Exception
            MsgBox("Connection Failed, Check Settings and Try Again")
        End Try



    End Sub

    ''' <summary>
    ''' 0 sends the clock-read frame and 1 sends the clock-write frame with DateString appended.
    ''' When busy, this method returns without raising an error event.
    ''' </summary>
    Public Sub ReadWriteClock(ByVal ClockReadOrWrite As Integer, ByVal DateString As String)
        'This sub reads from the time of the PLC
        Dim Ans As String = ""
        If mAction <> CurrentAction.None Then
            Exit Sub
        End If

        Dim d As Byte()
        ' Any other value leaves Ans empty and sends an empty byte array with mAction still None,
        ' so the following tick raises nothing.
        Select Case ClockReadOrWrite
            Case 0
                Ans += "@00FA0800002000000000000000701"
                Ans = CheckSum(Ans)
                ' The clock reply goes through ProcessReading. The decoders return {0} or "" for
                ' it, because its fourth character is not "R", so its data is available only in
                ' ReadDone's raw message.
                mAction = CurrentAction.Reading
            Case 1
                Ans += "@00FA0800002000000000000000702" & DateString
                Ans = CheckSum(Ans)
                mAction = CurrentAction.Writing

        End Select

        d = New System.Text.ASCIIEncoding().GetBytes(Ans)
        mMessage = ""
        mTimeOut.Enabled = True
        mPort.Output = d
    End Sub

    Private Function CheckSum(ByVal Data As String) As String
        Dim SStr As String = ""
        Dim BIntdata As Int32 = 0
        Dim BSubCut As Int32
        Dim CHex As String

        Try
            For BSubCut = 1 To Len(Data)
                BIntdata = BIntdata Xor Asc(Mid(Data, BSubCut, 1))
            Next

            CHex = Hex(BIntdata)

            ' A one-digit code gets a leading zero. A code needing more than two digits matches no
            ' case, and an empty string is returned, just as on any exception.
            Select Case Len(CHex)
                Case 1
                    SStr = Data & "0" & CHex & "*" & vbCr
                Case 2
                    SStr = Data & CHex & "*" & vbCr
            End Select
            CheckSum = SStr

        Catch e As Exception
            CheckSum = ""
        End Try
    End Function

    Private Sub ProcessReading(ByVal message As String)
        Try
            ' The timer is stopped while a chunk is added and restarted if the reply is still
            ' incomplete, so the timeout measures the gap since the last chunk.
            mTimeOut.Enabled = False
            mMessage += message
        Catch e As Exception
            Throw (e)
        End Try
        ' The reply counts as complete once "*" and a carriage return both appear anywhere in the
        ' text gathered so far.
        If InStr(mMessage, "*") > 0 And InStr(mMessage, vbCr) > 0 Then
            RaiseEvent ReadDone(mCType, mInitial, mMessage, HexToValues(mMessage), HexToBCD(mMessage), HextoChar(mMessage))
            ' mAction is cleared after ReadDone but before AfterReadDone. ReadDone handlers still
            ' see IsBusy true, while AfterReadDone handlers can start the next request.
            mAction = CurrentAction.None
            RaiseEvent AfterReadDone(mType, mInitial)
        Else
            mTimeOut.Enabled = True
        End If
    End Sub

    Private Sub ProcessWriting(ByVal message As String)
        Try
            mTimeOut.Enabled = False
            mMessage += message
        Catch e As Exception
            Throw (e)
        End Try

        If InStr(mMessage, "*") > 0 And InStr(mMessage, vbCr) > 0 Then
            ' Needs a reply of at least seven characters. For example, a reply beginning "@00WD00"
            ' gives responseCode "00".
            RaiseEvent WriteDone(mMessage, mMessage.Substring(5, 2))
            mAction = CurrentAction.None
            RaiseEvent AfterWriteDone(mType, mInitial)
        Else
            mTimeOut.Enabled = True
        End If
    End Sub


    Public Function HexToBCD(ByVal response As String) As Int32()

        Dim index, i, i2 As Int32
        Dim temp2, temp As Single
        Dim value As Single
        Dim result(0) As Int32
        Dim temp3 As String
        Dim FStr As String


        index = -1
        ' Any reply without "@" first and "R" as its fourth character gives the one-element array
        ' {0}.
        If Not response.Substring(0, 1) = "@" Or Not response.Substring(3, 1) = "R" Then
            'Invalid Response for a read request.
            ReDim result(0)
            Return result
        Else
            ' Drops the seven leading characters ("@00", command and two-character code) and the
            ' last four (check code, "*" and CR), leaving only the data words.
            response = response.Substring(7)
            response = response.Remove(response.Length - 4, 4)
            ' Each four-character group is read as a hex number with place values 4096, 256, 16
            ' and 1. For example, "0123" gives 1*256 + 2*16 + 3 = 291.
            For i = 0 To response.Length - 1 Step 4
                FStr = response.Substring(i, 4)
                temp = 4096
                temp2 = 0
                'The message returned are of length 4096, i.e. for DM 001,
                'the largest value is 4096, going down to FFF (16^3)
                For i2 = 1 To 4
                    Select Case Mid(FStr, i2, 1)

                        Case "A"
                            temp3 = 10
                        Case "B"
                            temp3 = 11
                        Case "C"
                            temp3 = 12
                        Case "D"
                            temp3 = 13
                        Case "E"
                            temp3 = 14
                        Case "F"
                            temp3 = 15
                        Case Else
                            ' Digits 0-9 are kept as strings and converted to numbers by VB when
                            ' multiplied on the next line.
                            temp3 = Mid(FStr, i2, 1)
                    End Select
                    temp2 = temp2 + (temp3 * temp)
                    temp = temp / 16
                    value = temp2
                Next
                index += 1
                ReDim Preserve result(index)
                result(index) = CInt(value)
            Next
            Return result
        End If
    End Function

    Public Function HexToValues(ByVal response As String) As Int32()
        Dim index, i As Int32
        Dim result(0) As Int32
        Dim Data As String

        index = -1
        ' Uses the same reply check and data trimming as HexToBCD.
        If Not response.Substring(0, 1) = "@" Or Not response.Substring(3, 1) = "R" Then
            'Invalid Response for a read request.
            ReDim result(0)
            Return result
        Else
            response = response.Substring(7)
            response = response.Remove(response.Length - 4, 4)
            ' Each four-character group is parsed as a decimal number, so "0123" gives 123. A
            ' group holding A-F, such as "00FF", fails CInt and gives 0.
            For i = 0 To response.Length - 1 Step 4
                Data = response.Substring(i, 4)
                index += 1
                ReDim Preserve result(index)
                Try
                    result(index) = CInt(Data)


                Catch e As Exception
                    result(index) = 0
                End Try
            Next
            Return result
        End If
    End Function


    Public Function BCDtoHex(ByVal value As Int32) As String
        Dim i As Int32
        Dim tempString As String
        Dim tempArray As String
        Dim tempFloat As Single

        ' Values above 65535 do not fit four hex digits and return an empty string.
        If value > 65535 Then
            Return ""
        End If

        tempFloat = 4096
        tempString = ""
        'Code: continuously reduce the value converted to hex.
        For i = 1 To 4
            tempArray = Int(value / tempFloat).ToString
            value = value - (tempFloat * CInt(tempArray))
            Select Case tempArray
                Case "15"
                    tempArray = "F"
                Case "14"
                    tempArray = "E"
                Case "13"
                    tempArray = "D"
                Case "12"
                    tempArray = "C"
                Case "11"
                    tempArray = "B"
                Case "10"
                    tempArray = "A"
            End Select


            tempString += tempArray
            tempFloat = tempFloat / 16

        Next i
        Return tempString

    End Function

    Public Function HextoChar(ByVal response As String) As String
        Dim i, i2 As Int32
        Dim result As String = ""
        Dim temp2, temp As Single
        Dim temp3 As String
        Dim tempFStr As String
        Dim value As Single

        ' Accepts only replies whose command is "RD"; all others give an empty string.
        If Not response.Substring(0, 1) = "@" Or Not response.Substring(3, 2) = "RD" Then
            Return result
        Else
            response = response.Substring(7)
            response = response.Remove(response.Length - 4, 4)
            ' Each pair of hex characters is one character code, so "4142" gives "AB".
            For i = 0 To response.Length - 1 Step 2
                tempFStr = response.Substring(i, 2)
                temp = 16
                temp2 = 0
                For i2 = 1 To 2
                    Try
                        Select Case Mid(tempFStr, i2, 1)
                            Case "A"
                                temp3 = 10
                            Case "B"
                                temp3 = 11
                            Case "C"
                                temp3 = 12
                            Case "D"
                                temp3 = 13
                            Case "E"
                                temp3 = 14
                            Case "F"
                                temp3 = 15
                            Case Else
                                temp3 = Mid(tempFStr, i2, 1)
                        End Select
                        temp2 = temp2 + (temp3 * temp)
                        temp = temp / 16
                        value = temp2
                    Catch e As Exception
                        value = 21
                    End Try
                Next
                ' Decoding stops at the first code outside 20..126, returning the characters
                ' decoded so far.
                If (value < 20) Or (value > 126) Then
                    Return result
                End If
                result = result & Chr(CInt(value)) 'character in ASCII Code.
            Next


            Return result
        End If

    End Function

    Private Sub mPort_DataReceived() Handles mPort.DataReceived
        Dim data(1) As Byte
        Dim S As String

        ' All bytes waiting at the port are read and decoded as ASCII text.
        data = mPort.Input
        S = System.Text.Encoding.ASCII.GetString(data, 0, data.Length)

        ' Bytes that arrive while mAction is None, including late replies after a timeout, are
        ' dropped.
        Select Case mAction
            Case CurrentAction.Reading
                ProcessReading(S)
            Case CurrentAction.Writing
                ProcessWriting(S)
        End Select
    End Sub

    Private Sub mTimeOut_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles mTimeOut.Tick
        ' The tick only arrives if no complete reply has restarted or stopped the timer within the
        ' interval. It runs once: it disables the timer and resets the pending state before
        ' raising the error event for the pending request's type and address.
        mTimeOut.Enabled = False
        Select Case mAction
            Case CurrentAction.Reading
                mAction = CurrentAction.None
                mMessage = ""
                RaiseEvent ReadError(mCType, mInitial)

            Case CurrentAction.Writing
                mAction = CurrentAction.None
                mMessage = ""
                RaiseEvent WriteError(mCType, mInitial)
        End Select

    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not mDisposed Then
            mDisposed = True
            ' The timer is stopped first so no tick can run against a disposed port.
            mTimeOut.Enabled = False
            mTimeOut.Dispose()
            If mPort.IsOpen Then
                mPort.Close()
            End If
            mPort.Dispose()
            ' After Dispose, any member that uses mPort throws NullReferenceException.
            mPort = Nothing
        End If
    End Sub


End Class

Imports System.Text
Imports OpenNETCF.IO.Serial

Public Class PLC
    Implements IDisposable
    'This defines what commm port we want to assign 
    Private mCommPort As Integer

    'This creates the serial part
    Private WithEvents mPort As Port

    'These are the message that we will be getting back
    Private mMessage As String

    'Created to define the type of memory
    Public Enum MemoryType
        DM
        AR
        IR
        HR
    End Enum
    'Define messagetype for resyponding to event
    Private mCType As MemoryType

    ' This defines the state we are in.
    Private Enum CurrentAction
        Reading
        Writing
        ''' <summary>
        ''' None is the only state in which a new read or write is accepted.
        ''' </summary>
        None
    End Enum

    'This Defined the state we are in and see what sate we are in
    Private mAction As CurrentAction

    'This defines which word we want to start with
    Private mInitial As String
    'This s how we define reading or wreting or both (memorytype)
    Private mType As MemoryType

    ' Create a Timer that we can activate when necessary
    Private WithEvents mTimeOut As New System.Windows.Forms.Timer

    ' This helps in memory disposal
    Private mDisposed As Boolean = False

    ' Public events that we need
    Public Event ReadDone(ByVal type As MemoryType, ByVal Initial As String, ByVal message As String, _
    ByVal values() As Integer, ByVal valuesBCD() As Integer, ByVal stringValue As String)
    ''' <summary>
    ''' responseCode is the two characters after the command letters in the reply.
    ''' </summary>
    Public Event WriteDone(ByVal message As String, ByVal responseCode As String)
    Public Event AfterReadDone(ByVal type As MemoryType, ByVal Initial As String)
    Public Event AfterWriteDone(ByVal type As MemoryType, ByVal Initial As String)

    ' Public Error Events
    Public Event WriteError(ByVal type As MemoryType, ByVal Initial As String)
    Public Event ReadError(ByVal type As MemoryType, ByVal Initial As String)

    ''' <summary>Create a new OmronPLC Controller Class using the default port</summary>
    Public Sub New()
        ' The default port is COM1.
        Me.New(1, 4000)
    End Sub

    ''' <summary>Create a new OmronPLC Controller Class using the given port</summary>
    Public Sub New(ByVal portNumber As Integer, ByVal TimeOut As Integer)
        'This sets the com port that we should use
        mCommPort = portNumber

        'This pptuts the port in
        mPort = New Port("\\.\COM" & mCommPort, New HandshakeNone)

        'Configure for OMRON standard Communication
        mPort.Settings.BaudRate = BaudRates.baud9600
        ' Frames are pure ASCII, so 7 data bits carry every character. The device must use the
        ' same 9600, 7, even, 2 settings for replies to parse.
        mPort.Settings.Parity = Parity.even
        mPort.Settings.ByteSize = 7
        mPort.Settings.StopBits = StopBits.two

        ' We start nothing cause well you know, Nothing Matters
        mAction = CurrentAction.None

        ' Timer Timeout from the TimeOut argument, in milliseconds
        mTimeOut.Interval = TimeOut
    End Sub

    ''' <summary>Return if the port is open or closed</summary> 
    Public ReadOnly Property IsPortOpen() As Boolean
        Get
            Return mPort.IsOpen
        End Get
    End Property
    Public ReadOnly Property IsBusy() As Boolean
        Get
            ' This stays True from sending a command until the reply terminator arrives or the
            ' timeout tick clears it.
            Return mAction <> CurrentAction.None
        End Get
    End Property

    ''' <summary>Open the Pony Express Connection</summary>
    Public Function Open() As Boolean
        Return mPort.Open
    End Function

    ''' <summary>Close the Pony Express Connection</summary>
    Public Function Close() As Boolean
        Return mPort.Close
    End Function

    ''' <summary>Clear any episodes of weird individuals</summary>
    Public Sub Clear()
        Dim ending As New ASCIIEncoding
        Dim dumped() As Byte

        ' Reset everything to no action
        Me.mAction = CurrentAction.None
        ' The timer is left running. If it ticks after this, it finds no action and raises
        ' nothing.
        Me.mMessage = ""

        ' Send an @ character
        dumped = ending.GetBytes("@")

        Me.mPort.Output = dumped
    End Sub


    ''' <example>Write a series of values as BCD to the PLC in DM or AR. this uses BCD instead of binary so it is fully
    '''  calculator compatable</example>
    Public Sub WriteBCD(ByVal type As MemoryType, ByVal Initial As String, ByVal BCDValues() As Integer)
        Dim s As String = ""            ' The base string that we will write
        Dim i As Integer                ' We must for on all the members
        Dim output() As Byte            ' When we convert it we want to send it outward


        ' Make sure we are not BUZY
        If mAction <> CurrentAction.None Then
            ' Unlike Write and Read, which raise an error event, this method throws when busy.
            Throw New Exception(ml_string(1010, "Can't write while still receiving data"))
        End If

        ' Handle the Memory Type
        Select Case type
            ' Every frame starts "@00". The next letter, W or R, selects write or read, and the
            ' last letter selects the area: D for DM, J for AR, H for HR, R for IR.
            Case MemoryType.DM
                s = "@00WD"
            Case MemoryType.AR
                s = "@00WJ"
            Case MemoryType.HR
                s = "@00WH"
            Case MemoryType.IR
                s = "@00WR"
        End Select
        mType = type


        ' We must have a 4 digit Intial Memory location
        mInitial = Initial  ' Prepare ourself for an Event Leave Initial alone for now
        ' A start word shorter than four characters is zero-padded, for example "12" becomes
        ' "0012". Longer strings are sent as given.
        While mInitial.Length < 4
            mInitial = mInitial.Insert(0, "0")
        End While
        s &= mInitial

        ' Now we add these to the stream
        For i = 0 To BCDValues.GetUpperBound(0)
            ' Each value becomes four hex digits, for example 1234 becomes "04D2".
            s &= BCDtoHex(BCDValues(i))        ' Convert Dec to BCD and then to Hex
        Next i

        ' Add the checksum
        s = CheckSum(s)
        ' The area and Writing state are set before the frame goes out, so a reply that arrives at
        ' once is routed to ProcessWriting. mCType feeds ReadDone and the timeout errors, while
        ' mType feeds the After events.
        mCType = type

        'Create the byte Stream we wish to send
        output = New ASCIIEncoding().GetBytes(s)

        'Reset the message string
        mMessage = ""

        ' Toggle on the writing flag
        mAction = CurrentAction.Writing

        ' ReEnable TimeOut Timer
        mTimeOut.Enabled = True

        'Output it to the device
        Me.mPort.Output = output
    End Sub

    ''' <example> write a series of unknown values (of type integer) starting with a certain number to the PLC DM or AR
    ''' </example>
    Public Sub Write(ByVal type As MemoryType, ByVal Initial As String, ByVal Values() As Integer)

        ' This is the String that will be sent over the wire
        Dim s As String = ""

        ' We must run in a loop to fill this array.
        Dim r() As String
        Dim i As Integer

        ' We have to have the array that will have all the data
        Dim output() As Byte


        ' If the port is busy we are writing to the wrong througth the wrong port
        If mAction <> CurrentAction.None Then
            ' The pending exchange is left untouched. The caller only gets WriteError.
            RaiseEvent WriteError(type, Initial)
            Exit Sub
        End If


        ' Verify what kind of action we are doing ( READ or WRITE
        Select Case type
            Case MemoryType.DM
                s &= "@00WD"
            Case MemoryType.AR
                s &= "@00WJ"
            Case MemoryType.HR
                s &= "@00WH"
            Case MemoryType.IR
                s &= "@00WR"
        End Select
        mType = type

        ' Handle Intial addition
        mInitial = Initial
        While mInitial.Length < 4
            mInitial = mInitial.Insert(0, "0")
        End While
        s &= mInitial

        ' Now we verify for a correct number passed off
        ReDim r(Values.GetUpperBound(0))

        For i = 0 To Values.GetUpperBound(0)
            ' Each word is sent as four decimal digits, so values are clamped to 0..9999. For
            ' example 12345 becomes 9999, -3 becomes 0 and 42 becomes "0042". The clamping also
            ' changes the caller's array, because ByVal passes the array reference.
            If Values(i) > 9999 Then Values(i) = 9999
            If Values(i) < 0 Then Values(i) = 0

            ' Check memory length
            r(i) = Values(i).ToString

            While r(i).Length < 4
                r(i) = r(i).Insert(0, "0")
            End While

            s &= r(i)
        Next


        ' Add the checksum
        s = CheckSum(s)
        mCType = type

        'Create the byte Stream we wish to send
        output = New ASCIIEncoding().GetBytes(s)

        'Reset the message string
        mMessage = ""

        ' Toggle on the writing flag
        mAction = CurrentAction.Writing

        ' ReEnable TimeOut Timer
        mTimeOut.Enabled = True

        'Output it to the device
        Me.mPort.Output = output
    End Sub

    ''' <summary>Write a series of values in hex to the PLC DM or AR
    ''' </summary>
    Public Sub WriteStringInHex(ByVal type As MemoryType, ByVal Initial As String, ByVal Length As Integer, ByVal Values() As String)

        ' This is the String that will be sent over the wire
        Dim s As String = Nothing

        ' We must run in a loop to fill this array.
        Dim r() As String
        Dim i As Integer
        Dim lenInitial As Integer
        Dim num As String = Nothing

        ' We have to have the array that will have all the data
        Dim output() As Byte


        ' If the port is busy we are writing to the wrong througth the wrong port
        If mAction <> CurrentAction.None Then
            RaiseEvent WriteError(type, Initial)
            Exit Sub
        End If


        ' Verify what kind of action we are doing ( READ or WRITE
        Select Case type
            Case MemoryType.DM
                s &= "@00WD"
            Case MemoryType.AR
                s &= "@00WJ"
            Case MemoryType.HR
                s &= "@00WH"
            Case MemoryType.IR
                s &= "@00WR"
        End Select
        mType = type

        ' Handle Intial addition
        mInitial = Initial
        ' This is the same four-character zero padding as in the other methods.
        lenInitial = Len(mInitial)
        If lenInitial = 0 Then
            mInitial = "0000"
        ElseIf lenInitial = 1 Then
            mInitial = "000" & mInitial
        ElseIf lenInitial = 2 Then
            mInitial = "00" & mInitial
        ElseIf lenInitial = 3 Then
            mInitial = "0" & mInitial
        Else
            mInitial = mInitial
        End If

        ' Now we veerify for a correct number passed off
        ReDim r(Values.GetUpperBound(0))

        For i = 0 To Values.GetUpperBound(0)

            ' Check memory length
            r(i) = Values(i)
            ' Entries are zero-padded to four characters and otherwise sent as given, for example
            ' "A1" becomes "00A1".
            While r(i).Length < 4
                r(i) = r(i).Insert(0, "0")
            End While

            ' num starts as Nothing, and concatenating Nothing gives the string alone. An empty
            ' Values array leaves no data after the start word.
            num = num & r(i)
        Next i

        s = CheckSum(s & mInitial & num)
        mCType = type

        'Create the byte Stream we wish to send
        output = New ASCIIEncoding().GetBytes(s)

        'Reset the message string
        mMessage = ""

        ' Toggle on the writing flag
        mAction = CurrentAction.Writing

        ' ReEnable TimeOut Timer
        mTimeOut.Enabled = True

        'Output it to the device
        Me.mPort.Output = output
    End Sub


    ''' <example>Read a Certain Memory Location from the OMRON controller or DM or AR Area</example>
    Public Sub Read(ByVal type As MemoryType, ByVal Initial As String, ByVal length As Integer)
        ' Any failure, including one on the port, shows a balloon instead of propagating. If it
        ' happens after the state is set, the timer is already running, so ReadError still arrives
        ' on timeout.
        Try
            Dim s As String = ""                            ' The base string that we will write
            Dim output() As Byte                            ' When we convert it we want to send it outward
            Dim strLength As String                         ' Number of words we need to read. Stand would be 20 words

            ' Test and make sure that we are ready for execution
            If mAction <> CurrentAction.None Then
                ' The pending exchange is left untouched. The caller only gets ReadError.
                RaiseEvent ReadError(type, Initial)
                Exit Sub
            End If

            ' What kind of data do we want
            Select Case type
                Case MemoryType.DM
                    s &= "@00RD"
                Case MemoryType.AR
                    s &= "@00RJ"
                Case MemoryType.HR
                    s &= "@00RH"
                Case MemoryType.IR
                    s &= "@00RR"
            End Select
            mType = type

            ' We must have a 4 digit Intial Memory location. FOR EXAMPLE D00000 to D99999, J001000 to J001099
            ' GO Email Omron if you are confused.
            mInitial = Initial
            ' The word count is sent as four decimal digits. For example Read(DM, "100", 20)
            ' builds "@00RD01000020", then the checksum, "*" and CR.
            strLength = length.ToString

            ' Get the right size for Memory Address
            While mInitial.Length < 4
                mInitial = mInitial.Insert(0, "0")
            End While

            ' Get the right size for Memory size
            While strLength.Length < 4
                strLength = strLength.Insert(0, "0")
            End While

            ' The area and Reading state are stored before the frame goes out, so a reply that
            ' arrives at once is routed to ProcessReading.
            mCType = type   ' Save this memory area for future results to PLC
            s = CheckSum(s & mInitial & strLength)  ' Add Checksum and Store in s

            'Create the byte Stream we wish to send
            output = New ASCIIEncoding().GetBytes(s)

            'Reset the message string
            mMessage = ""

            ' Toggle on the writing flag
            mAction = CurrentAction.Reading

            ' ReEnable TimeOut Timer
            mTimeOut.Enabled = True

            'Output it to the device
            Me.mPort.Output = output
        Catch ex As Exception
            'PopUp if displayed will say that connection failed
            common.doBalloon(ml_string(1490, "Connection Failed, Check Settings and Try Again"), 2)
        End Try
    End Sub


    ''' <summary>Set the PLC Unit's clock from the computer.  Can also READ or Write the Time. Specifically Omron CS1 Series Model: CS1G-CPU42</summary>
    ''' <param name="ClockReadOrWrite">The Clock Read or Write Switch</param>
    ''' <param name="DateString">"YYMMDDHHMMSSWW" Years, Month, Day, Hour, Minute, Second, Weekday.</param>
    Public Sub ReadWriteClock(ByVal ClockReadOrWrite As Integer, ByVal DateString As String)
        Dim s As String = ""                                    ' The base string that we will write        
        Dim output() As Byte                                ' When we convert it we want to send it outward

        Select Case ClockReadOrWrite
            Case 0      ' Read Clock command using CS2 or CS1 protocol
                ' Only the final digit differs between the read and write clock frames.
                s &= "@00FA0800002000000000000000701"
                s = CheckSum(s)
                mAction = CurrentAction.Reading         ' Toggle on the reading flag
                Exit Select
            Case 1      ' WRITE CLOCK()
                ' DateString is appended as given in the "YYMMDDHHMMSSWW" layout, and the checksum
                ' covers it.
                s &= "@00FA0800002000000000000000702" & DateString
                s = CheckSum(s)
                mAction = CurrentAction.Writing         ' Toggle on the writing flag
        End Select

        ' IMPORTANT
        'Create the byte Stream we wish to send
        output = New ASCIIEncoding().GetBytes(s)    ' Convert to Bytes. This is done intentionally
        mMessage = ""                               ' Drop the previous reply, as Read and Write do

        ' ReEnable TimeOut Timer
        mTimeOut.Enabled = True

        'Output it to the device
        Me.mPort.Output = output                    ' Output the Reading or Writing data type
    End Sub

    ''' <summary>Compute the Checksum Value for either the write packet or expected read packet. Per Omron Protocol</summary>
    ''' <param name="Data">Any Packet of Data to be sent to PLC, Excludes Transmit/Response Characters</param>
    Private Function CheckSum(ByVal Data As String) As String
        Dim s As String = ""
        Dim i As Integer, sum As Integer = 0

        Try
            ' Run through values of the string till counter value matches Data length
            For i = 1 To Len(Data)
                ' Every character is XORed in, including the leading "@". For "AB" the sum is 65
                ' Xor 66 = 3.
                sum = sum Xor Asc(Mid(Data, i, 1))  ' XOR each character of data and convert to decimal
            Next

            ' Convert Double Byte decimal to Hex Characters
            Dim r As String = Hex(sum)

            ' Add Proper Checksum with Trailer "*\r" onto Packet so we can send it
            Select Case Len(r)
                ' Seven-bit ASCII XORed together stays below 128, so Hex gives one or two digits.
                ' One digit is zero-padded, so 3 becomes "03" and "AB" goes out as "AB03*" plus
                ' CR.
                Case 1      ' Must be Less than 16
                    s = Data & "0" & r & "*" & vbCr
                    Exit Select
                Case 2      ' Must be greater than 15
                    s = Data & r & "*" & vbCr
                    Exit Select
            End Select
            Return s

            ' Error Possibly Check String Size < 4
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>This function handles the process of reading</summary>
    ''' <param name="message">The message given by the PLC.</param>
    Private Sub ProcessReading(ByVal message As String)
        ' Make sure that we have a correct version of the string
        Try

            ' We need to copy in the new data first
            mTimeOut.Enabled = False
            ' The timer is stopped while a chunk is appended and started again below if the
            ' terminator is still missing, so the timeout limit runs from the last chunk
            ' received, not from the start of the reply.
            mMessage &= message

        Catch ex As Exception
            Throw ex        ' There was something that was not correct with the configuration
        End Try

        ' If the EOT character is found then the message is done.
        If InStr(mMessage, "*") > 0 AndAlso InStr(mMessage, vbCr) > 0 Then
            ' ReadDone is raised while mAction is still Reading, so a handler sees IsBusy as True
            ' and a Read started there raises ReadError. New commands belong in AfterReadDone,
            ' which is raised after the state is cleared.
            RaiseEvent ReadDone(mCType, mInitial, mMessage, HexToValues(mMessage), HexToBCD(mMessage), HextoChar(mMessage))

            ' We are now able to do something else
            mAction = CurrentAction.None
            RaiseEvent AfterReadDone(mType, mInitial)
        Else    ' We havent gotten our EOT yet so we wait.
            mTimeOut.Enabled = True
        End If
    End Sub

    ''' <summary>This function handles the process of writing data to the PLC.</summary>
    Private Sub ProcessWriting(ByVal message As String)

        ' Make sure that we have a correct version of the string
        Try
            ' We need to copy in the new data first
            mTimeOut.Enabled = False
            mMessage &= message
        Catch ex As Exception
            Throw ex
        End Try

        ' If the EOT character is found then the message is done.
        If InStr(mMessage, "*") > 0 AndAlso InStr(mMessage, vbCr) > 0 Then
            ' The response code is the two characters at zero-based positions 5 and 6, right after
            ' "@00" and the two-letter command. For example "@00WD00..." gives "00".
            RaiseEvent WriteDone(mMessage, mMessage.Substring(5, 2))

            ' We are now able to do something else. we finished writing.
            mAction = CurrentAction.None
            ' Same order as reading: AfterWriteDone comes after the state is cleared, so a handler
            ' can send the next command.
            RaiseEvent AfterWriteDone(mType, mInitial)
        Else    ' We havent gotten our EOT yet so we wait.
            mTimeOut.Enabled = True
        End If
    End Sub

    ''' <summary>Convert the Omron Packet Recieved from PLC to a BCD Array</summary>
    ''' <param name="response">Usually, the resultant output packet recieved after a read.</param>
    Public Function HexToBCD(ByVal response As String) As Integer()
        ' If we dont match up or have a error return a single element array
        Dim tempdec(0) As Integer
        Dim i, j As Integer
        Dim key, key2 As Single
        Dim keychar As String
        Dim keyans As String
        Dim keyans2 As Single
        Dim counter As Integer = -1
        Dim [partial] As String

        ' The reply must start with "@" and have "R" as its fourth character, as in the read
        ' headers built here. Anything else yields the single-element array {0}.
        If Not response.Substring(0, 1) = "@" Or Not response.Substring(3, 1) = "R" Then
            ReDim tempdec(0)
            Return tempdec
        End If


        ' First we must get rid of all the information that we do not want
        ' Lets trim the beginning of the string
        response = response.Substring(7)

        ' Now we must trim off the ending part of the string
        ' If there are 20 pieces of data then it is length of 8 bytes
        response = response.Remove(response.Length - 4, 4)

        ' We now have to convert each to an Integer
        For i = 0 To (response.Length - 1) Step 4
            [partial] = response.Substring(i, 4)
            key = 4096
            key2 = 0
            For j = 1 To 4
                ' Convert the Hex to Decimal
                keychar = Mid([partial], j, 1)
                keyans = Mid([partial], j, 1)

                If keychar = "A" Then
                    keyans = 10
                End If
                If keychar = "B" Then
                    keyans = 11
                End If
                If keychar = "C" Then
                    keyans = 12
                End If
                If keychar = "D" Then
                    keyans = 13
                End If
                If keychar = "E" Then
                    keyans = 14
                End If
                If keychar = "F" Then
                    keyans = 15
                End If

                ' Perform Conversion
                key2 = key2 + keyans * key
                key = key / 16
                keyans2 = key2
            Next j

            ' Set the output
            counter = counter + 1
            ReDim Preserve tempdec(counter)
            tempdec(counter) = CInt(keyans2)
        Next i

        Return tempdec
    End Function

    ''' <summary>Convert the Omron Returned PLC Buffer from hex to Integer Values</summary>
    ''' <returns>Returns the generated values (if any) that have been decoded</returns>
    Public Function HexToValues(ByVal response As String) As Integer()
        ' If we don't match up or have a error return a single element array
        Dim values(0) As Integer
        Dim i As Integer
        Dim [partial] As String
        Dim counter As Integer = -1

        If Not response.Substring(0, 1) = "@" Or Not response.Substring(3, 1) = "R" Then
            ReDim values(0)
            Return values
        End If

        ' First we must get rid of all the information that we do not want
        ' Lets trim the beginning of the string
        response = response.Substring(7)

        ' Now we must trim off the ending part of the string
        ' If there are 20 pieces of data then it is length of 8 bytes
        response = response.Remove(response.Length - 4, 4)

        ' We now have to convert each to an Integer
        For i = 0 To (response.Length - 1) Step 4
            [partial] = response.Substring(i, 4)
            ' No longer have to Convert the Hex to Decimal
            counter = counter + 1
            ReDim Preserve values(counter)
            Try
                ' Each word is read as four decimal digits. A word holding hex letters, such as
                ' "12A4", cannot be converted and is stored as 0.
                values(counter) = CInt([partial])
            Catch ex As Exception
                values(counter) = 0
            End Try
        Next i

        ' Set the output
        Return values
    End Function

    ''' <summary>Convert a Numerical Value to a BCD HEX Value for the Package. This is unusual and sort of hacked but it works</summary>
    Public Function BCDtoHex(ByVal value As Integer) As String
        Dim key As Single               ' the base 
        Dim Output As String            ' our output string aka HEX
        Dim place As Integer            ' what place we are at
        Dim answer As String            ' used in big number generation quadval

        ' If the number is greater than 65535 then we have a problem
        If value > 65535 Then
            Return ""
        End If

        ' Now we must generate the numbers for the character
        key = 4096

        ' Run this short loop 4 times
        Output = ""
        For place = 1 To 4
            ' Each place takes one hex digit, most significant first. For example 1234 gives 0
            ' (4096s), 4 (256s), 13 = "D" (16s) and 2, which is "04D2".
            answer = Int(value / key).ToString
            value = CInt(value - key * CInt(answer))

            ' Now some tweaking starts here
            If answer = "15" Then answer = "F"
            If answer = "14" Then answer = "E"
            If answer = "13" Then answer = "D"
            If answer = "12" Then answer = "C"
            If answer = "11" Then answer = "B"
            If answer = "10" Then answer = "A"

            'Add new sum to the answer string
            Output &= answer

            ' Lets step down the base to the next 
            key = key / 16
        Next place

        ' Done
        Return Output
    End Function

    ''' <summary>Convert the Omron Packet to ASCII Characters</summary>
    Public Function HextoChar(ByVal response As String) As String
        Dim key As Single, Key2 As Single
        Dim place As Integer, a As String, digit As String, temp As Single
        Dim asciireturn As String = ""

        ' Check to make sure that we have data before something bad happens
        If Not response.Substring(0, 1) = "@" Or Not response.Substring(3, 2) = "RD" Then
            Return asciireturn
        End If

        ' First we must get rid of all the information that we do not want
        ' Lets trim the beginning of the string
        response = response.Substring(7)

        ' Now we must trim off the ending part of the string
        ' If there are 20 pieces of data then it is length of 8 bytes
        response = response.Remove(response.Length - 4, 4)


        ' We now have to convert each to an Integer
        For i As Integer = 0 To (response.Length - 1) Step 2
            Dim [partial] As String = response.Substring(i, 2)
            key = 16        ' used for base
            Key2 = 0        ' used for conversions
            For place = 1 To 2
                Try
                    a = Mid([partial], place, 1)
                    digit = Mid([partial], place, 1)
                    If a = "A" Then digit = 10
                    If a = "B" Then digit = 11
                    If a = "C" Then digit = 12
                    If a = "D" Then digit = 13
                    If a = "E" Then digit = 14
                    If a = "F" Then digit = 15

                    Key2 += digit * key
                    key = key / 16  ' Will force what needs to be added to the summation
                    temp = Key2
                Catch
                    temp = 21
                End Try
            Next place

            ' Check to make sure it is a usabel ASCII Character
            If temp < 32 Or temp > 126 Then
                Return asciireturn
            End If

            asciireturn &= Chr(temp)
        Next i

        ' Done 
        Return asciireturn
    End Function

    ''' <summary>This function will trigger on a new event whenever we have a new value to work with</summary>
    Private Sub mPort_DataReceived() Handles mPort.DataReceived
        Dim bytearray(1) As Byte    ' Must create a Buffer Array that is 0-1 elements long (left 0, right 1)

        ' Get the writing situation
        bytearray = mPort.Input
        Dim message As String = Encoding.ASCII.GetString(bytearray, 0, bytearray.Length)

        ' Send the output to the correct system
        Select Case mAction
            Case CurrentAction.Reading
                Me.ProcessReading(message)
            Case CurrentAction.Writing
                Me.ProcessWriting(message)
        End Select
    End Sub

    Private Sub mTimeOut_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles mTimeOut.Tick
        ' The timer is stopped first so it fires only once per exchange. Clearing the state and
        ' buffer lets the next command start.
        mTimeOut.Enabled = False
        If mAction = CurrentAction.Reading Then
            mAction = CurrentAction.None
            mMessage = ""
            RaiseEvent ReadError(mCType, mInitial)
        ElseIf mAction = CurrentAction.Writing Then
            mAction = CurrentAction.None
            mMessage = ""
            RaiseEvent WriteError(mCType, mInitial)
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The flag makes a second call do nothing. With mPort set to Nothing, later calls on this
        ' instance that use the port throw NullReferenceException.
        If Not mDisposed Then
            mDisposed = True
            mTimeOut.Enabled = False
            mTimeOut.Dispose()
            If mPort.IsOpen Then
                mPort.Close()
            End If
            mPort.Dispose()
            mPort = Nothing
        End If
    End Sub
End Class

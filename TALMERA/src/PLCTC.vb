' Sends ASCII command frames to a controller over one serial port, one request at a time, and
' turns its replies into events. Read, Write, WriteStringInHex and ReadThoughtware2 each build a
' frame from a command header, a four-digit hex start address, a six-digit hex count and any data.
' CheckSum then closes the frame, mAction is set, the ten-second timer is armed and the frame is
' written. SerialPort_DataReceived collects bytes up to "*" and CR and routes the reply by mAction
' to ProcessReading, ProcessWriting or the version check, which raise the Done events and reset
' mAction to None. If no reply comes, mTimeOut_Tick raises ReadError or WriteError instead. A
' request made while IsBusy is True is refused, with an error event except in ReadWriteClock, and
' ReadThoughtware blocks and reads its reply itself.
Imports System
Imports System.IO.Ports
Imports System.Threading

Public Class PLCTC
    Implements IDisposable

    ''' <summary>
    ''' WithEvents wires SerialPort_DataReceived and SerialPort_ErrorReceived; Dispose sets this to
    ''' Nothing, so any later call on the instance throws NullReferenceException.
    ''' </summary>
    Private WithEvents SerialPort As SerialPort
    Private mCommPort As Integer
    Private mMessage As String
    ''' <summary>
    ''' Type of the pending request as passed to ReadDone, ThoughtwareReadDone and the error events;
    ''' mType gets the same value and goes to the After events.
    ''' </summary>
    Private mCType As MemoryType
    ''' <summary>
    ''' Request state: set by the send methods and cleared by ProcessReading, ProcessWriting, the
    ''' version branch of DataReceived, the timer or Clear; IsBusy is True whenever it is not None.
    ''' </summary>
    Private mAction As CurrentAction
    ''' <summary>
    ''' Start address of the pending request, held as four hex digits after sending, so "100" is
    ''' stored as "0064"; for the Kustodian models the reply handlers turn it back into four decimal
    ''' digits before the Done events.
    ''' </summary>
    Private mInitial As String
    Private mType As MemoryType
    ''' <summary>
    ''' A Windows Forms timer, so Tick is raised through the message loop rather than on a pool
    ''' thread; each send enables it and each processed reply disables it.
    ''' </summary>
    Private WithEvents mTimeOut As New System.Windows.Forms.Timer
    Private mDisposed As Boolean
    Private mResponse As String
    ''' <summary>
    ''' Invoked directly, not through BeginInvoke, so ProcessReading runs synchronously on the
    ''' thread that raised DataReceived.
    ''' </summary>
    Private ProcessReadingsNow As New DoProcessReadings(AddressOf ProcessReading)
    Private StartTime As Double
    Private ResponseTime As Double
    ''' <summary>
    ''' Filled only by LoadMemories; 32767 slots, indexes 0 to 32766.
    ''' </summary>
    Private mMemory(32766) As String
    Private mEndCode As String = ""
    Private mMachine As Machine = Jalmeria.Machines.GetMachine(My.Settings.MT)
    Private mModel As MachineAndModel = My.Settings.MT
    ''' <summary>
    ''' While True, SerialPort_DataReceived returns at once, so the reply stays in the input buffer
    ''' for ReadExisting in ReadThoughtware.
    ''' </summary>
    Private mReadingThoughtware As Boolean = False
    Public Enum MemoryType
        DM
        AR
        IR
        HR
        ClockRead
    End Enum

    Private Enum CurrentAction
        Reading
        Writing
        None
        ReadingThoughtware
    End Enum

    Public Delegate Sub DoProcessReadings(ByVal msg As String)
#Region " Members "

    Public Delegate Sub ReadDoneEventHandler(ByVal type As MemoryType, ByVal Initial As String, ByVal message As String, ByVal values As Integer(), ByVal stringValue As String())
    Public Event ReadDone As ReadDoneEventHandler
    Public Delegate Sub WriteDoneEventHandler(ByVal message As String, ByVal responseCode As String)
    Public Event WriteDone As WriteDoneEventHandler
    Public Delegate Sub AfterReadDoneEventHandler(ByVal type As MemoryType, ByVal Initial As String)
    Public Event AfterReadDone As AfterReadDoneEventHandler
    Public Delegate Sub AfterWriteDoneEventHandler(ByVal type As MemoryType, ByVal Initial As String)
    Public Event AfterWriteDone As AfterWriteDoneEventHandler
    Public Delegate Sub WriteErrorEventHandler(ByVal type As MemoryType, ByVal Initial As String)
    Public Event WriteError As WriteErrorEventHandler
    Public Delegate Sub ReadErrorEventHandler(ByVal type As MemoryType, ByVal Initial As String)
    Public Event ReadError As ReadErrorEventHandler

    Public Delegate Sub ThoughtwareReadDoneEventHandler(ByVal type As MemoryType, ByVal Initial As String, ByVal message As String, ByVal values As Integer(), ByVal stringValue As String())
    Public Event ThoughtwareReadDone As ThoughtwareReadDoneEventHandler


    Public Sub New()
        Me.New(1)
    End Sub

    ''' <summary>
    ''' Line settings are fixed at 115200 baud, even parity, 7 data bits and 2 stop bits, with 6 s
    ''' read and write timeouts; port number 3 gives "COM3". The port is not opened here, so Open
    ''' must be called before any send.
    ''' </summary>
    Public Sub New(portNumber As Integer)
        SerialPort = New SerialPort
        mDisposed = False
        mCommPort = portNumber
        SerialPort.PortName = ("COM" & mCommPort)
        SerialPort.BaudRate = 115200
        SerialPort.Parity = Parity.Even
        SerialPort.DataBits = 7
        SerialPort.StopBits = StopBits.Two
        SerialPort.ReadTimeout = 6000
        SerialPort.WriteTimeout = 6000

        mAction = CurrentAction.None
        ' Ten seconds without a reply lets mTimeOut_Tick raise ReadError or WriteError and return
        ' the instance to None.
        mTimeOut.Interval = 10000

    End Sub

    Public ReadOnly Property IsPortOpen() As Boolean
        Get
            IsPortOpen = SerialPort.IsOpen
        End Get
    End Property

    Public ReadOnly Property IsBusy() As Boolean
        Get
            IsBusy = (mAction <> CurrentAction.None)
        End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Any failure to open, such as a missing or busy port, gives False instead of an exception.
    ''' </summary>
    Public Function Open() As Boolean
        Try
            SerialPort.Open()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    Public Function Close() As Boolean
        Try
            SerialPort.Close()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Drops any pending request and sends a bare "@" with no checksum or terminator. The timer is
    ''' left running, but with mAction None its Tick only disables itself.
    ''' </summary>
    Public Sub Clear()
        mAction = CurrentAction.None
        mMessage = ""
        SerialPort.Write("@")
    End Sub
    ''' <summary>
    ''' Blanks every slot first, then stores the non-empty lines in order, so slot n holds the n-th
    ''' non-empty line. More than 32767 such lines raise an index error, and a missing file throws
    ''' from the StreamReader constructor.
    ''' </summary>
    Public Function LoadMemories(ByVal filePath As String) As Boolean
        Dim x As Integer
        Dim ReadStr As String
        Dim sr As New IO.StreamReader(filePath)
        'Read Each Line in the Text File

        'Initialize the memory to ""
        For x = 0 To 32766
            mMemory(x) = ""
        Next

        x = 0
        While sr.Peek() <> -1
            ReadStr = sr.ReadLine
            If ReadStr <> "" Then
                mMemory(x) = ReadStr
                x += 1
            End If
        End While
        sr.Close()
        Return True

    End Function

    ''' <summary>
    ''' Writes each value as its four hex digits (BCDtoHex), as PLC.WriteBCD does, in the frame of
    ''' WriteStringInHex: 1000 goes out as "03E8".
    ''' </summary>
    Public Sub WriteBCD(ByVal type As MemoryType, ByVal Initial As String, ByVal BCDValues As Integer())
        ' BCDtoHex returns "" above 65535, and WriteStringInHex pads such an entry to "0000".
        WriteStringInHex(type, Initial, BCDValues.Length, Array.ConvertAll(BCDValues, New Converter(Of Integer, String)(AddressOf BCDtoHex)))
    End Sub

    ''' <summary>
    ''' Values go out as decimal digit strings, not hex: each is clamped to 0..9999 and left-padded
    ''' to four characters, so 42 is sent as "0042". The clamp writes back into the caller's array.
    ''' </summary>
    Public Sub Write(ByVal type As MemoryType, ByVal Initial As String, ByVal Length As Integer, ByVal Values As Integer())
        ' Hex converts the string to a number first, so Initial "100" gives "64" and a non-numeric
        ' Initial throws; Length 10 gives "A".
        Dim hexInit As String = Hex(Initial)
        Dim hexLen As String = Hex(Length)

        Dim vBCC As String = Nothing
        Dim header As String = Nothing
        Dim endHeader As String = Nothing
        Dim value As String()
        Dim newValues As String = Nothing
        Dim i As Integer
        If mAction <> CurrentAction.None Then
            RaiseEvent WriteError(type, Initial)
            Exit Sub
        End If

        ' A type with no case here, such as ClockRead, leaves header Nothing, and the frame then
        ' starts with the address.
        Select Case type
            Case MemoryType.DM
                header += "@00FA080000200000000000000010282"
            Case MemoryType.AR
                header += "@00WJ"
            Case MemoryType.HR
                header += "@00WH"
            Case MemoryType.IR
                header += "@00FA00000000001023100"
        End Select
        mType = type
        mInitial = hexInit

        endHeader = hexLen

        ' Pads the hex address to four digits; five or more digits are sent unchanged, which
        ' lengthens the frame.
        Select Case Len(mInitial)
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

        ' Six-digit hex count, e.g. 10 words becomes "00000A".
        Do While endHeader.Length < 6
            endHeader = endHeader.Insert(0, "0")
        Loop
        ReDim value(Values.GetUpperBound(0))
        For i = 0 To Values.GetUpperBound(0)
            If Values(i) > 9999 Then Values(i) = 9999
            If Values(i) < 0 Then Values(i) = 0
            value(i) = Values(i).ToString
            Do While value(i).Length < 4
                value(i) = value(i).Insert(0, "0")
            Loop
            newValues = newValues & value(i)
        Next
        ' For HR at Initial "100", Length 1 and value 42 the body is "@00WH" & "0064" & "000001" &
        ' "0042"; CheckSum then adds two checksum digits, "*" and CR.
        vBCC = CheckSum(header + mInitial + endHeader & newValues)

        mCType = type
        mMessage = ""
        ' State is set and the timer armed before the write, so a reply that arrives during Write
        ' already finds mAction set to Writing.
        mAction = CurrentAction.Writing
        mTimeOut.Enabled = True
        Thread.Sleep(10)

        SerialPort.Write(vBCC)

    End Sub


    ''' <summary>
    ''' Same frame as Write, except that each entry of Values is taken as ready-made text and only
    ''' left-padded with zeros to four characters; longer entries are sent whole.
    ''' </summary>
    Public Sub WriteStringInHex(ByVal type As MemoryType, ByVal Initial As String, ByVal Length As Integer, ByVal Values As String())
        Dim hexInit As String = Hex(Initial)
        Dim hexLen As String = Hex(Length)

        Dim vBCC As String = Nothing
        Dim header As String = Nothing
        Dim endHeader As String = Nothing
        Dim value As String()
        Dim newValues As String = Nothing
        Dim i As Integer
        If mAction <> CurrentAction.None Then
            RaiseEvent WriteError(type, Initial)
            Exit Sub
        End If

        Select Case type
            Case MemoryType.DM
                header += "@00FA080000200000000000000010282"
            Case MemoryType.AR
                header += "@00WJ"
            Case MemoryType.HR
                header += "@00WH"
            Case MemoryType.IR
                header += "@00WR"
        End Select
        mType = type
        mInitial = hexInit

        endHeader = hexLen

        Select Case Len(mInitial)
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

        Do While endHeader.Length < 6
            endHeader = endHeader.Insert(0, "0")
        Loop
        ReDim value(Values.GetUpperBound(0))
        For i = 0 To Values.GetUpperBound(0)
            value(i) = Values(i)
            Do While value(i).Length < 4
                value(i) = value(i).Insert(0, "0")
            Loop
            newValues = newValues & value(i)
        Next
        vBCC = CheckSum(header + mInitial + endHeader & newValues)

        mCType = type
        mMessage = ""
        mAction = CurrentAction.Writing
        mTimeOut.Enabled = True
        Thread.Sleep(10)

        SerialPort.Write(vBCC)

    End Sub

    ''' <summary>
    ''' Builds a 40-character text in which dots and underscores become spaces, longer names are cut
    ''' to 40 and shorter ones are padded with spaces. Its hex form from common.StringToHex is cut
    ''' to 40 hex characters and split into four-character words that WriteStringInHex writes from
    ''' DM, so at most ten words are sent.
    ''' </summary>
    Public Sub WrtiteCenterName(DM As String, CenterName As String)
        Dim length As Integer
        CenterName = CenterName.Replace(".", " ")
        If CenterName.Length > 40 Then
            Do While CenterName.Length > 40
                CenterName = CenterName.Remove(CenterName.Length - 1, 1)
            Loop
        End If
        Do While CenterName.Length < 40
            CenterName = CenterName.Insert(CenterName.Length, "_")
        Loop
        CenterName = CenterName.Replace("_", " ")
        Dim sRns As String
        sRns = common.StringToHex(CenterName)
        Do While sRns.Length > 40
            sRns = sRns.Remove(sRns.Length - 1, 1)
        Loop
        ' sRns.Length must be a multiple of four, because Substring(i, 4) throws on a shorter last
        ' piece.
        length = sRns.Length / 4
        Dim I As Integer = 0
        Dim sRns1(length - 1) As String
        Dim wordIndex As Integer = 0
        For i = 0 To sRns.Length - 1 Step 4
            sRns1(wordIndex) = sRns.Substring(i, 4)
            wordIndex += 1
        Next
        WriteStringInHex(MemoryType.DM, DM, length, sRns1)

    End Sub
    ''' <summary>
    ''' Builds the same frame as Write without data; DataReceived passes the reply to
    ''' ProcessReading.
    ''' </summary>
    Public Sub Read(ByVal type As MemoryType, ByVal Initial As String, ByVal length As Integer)
        Try

            Dim hexInit As String = Hex(Initial)
            Dim hexLen As String = Hex(length)
            Dim vBCC As String = ""
            Dim header As String = ""
            Dim endHeader As String

            If mAction <> CurrentAction.None Then
                RaiseEvent ReadError(type, Initial)

                Exit Sub
            End If
            Select Case type
                Case MemoryType.DM
                    header += "@00FA080000200000000000000010182"
                Case MemoryType.AR
                    header += "@00RJ"
                Case MemoryType.HR
                    header += "@00RH"
                Case MemoryType.IR
                    header += "@00RR"
            End Select
            mType = type
            mInitial = hexInit

            endHeader = hexLen

            Select Case Len(mInitial)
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

            Do While endHeader.Length < 6
                endHeader = endHeader.Insert(0, "0")
            Loop
            mCType = type

            ' Header, four-digit address and six-digit count, e.g. HR at "100" for 3 words is
            ' "@00RH" & "0064" & "000003" before the checksum.
            vBCC = CheckSum(header + mInitial + endHeader)


            mMessage = ""
            mAction = CurrentAction.Reading
            mTimeOut.Enabled = True
            StartTime = DateAndTime.Timer
            SerialPort.Write(vBCC)

        Catch ex As Exception
            common.doBalloon("Connection Failed, Check Settings and Try Again", -1)
            RaiseEvent ReadError(MemoryType.DM, Initial)
        End Try
    End Sub

    ''' <summary>
    ''' Synchronous version check. It neither checks nor sets mAction, so IsBusy stays False and the
    ''' timeout is not armed. It returns the shared flag in common, and an exception clears that flag
    ''' to False.
    ''' </summary>
    Public Function ReadThoughtware(Initial As String, ByVal length As Integer) As Boolean
        Try
            ' Set first so that SerialPort_DataReceived ignores the reply and leaves it in the
            ' buffer for ReadExisting below.
            mReadingThoughtware = True
            Dim hexInit As String = Hex(Initial)
            Dim hexLen As String = Hex(length)
            Dim vBCC As String = ""
            Dim header As String = ""
            Dim endHeader As String

            header += "@00FA080000200000000000000010182"

            ' Initial is reused to hold the padded hex address; mInitial and mCType are left as
            ' they were.
            Initial = hexInit
            endHeader = hexLen

            Select Case Len(Initial)
                Case 0
                    Initial = "0000"
                Case 1
                    Initial = "000" & Initial
                Case 2
                    Initial = "00" & Initial
                Case 3
                    Initial = "0" & Initial
                Case Else
                    Initial = Initial
            End Select

            Do While endHeader.Length < 6
                endHeader = endHeader.Insert(0, "0")
            Loop
            vBCC = CheckSum(header + Initial + endHeader)


            mMessage = ""

            SerialPort.Write(vBCC)
            Thread.Sleep(200)  ' Needed to allow thoughtware to be completed
            Application.DoEvents()
            ' ReadExisting returns only what arrived during the pause; an empty or partial reply
            ' leaves HextoChar with no matching text, so the check gives False.
            Dim response As String = SerialPort.ReadExisting
            Dim returnSplit As String()

            ' The decoded four-character groups are joined, and the whole string must equal one of
            ' the version texts in ThoughtwareMatches.
            returnSplit = HextoChar(response)
            Dim thoughtware As String = Nothing
            For t = 0 To returnSplit.Length - 1
                thoughtware += returnSplit(t)
            Next
            common.mThoughtwareMatched = ThoughtwareMatches(thoughtware)

            ' The flag stays True through this second pause, so bytes that arrive late are still
            ' ignored by DataReceived rather than routed by mAction.
            Thread.Sleep(200)  ' Needed to allow thoughtware to be completed
            Application.DoEvents()
            mReadingThoughtware = False
            Return common.mThoughtwareMatched
        Catch ex As Exception
            mReadingThoughtware = False
            common.mThoughtwareMatched = False
            common.doBalloon("No connection check port.", 5)
        End Try
        Return common.mThoughtwareMatched
    End Function

    ''' <summary>
    ''' True when the version read from the machine belongs to the model in MT.
    ''' </summary>
    Friend Function ThoughtwareMatches(ByVal thoughtware As String) As Boolean
            ' VB evaluates And before Or, so each line pairs one model with one exact version
            ' text; trailing spaces count, and a model not listed never matches.
            If mModel = MachineAndModel.WalkerM28 And thoughtware = "M 2.8 " Or
mModel = MachineAndModel.IONM28 And thoughtware = "M 2.8 " _
Or
mModel = MachineAndModel.WalkerM29 And thoughtware = "M 2.9 " _
Or
mModel = MachineAndModel.WalkerM29 And thoughtware = "M 2.91" _
Or
mModel = MachineAndModel.WalkerM29 And thoughtware = "M 2.9A" _
Or
mModel = MachineAndModel.IONM29 And thoughtware = "M 2.9 " _
Or
mModel = MachineAndModel.IONM29 And thoughtware = "M 2.91" _
Or
mModel = MachineAndModel.IONM29 And thoughtware = "M 2.9A" _
Or
mModel = MachineAndModel.IONM30 And thoughtware = "M 3.0 " _
Or
mModel = MachineAndModel.IONM30 And thoughtware = "M 3.0A" _
Or
mModel = MachineAndModel.IONM30 And thoughtware = "M 3.0A" _
Or
mModel = MachineAndModel.IONM31 And thoughtware = "M 3.1 " _
Or
mModel = MachineAndModel.IONM32 And thoughtware = "M 3.2 " _
Or
mModel = MachineAndModel.IONM33 And thoughtware = "M 3.3 " _
Or
mModel = MachineAndModel.IONM33A And thoughtware = "M 3.3A " _
Or
mModel = MachineAndModel.IONM32 And thoughtware = "M 3.2A" _
Or
mModel = MachineAndModel.IONM32 And thoughtware = "M 3.2B" _
Or
mModel = MachineAndModel.IONM31 And thoughtware = "M 3.1A" _
Or
mModel = MachineAndModel.WalkerM30 And thoughtware = "M 3.0 " _
Or
mModel = MachineAndModel.WalkerM30 And thoughtware = "M 3.0A" _
Or
mModel = MachineAndModel.WalkerM31 And thoughtware = "M 3.1A" _
Or
mModel = MachineAndModel.WalkerM31 And thoughtware = "M 3.1 " _
Or
mModel = MachineAndModel.WalkerM32 And thoughtware = "M 3.2 " _
Or
mModel = MachineAndModel.WalkerM32 And thoughtware = "M 3.2A" _
Or
mModel = MachineAndModel.WalkerM32 And thoughtware = "M 3.2L" _
Or
mModel = MachineAndModel.WalkerM32 And thoughtware = "M 3.2B" _
Or
mModel = MachineAndModel.WalkerM33 And thoughtware = "M 3.3 " _
Or
mModel = MachineAndModel.WalkerM33A And thoughtware = "M 3.3A" _
Or
mModel = MachineAndModel.IONM33A And thoughtware = "M 3.3A" Then

                Return True
            End If
            Return False
    End Function
    ''' <summary>
    ''' Asynchronous version check: the reply ends the action and raises ThoughtwareReadDone, with
    ''' common.mThoughtwareMatched set by ThoughtwareMatches; no reply gives ReadError.
    ''' </summary>
    Public Sub ReadThoughtware2(ByVal type As MemoryType, ByVal Initial As String, ByVal length As Integer)
        ' Same frame as Read; only the state differs, and ReadingThoughtware makes DataReceived
        ' answer with ThoughtwareReadDone instead of ProcessReading.
        Dim hexInit As String = Hex(Initial)
        Dim hexLen As String = Hex(length)
        Dim vBCC As String = ""
        Dim header As String = ""
        Dim endHeader As String

        If mAction <> CurrentAction.None Then
            RaiseEvent ReadError(type, Initial)
            Exit Sub
        End If

        Select Case type
            Case MemoryType.DM
                header += "@00FA080000200000000000000010182"
            Case MemoryType.AR
                header += "@00RJ"
            Case MemoryType.HR
                header += "@00RH"
            Case MemoryType.IR
                header += "@00RR"
        End Select
        mType = type
        mInitial = hexInit

        endHeader = hexLen

        Select Case Len(mInitial)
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

        Do While endHeader.Length < 6
            endHeader = endHeader.Insert(0, "0")
        Loop
        mCType = type
        ' Logs the header, address and count separately to the console before the checksum is
        ' added.
        Console.WriteLine(header + "  " + mInitial + "  " + endHeader)
        vBCC = CheckSum(header + mInitial + endHeader)

        mMessage = ""
        mAction = CurrentAction.ReadingThoughtware
        mTimeOut.Enabled = True
        StartTime = DateAndTime.Timer
        SerialPort.Write(vBCC)


    End Sub

    Public Sub ReadWriteClock(ByVal ClockReadOrWrite As Integer, ByVal DateString As String)
        Dim vBCC As String = ""
        Dim header As String = ""

        ' 0 reads the clock and 1 writes it, with DateString appended unchanged. Any other value
        ' leaves mAction as it was and sends just "00*" and CR. While IsBusy nothing is sent.
        If mAction <> CurrentAction.None Then
            Exit Sub
        End If
        Select Case ClockReadOrWrite
            Case 0 ' read clock
                header += "@00FA0800002000000000000000701"
                mAction = CurrentAction.Reading
            Case 1 'write clock
                header += "@00FA0800002000000000000000702" + DateString
                mAction = CurrentAction.Writing
        End Select

        vBCC = CheckSum(header)
        Console.WriteLine(vBCC)

        mMessage = ""
        ' The timer is armed even when mAction stays None, in which case its Tick only disables
        ' itself.
        mTimeOut.Enabled = True
        StartTime = DateAndTime.Timer
        SerialPort.Write(vBCC)


    End Sub

    Private Function CheckSum(ByVal Data As String) As String
        Dim vBCC As String = ""
        Dim Pointer As Integer
        Dim LRC As Integer = 0
        Try
            Dim hexValues As String
            For Pointer = 1 To Len(Data)
                LRC = (Asc(Mid$(Data, Pointer, 1)) Xor LRC)
            Next
            hexValues = Hex(LRC)
            Select Case Len(hexValues)
                Case 1
                    vBCC = Data & "0" & hexValues & "*" & vbCr
                Case 2
                    vBCC = Data & hexValues & "*" & vbCr
            End Select
            Return vBCC
        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' ReadDone is raised while mAction is still Reading, so its handlers see IsBusy True and any
    ''' request they start is refused. AfterReadDone comes after the reset, so the next request can
    ''' be started from there.
    ''' </summary>
    Private Sub ProcessReading(ByVal message As String)

        Try
            mTimeOut.Enabled = False  'No need to time anymore since we are complete
            mMessage = message
        Catch ex As Exception
        End Try
        ' For the listed models the hex address is turned back into four decimal digits, e.g.
        ' "0064" becomes "0100"; other models receive the hex form.
        Select Case mModel
            Case MachineAndModel.Kustodian9K, MachineAndModel.Kustodian9L, MachineAndModel.KustodianPlusA2, MachineAndModel.KustodianPlusA3, MachineAndModel.KustodianIONI23, MachineAndModel.KustodianIONI24,
                MachineAndModel.KustodianWalkerZTR48, MachineAndModel.KustodianWalkerZTR49
                If Not IsNothing(mInitial) Then
                    mInitial = common.HexToInteger(mInitial).ToString
                    Select Case Len(mInitial)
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
                End If

        End Select

        ' Both decoders parse the same reply, HexToValues reading each four-character group as a
        ' decimal number and HextoChar as text; a reply without "F" as its fourth character gives
        ' one-element arrays.
        RaiseEvent ReadDone(mCType, mInitial, mMessage, HexToValues(mMessage), HextoChar(mMessage))
        mAction = CurrentAction.None
        RaiseEvent AfterReadDone(mType, mInitial)
        Exit Sub

    End Sub

    ''' <summary>
    ''' mMessage was cleared when the request was sent, so after the append it holds just this
    ''' reply.
    ''' </summary>
    Private Sub ProcessWriting(ByVal message As String)

        mEndCode = ""
        Try
            mTimeOut.Enabled = False
            mMessage += message
        Catch ex As Exception
            Throw ex
        End Try
        ' WriteDone gets the whole reply, with characters 6 and 7 as the response code; the end
        ' code at characters 32 to 35 (Mid is 1-based) only goes to the console when it is not
        ' "0000" and is passed to no event.
        RaiseEvent WriteDone(mMessage, mMessage.Substring(5, 2))
        mEndCode = Mid(mMessage, 32, 4)
        If mEndCode <> "0000" Then
            Console.WriteLine("EndCode:  " & mEndCode)
        End If
        ' WriteDone above still sees IsBusy True; mAction is cleared before the address
        ' conversion, so AfterWriteDone handlers can start the next request.
        mAction = CurrentAction.None
        Select Case mModel
            Case MachineAndModel.Kustodian9K, MachineAndModel.Kustodian9L, MachineAndModel.KustodianPlusA2, MachineAndModel.KustodianPlusA3, MachineAndModel.KustodianIONI23, MachineAndModel.KustodianIONI24,
                MachineAndModel.KustodianWalkerZTR48, MachineAndModel.KustodianWalkerZTR49
                If Not IsNothing(mInitial) Then
                    mInitial = common.HexToInteger(mInitial).ToString
                    Select Case Len(mInitial)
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
                End If

        End Select
        RaiseEvent AfterWriteDone(mType, mInitial)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Takes a reply whose first character is "@" and fourth is "R", drops the first seven and last
    ''' four characters (checksum, "*" and CR) and reads each four-character group as base 16.
    ''' "03E8" gives 3*256 + 14*16 + 8 = 1000, and any other reply gives {0}.
    ''' </summary>
    Public Function HexToBCD(ByVal response As String) As Integer()

        Dim values(0) As Integer
        Dim j As Integer
        Dim placeValue As Single
        Dim total As Single
        Dim i As Integer
        Dim hgIntValue As Single
        Dim hgInt As String
        Dim hex As String
        Dim hexValue As Integer = -1
        If response.Substring(0, 1) <> "@" Or response.Substring(3, 1) <> "R" Then
            'issue
            ReDim values(0)
            Return values
        End If

        response = response.Substring(7)
        response = response.Remove(response.Length - 4, 4)
        For j = 0 To response.Length - 1 Step 4
            hex = response.Substring(j, 4)
            placeValue = 4096
            total = 0

            For i = 1 To 4

                Dim digit As String = Mid(hex, i, 1)
                hgInt = Mid(hex, i, 1)

                If digit = "A" Then
                    hgInt = 10
                End If
                If digit = "B" Then
                    hgInt = 11
                End If
                If digit = "C" Then
                    hgInt = 12
                End If
                If digit = "D" Then
                    hgInt = 13
                End If
                If digit = "E" Then
                    hgInt = 14
                End If
                If digit = "F" Then
                    hgInt = 15

                End If
                ' Digits 0-9 stay as text and are converted by the multiplication; A-F are swapped
                ' for 10-15 first, while lower-case a-f are not handled.
                total += (hgInt * placeValue)
                placeValue /= 16

                hgIntValue = total

            Next
            hexValue += 1
            ReDim Preserve values(hexValue)
            values(hexValue) = hgIntValue
        Next
        Return values

    End Function


    ''' <summary>
    ''' Takes a reply with "@" first and "F" fourth; the data starts at character 36 (1-based) and
    ''' the last four characters are dropped, so a 47-character reply leaves 8 characters and two
    ''' values.
    ''' </summary>
    Private Function HexToValues(ByVal response As String) As Integer()
        Dim values(0) As Integer
        Try

            Dim length As Integer = 0
            Dim hgStg As String = ""

            Dim currentDM As String

            Dim currentValue As Integer = -1
            If response.Substring(0, 1) <> "@" Or response.Substring(3, 1) <> "F" Then
                'issue
                ReDim values(0)
                Return values
            End If
            length = Len(response)

            'this grabs out the value of one DM address
            hgStg = Mid(response, 36, length - 39)

            For J = 0 To Len(hgStg) - 1 Step 4

                'this grabs out the value of one DM address
                currentDM = hgStg.Substring(J, 4)

                currentValue += 1
                ReDim Preserve values(currentValue)
                Try
                    ' CInt parses the group as decimal, matching the four decimal digits Write
                    ' sends; a group that does not convert becomes 0.
                    values(currentValue) = CInt(currentDM)

                Catch ex As Exception
                    values(currentValue) = 0
                End Try
            Next

            Return values
        Catch ex As Exception
            Return values
        End Try

    End Function

    ''' <summary>
    ''' Splits value into four base-16 digits by dividing by 4096, 256, 16 and 1 in turn: 1000 gives
    ''' 0, 3, 14 ("E") and 8, so "03E8". Values above 65535 return "".
    ''' </summary>
    Public Function BCDtoHex(ByVal value As Integer) As String
        If value > 65535 Then
            Return ""
        End If

        Dim placeValue As Single
        Dim j As Integer
        Dim total As String

        placeValue = 4096
        BCDtoHex = ""
        For j = 1 To 4

            total = Int(value / placeValue).ToString

            value -= (placeValue * CInt(total))
            If total = "15" Then total = "F"
            If total = "14" Then total = "E"
            If total = "13" Then total = "D"
            If total = "12" Then total = "C"
            If total = "11" Then total = "B"
            If total = "10" Then total = "A"
            BCDtoHex += total
            placeValue /= 16
        Next


    End Function

    'Convert a report in Hex format into a string array based on the length of the hex
    Private Function HextoChar(ByVal response As String) As String()
        'Putting this into a try catch because we were getting exceptions from start up in areas
        'where the data is just bad.  Rather than fix the above code we just impliment this and
        'let the invalid code protect itself.
        Dim values(0) As String
        Dim length As Integer = 0
        Dim hgStg As String = ""
        Dim currentDM As String
        Dim currentValue As Integer = -1
        Try


            ' Uses the framing of HexToValues, with four-character groups from character 36 on,
            ' each turned into text by common.HexToString. A group that fails becomes "", and a
            ' reply too short for these checks throws inside the Try and returns whatever was
            ' built so far.
            If response.Substring(0, 1) <> "@" Or response.Substring(3, 1) <> "F" Then
                'issue
                ReDim values(0)
                Return values
            End If
            length = Len(response)

            'this grabs out the value of one DM address
            hgStg = Mid(response, 36, length - 39)

            For i = 0 To Len(hgStg) - 1 Step 4

                'this grabs out the value of one DM address
                currentDM = hgStg.Substring(i, 4)

                currentValue += 1
                ReDim Preserve values(currentValue)
                Try
                    values(currentValue) = common.HexToString(currentDM)
                Catch ex As Exception
                    values(currentValue) = ""
                End Try

            Next
            Return values
        Catch ex As Exception
            If currentValue >= 0 Then values(currentValue) = ""
        End Try
        Return values

    End Function

    ''' <summary>
    ''' Runs on the thread SerialPort uses for DataReceived and reads byte by byte until "*" and CR
    ''' appear. ReadByte blocks for up to the 6 s ReadTimeout and then raises ReadError with "Error"
    ''' as the address, while the request stays pending until the timer fires.
    ''' </summary>
    Private Sub SerialPort_DataReceived(sender As Object, e As SerialDataReceivedEventArgs) Handles SerialPort.DataReceived
        If mReadingThoughtware = True Then
            Exit Sub
        End If
        'Data Has been recieved from the serial port
        '   Build up a complete line or character before reporting
        Dim CurrentMessage As String = ""
        Try
            ' If the event fires with nothing to read, CurrentMessage stays "" and is still passed
            ' to the handler for the current mAction.
            If (SerialPort.BytesToRead > 0) Then
                Do Until (InStr(CurrentMessage, "*" & vbCr) <> 0)
                    CurrentMessage &= Chr(SerialPort.ReadByte())
                Loop
            End If
        Catch ex As Exception
            RaiseEvent ReadError(MemoryType.DM, "Error")
            Exit Sub
        End Try
        'We Have a Complete message
        'Depending on which action we are doing handle the message appropriatly
        Select Case mAction
            Case CurrentAction.Reading
                ProcessReadingsNow(CurrentMessage)
            Case CurrentAction.Writing
                'Main Reason We get data is to acknowledge the write
                ProcessWriting(CurrentMessage)
            Case CurrentAction.ReadingThoughtware
                ' mAction is cleared before ThoughtwareReadDone, so its handlers can start the
                ' next request at once.
                mTimeOut.Enabled = False
                mAction = CurrentAction.None
                common.mThoughtwareMatched = ThoughtwareMatches(String.Join("", HextoChar(CurrentMessage)))
                RaiseEvent ThoughtwareReadDone(mCType, mInitial, CurrentMessage, HexToValues(CurrentMessage), HextoChar(CurrentMessage))
        End Select
        Try
            ' Bytes left after the first "*" and CR are discarded, so a second frame in the same
            ' burst is lost.
            If SerialPort.BytesToRead > 0 Then
                SerialPort.DiscardInBuffer()
            End If
        Catch ex As Exception

        End Try
    End Sub

    'To account for whatever state one of our readings may be in, If the port never returns
    'we need to signal the error and recover from the state the we are in.
    Private Sub mTimeOut_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles mTimeOut.Tick
        ' Version checks time out as ReadError. ReadWriteClock sets neither mCType nor mInitial,
        ' so its timeout reports those of the previous request, and mInitial is still in hex form
        ' here.
        mTimeOut.Enabled = False
        Select Case mAction
            Case CurrentAction.Reading, CurrentAction.ReadingThoughtware
                mAction = CurrentAction.None
                mMessage = ""
                RaiseEvent ReadError(mCType, mInitial)
            Case CurrentAction.Writing
                mAction = CurrentAction.None
                mMessage = ""
                RaiseEvent WriteError(mCType, mInitial)
        End Select
    End Sub

    ''' <summary>
    ''' Only the first call does anything: it stops and releases the timer, closes the port if it is
    ''' open and releases it.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        If Not mDisposed Then
            mDisposed = True
            mTimeOut.Enabled = False
            mTimeOut.Dispose()
            If SerialPort.IsOpen Then
                SerialPort.Close()
            End If
            SerialPort.Dispose()
            SerialPort = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Left empty, so serial line errors raise no event of this class.
    ''' </summary>
    Private Sub SerialPort_ErrorReceived(ByVal sender As Object, ByVal e As SerialErrorReceivedEventArgs) Handles SerialPort.ErrorReceived
    End Sub
#End Region
End Class

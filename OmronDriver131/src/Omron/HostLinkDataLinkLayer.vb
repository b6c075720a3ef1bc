' Implements the Omron Host Link data link layer over a MultiPort, which is either a serial port
' or, when the port name contains a dot, a network port. SendData queues outgoing frames, and a
' foreground sender thread opens the port on demand. That thread writes the frame at the head of
' the queue, waits for a reply, and keeps the frame queued until a reply arrives or three attempts
' fail. Incoming bytes are collected between '@' and '*' plus CR, checksummed, and raised as
' DataReceived or ComError. The receive handler and the sender thread share the NotReady and
' ChecksumFailed flags. CloseCom or Dispose stops the thread and discards the port.
Imports System.IO
Imports OmronDriver131.Common
Imports System.Threading
Imports System.Net.Sockets
Imports OmronDriver131.Common.CalculationsAndConversions
Imports System.IO.Ports

Namespace Omron
Class HostLinkDataLinkLayer

    Implements IDisposable

    ''' <summary>
    ''' Carries either the decoded FINS bytes of an FA response with their SID, or the raw packet
    ''' bytes with SID 0 for other header codes.
    ''' </summary>
    Public Event DataReceived As EventHandler(Of PlcComEventArgs)
    Public Event ComError As EventHandler(Of PlcComErrorEventArgs)
    ''' <summary>
    ''' Created by OpenCom and set to Nothing by CloseCom, so a new port object is built on the next
    ''' open.
    ''' </summary>
    Private WithEvents SerialPort As MultiPort
    ''' <summary>
    ''' Both constructors create it with 500. Its callback clears NotReady, and a complete packet
    ''' pauses it.
    ''' </summary>
    Private WithEvents InterPacketDelay As RestartableTimer

    ''' <summary>
    ''' Defaults to 0, and OpenCom refuses to open a serial port name until it is set above zero.
    ''' </summary>
    Dim m_BaudRate As Integer
    Dim m_PortName As String = "COM1"
    ''' <summary>
    ''' Parity, data bits and stop bits are read only when OpenCom creates a new MultiPort. Their
    ''' setters do not close the port, so they apply after the next CloseCom.
    ''' </summary>
    Dim m_Parity As IO.Ports.Parity = IO.Ports.Parity.Even
    Dim m_DataBits As Integer = 7
    Dim m_StopBits As IO.Ports.StopBits = IO.Ports.StopBits.Two
    Dim m_MyNode As Integer
    Dim m_UnitNumber As Byte
    ''' <summary>
    ''' Carried across DataReceived calls, so a '*' and CR split between two reads still end the
    ''' packet.
    ''' </summary>
    Dim LastByte As Byte
    Dim PacketStarted As Boolean
    Dim PacketEnded As Boolean
    Dim b As Byte
    ''' <summary>
    ''' Index of the '*' in ReceivedDataPacket.
    ''' </summary>
    Dim TerminatorPosition As Integer
    Dim ReceivedDataPacket As New List(Of Byte)
    Dim LockObject As New Object()
    ''' <summary>
    ''' True from just before a write until a complete packet arrives or the timer callback runs.
    ''' The sender thread polls it.
    ''' </summary>
    Dim NotReady As Boolean
    ''' <summary>
    ''' Set only on a checksum mismatch. It ends the sender's wait early, counts as a failed
    ''' attempt, and is cleared after every attempt.
    ''' </summary>
    Dim ChecksumFailed As Boolean

    'Thread-related declarations
    Dim OpenSync As New Object
    ' Synchronized: SendData enqueues on the caller's thread while the sender thread peeks and dequeues.
    Dim SendQue As Queue = Queue.Synchronized(New Queue)
    ''' <summary>
    ''' Set by Dispose and by CloseCom. The sender loop resets it to False on exit, so a later
    ''' SendData can start a new thread.
    ''' </summary>
    Dim StopThread As Boolean
    Dim ThreadStarted As Boolean
    Dim SendQueueThread As Thread
    ''' <summary>
    ''' Consecutive failed attempts for the frame at the head of the queue. It is reset when that
    ''' frame succeeds or is dropped.
    ''' </summary>
    Dim SendRetries As Integer
    Dim CloseSync As New Object

    Public Sub New()
        InterPacketDelay = New RestartableTimer(AddressOf InterPacketDelay_Elapsed, 500)
    End Sub

    Public Sub New(portname As String)
        ' The port is not created yet, so the setter's CloseCom finds nothing to close.
        Me.PortName = portname
        InterPacketDelay = New RestartableTimer(AddressOf InterPacketDelay_Elapsed, 500)
    End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Try
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As System.Exception
            ' Errors during disposal are appended to a log file in the working directory instead
            ' of being thrown.
            Dim sw As New System.IO.StreamWriter("DriverErrorLog.log", True)
            sw.WriteLine("DLLDispose-" & ex.Message)
            sw.Close()
        End Try
    End Sub
    Public Overloads Sub Dispose(disposing As Boolean)
        If disposing Then
            Dim iterations As Integer
            StopThread = True
            If SendQueueThread IsNot Nothing Then
                ' Waits up to 100 x 5 ms for the sender loop to see StopThread and clear
                ' ThreadStarted before the port is closed.
                While iterations < 100 And ThreadStarted
                    iterations += 1
                    Thread.Sleep(5)
                End While
            End If
            CloseCom()
            Thread.Sleep(100)
            SendQueueThread = Nothing

        End If

    End Sub

    Public Property BaudRate() As Integer
        Get
            Return m_BaudRate
        End Get
        Set(value As Integer)
            If value <> m_BaudRate Then
                ' Closing on a change also stops a running sender thread. The next SendData starts
                ' a new one, which reopens the port with the new value.
                CloseCom()
            End If
            m_BaudRate = value
        End Set
    End Property
    Public Property PortName() As String
        Get
            Return m_PortName
        End Get
        Set(value As String)
            If value <> m_PortName Then
                CloseCom()
            End If
            m_PortName = value
        End Set
    End Property
    Public Property Parity() As IO.Ports.Parity
        Get
            Return m_Parity
        End Get
        Set(value As IO.Ports.Parity)
            m_Parity = value
        End Set
    End Property
    Public Property DataBits() As Integer
        Get
            Return m_DataBits
        End Get
        Set(value As Integer)
            m_DataBits = value
        End Set
    End Property
    Public Property StopBits() As IO.Ports.StopBits
        Get
            Return m_StopBits
        End Get
        Set(value As IO.Ports.StopBits)
            m_StopBits = value
        End Set
    End Property
    Public Property MyNode() As Integer
        Get
            Return m_MyNode
        End Get
        Set(value As Integer)
            m_MyNode = value
        End Set
    End Property
    Public Property UnitNumber() As Byte
        Get
            Return m_UnitNumber
        End Get
        Set(value As Byte)
            m_UnitNumber = value
        End Set
    End Property
    Public ReadOnly Property SendQueDepth() As Integer
        Get
            If SendQueueThread IsNot Nothing Then
                If Not SendQueueThread.IsAlive Then
                    Dim i As Integer = 0
                End If
            End If
            ' Counts the frame currently being sent too, because the sender only peeks it until it
            ' succeeds or is dropped.
            Return SendQue.Count
        End Get
    End Property

    Private Sub SerialPort_DataReceived() Handles SerialPort.DataReceived

        ' SendData holds this lock while it starts the sender thread, so packet handling waits
        ' until that start-up ends.
        SyncLock LockObject
            Dim i As Integer = SerialPort.BytesToRead

            ' With no bytes available the array is empty and the loop below does nothing.
            Dim b1(i - 1) As Byte
            i = SerialPort.Read(b1, 0, i)

            For j As Integer = 0 To i - 1
                b = b1(j)
                ' Each '@' restarts collection, so a partial packet before it is discarded. Bytes
                ' before the first '@' are ignored.
                If b = Asc("@"c) Then       'Packet start detected
                    PacketStarted = True
                    ReceivedDataPacket.Clear()
                End If
                If PacketStarted Then ReceivedDataPacket.Add(b)
                If LastByte = Asc("*"c) Then
                    If PacketStarted Then
                        If b = &HD Then
                            PacketEnded = True
                            ' The CR has already been added, so the '*' sits two places from the
                            ' end. With '*' at index 20, Count is 22 and this gives 20.
                            TerminatorPosition = ReceivedDataPacket.Count - 2
                            NotReady = False
                            If InterPacketDelay IsNot Nothing Then InterPacketDelay.Pause()
                            ProcessReceivedData()
                            ReceivedDataPacket.Clear()
                            PacketStarted = False
                            PacketEnded = False
                            ' Clearing b makes LastByte 0, so the next packet starts without a
                            ' pending '*'.
                            b = 0
                        End If
                    End If

                End If
                LastByte = b
            Next
        End SyncLock
    End Sub
    Private Sub ProcessReceivedData()
        ' Guards the checksum indexes below. A terminator below 2 leaves no room for the two
        ' checksum characters.
        If TerminatorPosition < 2 OrElse TerminatorPosition >= ReceivedDataPacket.Count Then
            RaiseEvent ComError(Me, New PlcComErrorEventArgs(0, "Invalid Host Link Packet Received"))
            Exit Sub
        End If
        ' The two ASCII hex characters just before '*' hold the frame check. With '*' at 20 they
        ' are bytes 18 and 19, and the check is computed over bytes 0 to 17.
        Dim chksum As String = Chr(ReceivedDataPacket(TerminatorPosition - 2)) & Chr(ReceivedDataPacket(TerminatorPosition - 1))
        Dim checksum As UInt16
        Dim calculatedchecksum As Integer
        Try
            checksum = HexToByte(chksum)
        Catch ex As Exception
            RaiseEvent ComError(Me, New PlcComErrorEventArgs(0, "Invalid checksum character"))
            Exit Sub
        End Try
        calculatedchecksum = FrameCheckSequence(ReceivedDataPacket, TerminatorPosition - 2)
        If checksum = calculatedchecksum Then
            ' At least ten bytes are needed before indexing the header code and the body.
            If ReceivedDataPacket.Count > 9 Then
                ' Bytes 3 and 4 are the ASCII header code 'F','A'.
                If ReceivedDataPacket(3) = &H46 And ReceivedDataPacket(4) = &H41 Then     'We have an FA format error message
                    ' The body hex starts at index 7 and ends before the two checksum characters,
                    ' giving TerminatorPosition - 9 hex characters. With '*' at 35 that is 26
                    ' characters, or 13 bytes.
                    Dim bytearray(CInt((TerminatorPosition - 9) / 2) - 1) As Byte
                    Dim i As Integer
                    While i < bytearray.Length
                        Try
                            bytearray(i) = HexToByte(Chr(ReceivedDataPacket(i * 2 + 7)) & Chr(ReceivedDataPacket(i * 2 + 8)))
                        Catch ex As Exception
                            RaiseEvent ComError(Me, New PlcComErrorEventArgs(0, "Invalid character in Host Link stream - " _
                                                                             & Chr(ReceivedDataPacket(i * 2 + 7)) _
                                                                             & Chr(ReceivedDataPacket(i * 2 + 8))))
                            Exit Sub
                        End Try
                        i += 1
                    End While
                    ' A FINS header is ten bytes, with ICF at byte 0 and SID at byte 9, so shorter
                    ' bodies are rejected.
                    If bytearray.Length < 10 Then
                        RaiseEvent ComError(Me, New PlcComErrorEventArgs(0, "Invalid Host Link Packet Received"))
                        Exit Sub
                    End If
                    Dim sid = bytearray(9)
                    Dim icf = bytearray(0)
                    ' Only frames whose ICF response bit (&H40) is set are raised. Commands from
                    ' the PLC are dropped silently.
                    If (icf And &H40) > 0 Then
                        Dim cfa As PlcComEventArgs = New PlcComEventArgs(bytearray, "", sid)
                        RaiseEvent DataReceived(Me, cfa)
                    End If


                Else
                    Dim cfa As PlcComEventArgs = New PlcComEventArgs(ReceivedDataPacket.ToArray, "", 0)
                    RaiseEvent DataReceived(Me, cfa)
                End If
            Else
                RaiseEvent ComError(Me, New PlcComErrorEventArgs(0, "Invalid Host Link Packet Received"))
            End If
        Else
            ' No event is raised. NotReady was already cleared, so the flag is what makes the
            ' sender count this attempt as failed.
            ChecksumFailed = True

        End If
    End Sub
    Private Sub SerialPort_ErrorReceived(e As String) Handles SerialPort.ErrorReceived
        ' Only framing errors discard the buffered input. The packet state is left as it was.
        If e = "Frame" Then SerialPort.DiscardInBuffer()
    End Sub

    Private Sub InterPacketDelay_Elapsed(state As Object)
        ' The sender treats a cleared NotReady with no checksum failure as a completed attempt.
        NotReady = False
        If InterPacketDelay IsNot Nothing Then InterPacketDelay.Pause()
    End Sub

#Region "Methods"

    ''' <summary>
    ''' Returns 0 or throws PlcDriverException. An existing port object is reused, and an already
    ''' open port is left as it is.
    ''' </summary>
    Public Function OpenCom() As Integer
        SyncLock OpenSync
            If SerialPort Is Nothing OrElse Not SerialPort.IsOpen Then

                ' A network port name needs no baud rate. A serial one without a baud rate fails to open.
                If m_BaudRate > 0 OrElse m_PortName.Contains(".") Then
                    Try

                        If SerialPort Is Nothing Then
                            If m_PortName.Contains(".") Then
                                SerialPort = New MultiPort(m_PortName)
                            Else

                                SerialPort = New MultiPort(m_BaudRate, m_PortName, m_Parity, m_DataBits, m_StopBits)
                            End If
                        End If


                        SerialPort.Open()
                    Catch ex As Exception
                        If SerialPort.IsOpen Then SerialPort.Close()
                        Throw New PlcDriverException("Failed To Open " & SerialPort.PortName & ". " & ex.Message)

                    End Try
                Else
                    Dim i As Integer
                    If i Then
                        If SerialPort.IsOpen Then SerialPort.Close()
                    End If
                    Throw New PlcDriverException("Failed To Open " & m_PortName & ". No baud rate set.")
                End If
                ' Runs only after a fresh open, so stale input from before the open is not parsed
                ' as a reply.
                SerialPort.DiscardInBuffer()
            End If
        End SyncLock
        Return 0
    End Function
    ''' <summary>
    ''' Null or empty data is ignored. The return value is always 0, and send failures arrive later
    ''' through ComError.
    ''' </summary>
    Public Function SendData(data() As Byte) As Integer
        If data IsNot Nothing AndAlso data.Length > 0 Then
            SendQue.Enqueue(data)
            SyncLock LockObject
                ' While this wait (up to 100 x 100 ms) holds LockObject, the receive handler
                ' cannot run. It ends early when the sender thread has already ended (a failed open).
                If Not (ThreadStarted Or StopThread) Then
                    Dim iterations As Integer
                    ' The iterations = 0 test skips SendQueueThread.IsAlive on the first pass,
                    ' when the thread may still be Nothing.
                    While iterations < 100 And Not ThreadStarted And (iterations = 0 OrElse SendQueueThread.IsAlive)
                        Try
                            If SendQueueThread Is Nothing OrElse Not SendQueueThread.IsAlive Then
                                ' A finished Thread cannot be restarted, so a new one is built
                                ' whenever none exists or the old one has ended.
                                SendQueueThread = New Thread(AddressOf SendQueProcessor)
                                SendQueueThread.Name = "SendQueProcessor"
                                ' A foreground thread keeps the process alive until StopThread
                                ' ends its loop.
                                SendQueueThread.IsBackground = False
                            End If
                            If Not SendQueueThread.IsAlive And Not ThreadStarted Then
                                SendQueueThread.Start()
                            End If
                        Catch ex As System.Threading.ThreadStateException
                            Dim sw As New System.IO.StreamWriter("DriverErrorLog.log", True)
                            sw.WriteLine("DLLSendData-" & ex.Message)
                            sw.Close()
                        End Try
                        Thread.Sleep(100)
                        iterations += 1
                    End While
                End If
            End SyncLock

        End If
        Return 0
    End Function

    Public Function SendFinsFrame(ff As FINSFrame) As Integer
        ' Wraps the FINS bytes in an FA Host Link frame addressed to m_UnitNumber.
        Dim hlf As New HostLinkFrame(m_UnitNumber, "FA", ff.GetByteStream)
        Return SendData(hlf.GetByteStream)
    End Function
    Private Sub SendQueProcessor()
        ThreadStarted = True
        ' Opening happens on this thread. On failure ComError is raised with -1 and the thread
        ' ends, which also ends SendData's wait early.
        If SerialPort Is Nothing OrElse Not SerialPort.IsOpen Then
            Dim i As Integer
            Try
                i = OpenCom()
            Catch ex As Exception
                RaiseEvent ComError(Me, New PlcComErrorEventArgs(0, ex.Message, -1))
                ThreadStarted = False
                Exit Sub
            End Try
            If Not i = 0 Then
                CloseCom()

                Exit Sub
            End If
        End If

        While Not StopThread
            Try
                If SendQue.Count > 0 Then
                    ' Peek leaves the frame queued, so the same bytes are resent on a retry.
                    Dim b() As Byte = SendQue.Peek
                    If b IsNot Nothing Then
                        ' NotReady is set before the write, so a fast reply that clears it is not
                        ' lost.
                        NotReady = True
                        SerialPort.Write(b, 0, b.Length)
                        Dim steps As Integer = 0
                        If InterPacketDelay IsNot Nothing Then
                            ' Waits up to 30 x 15 ms for a reply or a checksum failure.
                            While steps < 30 And (NotReady And Not ChecksumFailed)
                                Thread.Sleep(15)
                                steps += 1
                            End While
                        End If

                        If NotReady Or ChecksumFailed Then
                            SendRetries += 1
                            ' The third failed attempt drops the frame.
                            If SendRetries > 2 Then
                                SendRetries = 0
                                SendQue.Dequeue()
                                If b IsNot Nothing Then
                                    If b.Length > 25 Then
                                        If ChecksumFailed Then
                                            ' In a frame built by SendFinsFrame, FINS byte k is
                                            ' encoded at index 6 + 2k. Index 24 is therefore byte
                                            ' 9, the SID, so the error names the dropped request.
                                            RaiseEvent ComError(Me, New PlcComErrorEventArgs(0, "Message send failure", HexToByte(Chr(b(24)) & Chr(b(25)))))
                                        Else
                                            RaiseEvent ComError(Me, New PlcComErrorEventArgs(0, "No Response from PLC", HexToByte(Chr(b(24)) & Chr(b(25)))))
                                        End If
                                    End If

                                End If
                                ' After a timeout, a further 200 ms pause comes before the next
                                ' frame.
                                If NotReady Then Thread.Sleep(200)
                            End If
                            ChecksumFailed = False
                        Else
                            SendRetries = 0
                            SendQue.Dequeue()
                        End If
                        If SendQue.Count > 1 Then Console.WriteLine(SendQue.Count)
                    Else
                        Try
                            ' A Nothing entry is removed so it cannot block the queue head.
                            SendQue.Dequeue()
                        Catch ex As Exception

                        End Try
                        Thread.Sleep(25)
                    End If

                Else
                    Thread.Sleep(50)
                End If

            Catch ex As System.InvalidOperationException
                If SerialPort Is Nothing OrElse Not SerialPort.IsOpen Then
                    Try
                        OpenCom()
                    Catch ex1 As Exception
                        RaiseEvent ComError(Me, New PlcComErrorEventArgs(0, ex1.Message, -1))
                    End Try
                End If

            Catch ex As System.Exception
                Dim sw As New System.IO.StreamWriter("DriverErrorLog.log", True)
                sw.WriteLine("SendQueProcessor-" & ex.Message)
                sw.Close()
                ' Any other failure drops the head frame so one bad frame cannot repeat forever.
                SendQue.Dequeue()
                RaiseEvent ComError(Me, New PlcComErrorEventArgs(0, ex.Message))
            End Try
        End While
        ' Both flags are reset so a later SendData can start a fresh sender thread.
        ThreadStarted = False
        StopThread = False
    End Sub

    Public Sub CloseCom()
        ' Signals the sender loop only when it is running, so a StopThread left True cannot stop a
        ' thread started later.
        If ThreadStarted Then StopThread = True
        SyncLock CloseSync
            If SerialPort IsNot Nothing Then
                If SerialPort.IsOpen() Then
                    SerialPort.DiscardInBuffer()
                    SerialPort.Close()
                End If
                ' SerialPort is set to Nothing, also after a failed open, so OpenCom creates a new one.
                SerialPort.Dispose()
                SerialPort = Nothing
            End If
        End SyncLock
    End Sub


#End Region


End Class
End Namespace

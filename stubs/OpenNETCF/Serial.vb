' Stand-in for OpenNETCF.IO.Serial (Port and its settings): the bytes of "\\.\COMn" go over TCP to the
' PLC stand-in (stubs/PlcSimulator) at host OpenNETCF.Serial.Host, port OpenNETCF.Serial.BasePort + n
' (appSettings keys, or OPENNETCF_SERIAL_HOST / OPENNETCF_SERIAL_BASEPORT; defaults 127.0.0.1 and 9600).
Imports System.Collections.Generic
Imports System.IO
Imports System.Linq
Imports System.Net.Sockets
Imports System.Text.RegularExpressions
Imports System.Threading

Namespace OpenNETCF.IO.Serial
    Public Enum BaudRates
        CBR_9600 = 9600
        baud9600 = 9600
    End Enum

    Public Enum Parity
        even = 2
    End Enum

    Public Enum StopBits
        two = 2
    End Enum

    Public Class DetailedPortSettings
        Public Property BaudRate As BaudRates = BaudRates.baud9600
        Public Property Parity As Parity = Parity.even
        ''' <summary>Data bits: a byte's higher bits are lost on the line, as on a serial line.</summary>
        Public Property ByteSize As Byte = 8
        Public Property StopBits As StopBits = StopBits.two
    End Class

    ''' <summary>Settings without hardware or software flow control.</summary>
    Public Class HandshakeNone
        Inherits DetailedPortSettings
    End Class

    Public Class Port
        Implements IDisposable

        Private ReadOnly mPortName As String
        Private mClient As TcpClient
        Private ReadOnly mInput As New List(Of Byte)
        Private mContext As SynchronizationContext
        Private mPosted As Integer

        ''' <summary>Raised whenever bytes have arrived; Input takes them. It is raised on the thread that opened
        ''' the port where that thread has a synchronization context (a form's thread), as Mono's windows are
        ''' used from their own thread only; else on the port's reading thread.</summary>
        Public Event DataReceived()

        Public Sub New(portName As String, settings As DetailedPortSettings)
            mPortName = portName
            Me.Settings = settings
        End Sub

        Public ReadOnly Property Settings As DetailedPortSettings

        Public ReadOnly Property IsOpen As Boolean
            Get
                Return mClient IsNot Nothing AndAlso mClient.Connected
            End Get
        End Property

        ''' <summary>Connects to the endpoint the settings give for this COM number; throws IOException when nothing answers there.</summary>
        Public Function Open() As Boolean
            If IsOpen Then Return True
            Dim number = Regex.Match(mPortName, "\d+$")
            If Not number.Success Then Throw New IOException("Not a COM port name: " & mPortName)
            Dim host = Setting("OpenNETCF.Serial.Host", "OPENNETCF_SERIAL_HOST", "127.0.0.1")
            Dim tcpPort = CInt(Setting("OpenNETCF.Serial.BasePort", "OPENNETCF_SERIAL_BASEPORT", "9600")) + CInt(number.Value)
            Try
                mClient = New TcpClient(host, tcpPort)
            Catch ex As SocketException
                Throw New IOException(mPortName & " cannot be opened: nothing answers at " & host & ":" & tcpPort, ex)
            End Try
            mContext = SynchronizationContext.Current
            Dim reader As New Thread(AddressOf ReadLoop) With {.IsBackground = True}
            reader.Start(mClient)
            Return True
        End Function

        Public Function Close() As Boolean
            If mClient IsNot Nothing Then mClient.Close()
            mClient = Nothing
            Return True
        End Function

        ''' <summary>Sends the bytes.</summary>
        Public WriteOnly Property Output As Byte()
            Set(value As Byte())
                If Not IsOpen Then Throw New InvalidOperationException(mPortName & " is not open")
                Dim mask = CByte((1 << Math.Min(CInt(Settings.ByteSize), 8)) - 1)
                Dim bytes = Array.ConvertAll(value, Function(b) b And mask)
                mClient.GetStream().Write(bytes, 0, bytes.Length)
            End Set
        End Property

        ''' <summary>The bytes received since the last call (empty when none).</summary>
        Public ReadOnly Property Input As Byte()
            Get
                SyncLock mInput
                    Dim bytes = mInput.ToArray()
                    mInput.Clear()
                    Return bytes
                End SyncLock
            End Get
        End Property

        Private Sub ReadLoop(state As Object)
            Dim client = CType(state, TcpClient)
            Dim buffer(4095) As Byte
            Try
                Do
                    Dim count = client.GetStream().Read(buffer, 0, buffer.Length)
                    If count = 0 Then Exit Do
                    SyncLock mInput
                        mInput.AddRange(buffer.Take(count))
                    End SyncLock
                    If mContext Is Nothing Then
                        RaiseEvent DataReceived()
                    ElseIf Interlocked.Exchange(mPosted, 1) = 0 Then
                        ' One raise is pending at a time: it takes every byte that has come by then.
                        mContext.Post(Sub(s)
                                          mPosted = 0
                                          RaiseEvent DataReceived()
                                      End Sub, Nothing)
                    End If
                Loop
            Catch ex As IOException
            Catch ex As ObjectDisposedException
            Catch ex As InvalidOperationException
            End Try
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class
End Namespace

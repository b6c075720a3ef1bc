' Puts either a serial port or a TCP client behind one byte-stream interface, and the constructor
' that runs decides which transport exists. Serial bytes are read straight from the port. TCP
' bytes arrive through a self-repeating asynchronous receive that appends them to a shared list
' under lock and raises DataReceived, and BytesToRead, Read and ReadByte then drain that list.
' Open must run before any reads or writes, because for TCP it also starts the receive loop. The
' nested Scan class broadcasts a fixed UDP probe from each local IPv4 address and keeps one reply
' per responding IP.
Imports System.IO.Ports
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Namespace Omron
Public Class MultiPort
    Implements IDisposable

    ''' <summary>
    ''' Each constructor creates only one of SerialPort and tcpClient, and every method tests these
    ''' for Nothing to pick the transport.
    ''' </summary>
    Private WithEvents SerialPort As SerialPort
    Private tcpClient As TcpClient
    ''' <summary>
    ''' The socket receive buffer is reused by every BeginReceive; New Byte(8192) gives 8193 bytes
    ''' because VB array bounds are upper indexes.
    ''' </summary>
    Private buffer As Byte()
    ''' <summary>
    ''' Holds TCP bytes waiting to be read and is Nothing in serial mode; the receive callback and
    ''' the read methods share it, so every access locks it.
    ''' </summary>
    Private data As List(Of Byte)
    ''' <summary>
    ''' Raised on the serial port's event thread or on the socket callback thread, not on the
    ''' caller's thread.
    ''' </summary>
    Public Event DataReceived()
    Public Event ErrorReceived(message As String)
    Public Property PortName As String

    Public Sub New(ipAddress As String)
        tcpClient = New TcpClient
        PortName = ipAddress
        buffer = New Byte(8192) {}
        data = New List(Of Byte)
        tcpClient.ReceiveTimeout = 5000
    End Sub

    Public Sub New(baudRate As Integer, portName As String, parity As Parity, dataBits As Integer, stopBits As StopBits)
        Me.PortName = portName
        SerialPort = New SerialPort()
        Me.SerialPort.BaudRate = baudRate
        Me.SerialPort.PortName = portName
        Me.SerialPort.Parity = parity
        Me.SerialPort.DataBits = dataBits
        Me.SerialPort.StopBits = stopBits
        ' With a threshold of one, DataReceived fires as soon as a single byte is waiting.
        Me.SerialPort.ReceivedBytesThreshold = 1
    End Sub

    Public Function BytesToRead() As Integer
        If SerialPort IsNot Nothing Then
            Return SerialPort.BytesToRead
        ElseIf data IsNot Nothing Then
            Return data.Count
        End If
    End Function

    Friend Sub Close()
        If SerialPort IsNot Nothing Then
            SerialPort.Close()
        End If

        If tcpClient IsNot Nothing Then
            tcpClient.Close()
        End If
    End Sub

    Friend Sub Open()
        If SerialPort IsNot Nothing Then
            SerialPort.Open()
        End If

        If tcpClient IsNot Nothing Then
            ' In TCP mode PortName holds the host, and 5000 is the remote TCP port, not a timeout;
            ' after the first BeginReceive, tcp_Receive re-arms itself.
            tcpClient.Connect(PortName, 5000)
            tcpClient.Client.BeginReceive(buffer, 0, buffer.Length, SocketFlags.None, New AsyncCallback(AddressOf tcp_Receive), Me)
        End If
    End Sub

    Friend Function IsOpen() As Boolean
        If SerialPort IsNot Nothing Then
            Return SerialPort.IsOpen
        ElseIf tcpClient IsNot Nothing Then
            Return tcpClient.Connected
        End If
    End Function

    Public Sub Write(buffer As Byte(), offset As Integer, count As Integer)
        ' Every write, on either transport, first pauses 25 ms.
        Threading.Thread.Sleep(25)
        If SerialPort IsNot Nothing Then
            SerialPort.Write(buffer, offset, count)
        End If

        If tcpClient IsNot Nothing Then
            tcpClient.Client.Send(buffer, offset, count, SocketFlags.None)
        End If
    End Sub

    Friend Function Read(buffer As Byte(), offset As Integer, count As Integer) As Integer
        If SerialPort IsNot Nothing Then
            Return SerialPort.Read(buffer, offset, count)
        ElseIf data IsNot Nothing Then
            ' Copies the oldest count bytes out and removes them, so with 10 buffered and count 4,
            ' six remain; if fewer than count are buffered, CopyTo throws, so callers check
            ' BytesToRead first.
            SyncLock data
                data.CopyTo(0, buffer, offset, count)
                data.RemoveRange(0, count)
            End SyncLock
            Return count
        End If
    End Function

    Friend Function ReadByte() As Integer
        If SerialPort IsNot Nothing Then
            Return SerialPort.ReadByte
        ElseIf data IsNot Nothing Then
            SyncLock data
                ' An empty list throws here, whereas the serial ReadByte waits for a byte.
                Dim b = data(0)
                data.RemoveAt(0)
                Return b
            End SyncLock
        End If
    End Function

    Friend Sub DiscardInBuffer()
        If SerialPort IsNot Nothing Then
            SerialPort.DiscardInBuffer()
        End If

        If data IsNot Nothing Then
            SyncLock data
                data.Clear()
            End SyncLock
        End If
    End Sub

    Private Sub SerialPort_DataReceived() Handles SerialPort.DataReceived
        RaiseEvent DataReceived()
    End Sub

    Private Sub SerialPort_ErrorReceived(sender As Object, e As SerialErrorReceivedEventArgs) Handles SerialPort.ErrorReceived
        RaiseEvent ErrorReceived(e.EventType.ToString)
    End Sub

    Private Sub tcp_Receive(ar As IAsyncResult)
        If tcpClient.Client Is Nothing Then Return
        Try
            Dim bytes = tcpClient.Client.EndReceive(ar)
            If bytes > 0 Then
                SyncLock data
                    ' Copies only the received bytes, before the next BeginReceive in Finally
                    ' reuses the shared buffer.
                    data.AddRange(buffer.Take(bytes).ToArray)
                End SyncLock
                RaiseEvent DataReceived()
            Else
                ' The remote side closed the connection; closing the socket ends the receive loop.
                tcpClient.Client.Close()
            End If
        Catch ex As ObjectDisposedException
            ' Finally still runs after this Return, but it finds the client disconnected and does
            ' not re-arm.
            Return
        Catch ex As Exception
            RaiseEvent ErrorReceived(ex.ToString)
        Finally
            Try
                ' Re-arms only while connected, so a closed or failed socket ends the loop; errors
                ' raised while re-arming are ignored.
                If tcpClient.Client IsNot Nothing AndAlso tcpClient.Connected Then
                    tcpClient.Client.BeginReceive(buffer, 0, buffer.Length, SocketFlags.None, New AsyncCallback(AddressOf tcp_Receive), Me)
                End If
            Catch ex As Exception

            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Disposes the serial port and closes the TCP client.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If SerialPort IsNot Nothing Then
            SerialPort.Dispose()
        End If

        If tcpClient IsNot Nothing Then
            tcpClient.Close()
        End If
    End Sub

    Public Class Scan
        Public udpClient As UdpClient
        Public Event DeviceFound(result As ScanResult)
        ''' <summary>
        ''' Cleared at each Start, so it holds only the replies from the latest scan.
        ''' </summary>
        Public LastScanResults As New List(Of ScanResult)
        Public Class ScanResult
            Public IpAddress As String
            Public Response As String
        End Class

        Private Sub Recieve(ar As IAsyncResult)
            If ar.IsCompleted Then
                Try
                    ' EndReceive overwrites this endpoint with the sender's address, so the values
                    ' given here are only a starting point.
                    Dim ipep As New IPEndPoint(IPAddress.Any, 25122)
                    Dim buffer = udpClient.EndReceive(ar, ipep)
                    ' Keeps one result per responding IP, so repeated answers to the five
                    ' broadcasts are dropped.
                    If Not LastScanResults.Exists(Function(r) r.IpAddress = ipep.Address.ToString) Then
                        Dim response = Encoding.ASCII.GetString(buffer)
                        If response.Contains(vbNullChar) Then
                            ' New Char is the null character, so element 1 is the text between the
                            ' first and second nulls, or up to the end if there is only one.
                            response = response.Split(New Char)(1)
                        End If
                        response = response.Trim
                        Dim result As New ScanResult With {.IpAddress = ipep.Address.ToString, .Response = response}
                        LastScanResults.Add(result)
                        RaiseEvent DeviceFound(result)
                    End If
                    ' Re-arms for the next reply; once Start closes the client, this throws and
                    ' the Catch ends the loop.
                    udpClient.BeginReceive(New AsyncCallback(AddressOf Recieve), New Object)
                Catch ex As Exception
                End Try
            End If
        End Sub

        Public Sub Start()
            LastScanResults.Clear()
            ' The probe is a fixed ASCII text followed by the byte &HE.
            Dim msg = Encoding.ASCII.GetBytes("ASIXXISA").Concat(New Byte() {&HE}).ToArray
            Dim broadcast = New IPEndPoint(IPAddress.Broadcast, 25122)
            Dim localIPs = Dns.GetHostAddresses(Dns.GetHostName)
            For Each ip As IPAddress In localIPs
                If ip.AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork Then
                    ' Listens on local port 25120 at each IPv4 address in turn, replacing the
                    ' udpClient field each time.
                    udpClient = New UdpClient(New IPEndPoint(ip, 25120))
                    Try
                        udpClient.BeginReceive(New AsyncCallback(AddressOf Recieve), New Object)
                        udpClient.EnableBroadcast = True
                        ' Five sends 100 ms apart, then a 500 ms wait, give about one second per
                        ' address to collect replies before Close, and Start blocks for that whole
                        ' time.
                        For count = 1 To 5
                            udpClient.Send(msg, msg.Length, broadcast)
                            Thread.Sleep(100)
                        Next
                        Thread.Sleep(500)
                    Finally
                        udpClient.Close()
                    End Try
                End If
            Next
        End Sub
    End Class

End Class
End Namespace

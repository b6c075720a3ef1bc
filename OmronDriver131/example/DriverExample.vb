Imports OmronDriver131.Common
Imports OmronDriver131.Omron

''' <summary>
''' Writes three DM words through FINSHostLinkCom and reads them back, over the driver's network
''' path (a port name with a "." is a host, TCP port 5000). Usage: DriverExample [host] [DM word];
''' the host defaults to 127.0.0.1 and the word to 100.
''' </summary>
Module DriverExample
    Function Main(args() As String) As Integer
        Dim host As String = If(args.Length > 0, args(0), "127.0.0.1")
        Dim address As String = "D" & If(args.Length > 1, args(1), "100")
        Dim written() As String = {"1234", "0425", "4142"}
        Using plc As New FINSHostLinkCom With {.PortName = host, .TreatDataAsHex = True}
            Try
                Console.WriteLine("Write " & address & ": " & String.Join(" ", written) & " -> end code " & plc.WriteData(New OmronPlcAddress(address, written.Length), written))
                Dim values() As String = plc.ReadAny(address, written.Length)
                Console.WriteLine("Read  " & address & ": " & String.Join(" ", values))
                Return If(values.SequenceEqual(written), 0, 2)
            Catch ex As PlcDriverException
                Console.WriteLine("Failed: " & ex.Message)
                Return 1
            End Try
        End Using
    End Function
End Module

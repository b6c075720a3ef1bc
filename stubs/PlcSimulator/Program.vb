' Stand-in for the Omron PLC: the console program that hosts PlcServer.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Threading

Namespace PlcSimulator
    Module Program
        ''' <summary>Options: --base-port N (COMn is TCP port N + n; 9600), --coms N (COM1 to COMN; 16),
        ''' --net-port N (the driver's network path; 5000, 0 for none), --memory FILE (starting memory, see
        ''' PlcServer.LoadMemory), --clock "yyyy-MM-dd HH:mm:ss" (default: this machine's time).</summary>
        Function Main(args As String()) As Integer
            Dim options As New Dictionary(Of String, String) From {{"--base-port", "9600"}, {"--coms", "16"}, {"--net-port", "5000"}, {"--memory", ""}, {"--clock", ""}}
            For i = 0 To args.Length - 1 Step 2
                If Not options.ContainsKey(args(i)) OrElse i + 1 >= args.Length Then
                    Console.Error.WriteLine("Usage: PlcSimulator [--base-port 9600] [--coms 16] [--net-port 5000] [--memory FILE] [--clock ""yyyy-MM-dd HH:mm:ss""]")
                    Return 2
                End If
                options(args(i)) = args(i + 1)
            Next
            Dim ports As New List(Of Integer)
            For n = 1 To CInt(options("--coms"))
                ports.Add(CInt(options("--base-port")) + n)
            Next
            If CInt(options("--net-port")) > 0 Then ports.Add(CInt(options("--net-port")))
            Dim server As New PlcServer(ports.ToArray()) With {.Log = TextWriter.Synchronized(Console.Out)}
            If options("--memory") <> "" Then server.LoadMemory(options("--memory"))
            If options("--clock") <> "" Then server.Clock = DateTime.Parse(options("--clock"), CultureInfo.InvariantCulture)
            server.Start()
            Console.WriteLine("PLC stand-in on 127.0.0.1, ports " & String.Join(", ", server.Ports) & ". Ctrl+C stops it.")
            Thread.Sleep(Timeout.Infinite)
            Return 0
        End Function
    End Module
End Namespace

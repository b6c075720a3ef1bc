Imports PlcSimulator
Imports Xunit

' The tests share one process-wide setting (the Port stand-in's base port), so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The PLC stand-in hosted in the test process on a free port; COM1 of the Port stand-in reaches it.</summary>
Public Class PlcStandIn
    Implements IDisposable

    Public ReadOnly Server As New PlcServer(0)

    Public Sub New()
        Server.Start()
        Environment.SetEnvironmentVariable("OPENNETCF_SERIAL_BASEPORT", (Server.Ports(0) - 1).ToString())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Stop()
    End Sub
End Class

Namespace Common
''' <summary>
''' Raised by the driver for bad settings, bad addresses or values, and failed synchronous requests.
''' </summary>
Public Class PlcDriverException
    Inherits Exception

    Public Sub New(message As String)
        MyBase.New(message)
    End Sub
End Class
End Namespace

Namespace Common
''' <summary>
''' A reply from the controller: the raw bytes, the address as the caller wrote it, the transaction
''' number (the FINS SID; 0 for Host Link C-mode) and, for reads, one text value per element.
''' </summary>
Public Class PlcComEventArgs
    Inherits EventArgs

    Public Sub New(rawData() As Byte, plcAddress As String, transactionNumber As Integer)
        Me.RawData = rawData
        Me.PlcAddress = plcAddress
        Me.TransactionNumber = transactionNumber
    End Sub

    Public ReadOnly Property RawData As Byte()
    Public ReadOnly Property PlcAddress As String
    Public ReadOnly Property TransactionNumber As Integer
    Public ReadOnly Property Values As New List(Of String)
End Class
End Namespace

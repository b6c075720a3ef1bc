Namespace Common
''' <summary>
''' A failed request. TransactionNumber is the FINS SID of the request, 0 when unknown and -1 when
''' the port could not be opened.
''' </summary>
Public Class PlcComErrorEventArgs
    Inherits EventArgs

    Public Sub New(errorId As Integer, errorMessage As String)
        Me.New(errorId, errorMessage, 0)
    End Sub

    Public Sub New(errorId As Integer, errorMessage As String, transactionNumber As Integer)
        Me.ErrorId = errorId
        Me.ErrorMessage = errorMessage
        Me.TransactionNumber = transactionNumber
    End Sub

    Public ReadOnly Property ErrorId As Integer
    Public ReadOnly Property ErrorMessage As String
    Public ReadOnly Property TransactionNumber As Integer
End Class
End Namespace

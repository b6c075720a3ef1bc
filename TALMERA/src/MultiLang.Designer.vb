Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' Strongly typed access to the MultiLang strings the designers read; the text comes from the
    ''' same resource as MLString.ml_resource.
    ''' </summary>
    Friend Class MultiLang

        Friend Shared ReadOnly Property _205() As String
            Get
                Return MLString.ml_resource(205)
            End Get
        End Property
    End Class
End Namespace

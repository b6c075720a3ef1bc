Namespace Common
''' <summary>
''' Conversions shared by the Host Link frame code.
''' </summary>
Public Module CalculationsAndConversions

    ''' <summary>
    ''' Two hex characters to a byte, "4F" gives &amp;H4F. Throws FormatException on other characters.
    ''' </summary>
    Public Function HexToByte(hex As String) As Byte
        If hex Is Nothing OrElse hex.Length <> 2 Then Throw New FormatException("Two hex characters expected: " & hex)
        Return Convert.ToByte(hex, 16)
    End Function

    ''' <summary>
    ''' A byte as two upper-case hex characters.
    ''' </summary>
    Public Function ByteToHex(value As Byte) As String
        Return value.ToString("X2")
    End Function

    ''' <summary>
    ''' The Host Link frame check sequence: the XOR of the first count bytes, from "@" on.
    ''' </summary>
    Public Function FrameCheckSequence(data As List(Of Byte), count As Integer) As Integer
        Dim fcs As Integer
        For i As Integer = 0 To count - 1
            fcs = fcs Xor data(i)
        Next
        Return fcs
    End Function
End Module
End Namespace

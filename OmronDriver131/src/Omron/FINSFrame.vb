Imports OmronDriver131.Common

Namespace Omron
''' <summary>
''' A FINS command or response: the ten header bytes (ICF, RSV, GCT, DNA, DA1, DA2, SNA, SA1, SA2,
''' SID), the command code (MRC and SRC) and the text after it. In a response the text starts with
''' the two end code bytes (MRES, SRES).
''' </summary>
Public Class FINSFrame

    Public Const MemoryAreaReadCommand As Integer = &H101
    Public Const MemoryAreaWriteCommand As Integer = &H102

    Public Property ICF As Byte = &H80
    Public Property RSV As Byte
    Public Property GCT As Byte = 2
    Public Property DNA As Byte
    Public Property DA1 As Byte
    Public Property DA2 As Byte
    Public Property SNA As Byte
    Public Property SA1 As Byte
    Public Property SA2 As Byte
    Public Property SID As Byte
    Public Property CommandCode As Integer
    Public Property Data As Byte() = {}

    Public Sub New(commandCode As Integer, data() As Byte)
        Me.CommandCode = commandCode
        Me.Data = data
    End Sub

    ''' <summary>
    ''' Parses a received FINS stream; shorter than the header and command code is an error.
    ''' </summary>
    Public Sub New(stream() As Byte)
        If stream Is Nothing OrElse stream.Length < 12 Then Throw New PlcDriverException("FINS frame too short")
        ICF = stream(0) : RSV = stream(1) : GCT = stream(2) : DNA = stream(3) : DA1 = stream(4)
        DA2 = stream(5) : SNA = stream(6) : SA1 = stream(7) : SA2 = stream(8) : SID = stream(9)
        CommandCode = stream(10) * 256 + stream(11)
        Data = stream.Skip(12).ToArray
    End Sub

    ''' <summary>
    ''' The end code of a response (MRES * 256 + SRES), or -1 when the text is too short for one.
    ''' </summary>
    Public ReadOnly Property EndCode As Integer
        Get
            Return If(Data.Length < 2, -1, Data(0) * 256 + Data(1))
        End Get
    End Property

    Public Function GetByteStream() As Byte()
        Dim header() As Byte = {ICF, RSV, GCT, DNA, DA1, DA2, SNA, SA1, SA2, SID, CByte(CommandCode >> 8), CByte(CommandCode And &HFF)}
        Return header.Concat(Data).ToArray
    End Function

    ''' <summary>
    ''' Memory area read (0101): area code, word (2 bytes), bit, number of elements (2 bytes).
    ''' </summary>
    Public Shared Function MemoryAreaRead(address As OmronPlcAddress) As FINSFrame
        Return New FINSFrame(MemoryAreaReadCommand, AreaText(address))
    End Function

    ''' <summary>
    ''' Memory area write (0102): the read text followed by two bytes per word, or one byte (0 or 1)
    ''' per bit.
    ''' </summary>
    Public Shared Function MemoryAreaWrite(address As OmronPlcAddress, values() As Integer) As FINSFrame
        Dim text As New List(Of Byte)(AreaText(address))
        For i As Integer = 0 To address.NumberOfElements - 1
            If address.IsBit Then
                text.Add(If(values(i) = 0, CByte(0), CByte(1)))
            Else
                text.Add(CByte(values(i) >> 8 And &HFF))
                text.Add(CByte(values(i) And &HFF))
            End If
        Next
        Return New FINSFrame(MemoryAreaWriteCommand, text.ToArray)
    End Function

    Private Shared Function AreaText(address As OmronPlcAddress) As Byte()
        ' Bit codes of CS/CJ/CP memory areas; the word code is the bit code with &H80 set.
        Dim code As Byte
        Select Case address.Area
            Case "CIO" : code = &H30
            Case "W" : code = &H31
            Case "H" : code = &H32
            Case "A" : code = &H33
            Case Else : code = &H2  'D
        End Select
        If Not address.IsBit Then code = code Or CByte(&H80)
        Dim count As Integer = address.NumberOfElements
        Return {code, CByte(address.Word >> 8), CByte(address.Word And &HFF), CByte(Math.Max(address.Bit, 0)), CByte(count >> 8 And &HFF), CByte(count And &HFF)}
    End Function
End Class
End Namespace

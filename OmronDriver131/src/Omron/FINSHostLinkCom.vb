Imports System.ComponentModel
Imports OmronDriver131.Common

Namespace Omron
''' <summary>
''' Reads and writes controller memory with FINS memory area read (0101) and write (0102) commands
''' carried in Host Link "FA" frames. Each request gets its own SID, and a reply counts only when
''' its SID and command code match the request in flight.
''' </summary>
Public Class FINSHostLinkCom
    Inherits OmronComComponent

    Private LastSid As Integer

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(container As IContainer)
        MyBase.New(container)
    End Sub

    ''' <summary>DNA of the FINS header; 0 is the local network.</summary>
    Public Property TargetNetworkAddress As Byte
    ''' <summary>DA2 of the FINS header; 0 is the CPU unit.</summary>
    Public Property TargetUnitAddress As Byte

    Friend Overrides Sub Prepare(r As Request, words() As Integer)
        LastSid = LastSid Mod 255 + 1
        r.Key = LastSid
        r.Fins = If(words Is Nothing, FINSFrame.MemoryAreaRead(r.Address), FINSFrame.MemoryAreaWrite(r.Address, words))
        r.Fins.DNA = TargetNetworkAddress
        r.Fins.DA2 = TargetUnitAddress
        r.Fins.SID = CByte(LastSid)
    End Sub

    Friend Overrides Function IsReplyTo(r As Request, e As PlcComEventArgs) As Boolean
        Return e.TransactionNumber = r.Key
    End Function

    Friend Overrides Sub Decode(r As Request, raw() As Byte, values As List(Of String))
        Dim reply As New FINSFrame(raw)
        If reply.CommandCode <> r.Fins.CommandCode OrElse reply.EndCode < 0 Then Throw New PlcDriverException("Invalid FINS reply")
        r.EndCode = reply.EndCode.ToString("X4")
        ' The relay error bit of MRES and the CPU error flags of SRES do not fail a command.
        If (reply.EndCode And &H7F3F) <> 0 Then Throw New PlcDriverException("FINS end code " & r.EndCode & EndCodeText(reply.EndCode And &H7F3F))
        If r.IsWrite Then Return
        Dim size As Integer = If(r.Address.IsBit, 1, 2)
        If reply.Data.Length < 2 + r.Address.NumberOfElements * size Then Throw New PlcDriverException("FINS reply too short")
        For i As Integer = 0 To r.Address.NumberOfElements - 1
            If r.Address.IsBit Then
                values.Add(CStr(reply.Data(2 + i) And 1))
            Else
                values.Add(ToText(reply.Data(2 + i * 2) * 256 + reply.Data(3 + i * 2)))
            End If
        Next
    End Sub

    Private Shared Function EndCodeText(code As Integer) As String
        Select Case code
            Case &H401 : Return " (undefined command)"
            Case &H1001 : Return " (command too long)"
            Case &H1002 : Return " (command too short)"
            Case &H1101 : Return " (no such area)"
            Case &H1103 : Return " (address out of range)"
            Case &H1104 : Return " (address range exceeded)"
            Case Else : Return ""
        End Select
    End Function
End Class
End Namespace

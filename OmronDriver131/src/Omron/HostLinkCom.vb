Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports OmronDriver131.Common
Imports OmronDriver131.Common.CalculationsAndConversions

Namespace Omron
''' <summary>
''' Reads and writes controller words with Host Link C-mode commands: RR/WR (CIO), RH/WH (HR),
''' RD/WD (DM) and RJ/WJ (AR), with the word number as four decimal digits and the data as four
''' hex digits per word. A reply counts when its header code matches the request in flight; only
''' single-frame exchanges are made (30 words read, 29 written).
''' </summary>
Public Class HostLinkCom
    Inherits OmronComComponent

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(container As IContainer)
        MyBase.New(container)
    End Sub

    Friend Overrides Sub Prepare(r As Request, words() As Integer)
        Dim a As OmronPlcAddress = r.Address
        Dim areaLetter As String = If(a.Area = "CIO", "R", If(a.Area = "A", "J", a.Area))
        If a.IsBit OrElse areaLetter = "W" Then Throw New PlcDriverException("Host Link C-mode has no access to " & a.Address)
        If a.NumberOfElements > If(words Is Nothing, 30, 29) OrElse a.Word + a.NumberOfElements > 10000 Then Throw New PlcDriverException("Too many words for one Host Link frame at " & a.Address)
        r.Header = If(words Is Nothing, "R", "W") & areaLetter
        Dim text As String = a.Word.ToString("0000") & If(words Is Nothing, a.NumberOfElements.ToString("0000"), String.Concat(words.Select(Function(w) w.ToString("X4"))))
        Dim data(text.Length \ 2 - 1) As Byte
        For i As Integer = 0 To data.Length - 1
            data(i) = HexToByte(text.Substring(i * 2, 2))
        Next
        r.Frame = New HostLinkFrame(UnitNumber, r.Header, data).GetByteStream
    End Sub

    Friend Overrides Function IsReplyTo(r As Request, e As PlcComEventArgs) As Boolean
        Return e.RawData.Length > 6 AndAlso Chr(e.RawData(3)) & Chr(e.RawData(4)) = r.Header
    End Function

    Friend Overrides Sub Decode(r As Request, raw() As Byte, values As List(Of String))
        r.EndCode = Chr(raw(5)) & Chr(raw(6))
        If r.EndCode <> "00" Then Throw New PlcDriverException("Host Link end code " & r.EndCode & EndCodeText(r.EndCode))
        If r.IsWrite Then Return
        Dim data As List(Of Byte)
        Try
            data = New HostLinkFrame(New Collection(Of Byte)(raw.ToList)).EncapsulatedData
        Catch ex As FormatException
            Throw New PlcDriverException("Invalid character in Host Link reply")
        End Try
        If data Is Nothing OrElse data.Count < r.Address.NumberOfElements * 2 Then Throw New PlcDriverException("Host Link reply too short")
        For i As Integer = 0 To r.Address.NumberOfElements - 1
            values.Add(ToText(data(i * 2) * 256 + data(i * 2 + 1)))
        Next
    End Sub

    Private Shared Function EndCodeText(code As String) As String
        Select Case code
            Case "13" : Return " (FCS error)"
            Case "14" : Return " (format error)"
            Case "15" : Return " (entry number data error)"
            Case "18" : Return " (frame length error)"
            Case Else : Return ""
        End Select
    End Function
End Class
End Namespace

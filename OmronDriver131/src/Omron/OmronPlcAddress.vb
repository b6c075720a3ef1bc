Imports System.Text.RegularExpressions
Imports OmronDriver131.Common

Namespace Omron
''' <summary>
''' A controller address as the program writes it: an area prefix (none or CIO/IR for CIO, D/DM,
''' H/HR, W/WR, A/AR), the word number and an optional bit ("D00304", "201", "H4.08"), plus the
''' number of sequential elements (words, or bits for a bit address).
''' </summary>
Public Class OmronPlcAddress

    Private Shared ReadOnly Pattern As New Regex("^(CIO|IR|DM|D|HR|H|WR|W|AR|A)?(\d{1,5})(?:\.(\d{1,2}))?$", RegexOptions.IgnoreCase)

    Public Sub New(address As String, numberOfElements As Integer)
        Dim m As Match = Pattern.Match(If(address, "").Trim)
        If Not m.Success Then Throw New PlcDriverException("Invalid PLC address: " & address)
        Me.Address = address
        Area = m.Groups(1).Value.ToUpperInvariant.Substring(0, Math.Min(1, m.Groups(1).Length))
        If Area = "" OrElse Area = "C" OrElse Area = "I" Then Area = "CIO"
        Word = CInt(m.Groups(2).Value)
        Bit = If(m.Groups(3).Success, CInt(m.Groups(3).Value), -1)
        If Word > 65535 OrElse Bit > 15 Then Throw New PlcDriverException("PLC address out of range: " & address)
        If numberOfElements < 1 Then Throw New PlcDriverException("At least one element is needed: " & address)
        Me.NumberOfElements = numberOfElements
    End Sub

    ''' <summary>The address exactly as given; replies carry it back as PlcAddress.</summary>
    Public ReadOnly Property Address As String
    ''' <summary>"CIO", "D", "H", "W" or "A".</summary>
    Public ReadOnly Property Area As String
    Public ReadOnly Property Word As Integer
    ''' <summary>The bit number 0-15, or -1 for a word address.</summary>
    Public ReadOnly Property Bit As Integer
    Public ReadOnly Property NumberOfElements As Integer

    Public ReadOnly Property IsBit As Boolean
        Get
            Return Bit >= 0
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return Address
    End Function
End Class
End Namespace

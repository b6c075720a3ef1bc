''' <summary>
''' A mics-per-load pattern file: the 256 lines PatternValsFromFile reads, then the mics per load of
''' the 15 forward screens (lines 256 to 270) and of the 15 reverse screens (lines 271 to 285), as
''' PatternMicsPerLoad.SaveAsTC writes them. A missing or blank line reads as "0", which the caller
''' takes as the default microliters.
''' </summary>
Public Class PatternValsFromFileMicsPerLoad
    Inherits PatternValsFromFile

    Private mForwardMicsPerLoad As String() = New String(14) {}
    Private mReverseMicsPerLoad As String() = New String(14) {}

    Sub New(ByVal Path As String, ByVal Machine As Machine, ByVal Model As MachineAndModel)
        MyBase.New(Path, Machine, Model)
        Dim lines() As String = IO.File.ReadAllLines(Path)
        For k As Integer = 0 To 14
            mForwardMicsPerLoad(k) = MicsLine(lines, 256 + k)
            mReverseMicsPerLoad(k) = MicsLine(lines, 271 + k)
        Next
    End Sub

    Private Shared Function MicsLine(ByVal lines() As String, ByVal index As Integer) As String
        If index < lines.Length AndAlso lines(index) <> "" Then Return lines(index)
        Return "0"
    End Function

    Public ReadOnly Property ForwardMicsPerLoad(ByVal index As Integer) As String
        Get
            Return mForwardMicsPerLoad(index)
        End Get
    End Property

    Public ReadOnly Property ReverseMicsPerLoad(ByVal index As Integer) As String
        Get
            Return mReverseMicsPerLoad(index)
        End Get
    End Property

End Class

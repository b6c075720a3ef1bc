' Holds Note objects in the order they were added and finds or removes them by a numeric Id
' supplied as a string.
Namespace Jalmeria
<Serializable()> Public Class PatternNotes
    Inherits CollectionBase
    Sub New()
    End Sub
    Default Public ReadOnly Property Item(ByVal Index As Integer) As Note
        Get
            Return CType(List(Index), Note)
        End Get
    End Property
    ''' <summary>
    ''' The string is converted with CLng for each comparison, so a non-numeric id throws; the first
    ''' match is returned and Nothing when none matches.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal id As String) As Note
        Get
            For i As Integer = 0 To List.Count - 1
                If CType(List(i), Note).Id = CLng(id) Then
                    Return CType(List(i), Note)
                End If
            Next
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Removes only the first note whose Id matches; an unmatched id leaves the list unchanged.
    ''' </summary>
    Sub Remove(ByVal id As String)
        For i As Integer = 0 To List.Count - 1
            If CType(List(i), Note).Id = CLng(id) Then
                List.RemoveAt(i)
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Always returns True.
    ''' </summary>
    Function Add(ByVal notes As String, ByVal currentDate As Date, ByVal notesBy As String) As Boolean
        List.Add(New Note(notes, currentDate, notesBy))
        Return True
    End Function
End Class
End Namespace

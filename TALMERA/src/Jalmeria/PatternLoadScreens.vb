' Keeps an ordered list of LoadScreen rows for one direction of an oil pattern, with each row
' linked to the one before it through PreviousLoadScreen so footage values chain from row to row.
' Add appends a row, AddAt inserts one, Edit changes a row in place and prunes later rows that no
' longer fit, and Remove relinks neighbours before deleting. Validation failures come back as
' localized strings from MLString.ml_string rather than exceptions, and an empty string means
' success. Forward lists grow from zero up to the pattern's Travel, reverse lists run down toward
' zero, and Finished reports when the last row has reached that end.
Imports System.Globalization
Imports System.Threading

Namespace Jalmeria
<Serializable()> Public Class PatternLoadScreens
    Inherits CollectionBase
    ''' <summary>
    ''' Chooses which validation branch every method takes, and is handed to each new LoadScreen.
    ''' </summary>
    Dim mDirection As Direction
    ''' <summary>
    ''' Supplies Travel, the total distance that forward footage may reach but not pass; it is also
    ''' handed to each new LoadScreen.
    ''' </summary>
    Dim mPattern As Pattern
    Public Event FieldChanged(ByVal index As Integer, ByVal errors As String, ByVal lockStop As Boolean, ByVal lockLoads As Boolean, ByVal lockSpeeds As Boolean, ByVal lockFootage As Boolean, ByVal NextLine As Boolean)
    Public Event ItemRemoved(ByVal index As Integer)
    Public Event LoadError(ByVal description As String, ByVal index As Integer, ByVal code As Integer)
    ''' <summary>
    ''' Sets the shared common.SelectedCulture and the calling thread's UI culture from Lang, such
    ''' as "en-US", before storing the direction and pattern; a name CultureInfo does not recognise
    ''' makes its constructor throw.
    ''' </summary>
    Sub New(ByVal direction As Direction, ByVal pattern As Pattern, ByVal Lang As String)
        common.SelectedCulture = New CultureInfo(Lang)
        Thread.CurrentThread.CurrentUICulture = common.SelectedCulture
        mDirection = direction
        mPattern = pattern
    End Sub
    Default Public ReadOnly Property Item(ByVal Index As Integer) As LoadScreen
        Get
            Return CType(List(Index), LoadScreen)
        End Get
    End Property
    ''' <summary>
    ''' Index 0 is never removed, so the first row always anchors the chain. For a middle row, the
    ''' following row is first pointed at the row before the removed one; removing row 2 of 4 makes
    ''' row 3 follow row 1. The last row is dropped without relinking.
    ''' </summary>
    Sub Remove(ByVal index As Integer)
        If index = 0 Then Return
        If index + 1 = List.Count Then
            List.RemoveAt(index)
        Else
            Me.Item(index + 1).PreviousLoadScreen = Me.Item(index - 1)
            List.RemoveAt(index)
        End If
    End Sub
    ''' <summary>
    ''' Appends a default row with no validation and no PreviousLoadScreen link, and always reports
    ''' success.
    ''' </summary>
    Function Add() As String
        List.Add(New LoadScreen(mDirection, mPattern))
        Return ""
    End Function
    Function Add(ByVal startBoard As Integer, ByVal stopBoard As Integer, ByVal loads As Integer, ByVal speed As Integer, ByVal ef As Single) As String
        If mDirection = Direction.Forward Then
            ' A forward list is closed once its last row ends exactly at Travel; an empty list
            ' always accepts a row.
            If Not (List.Count = 0 OrElse Me.Item(Count - 1).EndFootage <> mPattern.Travel) Then
                Return MLString.ml_string(996, "End of pattern reached, can't add more loads") 'end of pattern reached
            End If
            ' Boards are counted inclusively: start 10 and stop 13 give 4 boards and pass, stop 12
            ' gives 3 and fails.
            If (stopBoard - startBoard) + 1 < 4 Then
                Return MLString.ml_string(997, "Load stream must cross at least 4 boards") 'need to have at least 4 boards
            End If
            If (List.Count = 0 And loads = 0) Then
                Return MLString.ml_string(998, "Loads in first forward screen can't be 0")
            End If
            If mPattern.Travel = 0 Then
                Return MLString.ml_string(999, "The current pattern distance is invalid") 'unknown travel
            End If
            ' Once a row has zero loads, every later row must have zero loads too; the inner
            ' AndAlso keeps Item from being read on an empty list.
            If ((List.Count = 0) = False AndAlso Me.Item(Count - 1).Loads = 0) And loads <> 0 Then
                Return MLString.ml_string(1000, "You cannot enter a load value greater than 0 when a previous load value is 0") 'cant have a load >0 when previous load =0
            End If
            ' The list cannot be empty here, because the first-row check already rejects zero
            ' loads on an empty list. A zero-load row must end past the previous row's end;
            ' previous end 20 with ef 20 is rejected.
            If loads = 0 Then
                If ef <= Me.Item(Count - 1).EndFootage Then
                    Return MLString.ml_string(1001, "End footage must be greater than start footage") 'end footage must be greater than start footage
                End If
            End If
            ' The row is appended and filled first, then linked, so the distance check below reads
            ' what the new row itself reports; a failing row is taken out again before the message
            ' is returned.
            List.Add(New LoadScreen(mDirection, mPattern))
            Me.Item(Count - 1).Start = startBoard
            Me.Item(Count - 1).Stop = stopBoard
            Me.Item(Count - 1).Loads = loads
            Me.Item(Count - 1).Speed = speed
            Me.Item(Count - 1).EndFootage = ef
            If List.Count > 1 Then
                Me.Item(Count - 1).PreviousLoadScreen = Me.Item(List.Count - 2)
            End If
            ' With Travel 40, a zero-load row ending at 40 is accepted and closes the list, a
            ' loaded row ending at 40 is rejected, and any row ending at 41 is rejected.
            If (Me.Item(Count - 1).EndFootage > mPattern.Travel Or (Me.Item(Count - 1).EndFootage >= mPattern.Travel And Me.Item(Count - 1).Loads <> 0)) Then
                RemoveAt(List.Count - 1)
                Return MLString.ml_string(1002, "You Entered a value that caused the oil pattern distance to be exceeded") 'you entered a value that caused the oil pattern distance to be exceeded
            End If
        Else
            ' A reverse list is closed once its last row ends at 0.
            If Not (List.Count = 0 OrElse Me.Item(Count - 1).EndFootage <> 0) Then
                Return MLString.ml_string(996, "End of pattern reached, can't add more loads") 'end of pattern reached
            End If
            If (stopBoard - startBoard) + 1 < 4 Then
                Return MLString.ml_string(997, "Load stream must cross at least 4 boards")
            End If
            If loads = 0 Then
                If List.Count <> 0 Then
                    ' In reverse, footage falls, so a zero-load row must end below the previous
                    ' row's end; previous end 30 with ef 30 is rejected.
                    If ef >= Me.Item(Count - 1).EndFootage Then
                        Return MLString.ml_string(1003, "End footage must be smaller than start footage")
                    End If
                End If
            End If
            List.Add(New LoadScreen(mDirection, mPattern))
            ' The first reverse row is always forced to boards 2 to 38 with zero loads; only speed
            ' is taken from the arguments, and its EndFootage keeps whatever LoadScreen starts
            ' with.
            If List.Count = 1 Then
                Me.Item(Count - 1).Start = 2
                Me.Item(Count - 1).Stop = 38
                Me.Item(Count - 1).Loads = 0
                Me.Item(Count - 1).Speed = speed
            Else
                Me.Item(Count - 1).Start = startBoard
                Me.Item(Count - 1).Stop = stopBoard
                Me.Item(Count - 1).Loads = loads
                Me.Item(Count - 1).Speed = speed
                Me.Item(Count - 1).EndFootage = ef
            End If
            If List.Count > 1 Then
                Me.Item(Count - 1).PreviousLoadScreen = Me.Item(List.Count - 2)
            End If
            ' Reverse counterpart of the forward limit: a row ending below 0 is removed again, as
            ' is a loaded row ending at exactly 0.
            If (Me.Item(Count - 1).EndFootage < 0 Or (Me.Item(Count - 1).EndFootage <= 0 And Me.Item(Count - 1).Loads <> 0)) Then
                List.RemoveAt(List.Count - 1)
                Return MLString.ml_string(1004, "You entered a value that caused the reverse distance to be less than 0") 'you entered a value that caused the reverse distance to be less than 0
            End If
        End If
        Return ""
    End Function
    Function AddAt(ByVal index As Integer, ByVal startBoard As Integer, ByVal stopBoard As Integer, ByVal loads As Integer, ByVal speed As Integer, ByVal ef As Single) As String
        ' Callers pass a 1-based position, so after this step index 0 means the first row, which
        ' cannot be displaced; inserting at index pushes the row there one place down.
        index -= 1
        If mDirection = Direction.Forward Then
            If index = 0 Then
                Return MLString.ml_string(1005, "Can't add a new first row") 'can't add a new first row
            End If
            If (stopBoard - startBoard) + 1 < 4 Then
                Return MLString.ml_string(997, "Load stream must cross at least 4 boards")
            End If
            If mPattern.Travel = 0 Then
                Return MLString.ml_string(999, "The current pattern distance is invalid") 'unknown travel
            End If
            ' Checks the row that will sit directly before the new one.
            If ((List.Count = 0) = False AndAlso Me.Item(index - 1).Loads = 0) And loads <> 0 Then
                Return MLString.ml_string(1000, "You cannot enter a load value greater than 0 when a previous load value is 0") 'cant have a load >0 when previous load =0
            End If
            If loads = 0 Then
                If ef <= Me.Item(index - 1).EndFootage Then
                    Return MLString.ml_string(1001, "End footage must be greater than start footage") 'end footage must be greater than start footage
                End If
            End If
            ' After insertion the row that used to be at index now follows the new row, and the
            ' new row follows the one before it, so the chain stays unbroken.
            List.Insert(index, New LoadScreen(mDirection, mPattern))
            Me.Item(index).Start = startBoard
            Me.Item(index).Stop = stopBoard
            Me.Item(index).Loads = loads
            Me.Item(index).Speed = speed
            Me.Item(index).EndFootage = ef
            If (index + 1) < List.Count Then
                Me.Item(index + 1).PreviousLoadScreen = Me.Item(index)
            End If
            Me.Item(index).PreviousLoadScreen = Me.Item(index - 1)
            ' Every row from the insertion point to the end is checked, since later rows take
            ' their start from their predecessors; a forward row must travel a positive distance
            ' and a loaded row must end short of Travel.
            For i As Integer = index To List.Count - 1
                If Me.Item(i).FeetTravel <= 0 Then 'want to catch this before anything happens....
                    Return MLString.ml_string(1006, "You Entered a value that caused a 0 load to be invalid, row will not be added")
                End If
                If Me.Item(i).EndFootage >= mPattern.Travel And Me.Item(i).Loads <> 0 Then
                    Return MLString.ml_string(1007, "You Entered a value that caused the oil pattern distance to be exceeded, row will not be added") 'end of pattern
                End If
            Next
        Else
            If index = 0 Then
                Return MLString.ml_string(1005, "Can't add a new first row") 'can't add a new first row
            End If
            If (stopBoard - startBoard) + 1 < 4 Then
                Return MLString.ml_string(997, "Load stream must cross at least 4 boards")
            End If
            ' The index > 1 test lets the row just after the forced zero-load first row carry
            ' loads.
            If ((Count = 0) = False AndAlso index > 1 AndAlso Me.Item(index - 1).Loads = 0) And loads <> 0 Then
                Return MLString.ml_string(1000, "You cannot enter a load value greater than 0 when a previous load value is 0") 'cant have a load >0 when previous load =0
            End If
            If loads = 0 Then
                If List.Count <> 0 Then
                    If ef >= Me.Item(index - 1).EndFootage Then
                        Return MLString.ml_string(1003, "End footage must be smaller than start footage")
                    End If
                End If
            End If
            List.Insert(index, New LoadScreen(mDirection, mPattern))
            Me.Item(index).Start = startBoard
            Me.Item(index).Stop = stopBoard
            Me.Item(index).Loads = loads
            Me.Item(index).Speed = speed
            Me.Item(index).EndFootage = ef
            If (index + 1) < List.Count Then
                Me.Item(index + 1).PreviousLoadScreen = Me.Item(index)
            End If
            Me.Item(index).PreviousLoadScreen = Me.Item(index - 1)
            For i As Integer = index To List.Count - 1
                ' In reverse every row must travel a negative distance, since footage decreases
                ' toward 0.
                If Me.Item(i).FeetTravel >= 0 Then 'want to catch this before anything happens....
                    Return MLString.ml_string(1006, "You Entered a value that caused a 0 load to be invalid, row will not be added")
                End If
                If Me.Item(i).EndFootage < 0 Or (Me.Item(i).EndFootage <= 0 And Me.Item(i).Loads <> 0) Then
                    Return MLString.ml_string(1008, "You Entered a value that caused the return distance to be exceeded, row will not be added")
                End If
            Next
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Unlike AddAt, index here is 0-based. The row is changed in place and later rows are then
    ''' pruned instead of the edit being refused.
    ''' </summary>
    Function Edit(ByVal index As Integer, ByVal startBoard As Integer, ByVal stopBoard As Integer, ByVal loads As Integer, ByVal speed As Integer, ByVal ef As Single) As String
        If mDirection = Direction.Forward Then
            If (stopBoard - startBoard) + 1 < 4 Then
                Return MLString.ml_string(997, "Load stream must cross at least 4 boards")
            End If
            If index = 0 And loads = 0 Then
                Return MLString.ml_string(998, "Loads in first forward screen can't be 0")
            End If
            If ((Count = 0) = False AndAlso index <> 0 AndAlso Me.Item(index - 1).Loads = 0) And loads <> 0 Then
                Return MLString.ml_string(1000, "You cannot enter a load value greater than 0 when a previous load value is 0")
            End If
            If mPattern.Travel = 0 Then
                Return MLString.ml_string(999, "The current pattern distance is invalid") 'unknown travel
            End If
            If loads = 0 Then
                ' Compares against the edited row's own StartFootage, which comes from its
                ' predecessor.
                If ef <= Me.Item(index).StartFootage Then
                    Return MLString.ml_string(1001, "End footage must be greater than start footage") 'end footage must be greater than start footage
                End If
            End If
            Me.Item(index).Start = startBoard
            Me.Item(index).Stop = stopBoard
            Me.Item(index).Loads = loads
            Me.Item(index).Speed = speed
            Me.Item(index).EndFootage = ef
            'if any load screen we edited is now invalid, remove it
            For i As Integer = Count - 1 To index + 1 Step -1
                If Me.Item(i).EndFootage <= Me.Item(i).StartFootage Or Me.Item(i).EndFootage > mPattern.Travel Then
                    Remove(i)
                End If
            Next
            'see if we're already finished
            For i As Integer = Count - 1 To 0 Step -1
                If Me.Item(i).EndFootage > mPattern.Travel Or Me.Item(i).StartFootage > mPattern.Travel Then
                    Remove(i)
                Else
                    Exit For
                End If
            Next
        Else
            If (stopBoard - startBoard) + 1 < 4 Then
                Return MLString.ml_string(997, "Load stream must cross at least 4 boards")
            End If
            ' The first reverse row must keep zero loads on boards 2 to 38, matching what Add
            ' forces for it.
            If index = 0 And (loads <> 0 Or Not startBoard = 2 Or Not stopBoard = 38) Then
                Return MLString.ml_string(1009, "Only speed and End footage can be changed on first reverse load") 'only speed and end footage can be changed on first screen
            End If
            If mPattern.Travel = 0 Then
                Return MLString.ml_string(999, "The current pattern distance is invalid") 'unknown travel
            End If
            ' The extra (index - 1) <> 0 term exempts the row right after the zero-load first row
            ' from the previous-zero rule.
            If ((Count = 0) = False AndAlso index <> 0 AndAlso Me.Item(index - 1).Loads = 0) And loads <> 0 And (index - 1) <> 0 Then
                Return MLString.ml_string(1000, "You cannot enter a load value greater than 0 when a previous load value is 0") 'cant have a load >0 when previous load =0
            End If
            If loads = 0 Then
                If Count <> 0 Then
                    If ef >= Me.Item(index).StartFootage Then
                        Return MLString.ml_string(1003, "End footage must be smaller than start footage") 'end footage must be smaller than start footage
                    End If
                End If
            End If
            Me.Item(index).Start = startBoard
            Me.Item(index).Stop = stopBoard
            Me.Item(index).Loads = loads
            Me.Item(index).Speed = speed
            Me.Item(index).EndFootage = ef
            ' Relinks only the last row to the one before it.
            If Me.Count > 1 Then
                Me.Item(Count - 1).PreviousLoadScreen = Me.Item(Count - 2)
            End If
            'if any load screen we edited is now invalid, remove it
            For i As Integer = Me.Count - 1 To index + 1 Step -1
                ' In reverse a later row is dropped if its end rises above its start or falls
                ' below 0.
                If Me.Item(i).EndFootage > Me.Item(i).StartFootage Or Me.Item(i).EndFootage < 0 Then
                    Remove(i)
                End If
            Next
            If IsNothing(Me) Then Return ""
            ' Finds the first row starting at 0; it and all rows after it are then removed from
            ' the end down, because the reverse run has already reached 0 there. With five rows
            ' and row 3 starting at 0, rows 4 then 3 go; Remove leaves index 0 in place.
            Dim startZerosAt As Integer = -1
            For i As Integer = 0 To Count - 1
                If Me.Item(i).StartFootage = 0 Then
                    startZerosAt = i
                    Exit For
                End If
            Next
            If startZerosAt <> -1 Then
                For i As Integer = Count - 1 To startZerosAt Step -1
                    Remove(i)
                Next
            End If
            If Count > 0 Then
                ' A trailing loaded row that ends exactly at 0 is dropped, the same rule Add
                ' applies.
                If Me.Item(Count - 1).EndFootage = 0 And Me.Item(Count - 1).Loads <> 0 Then
                    Remove(Count - 1)
                End If
            End If
        End If
        Return ""
    End Function
    ReadOnly Property Finished() As Boolean
        Get
            ' An empty list is never finished, nor is a forward list whose Travel is under 10.
            ' Otherwise, with Travel 40, a forward list is finished when its last row ends at 40
            ' or more, and a reverse list is finished when its last row ends at 0 or below.
            If Me.Count = 0 Or (mPattern.Travel < 10 And mDirection = Direction.Forward) Then
                Return False
            ElseIf mDirection = Direction.Forward Then
                Return mPattern.Travel <= Me.Item(Count - 1).EndFootage
            Else
                Return Me.Item(Count - 1).EndFootage <= 0
            End If
        End Get
    End Property
    ''' <summary>
    ''' Passes a field error on to listeners as LoadError.
    ''' </summary>
    Private Sub CatchFieldError(ByVal description As String, ByVal index As Integer, ByVal code As Integer)
        RaiseEvent LoadError(description, index, code)
    End Sub
    ''' <summary>
    ''' Passes a removal on to listeners as ItemRemoved.
    ''' </summary>
    Private Sub CatchItemRemoved(ByVal index As Integer)
        RaiseEvent ItemRemoved(index)
    End Sub
End Class
End Namespace

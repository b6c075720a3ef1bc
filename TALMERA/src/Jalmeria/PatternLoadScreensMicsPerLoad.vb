' Holds the ordered load screens for one direction of a pattern and checks each add, insert and
' edit against the pattern's Travel before accepting it. Each row is chained to the row before it
' through PreviousLoadScreen, so methods that add, insert or remove rows also relink the
' neighbours. The editing methods return an empty string on success and an ml_string message (a
' code plus default text) on rejection, so callers test for an empty result. Forward rows count up
' toward mPattern.Travel, while reverse rows count down until EndFootage reaches 0.
Namespace Jalmeria
<Serializable()> Public Class PatternLoadScreensMicsPerLoad
    Inherits CollectionBase
    ''' <summary>
    ''' Fixed at construction; selects the forward or reverse branch in Add, AddAt and Edit, and is
    ''' passed to each new LoadScreenMicsPerLoad.
    ''' </summary>
    Private mDirection As Direction
    ''' <summary>
    ''' Pattern whose Travel bounds the forward rows; it is also passed to each new row.
    ''' </summary>
    Private mPattern As PatternMicsPerLoad
    Public Sub New(ByVal direction As Direction, ByVal pattern As PatternMicsPerLoad, ByVal Lang As String)
        ' Sets the shared culture and the current thread's UI culture from Lang, so building a
        ' collection changes the culture for everything else on this thread too.
        common.SelectedCulture = New Globalization.CultureInfo(Lang)
        Threading.Thread.CurrentThread.CurrentUICulture = common.SelectedCulture
        mDirection = direction
        mPattern = pattern
    End Sub


    Default Public ReadOnly Property Item(ByVal Index As Integer) As LoadScreenMicsPerLoad
        Get
            ' The cast throws if an element is not a LoadScreenMicsPerLoad, and an out-of-range
            ' index throws from the underlying list.
            Return CType(List(Index), LoadScreenMicsPerLoad)
        End Get
    End Property

    ''' <summary>
    ''' Keeps the PreviousLoadScreen chain consistent while deleting a row.
    ''' </summary>
    Public Sub Remove(ByVal index As Integer)
        ' Index 0 is a silent no-op, so the first row always survives, including in Edit's
        ' trimming loops.
        If index = 0 Then
            Exit Sub
        ElseIf index + 1 <> List.Count Then
            Item(index + 1).PreviousLoadScreen = Item(index - 1)
        End If
        List.RemoveAt(index)
    End Sub

    'simplist method to add a row, adds a new load to the pattern
    Public Function Add() As String
        ' Appends an unvalidated row built only from direction and pattern, with no
        ' PreviousLoadScreen link.
        List.Add(New LoadScreenMicsPerLoad(mDirection, mPattern))
        ' Writes the MicsPerLoad of the pattern's last forward row to the console.
        Console.WriteLine(mPattern.Forwards(mPattern.Forwards.Count - 1).MicsPerLoad)
        Return ""
    End Function

    ''' <summary>
    ''' Validates the arguments in a fixed order and returns the first failing message, then appends
    ''' the row and re-checks its footage as the row itself reports it.
    ''' </summary>
    Public Function Add(ByVal startBoard As Integer, ByVal stopBoard As Integer, ByVal loads As Integer, ByVal speed As Integer, ByVal EndFootage As Single, ByVal MicsPerLoad As Integer) As String
        If mDirection = Direction.Forward Then
            ' A last row ending exactly at Travel marks the forward pattern complete, so nothing
            ' more can follow it.
            If List.Count <> 0 AndAlso Item(Count - 1).EndFootage = mPattern.Travel Then
                Return ml_string(996, "End of pattern reached, can't add more loads")
            ElseIf stopBoard - startBoard + 1 < 4 Then
                Return ml_string(997, "Load stream must cross at least 4 boards")
            ElseIf List.Count = 0 And loads = 0 Then
                Return ml_string(998, "Loads in first forward screen can't be 0")
            ElseIf mPattern.Travel = 0 Then
                Return ml_string(999, "The current pattern distance is invalid")
            ElseIf (List.Count <> 0 AndAlso Item(Count - 1).Loads = 0) And loads <> 0 Then
                Return ml_string(1000, "You cannot enter a load value greater than 0 when a previous load value is 0")
            ElseIf loads = 0 AndAlso EndFootage <= Item(Count - 1).EndFootage Then
                Return ml_string(1001, "End footage must be greater than start footage")
            End If

            List.Add(New LoadScreenMicsPerLoad(mDirection, mPattern))
            Item(Count - 1).Start = startBoard
            Item(Count - 1).Stop = stopBoard
            Item(Count - 1).Loads = loads
            Item(Count - 1).Speed = speed
            Item(Count - 1).EndFootage = EndFootage
            ' Linked before the range check so the new row can see the row it follows.
            If List.Count > 1 Then Item(Count - 1).PreviousLoadScreen = Item(List.Count - 2)
            ' Only a zero-load row may end exactly at Travel; e.g. with Travel 40, a loaded row
            ' ending at 40 is removed again, but a zero-load row ending at 40 stays and closes the
            ' pattern.
            If Item(Count - 1).EndFootage > mPattern.Travel Or (Item(Count - 1).EndFootage >= mPattern.Travel And Item(Count - 1).Loads <> 0) Then
                RemoveAt(List.Count - 1)
                Return ml_string(1002, "You Entered a value that caused the oil pattern distance to be exceeded")
            End If
            ' MicsPerLoad is set only after the row has passed the footage check.
            Item(Count - 1).MicsPerLoad = MicsPerLoad
        Else
            ' In reverse, a last row ending at 0 means the return is complete.
            If List.Count <> 0 AndAlso Item(Count - 1).EndFootage = 0 Then
                Return ml_string(996, "End of pattern reached, can't add more loads")
            ElseIf stopBoard - startBoard + 1 < 4 Then
                Return ml_string(997, "Load stream must cross at least 4 boards")
            ElseIf List.Count > 1 AndAlso Item(Count - 1).Loads = 0 And loads <> 0 Then
                Return ml_string(1000, "You cannot enter a load value greater than 0 when a previous load value is 0")
            ElseIf loads = 0 AndAlso List.Count <> 0 AndAlso EndFootage >= Item(Count - 1).EndFootage Then
                Return ml_string(1003, "End footage must be smaller than start footage")
            End If
            List.Add(New LoadScreenMicsPerLoad(mDirection, mPattern))
            ' The first reverse row is always boards 2 to 38 with zero loads, whatever board and
            ' load arguments were passed; only speed and EndFootage come from the caller.
            If List.Count = 1 Then
                Item(Count - 1).Start = 2
                Item(Count - 1).Stop = 38
                Item(Count - 1).Loads = 0
                Item(Count - 1).Speed = speed
                Item(Count - 1).EndFootage = EndFootage
            Else
                Item(Count - 1).Start = startBoard
                Item(Count - 1).Stop = stopBoard
                Item(Count - 1).Loads = loads
                Item(Count - 1).Speed = speed
                Item(Count - 1).EndFootage = EndFootage
            End If
            If List.Count > 1 Then Item(Count - 1).PreviousLoadScreen = Item(List.Count - 2)
            ' Mirrors the forward check: ending below 0 fails, and ending exactly at 0 is allowed
            ' only with zero loads.
            If Item(Count - 1).EndFootage < 0 Or (Item(Count - 1).EndFootage <= 0 And Item(Count - 1).Loads <> 0) Then
                List.RemoveAt(List.Count - 1)
                Return ml_string(1004, "You entered a value that caused the reverse distance to be less than 0")
            End If
            Item(Count - 1).MicsPerLoad = MicsPerLoad
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Inserts a row before an existing one; the caller passes a 1-based position.
    ''' </summary>
    Public Function AddAt(ByVal index As Integer, ByVal startBoard As Integer, ByVal stopBoard As Integer, ByVal loads As Integer, ByVal speed As Integer, ByVal EndFootage As Single, ByVal MicsPerLoad As Integer) As String
        'index passed is the 1 based index of the insert point
        'convert to zero based
        index = index - 1
        If mDirection = Direction.Forward Then
            ' Position 1 becomes index 0, which cannot be replaced because the first row is fixed.
            If index = 0 Then
                Return ml_string(1005, "Can't add a new first row")
            ElseIf stopBoard - startBoard + 1 < 4 Then
                Return ml_string(997, "Load stream must cross at least 4 boards")
            ElseIf mPattern.Travel = 0 Then
                Return ml_string(999, "The current pattern distance is invalid")
            ElseIf (List.Count <> 0 AndAlso Item(index - 1).Loads = 0) And loads <> 0 Then
                Return ml_string(1000, "You cannot enter a load value greater than 0 when a previous load value is 0")
            ElseIf loads = 0 AndAlso EndFootage <= Item(index - 1).EndFootage Then
                Return ml_string(1001, "End footage must be greater than start footage")
            End If

            List.Insert(index, New LoadScreenMicsPerLoad(mDirection, mPattern))
            Item(index).Start = startBoard
            Item(index).Stop = stopBoard
            Item(index).Loads = loads
            Item(index).Speed = speed
            Item(index).EndFootage = EndFootage
            Item(index).MicsPerLoad = MicsPerLoad
            ' The row after the insert point is relinked to the new row, and the new row is linked
            ' to the row before it.
            If index + 1 < List.Count Then Item(index + 1).PreviousLoadScreen = Item(index)
            Item(index).PreviousLoadScreen = Item(index - 1)


            'verify valid footage
            'if the inserted distance caused the load sequence to run over the travel or the footage to go back to 0 then remove
            For c As Integer = index To List.Count - 1
                ' Scans the new row and every row after it and returns at the first one whose
                ' travel is not forward or that runs to Travel while still loaded.
                If Item(c).FeetTravel <= 0 Then
                    Return ml_string(1006, "You Entered a value that caused a 0 load to be invalid, row will not be added")
                ElseIf Item(c).EndFootage >= mPattern.Travel And Item(c).Loads <> 0 Then
                    Return ml_string(1007, "You Entered a value that caused the oil pattern distance to be exceeded, row will not be added")
                End If
            Next


        Else
            If index = 0 Then
                Return ml_string(1005, "Can't add a new first row")
            ElseIf stopBoard - startBoard + 1 < 4 Then
                Return ml_string(997, "Load stream must cross at least 4 boards")
            ElseIf (Count <> 0 AndAlso index > 1 AndAlso Item(index - 1).Loads = 0) And loads <> 0 Then
                Return ml_string(1000, "You cannot enter a load value greater than 0 when a previous load value is 0")
            ElseIf loads = 0 AndAlso List.Count <> 0 AndAlso EndFootage >= Item(index - 1).EndFootage Then
                Return ml_string(1003, "End footage must be smaller than start footage")
            End If

            List.Insert(index, New LoadScreenMicsPerLoad(mDirection, mPattern))
            Item(index).Start = startBoard
            Item(index).Stop = stopBoard
            Item(index).Loads = loads
            Item(index).Speed = speed
            Item(index).EndFootage = EndFootage
            Item(index).MicsPerLoad = MicsPerLoad
            If index + 1 < List.Count Then Item(index + 1).PreviousLoadScreen = Item(index)
            Item(index).PreviousLoadScreen = Item(index - 1)
            'verify valid footage
            'if the inserted distance caused the load sequence to run over the travel or the footage to go back to 0 then remove
            For c As Integer = index To List.Count - 1
                ' Reverse rows must travel a negative distance, so zero or positive FeetTravel
                ' fails.
                If Item(c).FeetTravel >= 0 Then
                    Return ml_string(1006, "You Entered a value that caused a 0 load to be invalid, row will not be added")
                ElseIf Item(c).EndFootage < 0 Or (Item(c).EndFootage <= 0 And Item(c).Loads <> 0) Then
                    Return ml_string(1008, "You Entered a value that caused the return distance to be exceeded, row will not be added")
                End If
            Next c
        End If


        Return ""
    End Function

    ''' <summary>
    ''' Overwrites row index in place, then deletes later rows that the change has made invalid.
    ''' </summary>
    Public Function Edit(ByVal index As Integer, ByVal startBoard As Integer, ByVal stopBoard As Integer, ByVal loads As Integer, ByVal speed As Integer, ByVal EndFootage As Single, ByVal MicsPerLoad As Integer) As String
        Dim c As Integer

        If mDirection = Direction.Forward Then
            If stopBoard - startBoard + 1 < 4 Then
                Return ml_string(997, "Load stream must cross at least 4 boards")
            ElseIf index = 0 And loads = 0 Then
                Return ml_string(998, "Loads in first forward screen can't be 0")
            ElseIf (Count <> 0 AndAlso index <> 0 AndAlso Item(index - 1).Loads = 0) And loads <> 0 Then
                Return ml_string(1000, "You cannot enter a load value greater than 0 when a previous load value is 0")
            ElseIf mPattern.Travel = 0 Then
                Return ml_string(999, "The current pattern distance is invalid")
            ElseIf loads = 0 AndAlso EndFootage <= Item(index).StartFootage Then
                Return ml_string(1001, "End footage must be greater than start footage")
            End If

            'set the data to the requested values
            Item(index).Start = startBoard
            Item(index).Stop = stopBoard
            Item(index).Loads = loads
            Item(index).Speed = speed
            Item(index).EndFootage = EndFootage
            Item(index).MicsPerLoad = MicsPerLoad

            'first test if the change caused the below rows to get goofed up
            For c = Count - 1 To index + 1 Step -1
                If Item(c).EndFootage <= Item(c).StartFootage Or Item(c).EndFootage > mPattern.Travel Then
                    Remove(c)
                End If
            Next

            ' see if the start footage for the row is longer than the travel for the pattern
            ' this can happen in two ways.
            ' 1. when the user is changing the travel
            ' 2. the user has changed the distance and rows underneath need to be deleted
            For c = Count - 1 To 0 Step -1
                If Item(c).EndFootage > mPattern.Travel Or Item(c).StartFootage > mPattern.Travel Then
                    Remove(c)
                Else
                    Exit For
                End If
            Next c
        Else
            'Next follows the reverse form
            ' first verify the footage change caused the rows to go to 0 feet traveled and remove those rows
            If stopBoard - startBoard + 1 < 4 Then
                Return ml_string(997, "Load stream must cross at least 4 boards")
            ElseIf index = 0 And (loads <> 0 Or startBoard <> 2 Or stopBoard <> 38) Then
                Return ml_string(1009, "Only speed and End footage can be changed on first reverse load")
            ElseIf mPattern.Travel = 0 Then
                Return ml_string(999, "The current pattern distance is invalid")
            ElseIf (Count <> 0 AndAlso index <> 0 AndAlso Item(index - 1).Loads = 0) And loads <> 0 And index - 1 <> 0 Then
                Return ml_string(1000, "You cannot enter a load value greater than 0 when a previous load value is 0")
            ElseIf loads = 0 AndAlso Count <> 0 AndAlso EndFootage >= Item(index).StartFootage Then
                Return ml_string(1003, "End footage must be smaller than start footage")
            End If

            'set the data to the requested values
            Item(index).Start = startBoard
            Item(index).Stop = stopBoard
            Item(index).Loads = loads
            Item(index).Speed = speed
            Item(index).EndFootage = EndFootage
            Item(index).MicsPerLoad = MicsPerLoad
            ' Only the last pair is relinked here; Remove keeps the rest of the chain in step.
            If Count > 1 Then Item(Count - 1).PreviousLoadScreen = Item(Count - 2)

            ' In reverse, a row whose end lies above its start or below 0 has stopped moving
            ' toward 0 and is dropped.
            For c = Count - 1 To index + 1 Step -1
                If Item(c).EndFootage > Item(c).StartFootage Or Item(c).EndFootage < 0 Then
                    Remove(c)
                End If
            Next

            If IsNothing(Me) Then
                Return ""
            End If
            ' next check if travel change or distance change in higher row caused lower rows to be invalid and remove
            Dim rowOver As Integer = -1
            ' Finds the first row starting at 0; that row and every row after it are removed from
            ' the end backward, though a match at row 0 leaves that row in place because Remove
            ' ignores index 0.
            For c = 0 To Count - 1
                If Item(c).StartFootage = 0 Then
                    rowOver = c
                    Exit For
                End If
            Next
            If rowOver <> -1 Then
                For c = Count - 1 To rowOver Step -1
                    Remove(c)
                Next
            End If


            ' next check to see if the last row is zero as a result of speed and distance change 
            If Count > 0 AndAlso (Item(Count - 1).EndFootage = 0 And Item(Count - 1).Loads <> 0) Then Remove(Count - 1)

        End If

        Return ""
    End Function

    ''' <summary>
    ''' True when the last row has reached the end of its direction; an empty list is never
    ''' finished.
    ''' </summary>
    Public ReadOnly Property Finished() As Boolean
        Get
            ' A forward pattern with Travel under 10 never counts as finished.
            If Count = 0 Or (mPattern.Travel < 10 And mDirection = Direction.Forward) Then
                Return False
            ElseIf mDirection = Direction.Forward Then
                Return mPattern.Travel <= Item(Count - 1).EndFootage
            Else
                Return Item(Count - 1).EndFootage <= 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Forwards a field error as the LoadError event, passing through description, row index and
    ''' code unchanged.
    ''' </summary>
    Private Sub CatchFieldError(ByVal description As String, ByVal index As Integer, ByVal code As Integer)
        RaiseEvent LoadError(description, index, code)
    End Sub

    ''' <summary>
    ''' Forwards a row removal as the ItemRemoved event.
    ''' </summary>
    Private Sub CatchItemRemoved(ByVal index As Integer)
        RaiseEvent ItemRemoved(index)
    End Sub

    Public Event FieldChanged(ByVal index As Integer, ByVal errors As String, ByVal lockStop As Boolean, ByVal lockLoads As Boolean, ByVal lockSpeeds As Boolean, ByVal lockFootage As Boolean, ByVal NextLine As Boolean)
    Public Event ItemRemoved(ByVal index As Integer)
    Public Event LoadError(ByVal description As String, ByVal index As Integer, ByVal code As Integer)
End Class
End Namespace

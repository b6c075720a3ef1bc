' Copies each edit made in the initial-settings grid into the shared pattern object mPattern,
' choosing a per-machine helper from mMachine and mModel. Each helper switches on the edited row.
' Row 0 is FVPB, which is also saved as the user's default microliters. Rows 1 and 2 are the
' forward and reverse travel distances, and rows 3 and 4 are flags whose meaning depends on the
' model. After the helper returns, the handler redraws, rebuilds the composite graph, recomputes
' ratios, writes the initial pattern settings and marks the form as changed. A value of -1 in
' column 3 marks a setting as not yet given, and the two travel rows adjust each other so the
' reverse distance is clamped against the forward distance.
Imports C1.C1Excel
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Command
Imports System.ComponentModel
Imports System.IO.Ports
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports TALMERA.Jalmeria
Imports TALMERA.Jalmeria.Pattern
Imports System.Threading


Partial Public Class Designer
    Inherits System.Windows.Forms.Form

#Region " Events "

    ''' <summary>
    ''' Does nothing while mIsLoading is set, so filling the grid during a load neither feeds values
    ''' back into mPattern nor triggers the redraw and save steps. Helpers receive only the row
    ''' index and always read column 3, so an edit in any other column of a row reruns that row's
    ''' logic with its column-3 value.
    ''' </summary>
    Private Sub grdInitialsettings_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdInitialSettings.CellValueChanged
        If Not mIsLoading Then
            ' The first choice is by machine family, then by model inside families that have more
            ' than one grid layout. A model matched by no case updates nothing in mPattern, but
            ' the redraw and save steps below still run.
            Select Case mMachine
                Case Machine.Kustodian, Machine.KustodianPlus, Machine.KustodianION
                    Select Case mModel

                        Case MachineAndModel.Kustodian9K, MachineAndModel.Kustodian9L, MachineAndModel.Kustodian9M, MachineAndModel.Kustodian9N, MachineAndModel.KustodianPlus9N, MachineAndModel.KustodianPlus9O, MachineAndModel.KustodianPlus9P, MachineAndModel.KustodianPlus9Q

                        ' These models use the layout where row 3 is the starting brush and row 4
                        ' is dropping the brush in reverse.
                        Case MachineAndModel.Kustodian9E, MachineAndModel.Kustodian9F, MachineAndModel.Kustodian9G, MachineAndModel.Kustodian9H, MachineAndModel.KustodianPlus9W, MachineAndModel.KustodianPlus9X, MachineAndModel.KustodianPlus9Y, MachineAndModel.KustodianPlus9Z, MachineAndModel.KustodianPlusA1, MachineAndModel.KustodianPlusA6, MachineAndModel.KustodianPlusA7, MachineAndModel.KustodianPlusA8
                            SetPatternValuesFromChangedGridKustNew(e.RowIndex)
                        ' These models use the layout where row 3 is the oil-only or dust-only
                        ' flag and row 4 goes to StartCleaning.
                        Case MachineAndModel.Kustodian7P, MachineAndModel.Kustodian8L, MachineAndModel.Kustodian8K, MachineAndModel.Kustodian7R, MachineAndModel.Kustodian8R, MachineAndModel.Kustodian9A
                            SetPatternValuesFromChangedGridKustOld(e.RowIndex)
                        ' This layout matches the one above, except that row 4 goes to StartBrush
                        ' instead of StartCleaning.
                        Case MachineAndModel.Kustodian9D, MachineAndModel.KustodianPlus9K, MachineAndModel.KustodianPlus9L, MachineAndModel.KustodianPlus9M, MachineAndModel.KustodianPlus9R, MachineAndModel.KustodianPlus9S, MachineAndModel.KustodianPlus9T, MachineAndModel.KustodianPlus9U, MachineAndModel.KustodianPlusA2, MachineAndModel.KustodianPlusA3, MachineAndModel.KustodianPlusA4, MachineAndModel.KustodianPlusA5
                            SetPatternValuesFromChangedGridKustOldStartBrush(e.RowIndex)
                    End Select

                ' Standard and Phoenix S Model C machines share one helper with no split by model.
                Case Machine.PhoenixSModelC, Machine.Standard
                    SetPatternValuesFromChangedGridStandardPXSMC(e.RowIndex)
                Case Machine.PhoenixSModelB
                    Select Case mModel
                        ' Within Phoenix S Model B, models 8E and 8F are routed to the Model C
                        ' helper and every other model goes to the Model B helper.
                        Case MachineAndModel.Phoenix8E, MachineAndModel.Phoenix8F
                            SetPatternValuesFromChangedGridStandardPXSMC(e.RowIndex)
                        Case Else
                            SetPatternValuesFromChangedGridPXSMB(e.RowIndex)
                    End Select
                Case Machine.KustodianWalker
                    Select Case mModel
                        ' ZTR models are split across three helpers: in the older set row 3 is
                        ' StartBrush, in the newer set row 3 is DropBrushInReverse, and ZTR47 has
                        ' its own helper.
                        Case MachineAndModel.KustodianWalkerZTR40, MachineAndModel.KustodianWalkerZTR41, MachineAndModel.KustodianWalkerZTR42, MachineAndModel.KustodianWalkerZTR39, MachineAndModel.KustodianWalkerZTR43
                            SetPatternValuesFromChangedGridKustZTROld(e.RowIndex)
                        Case MachineAndModel.KustodianWalkerZTR44, MachineAndModel.KustodianWalkerZTR45, MachineAndModel.KustodianWalkerZTR46
                            SetPatternValuesFromChangedGridKustZTRNew(e.RowIndex)
                        Case MachineAndModel.KustodianWalkerZTR47
                            SetPatternValuesFromChangedGridKustZTR47(e.RowIndex)
                    End Select

            End Select
            ' These steps run after every helper, including when the helper returned early,
            ' because a Return inside a helper leaves only that helper. The order is redraw,
            ' composite graph, ratios, then writing the settings.
            DoPaint()
            PopulateCompositeGraph()
            Ratios()
            ' Only the write is guarded. Any exception from it becomes the same balloon about file
            ' permissions, whatever the actual cause, and the edited value stays in mPattern.
            Try
                CreateInitialPatternSettings()
            Catch ex As Exception
                common.doBalloon("You may not have permissions to access this Initial Patterns file. Check with your administrator.", 4)
            End Try
            ' Set even when the write above failed, so the form still treats the pattern as
            ' changed.
            mChanged = True
        End If
    End Sub
#End Region

#Region " Support "

    ''' <summary>
    ''' Applies one edited row for the older Kustodian layout to mPattern. Rows 0 to 2 behave the
    ''' same as in the other Kustodian and ZTR helpers. Here row 3 is the oil-only or dust-only flag
    ''' and row 4 sets StartCleaning. Values are taken from the cell object by implicit conversion
    ''' to each property's type.
    ''' </summary>
    Private Sub SetPatternValuesFromChangedGridKustOld(ByVal index As Integer)

        Select Case index
            Case 0 'FVPB Setting
                mPattern.FVPB = grdInitialSettings.Item(3, index).Value
                ' Also stored as the user default and saved at once, so every FVPB edit persists
                ' outside this pattern as well.
                My.Settings.DefaultMicroliters = grdInitialSettings.Item(3, index).Value
                My.Settings.Save()
                ' A direction's load-screen combos are enabled only when its travel distance is
                ' set, meaning row 1 for forward and row 2 for reverse is not -1. Both segment
                ' grids are then redrawn.
                If CInt(grdInitialSettings.Item(3, 1).Value) <> -1 Then EnableLoadScreenCombos(LoadScreenSelection.Forward)
                If CInt(grdInitialSettings.Item(3, 2).Value) <> -1 Then EnableLoadScreenCombos(LoadScreenSelection.Reverse)
                SetGrid(FpForward, mPattern.Forwards)
                SetGrid(FpReverse, mPattern.Reverses)
            Case 1 'Pattern Distance Forward
                ' A forward distance of -1 means cleared; the pattern is left untouched and no
                ' grid is redrawn.
                If CInt(grdInitialSettings.Item(3, index).Value) = -1 Or mIsLoading Then
                    Return
                End If
                'End the original forward segment at the new pattern travel point
                cmdFCancel.PerformClick() 'must remove this so that the grid is not being repopulated by the timer
                ' i is the index of the last forward segment, or -1 when there are none, in which
                ' case only Travel changes. Example: with three segments i is 2, and segment 2's
                ' EndFootage becomes the new distance.
                Dim i As Integer = mPattern.Forwards.Count - 1
                If i <> -1 Then mPattern.Forwards(i).EndFootage = grdInitialSettings.Item(3, index).Value
                mPattern.Travel = grdInitialSettings.Item(3, index).Value
                ' The forward combos also need FVPB in row 0 to be set, not just the distance.
                If CInt(grdInitialSettings.Item(3, 0).Value) <> -1 Then EnableLoadScreenCombos(LoadScreenSelection.Forward)
                If CInt(grdInitialSettings.Item(3, 2).Value) <> -1 Then
                    ' Keeps the reverse distance at least 5 below the forward distance. Example:
                    ' forward 100 and reverse 98 differ by 2, which is less than 5, so row 2
                    ' becomes "95". With reverse 90 the gap is 10 and nothing changes.
                    If CInt(grdInitialSettings.Item(3, index).Value) - CInt(grdInitialSettings.Item(3, 2).Value) < 5 Then
                        grdInitialSettings.Item(3, 2).Value = (CInt(grdInitialSettings.Item(3, index).Value) - 5).ToString
                    End If
                End If


                ' The handler has already excluded loading, so in practice this redraw runs
                ' whenever a forward distance other than -1 is applied.
                If Not mIsLoading Then
                    SetGrid(FpForward, mPattern.Forwards)
                    SetGrid(FpReverse, mPattern.Reverses)
                End If
            Case 2 'Pattern Distance Reverse
                ' Clicked before any check, so it runs even when the edit is then ignored by the
                ' early return.
                cmdRCancel.PerformClick()
                ' Returns when the cell is empty, while loading, or when the text equals
                ' RTravel.ToString. In the last case, writing back the current reverse travel
                ' changes nothing beyond the cancel click.
                If grdInitialSettings.Item(3, index).Value Is Nothing Or CStr(grdInitialSettings.Item(3, index).Value) = mPattern.RTravel.ToString Or mIsLoading Then
                    Return
                Else
                    ' Reverse needs a forward distance first. The cell is reset to -1 and the pattern
                    ' is left unchanged.
                    If CInt(grdInitialSettings.Item(3, 1).Value) = -1 Then
                        ' The message text is looked up by id 1485, with the English text used as
                        ' the fallback.
                        common.doBalloon(MLString.ml_string(1485, "You need to set a pattern distance first!"), 3)
                        grdInitialSettings.Item(3, index).Value = "-1"
                        Return
                    Else
                        ' Caps reverse at forward using integer comparison. Example: forward 80
                        ' and reverse 90 put 80 into row 2, and 80 then becomes RTravel.
                        If CInt(grdInitialSettings.Item(3, index).Value) > CInt(grdInitialSettings.Item(3, 1).Value) Then
                            grdInitialSettings.Item(3, index).Value = grdInitialSettings.Item(3, 1).Value
                        End If
                        ' A reverse value of -1 means cleared; RTravel and the reverse segments
                        ' are left as they were.
                        If CInt(grdInitialSettings.Item(3, index).Value) <> -1 Then
                            mPattern.RTravel = grdInitialSettings.Item(3, index).Value
                            If CInt(grdInitialSettings.Item(3, 0).Value) <> -1 Then EnableLoadScreenCombos(LoadScreenSelection.Reverse)
                            ' A pattern with no reverse segments gets one segment with fixed
                            ' values, so the check below and the reverse grid both have a segment
                            ' to work with.
                            If mPattern.Reverses.Count = 0 Then mPattern.Reverses.Add(2, 38, 0, 30, 2.0F)
                            ' Called only after Travel, RTravel and at least one reverse segment
                            ' are in place, and before the grids are redrawn.
                            mPattern.CheckForwardsAndReverse()
                            If Not mIsLoading Then
                                SetGrid(FpForward, mPattern.Forwards)
                                SetGrid(FpReverse, mPattern.Reverses)
                            End If
                        End If
                    End If
                End If
            Case 3 'only dust or only oil is on this machine before cleaning
                ' Rows 3 and 4 are stored directly, with no -1 test, no combo change and no grid
                ' redraw; the handler's repaint follows.
                mPattern.OilOnlyDust = grdInitialSettings.Item(3, index).Value
            Case 4 'Starting Brush
                    ' In this layout, row 4 goes to StartCleaning rather than StartBrush.
                    mPattern.StartCleaning = grdInitialSettings.Item(3, index).Value

            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Same row handling as the older Kustodian helper for rows 0 to 3. Row 4 here sets StartBrush,
    ''' which matches the models routed to it from the handler.
    ''' </summary>
    Private Sub SetPatternValuesFromChangedGridKustOldStartBrush(ByVal index As Integer)

        Select Case index
            Case 0 'FVPB Setting
                mPattern.FVPB = grdInitialSettings.Item(3, index).Value
                ' As in every helper, the FVPB edit is persisted as the default microliters before
                ' the combos and grids are refreshed.
                My.Settings.DefaultMicroliters = grdInitialSettings.Item(3, index).Value
                My.Settings.Save()
                If CInt(grdInitialSettings.Item(3, 1).Value) <> -1 Then EnableLoadScreenCombos(LoadScreenSelection.Forward)
                If CInt(grdInitialSettings.Item(3, 2).Value) <> -1 Then EnableLoadScreenCombos(LoadScreenSelection.Reverse)
                SetGrid(FpForward, mPattern.Forwards)
                SetGrid(FpReverse, mPattern.Reverses)
            Case 1 'Pattern Distance Forward
                If CInt(grdInitialSettings.Item(3, index).Value) = -1 Or mIsLoading Then
                    Return
                End If
                'End the original forward segment at the new pattern travel point
                cmdFCancel.PerformClick() 'must remove this so that the grid is not being repopulated by the timer
                Dim i As Integer = mPattern.Forwards.Count - 1
                ' The last forward segment is stretched or cut to end exactly at the new forward
                ' distance; earlier segments keep their end footage.
                If i <> -1 Then mPattern.Forwards(i).EndFootage = grdInitialSettings.Item(3, index).Value
                mPattern.Travel = grdInitialSettings.Item(3, index).Value
                If CInt(grdInitialSettings.Item(3, 0).Value) <> -1 Then EnableLoadScreenCombos(LoadScreenSelection.Forward)
                If CInt(grdInitialSettings.Item(3, 2).Value) <> -1 Then
                    ' Same minimum gap of 5 between forward and reverse. Example: forward 60 and
                    ' reverse 58 set row 2 to "55".
                    If CInt(grdInitialSettings.Item(3, index).Value) - CInt(grdInitialSettings.Item(3, 2).Value) < 5 Then
                        grdInitialSettings.Item(3, 2).Value = (CInt(grdInitialSettings.Item(3, index).Value) - 5).ToString
                    End If
                End If


                If Not mIsLoading Then
                    SetGrid(FpForward, mPattern.Forwards)
                    SetGrid(FpReverse, mPattern.Reverses)
                End If
            Case 2 'Pattern Distance Reverse
                cmdRCancel.PerformClick()
                ' The comparison is done as text against the current RTravel, so the reverse
                ' distance is re-applied only when its displayed value differs.
                If grdInitialSettings.Item(3, index).Value Is Nothing Or CStr(grdInitialSettings.Item(3, index).Value) = mPattern.RTravel.ToString Or mIsLoading Then
                    Return
                Else
                    ' Reverse needs a forward distance first. The cell is reset to -1 and the
                    ' pattern is left unchanged.
                    If CInt(grdInitialSettings.Item(3, 1).Value) = -1 Then
                        common.doBalloon(MLString.ml_string(1485, "You need to set a pattern distance first!"), 3)
                        grdInitialSettings.Item(3, index).Value = "-1"
                        Return
                    Else
                        If CInt(grdInitialSettings.Item(3, index).Value) > CInt(grdInitialSettings.Item(3, 1).Value) Then
                            grdInitialSettings.Item(3, index).Value = grdInitialSettings.Item(3, 1).Value
                        End If
                        If CInt(grdInitialSettings.Item(3, index).Value) <> -1 Then
                            mPattern.RTravel = grdInitialSettings.Item(3, index).Value
                            If CInt(grdInitialSettings.Item(3, 0).Value) <> -1 Then EnableLoadScreenCombos(LoadScreenSelection.Reverse)
                            ' The same default reverse segment as in the other helpers is added
                            ' only when the reverse list is empty.
                            If mPattern.Reverses.Count = 0 Then mPattern.Reverses.Add(2, 38, 0, 30, 2.0F)
                            mPattern.CheckForwardsAndReverse()
                            If Not mIsLoading Then
                                SetGrid(FpForward, mPattern.Forwards)
                                SetGrid(FpReverse, mPattern.Reverses)
                            End If
                        End If
                    End If
                End If
            Case 3 'Only dust or only oil
                mPattern.OilOnlyDust = grdInitialSettings.Item(3, index).Value
            Case 4 'Starting Brush
                ' Row 4 is written straight to StartBrush without validation.
                mPattern.StartBrush = grdInitialSettings.Item(3, index).Value

            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Handles the newer Kustodian and Kustodian Plus layout. Rows 0 to 2 work as in the older
    ''' helpers, row 3 sets StartBrush and row 4 sets DropBrushInReverse. Rows above 4 are ignored
    ''' by Case Else.
    ''' </summary>
    Private Sub SetPatternValuesFromChangedGridKustNew(ByVal index As Integer)

        Select Case index
            Case 0 'FVPB Setting
                mPattern.FVPB = grdInitialSettings.Item(3, index).Value
                My.Settings.DefaultMicroliters = grdInitialSettings.Item(3, index).Value
                My.Settings.Save()

                If CInt(grdInitialSettings.Item(3, 1).Value) <> -1 Then EnableLoadScreenCombos(LoadScreenSelection.Forward)
                If CInt(grdInitialSettings.Item(3, 2).Value) <> -1 Then EnableLoadScreenCombos(LoadScreenSelection.Reverse)
                SetGrid(FpForward, mPattern.Forwards)
                SetGrid(FpReverse, mPattern.Reverses)
            Case 1 'Pattern Distance Forward
                If CInt(grdInitialSettings.Item(3, index).Value) = -1 Or mIsLoading Then
                    Return
                End If
                'End the original forward segment at the new pattern travel point
                cmdFCancel.PerformClick() 'must remove this so that the grid is not being repopulated by the timer
                Dim i As Integer = mPattern.Forwards.Count - 1
                ' Only the final forward segment is touched. If the new distance falls before that
                ' segment's start, the segment list is not trimmed here.
                If i <> -1 Then mPattern.Forwards(i).EndFootage = grdInitialSettings.Item(3, index).Value
                mPattern.Travel = grdInitialSettings.Item(3, index).Value
                If CInt(grdInitialSettings.Item(3, 0).Value) <> -1 Then EnableLoadScreenCombos(LoadScreenSelection.Forward)
                If CInt(grdInitialSettings.Item(3, 2).Value) <> -1 Then
                    ' Example: forward 40 and reverse 38 differ by 2, so row 2 becomes "35"; a
                    ' reverse of -1 skips the gap check entirely.
                    If CInt(grdInitialSettings.Item(3, index).Value) - CInt(grdInitialSettings.Item(3, 2).Value) < 5 Then
                        grdInitialSettings.Item(3, 2).Value = (CInt(grdInitialSettings.Item(3, index).Value) - 5).ToString
                    End If
                End If

                If Not mIsLoading Then
                    SetGrid(FpForward, mPattern.Forwards)
                    SetGrid(FpReverse, mPattern.Reverses)
                End If
            Case 2 'Pattern Distance Reverse
                cmdRCancel.PerformClick()
                If grdInitialSettings.Item(3, index).Value Is Nothing Or CStr(grdInitialSettings.Item(3, index).Value) = mPattern.RTravel.ToString Or mIsLoading Then
                    Return
                Else
                    ' Row 1 must hold a forward distance before any reverse distance is accepted.
                    If CInt(grdInitialSettings.Item(3, 1).Value) = -1 Then
                        common.doBalloon(MLString.ml_string(1485, "You need to set a pattern distance first!"), 3)
                        grdInitialSettings.Item(3, index).Value = "-1"
                        Return
                    Else
                        If CInt(grdInitialSettings.Item(3, index).Value) > CInt(grdInitialSettings.Item(3, 1).Value) Then
                            ' The cell is overwritten with the forward cell's own value, so row 2
                            ' ends up equal to row 1.
                            grdInitialSettings.Item(3, index).Value = grdInitialSettings.Item(3, 1).Value
                        End If
                        If CInt(grdInitialSettings.Item(3, index).Value) <> -1 Then
                            mPattern.RTravel = grdInitialSettings.Item(3, index).Value
                            If CInt(grdInitialSettings.Item(3, 0).Value) <> -1 Then EnableLoadScreenCombos(LoadScreenSelection.Reverse)
                            ' Without this default segment, CheckForwardsAndReverse and the
                            ' reverse grid would see an empty reverse list after the first reverse
                            ' distance is set.
                            If mPattern.Reverses.Count = 0 Then mPattern.Reverses.Add(2, 38, 0, 30, 2.0F)
                            mPattern.CheckForwardsAndReverse()
                            If Not mIsLoading Then
                                SetGrid(FpForward, mPattern.Forwards)
                                SetGrid(FpReverse, mPattern.Reverses)
                            End If
                        End If
                    End If
                End If
            Case 3 'Starting Brush
                ' In this layout row 3 is the starting brush, unlike the older layout where row 3
                ' is the oil or dust flag.
                mPattern.StartBrush = grdInitialSettings.Item(3, index).Value
            Case 4 ' Brush in Reverse
                ' Row 4 sets whether the brush is dropped in reverse; the value goes in unchanged
                ' from the cell.
                mPattern.DropBrushInReverse = grdInitialSettings.Item(3, index).Value
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Handles the older ZTR walker models. Rows 0 to 2 match the Kustodian helpers, and only row 3
    ''' carries a model setting, StartBrush. An edit in row 4 or beyond reaches Case Else and
    ''' changes nothing.
    ''' </summary>
    Private Sub SetPatternValuesFromChangedGridKustZTROld(ByVal index As Integer)

        Select Case index
            Case 0 'FVPB Setting
                mPattern.FVPB = grdInitialSettings.Item(3, index).Value
                My.Settings.DefaultMicroliters = grdInitialSettings.Item(3, index).Value
                My.Settings.Save()

                If CInt(grdInitialSettings.Item(3, 1).Value) <> -1 Then EnableLoadScreenCombos(LoadScreenSelection.Forward)
                ' Reverse combos are enabled from the FVPB row only when a reverse distance is
                ' already set in row 2.
                If CInt(grdInitialSettings.Item(3, 2).Value) <> -1 Then EnableLoadScreenCombos(LoadScreenSelection.Reverse)
                SetGrid(FpForward, mPattern.Forwards)
                SetGrid(FpReverse, mPattern.Reverses)
            Case 1 'Pattern Distance Forward
                If CInt(grdInitialSettings.Item(3, index).Value) = -1 Or mIsLoading Then
                    Return
                End If
                'End the original forward segment at the new pattern travel point
                cmdFCancel.PerformClick() 'must remove this so that the grid is not being repopulated by the timer
                Dim i As Integer = mPattern.Forwards.Count - 1
                ' The forward segment end and Travel both take the same cell value, so they stay
                ' equal after a forward edit.
                If i <> -1 Then mPattern.Forwards(i).EndFootage = grdInitialSettings.Item(3, index).Value
                mPattern.Travel = grdInitialSettings.Item(3, index).Value
                If CInt(grdInitialSettings.Item(3, 0).Value) <> -1 Then EnableLoadScreenCombos(LoadScreenSelection.Forward)
                If CInt(grdInitialSettings.Item(3, 2).Value) <> -1 Then
                    ' Example: forward 120 and reverse 117 differ by 3, so row 2 becomes "115".
                    If CInt(grdInitialSettings.Item(3, index).Value) - CInt(grdInitialSettings.Item(3, 2).Value) < 5 Then
                        grdInitialSettings.Item(3, 2).Value = (CInt(grdInitialSettings.Item(3, index).Value) - 5).ToString
                    End If
                End If

                If Not mIsLoading Then
                    SetGrid(FpForward, mPattern.Forwards)
                    SetGrid(FpReverse, mPattern.Reverses)
                End If
            Case 2 'Pattern Distance Reverse
                cmdRCancel.PerformClick()
                If grdInitialSettings.Item(3, index).Value Is Nothing Or CStr(grdInitialSettings.Item(3, index).Value) = mPattern.RTravel.ToString Or mIsLoading Then
                    Return
                Else
                    ' Reverse needs a forward distance first. The cell is reset to -1 and the
                    ' pattern is left unchanged.
                    If CInt(grdInitialSettings.Item(3, 1).Value) = -1 Then
                        common.doBalloon(MLString.ml_string(1485, "You need to set a pattern distance first!"), 3)
                        grdInitialSettings.Item(3, index).Value = "-1"
                        Return
                    Else
                        If CInt(grdInitialSettings.Item(3, index).Value) > CInt(grdInitialSettings.Item(3, 1).Value) Then
                            ' Example: forward 50 and reverse 70 put 50 into row 2.
                            grdInitialSettings.Item(3, index).Value = grdInitialSettings.Item(3, 1).Value
                        End If
                        If CInt(grdInitialSettings.Item(3, index).Value) <> -1 Then
                            mPattern.RTravel = grdInitialSettings.Item(3, index).Value
                            If CInt(grdInitialSettings.Item(3, 0).Value) <> -1 Then EnableLoadScreenCombos(LoadScreenSelection.Reverse)
                            ' The reverse list is seeded with one fixed segment only when it is
                            ' empty; an existing reverse list is kept as it is.
                            If mPattern.Reverses.Count = 0 Then mPattern.Reverses.Add(2, 38, 0, 30, 2.0F)
                            mPattern.CheckForwardsAndReverse()
                            If Not mIsLoading Then
                                SetGrid(FpForward, mPattern.Forwards)
                                SetGrid(FpReverse, mPattern.Reverses)
                            End If
                        End If
                    End If
                End If
            Case 3 'Starting Brush
                ' This is the single model-specific row for these ZTR models.
                mPattern.StartBrush = grdInitialSettings.Item(3, index).Value
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Handles the newer ZTR walker models. Rows 0 to 2 match the other helpers, and row 3 sets
    ''' DropBrushInReverse instead of StartBrush. Rows beyond 3 are ignored.
    ''' </summary>
    Private Sub SetPatternValuesFromChangedGridKustZTRNew(ByVal index As Integer)

        Select Case index
            Case 0 'FVPB Setting
                mPattern.FVPB = grdInitialSettings.Item(3, index).Value
                ' Persisted to user settings on each edit, as in every helper.
                My.Settings.DefaultMicroliters = grdInitialSettings.Item(3, index).Value
                My.Settings.Save()

                If CInt(grdInitialSettings.Item(3, 1).Value) <> -1 Then EnableLoadScreenCombos(LoadScreenSelection.Forward)
                If CInt(grdInitialSettings.Item(3, 2).Value) <> -1 Then EnableLoadScreenCombos(LoadScreenSelection.Reverse)
                SetGrid(FpForward, mPattern.Forwards)
                SetGrid(FpReverse, mPattern.Reverses)
            Case 1 'Pattern Distance Forward
                If CInt(grdInitialSettings.Item(3, index).Value) = -1 Or mIsLoading Then
                    Return
                End If
                'End the original forward segment at the new pattern travel point
                cmdFCancel.PerformClick() 'must remove this so that the grid is not being repopulated by the timer
                Dim i As Integer = mPattern.Forwards.Count - 1
                ' A pattern with no forward segments only gets its Travel updated here.
                If i <> -1 Then mPattern.Forwards(i).EndFootage = grdInitialSettings.Item(3, index).Value
                mPattern.Travel = grdInitialSettings.Item(3, index).Value
                If CInt(grdInitialSettings.Item(3, 0).Value) <> -1 Then EnableLoadScreenCombos(LoadScreenSelection.Forward)
                If CInt(grdInitialSettings.Item(3, 2).Value) <> -1 Then
                    ' The same 5-unit gap rule applies. Example: forward 30 and reverse 29 set row
                    ' 2 to "25".
                    If CInt(grdInitialSettings.Item(3, index).Value) - CInt(grdInitialSettings.Item(3, 2).Value) < 5 Then
                        grdInitialSettings.Item(3, 2).Value = (CInt(grdInitialSettings.Item(3, index).Value) - 5).ToString
                    End If
                End If

                If Not mIsLoading Then
                    SetGrid(FpForward, mPattern.Forwards)
                    SetGrid(FpReverse, mPattern.Reverses)
                End If
            Case 2 'Pattern Distance Reverse
                cmdRCancel.PerformClick()
                If grdInitialSettings.Item(3, index).Value Is Nothing Or CStr(grdInitialSettings.Item(3, index).Value) = mPattern.RTravel.ToString Or mIsLoading Then
                    Return
                Else
                    ' Without a forward distance, the reverse cell is reset to "-1" after the
                    ' balloon and nothing else changes.
                    If CInt(grdInitialSettings.Item(3, 1).Value) = -1 Then
                        common.doBalloon(MLString.ml_string(1485, "You need to set a pattern distance first!"), 3)
                        grdInitialSettings.Item(3, index).Value = "-1"
                        Return
                    Else
                        ' Example: forward 45 and reverse 60 put 45 into row 2 before RTravel is
                        ' set.
                        If CInt(grdInitialSettings.Item(3, index).Value) > CInt(grdInitialSettings.Item(3, 1).Value) Then
                            grdInitialSettings.Item(3, index).Value = grdInitialSettings.Item(3, 1).Value
                        End If
                        If CInt(grdInitialSettings.Item(3, index).Value) <> -1 Then
                            mPattern.RTravel = grdInitialSettings.Item(3, index).Value
                            If CInt(grdInitialSettings.Item(3, 0).Value) <> -1 Then EnableLoadScreenCombos(LoadScreenSelection.Reverse)
                            ' Seeds one fixed reverse segment when none exist, before the forward
                            ' and reverse check.
                            If mPattern.Reverses.Count = 0 Then mPattern.Reverses.Add(2, 38, 0, 30, 2.0F)
                            mPattern.CheckForwardsAndReverse()
                            If Not mIsLoading Then
                                SetGrid(FpForward, mPattern.Forwards)
                                SetGrid(FpReverse, mPattern.Reverses)
                            End If
                        End If
                    End If
                End If
            Case 3 ' Brush in Reverse
                ' Row 3 in this layout sets DropBrushInReverse; there is no starting-brush row.
                mPattern.DropBrushInReverse = grdInitialSettings.Item(3, index).Value
            Case Else
        End Select
    End Sub

#End Region

End Class

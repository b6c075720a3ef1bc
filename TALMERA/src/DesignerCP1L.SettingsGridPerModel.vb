' Pushes an edited value from the initial-settings grid into the pattern being designed. There is
' one handler per grid layout, because positions above 2 mean different things in each layout.
' Every handler reads cell Item(3, index) and treats the first three positions the same way: 0 is
' the volume value, which is also saved as the DefaultMicroliters setting; 1 is the forward
' travel; 2 is the reverse travel. A value of -1 in positions 0 to 2 marks an unset entry, and
' each direction's load-screen combos are enabled only when the volume and that direction's travel
' are both set. Travel edits are skipped while mIsLoading is set, so filling the grid does not
' rewrite the pattern.
Option Strict Off
Option Explicit On


Imports TALMERA.KosiComm.Commands
Imports FarPoint.Win.Spread



Partial Public Class DesignerCP1L
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handler for the layout whose position 3 is OilOnlyDust and position 4 is StartBrush. Any
    ''' index above 4 matches no Case and does nothing.
    ''' </summary>
    Private Sub SetPatternValuesFromChangedGridKustOldStartBrush(index As Integer)

        Select Case index
            Case 0
                ' With Option Strict Off, the cell's object value is converted implicitly into
                ' FVPB and into the setting. Save() persists the setting at once, so the last
                ' volume entered is the default in later sessions.
                mPattern.FVPB = grdInitialSettings.Item(3, index).Value
                My.Settings.DefaultMicroliters = grdInitialSettings.Item(3, index).Value
                My.Settings.Save()
                ' Forward combos (0) need position 1 to be set, and reverse combos (1) need
                ' position 2 to be set. This branch never disables a combo; an unset travel just
                ' leaves it as it was.
                If CInt(grdInitialSettings.Item(3, 1).Value) <> -1 Then
                    EnableLoadScreenCombos(0)
                End If
                If CInt(grdInitialSettings.Item(3, 2).Value) <> -1 Then
                    EnableLoadScreenCombos(1)
                End If

                ' The grids are refilled from the model without checking mIsLoading, unlike the
                ' travel branches, so this refresh also runs during loading.
                SetGrid(FpForward, mPattern.Forwards)
                SetGrid(FpReverse, mPattern.Reverses)
            Case 1

                ' The empty Then branch is the skip path, taken for the -1 marker or while the
                ' form is loading.
                If CInt(grdInitialSettings.Item(3, index).Value) = -1 Or mIsLoading Then
                Else
                    ' The forward cancel button's Click handler runs before mPattern.Forwards is
                    ' touched, so whatever it does to the forward segments happens before the new
                    ' travel is applied.
                    cmdFCancel.PerformClick()
                    ' Count - 1 <> -1 is a non-empty test. The last forward segment's EndFootage
                    ' is set to the new travel; for example, a travel of 44 makes the final
                    ' segment end at 44. With no segments, only Travel changes.
                    If mPattern.Forwards.Count - 1 <> -1 Then
                        mPattern.Forwards.Item(mPattern.Forwards.Count - 1).EndFootage = CInt(grdInitialSettings.Item(3, index).Value)
                    End If

                    ' Travel is set after the last segment's EndFootage, so the two agree when the
                    ' forward grid is redrawn below.
                    mPattern.Travel = CInt(grdInitialSettings.Item(3, index).Value)
                    If CInt(grdInitialSettings.Item(3, 0).Value) <> -1 Then
                        EnableLoadScreenCombos(0)
                    End If

                    ' Keeps the reverse travel at least 5 below the forward travel. With forward
                    ' 40 and reverse 38, 40 - 38 = 2 is below 5, so the reverse cell becomes "35".
                    ' A reverse of 30 gives 10 and is left alone. Only the grid cell is rewritten
                    ' here; mPattern.RTravel is not changed by this branch.
                    If CInt(grdInitialSettings.Item(3, 2).Value) <> -1 Then
                        If CInt(grdInitialSettings.Item(3, index).Value) - CInt(grdInitialSettings.Item(3, 2).Value) < 5 Then
                            grdInitialSettings.Item(3, 2).Value = (CInt(grdInitialSettings.Item(3, index).Value) - 5).ToString
                        End If
                    End If

                    ' The outer test already excluded mIsLoading, so on this path the refresh
                    ' always runs.
                    If Not mIsLoading Then

                        SetGrid(FpForward, mPattern.Forwards)
                        SetGrid(FpReverse, mPattern.Reverses)
                    End If
                End If

            Case 2
                ' The reverse cancel button is clicked before any check, so it runs even when the
                ' edit is then ignored.
                cmdRCancel.PerformClick()
                ' The edit is ignored when the cell is empty, when it equals the current RTravel
                ' (compared as text, so "30" matches an RTravel of 30), or while loading.
                If grdInitialSettings.Item(3, index).Value Is Nothing Or CStr(grdInitialSettings.Item(3, index).Value) = mPattern.RTravel.ToString Or mIsLoading Then
                Else
                    ' A reverse distance needs a forward distance. Without one, the operator gets
                    ' a balloon and the cell is reset to the -1 marker.
                    If CInt(grdInitialSettings.Item(3, 1).Value) = -1 Then
                        ' The balloon text comes from the localized string table, with the English
                        ' text as fallback. Resetting the cell to "-1" keeps the reverse entry
                        ' unset until a forward travel exists.
                        common.doBalloon(MLString.ml_string(1485, "You need to set a pattern distance first!"), 3)
                        grdInitialSettings.Item(3, index).Value = "-1"
                    Else
                        ' Clamps the reverse travel to the forward travel: with forward 40 and 45
                        ' entered, the cell becomes 40. Equal values pass, so this path allows a
                        ' smaller gap than the 5 that position 1's branch enforces.
                        If CInt(grdInitialSettings.Item(3, index).Value) > CInt(grdInitialSettings.Item(3, 1).Value) Then

                            grdInitialSettings.Item(3, index).Value = grdInitialSettings.Item(3, 1).Value

                        End If
                        ' An entered -1 survives the clamp and leaves RTravel and the reverse
                        ' segments untouched.
                        If CInt(grdInitialSettings.Item(3, index).Value) <> -1 Then
                            mPattern.RTravel = CInt(grdInitialSettings.Item(3, index).Value)
                            If CInt(grdInitialSettings.Item(3, 0).Value) <> -1 Then
                                EnableLoadScreenCombos(1)
                            End If
                            ' A pattern with no reverse segments gets one default segment built
                            ' from fixed arguments, so Reverses is non-empty when
                            ' CheckForwardsAndReverse runs.
                            If mPattern.Reverses.Count = 0 Then
                                mPattern.Reverses.Add(2, 38, 0, 30, 2.0!)
                            End If
                            ' Runs after RTravel and any seeded segment are in place, so it sees
                            ' the new reverse travel.
                            mPattern.CheckForwardsAndReverse()

                            If Not mIsLoading Then

                                SetGrid(FpForward, mPattern.Forwards)
                                SetGrid(FpReverse, mPattern.Reverses)
                            End If
                        End If
                    End If
                End If
            Case 3
                ' Positions above 2 are plain copies with no range check. CInt rounds fractional
                ' text to the nearest even integer (for example "2.5" becomes 2) and throws on
                ' non-numeric text.
                mPattern.OilOnlyDust = CInt(grdInitialSettings.Item(3, index).Value)

            Case 4
                ' StartBrush is the last position in this layout.
                mPattern.StartBrush = CInt(grdInitialSettings.Item(3, index).Value)

        End Select
    End Sub

    ''' <summary>
    ''' Follows the same steps as the first handler for positions 0 to 2. Here position 3 is
    ''' StartBrush and position 4 is DropBrushInReverse.
    ''' </summary>
    Private Sub SetPatternValuesFromChangedGridKustNew(index As Integer)

        Select Case index
            Case 0
                ' The volume is copied without CInt, relying on implicit conversion just as the
                ' first handler does.
                mPattern.FVPB = grdInitialSettings.Item(3, index).Value
                My.Settings.DefaultMicroliters = grdInitialSettings.Item(3, index).Value
                My.Settings.Save()
                ' If either travel is still -1, the matching combos keep whatever state they had.
                If CInt(grdInitialSettings.Item(3, 1).Value) <> -1 Then
                    EnableLoadScreenCombos(0)
                End If
                If CInt(grdInitialSettings.Item(3, 2).Value) <> -1 Then
                    EnableLoadScreenCombos(1)
                End If

                SetGrid(FpForward, mPattern.Forwards)
                SetGrid(FpReverse, mPattern.Reverses)
            Case 1

                ' Setting the forward travel to -1 does not clear Travel; the old value stays in
                ' mPattern.
                If CInt(grdInitialSettings.Item(3, index).Value) = -1 Or mIsLoading Then
                Else
                    ' Cancelling comes first so that the EndFootage update below acts on the
                    ' settled forward segment list.
                    cmdFCancel.PerformClick()
                    If mPattern.Forwards.Count - 1 <> -1 Then
                        mPattern.Forwards.Item(mPattern.Forwards.Count - 1).EndFootage = CInt(grdInitialSettings.Item(3, index).Value)
                    End If

                    mPattern.Travel = CInt(grdInitialSettings.Item(3, index).Value)
                    If CInt(grdInitialSettings.Item(3, 0).Value) <> -1 Then
                        EnableLoadScreenCombos(0)
                    End If

                    If CInt(grdInitialSettings.Item(3, 2).Value) <> -1 Then
                        ' Example: a forward travel of 20 with reverse 18 rewrites the reverse
                        ' cell to "15"; with reverse 10 the gap is 10 and nothing changes.
                        If CInt(grdInitialSettings.Item(3, index).Value) - CInt(grdInitialSettings.Item(3, 2).Value) < 5 Then
                            grdInitialSettings.Item(3, 2).Value = (CInt(grdInitialSettings.Item(3, index).Value) - 5).ToString
                        End If
                    End If

                    If Not mIsLoading Then

                        SetGrid(FpForward, mPattern.Forwards)
                        SetGrid(FpReverse, mPattern.Reverses)
                    End If
                End If


            Case 2
                ' The reverse cancel click happens even during loading, since it sits before the
                ' mIsLoading test.
                cmdRCancel.PerformClick()
                If grdInitialSettings.Item(3, index).Value Is Nothing Or CStr(grdInitialSettings.Item(3, index).Value) = mPattern.RTravel.ToString Or mIsLoading Then
                Else
                    ' Position 1 must hold a real forward travel before a reverse travel is
                    ' accepted.
                    If CInt(grdInitialSettings.Item(3, 1).Value) = -1 Then
                        common.doBalloon(MLString.ml_string(1485, "You need to set a pattern distance first!"), 3)
                        grdInitialSettings.Item(3, index).Value = "-1"
                    Else
                        ' CInt is applied to both cells on each comparison, so text values compare
                        ' numerically ("9" against "10" compares 9 with 10, not as strings).
                        If CInt(grdInitialSettings.Item(3, index).Value) > CInt(grdInitialSettings.Item(3, 1).Value) Then

                            grdInitialSettings.Item(3, index).Value = grdInitialSettings.Item(3, 1).Value

                        End If
                        If CInt(grdInitialSettings.Item(3, index).Value) <> -1 Then
                            mPattern.RTravel = CInt(grdInitialSettings.Item(3, index).Value)
                            If CInt(grdInitialSettings.Item(3, 0).Value) <> -1 Then
                                EnableLoadScreenCombos(1)
                            End If
                            ' The seed segment is added only when the list is empty, so existing
                            ' reverse segments are kept.
                            If mPattern.Reverses.Count = 0 Then
                                mPattern.Reverses.Add(2, 38, 0, 30, 2.0!)
                            End If
                            mPattern.CheckForwardsAndReverse()

                            If Not mIsLoading Then

                                SetGrid(FpForward, mPattern.Forwards)
                                SetGrid(FpReverse, mPattern.Reverses)
                            End If
                        End If
                    End If
                End If
            Case 3
                ' In this layout StartBrush sits at position 3, one place earlier than in the
                ' first handler.
                mPattern.StartBrush = CInt(grdInitialSettings.Item(3, index).Value)
            Case 4
                ' DropBrushInReverse is stored as an integer, like every flag in these handlers.
                mPattern.DropBrushInReverse = CInt(grdInitialSettings.Item(3, index).Value)
        End Select
    End Sub

    ''' <summary>
    ''' Four-position layout where position 3 is StartBrush. Any higher index falls through the
    ''' Select with no effect.
    ''' </summary>
    Private Sub SetPatternValuesFromChangedGridKustZTROld(index As Integer)
        Select Case index
            Case 0
                ' The volume handling matches the other layouts, so a change here also updates the
                ' saved default.
                mPattern.FVPB = grdInitialSettings.Item(3, index).Value
                My.Settings.DefaultMicroliters = grdInitialSettings.Item(3, index).Value
                My.Settings.Save()
                If CInt(grdInitialSettings.Item(3, 1).Value) <> -1 Then
                    EnableLoadScreenCombos(0)
                End If
                If CInt(grdInitialSettings.Item(3, 2).Value) <> -1 Then
                    EnableLoadScreenCombos(1)
                End If

                SetGrid(FpForward, mPattern.Forwards)
                SetGrid(FpReverse, mPattern.Reverses)
            Case 1

                If CInt(grdInitialSettings.Item(3, index).Value) = -1 Or mIsLoading Then
                Else
                    ' Same order as the other handlers: cancel the forward edit, set the last
                    ' EndFootage, then set Travel.
                    cmdFCancel.PerformClick()
                    If mPattern.Forwards.Count - 1 <> -1 Then
                        mPattern.Forwards.Item(mPattern.Forwards.Count - 1).EndFootage = CInt(grdInitialSettings.Item(3, index).Value)
                    End If

                    mPattern.Travel = CInt(grdInitialSettings.Item(3, index).Value)
                    If CInt(grdInitialSettings.Item(3, 0).Value) <> -1 Then
                        EnableLoadScreenCombos(0)
                    End If

                    If CInt(grdInitialSettings.Item(3, 2).Value) <> -1 Then
                        ' Keeps a 5-unit margin below the forward travel; for example, forward 12
                        ' and reverse 10 sets the reverse cell to "7".
                        If CInt(grdInitialSettings.Item(3, index).Value) - CInt(grdInitialSettings.Item(3, 2).Value) < 5 Then
                            grdInitialSettings.Item(3, 2).Value = (CInt(grdInitialSettings.Item(3, index).Value) - 5).ToString
                        End If
                    End If

                    If Not mIsLoading Then

                        SetGrid(FpForward, mPattern.Forwards)
                        SetGrid(FpReverse, mPattern.Reverses)
                    End If
                End If
            Case 2
                cmdRCancel.PerformClick()
                ' The text comparison against RTravel stops the same reverse value from being
                ' processed twice.
                If grdInitialSettings.Item(3, index).Value Is Nothing Or CStr(grdInitialSettings.Item(3, index).Value) = mPattern.RTravel.ToString Or mIsLoading Then
                Else
                    If CInt(grdInitialSettings.Item(3, 1).Value) = -1 Then
                        common.doBalloon(MLString.ml_string(1485, "You need to set a pattern distance first!"), 3)
                        grdInitialSettings.Item(3, index).Value = "-1"
                    Else
                        ' With forward 25 and 30 entered, the cell is reset to 25 before RTravel
                        ' is stored.
                        If CInt(grdInitialSettings.Item(3, index).Value) > CInt(grdInitialSettings.Item(3, 1).Value) Then

                            grdInitialSettings.Item(3, index).Value = grdInitialSettings.Item(3, 1).Value

                        End If
                        If CInt(grdInitialSettings.Item(3, index).Value) <> -1 Then
                            mPattern.RTravel = CInt(grdInitialSettings.Item(3, index).Value)
                            If CInt(grdInitialSettings.Item(3, 0).Value) <> -1 Then
                                EnableLoadScreenCombos(1)
                            End If
                            ' The seeded segment uses the same fixed arguments in every handler.
                            If mPattern.Reverses.Count = 0 Then
                                mPattern.Reverses.Add(2, 38, 0, 30, 2.0!)
                            End If
                            mPattern.CheckForwardsAndReverse()

                            If Not mIsLoading Then

                                SetGrid(FpForward, mPattern.Forwards)
                                SetGrid(FpReverse, mPattern.Reverses)
                            End If
                        End If
                    End If
                End If
            Case 3
                ' No position 4 exists in this layout, so DropBrushInReverse is never set from
                ' this grid.
                mPattern.StartBrush = CInt(grdInitialSettings.Item(3, index).Value)

        End Select
    End Sub

    ''' <summary>
    ''' Four-position layout where position 3 is DropBrushInReverse rather than StartBrush.
    ''' </summary>
    Private Sub SetPatternValuesFromChangedGridKustZTRNew(index As Integer)
        Select Case index
            Case 0
                mPattern.FVPB = grdInitialSettings.Item(3, index).Value
                My.Settings.DefaultMicroliters = grdInitialSettings.Item(3, index).Value
                My.Settings.Save()
                If CInt(grdInitialSettings.Item(3, 1).Value) <> -1 Then
                    EnableLoadScreenCombos(0)
                End If
                If CInt(grdInitialSettings.Item(3, 2).Value) <> -1 Then
                    EnableLoadScreenCombos(1)
                End If

                SetGrid(FpForward, mPattern.Forwards)
                SetGrid(FpReverse, mPattern.Reverses)
            Case 1

                ' Skips the -1 marker and loading, as in the other layouts.
                If CInt(grdInitialSettings.Item(3, index).Value) = -1 Or mIsLoading Then
                Else
                    cmdFCancel.PerformClick()
                    If mPattern.Forwards.Count - 1 <> -1 Then
                        mPattern.Forwards.Item(mPattern.Forwards.Count - 1).EndFootage = CInt(grdInitialSettings.Item(3, index).Value)
                    End If

                    mPattern.Travel = CInt(grdInitialSettings.Item(3, index).Value)
                    If CInt(grdInitialSettings.Item(3, 0).Value) <> -1 Then
                        EnableLoadScreenCombos(0)
                    End If

                    If CInt(grdInitialSettings.Item(3, 2).Value) <> -1 Then
                        ' The gap test uses the new forward value and the current reverse cell. It
                        ' never raises the reverse value, only lowers it.
                        If CInt(grdInitialSettings.Item(3, index).Value) - CInt(grdInitialSettings.Item(3, 2).Value) < 5 Then
                            grdInitialSettings.Item(3, 2).Value = (CInt(grdInitialSettings.Item(3, index).Value) - 5).ToString
                        End If
                    End If

                    If Not mIsLoading Then

                        SetGrid(FpForward, mPattern.Forwards)
                        SetGrid(FpReverse, mPattern.Reverses)
                    End If
                End If
            Case 2
                cmdRCancel.PerformClick()
                ' When the text equals RTravel, nothing after the cancel click runs.
                If grdInitialSettings.Item(3, index).Value Is Nothing Or CStr(grdInitialSettings.Item(3, index).Value) = mPattern.RTravel.ToString Or mIsLoading Then
                Else
                    If CInt(grdInitialSettings.Item(3, 1).Value) = -1 Then
                        common.doBalloon(MLString.ml_string(1485, "You need to set a pattern distance first!"), 3)
                        grdInitialSettings.Item(3, index).Value = "-1"
                    Else
                        If CInt(grdInitialSettings.Item(3, index).Value) > CInt(grdInitialSettings.Item(3, 1).Value) Then

                            grdInitialSettings.Item(3, index).Value = grdInitialSettings.Item(3, 1).Value

                        End If
                        ' Only a real reverse value reaches the model; -1 leaves the earlier
                        ' RTravel in place.
                        If CInt(grdInitialSettings.Item(3, index).Value) <> -1 Then
                            mPattern.RTravel = CInt(grdInitialSettings.Item(3, index).Value)
                            If CInt(grdInitialSettings.Item(3, 0).Value) <> -1 Then
                                EnableLoadScreenCombos(1)
                            End If
                            If mPattern.Reverses.Count = 0 Then
                                mPattern.Reverses.Add(2, 38, 0, 30, 2.0!)
                            End If
                            mPattern.CheckForwardsAndReverse()

                            If Not mIsLoading Then

                                SetGrid(FpForward, mPattern.Forwards)
                                SetGrid(FpReverse, mPattern.Reverses)
                            End If
                        End If
                    End If
                End If
            Case 3
                ' StartBrush has no position in this layout and is never written from it.
                mPattern.DropBrushInReverse = CInt(grdInitialSettings.Item(3, index).Value)
        End Select
    End Sub

    ''' <summary>
    ''' Five-position layout with the same flag order as the second handler: position 3 is
    ''' StartBrush and position 4 is DropBrushInReverse.
    ''' </summary>
    Private Sub SetPatternValuesFromChangedGridKustZTR47(index As Integer)
        Select Case index
            Case 0
                mPattern.FVPB = grdInitialSettings.Item(3, index).Value
                My.Settings.DefaultMicroliters = grdInitialSettings.Item(3, index).Value
                My.Settings.Save()
                If CInt(grdInitialSettings.Item(3, 1).Value) <> -1 Then
                    EnableLoadScreenCombos(0)
                End If
                If CInt(grdInitialSettings.Item(3, 2).Value) <> -1 Then
                    EnableLoadScreenCombos(1)
                End If

                SetGrid(FpForward, mPattern.Forwards)
                SetGrid(FpReverse, mPattern.Reverses)
            Case 1

                If CInt(grdInitialSettings.Item(3, index).Value) = -1 Or mIsLoading Then
                Else
                    cmdFCancel.PerformClick()
                    If mPattern.Forwards.Count - 1 <> -1 Then
                        ' The final forward segment ends exactly at the new travel value.
                        mPattern.Forwards.Item(mPattern.Forwards.Count - 1).EndFootage = CInt(grdInitialSettings.Item(3, index).Value)
                    End If

                    mPattern.Travel = CInt(grdInitialSettings.Item(3, index).Value)
                    If CInt(grdInitialSettings.Item(3, 0).Value) <> -1 Then
                        EnableLoadScreenCombos(0)
                    End If

                    If CInt(grdInitialSettings.Item(3, 2).Value) <> -1 Then
                        If CInt(grdInitialSettings.Item(3, index).Value) - CInt(grdInitialSettings.Item(3, 2).Value) < 5 Then
                            ' Example: forward 8 and reverse 6 set the reverse cell to "3"; a
                            ' forward of 4 would give "-1", which is the unset marker.
                            grdInitialSettings.Item(3, 2).Value = (CInt(grdInitialSettings.Item(3, index).Value) - 5).ToString
                        End If
                    End If

                    If Not mIsLoading Then

                        SetGrid(FpForward, mPattern.Forwards)
                        SetGrid(FpReverse, mPattern.Reverses)
                    End If
                End If


            Case 2
                cmdRCancel.PerformClick()
                If grdInitialSettings.Item(3, index).Value Is Nothing Or CStr(grdInitialSettings.Item(3, index).Value) = mPattern.RTravel.ToString Or mIsLoading Then
                Else
                    If CInt(grdInitialSettings.Item(3, 1).Value) = -1 Then
                        common.doBalloon(MLString.ml_string(1485, "You need to set a pattern distance first!"), 3)
                        grdInitialSettings.Item(3, index).Value = "-1"
                    Else
                        ' An over-long reverse entry is clamped to the forward travel rather than
                        ' rejected.
                        If CInt(grdInitialSettings.Item(3, index).Value) > CInt(grdInitialSettings.Item(3, 1).Value) Then

                            grdInitialSettings.Item(3, index).Value = grdInitialSettings.Item(3, 1).Value

                        End If
                        If CInt(grdInitialSettings.Item(3, index).Value) <> -1 Then
                            mPattern.RTravel = CInt(grdInitialSettings.Item(3, index).Value)
                            If CInt(grdInitialSettings.Item(3, 0).Value) <> -1 Then
                                EnableLoadScreenCombos(1)
                            End If
                            ' Reverses is seeded only when empty, then checked against the
                            ' forwards.
                            If mPattern.Reverses.Count = 0 Then
                                mPattern.Reverses.Add(2, 38, 0, 30, 2.0!)
                            End If
                            mPattern.CheckForwardsAndReverse()

                            If Not mIsLoading Then

                                SetGrid(FpForward, mPattern.Forwards)
                                SetGrid(FpReverse, mPattern.Reverses)
                            End If
                        End If
                    End If
                End If
            Case 3
                mPattern.StartBrush = CInt(grdInitialSettings.Item(3, index).Value)

            Case 4
                ' Indexes above 4 do nothing in this layout.
                mPattern.DropBrushInReverse = CInt(grdInitialSettings.Item(3, index).Value)
        End Select
    End Sub
    ''' <summary>
    ''' Widest layout, with ten positions. Position 3's meaning depends on mModel, and positions 4
    ''' to 9 copy cleaning and buff values into mPattern.
    ''' </summary>
    Private Sub SetPatternValuesFromChangedGridStandardPXSMC(index As Integer)

        Select Case index
            Case 0
                mPattern.FVPB = grdInitialSettings.Item(3, index).Value
                ' Unlike the other handlers, the saved default is converted with CInt before Save,
                ' so fractional text is rounded first.
                My.Settings.DefaultMicroliters = CInt(grdInitialSettings.Item(3, index).Value)
                My.Settings.Save()
                If CInt(grdInitialSettings.Item(3, 1).Value) <> -1 Then
                    EnableLoadScreenCombos(0)
                End If
                If CInt(grdInitialSettings.Item(3, 2).Value) <> -1 Then
                    EnableLoadScreenCombos(1)
                End If

                SetGrid(FpForward, mPattern.Forwards)
                SetGrid(FpReverse, mPattern.Reverses)
            Case 1

                If CInt(grdInitialSettings.Item(3, index).Value) = -1 Or mIsLoading Then
                Else
                    cmdFCancel.PerformClick()
                    If mPattern.Forwards.Count - 1 <> -1 Then
                        mPattern.Forwards.Item(mPattern.Forwards.Count - 1).EndFootage = CInt(grdInitialSettings.Item(3, index).Value)
                    End If

                    mPattern.Travel = CInt(grdInitialSettings.Item(3, index).Value)
                    If CInt(grdInitialSettings.Item(3, 0).Value) <> -1 Then
                        EnableLoadScreenCombos(0)
                    End If

                    If CInt(grdInitialSettings.Item(3, 2).Value) <> -1 Then
                        If CInt(grdInitialSettings.Item(3, index).Value) - CInt(grdInitialSettings.Item(3, 2).Value) < 5 Then
                            ' Example: forward 50 and reverse 47 set the reverse cell to "45".
                            grdInitialSettings.Item(3, 2).Value = (CInt(grdInitialSettings.Item(3, index).Value) - 5).ToString
                        End If
                    End If

                    If Not mIsLoading Then

                        SetGrid(FpForward, mPattern.Forwards)
                        SetGrid(FpReverse, mPattern.Reverses)
                    End If
                End If

            Case 2
                cmdRCancel.PerformClick()
                If grdInitialSettings.Item(3, index).Value Is Nothing Or CStr(grdInitialSettings.Item(3, index).Value) = mPattern.RTravel.ToString Or mIsLoading Then
                Else
                    If CInt(grdInitialSettings.Item(3, 1).Value) = -1 Then
                        common.doBalloon(MLString.ml_string(1485, "You need to set a pattern distance first!"), 3)
                        grdInitialSettings.Item(3, index).Value = "-1"
                    Else
                        If CInt(grdInitialSettings.Item(3, index).Value) > CInt(grdInitialSettings.Item(3, 1).Value) Then

                            grdInitialSettings.Item(3, index).Value = grdInitialSettings.Item(3, 1).Value

                        End If
                        If CInt(grdInitialSettings.Item(3, index).Value) <> -1 Then
                            mPattern.RTravel = CInt(grdInitialSettings.Item(3, index).Value)
                            If CInt(grdInitialSettings.Item(3, 0).Value) <> -1 Then
                                EnableLoadScreenCombos(1)
                            End If
                            If mPattern.Reverses.Count = 0 Then
                                ' The default segment is added only for an empty list, before
                                ' CheckForwardsAndReverse runs.
                                mPattern.Reverses.Add(2, 38, 0, 30, 2.0!)
                            End If
                            mPattern.CheckForwardsAndReverse()

                            If Not mIsLoading Then

                                SetGrid(FpForward, mPattern.Forwards)
                                SetGrid(FpReverse, mPattern.Reverses)
                            End If
                        End If
                    End If
                End If
            Case 3
                ' Case ranges compare the enum's underlying values, so any model whose value lies
                ' between the two named ends matches, including models declared between them.
                ' Models outside all three ranges store OilOnlyDust instead.
                Select Case mModel
                    Case MachineAndModel.mdTSCP9T05 To MachineAndModel.mdTSPCA90, MachineAndModel.mdVCL03 To MachineAndModel.mdVCL04, MachineAndModel.mdPANTHEON To MachineAndModel.mdPANTHEON8
                        mPattern.DropBrushInReverse = CInt(grdInitialSettings.Item(3, index).Value)
                    Case Else
                        mPattern.OilOnlyDust = CInt(grdInitialSettings.Item(3, index).Value)

                End Select
            Case 4
                ' Positions 4 to 9 are direct integer copies with no link to the travel checks,
                ' and they do not redraw the grids.
                mPattern.CleanOilBoth = CInt(grdInitialSettings.Item(3, index).Value)
            Case 5
                ' Copied as an integer, like the other flags.
                mPattern.SimultaneousSeparate = CInt(grdInitialSettings.Item(3, index).Value)
            Case 6
                ' StartCleaning and EndCleaning are stored independently, and neither is checked
                ' against the other.
                mPattern.StartCleaning = CInt(grdInitialSettings.Item(3, index).Value)
            Case 7
                mPattern.EndCleaning = CInt(grdInitialSettings.Item(3, index).Value)
            Case 8
                ' BuffMed and BuffSlow are the last two positions. An index above 9 matches no
                ' Case and changes nothing.
                mPattern.BuffMed = CInt(grdInitialSettings.Item(3, index).Value)
            Case 9
                mPattern.BuffSlow = CInt(grdInitialSettings.Item(3, index).Value)
        End Select
    End Sub

End Class

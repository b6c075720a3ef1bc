' Builds two 30-slot start/stop tables, FStartStop and RStartStop, from the forward and reverse
' passes of mPattern. Pass k goes into slots 2k and 2k+1 as its Start minus 2 and its Stop. Only
' the first ScreensUsed passes are read, and every slot after them is set to 2. The two functions
' mirror each other, touch different arrays, and can run in either order because each clears its
' own array first. The arrays are class fields, so the filled values remain after the call; the
' returned number is slot 29.
Option Explicit On

Imports C1.C1Excel
Imports C1.Win.FlexGrid
Imports CodeBase.MiscUIFunctions
Imports TALMERA.CommonData
Imports NineRays.Windows.Forms
Imports Patterns
Imports Microsoft.Office
Imports C1.Win.C1FlexGrid
Imports FarPoint.Win.Spread
Imports Microsoft.Office.Interop

Imports Microsoft.Office.Interop.Excel
Imports excel = Microsoft.Office.Interop.Excel
Imports System.Math

Partial Public Class DesignerCP1L
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads passes 0 to 14 of mPattern.Forwards in order and counts them in X. After each pass it
    ''' checks whether X has reached ScreensUsed, and if so it pads and returns. Example: with
    ''' ScreensUsed = 3, slots 0-5 hold passes 0, 1 and 2, and slots 6-29 become 2.
    ''' </summary>
    Private Function ForwardStartStopDMValueArray(ByVal ScreensUsed As Integer) As Integer


        'Step 1 - Clear Start STop Array
        Dim X As Integer = 0

        ' Any call that finishes normally rewrites all 30 slots. The clear matters when a read
        ' throws part way: slots past the failing pass stay 0 instead of keeping values from an
        ' earlier call. FStartStop must have at least 30 elements or this call throws.
        Array.Clear(FStartStop, 0, 30)

        ' Any exception raised while reading a pass is caught and passed on to the caller.
        Try
            'Forward Displacements
            '===========================================================
            FStartStop(0) = mPattern.Forwards(0).Start - 2
            ' Only Start is shifted, by 2. A pass with Start 10 and Stop 40 is stored as 8 in slot
            ' 0 and 40 in slot 1.
            FStartStop(1) = mPattern.Forwards(0).Stop
            X = X + 1

            ' ScreensUsed = 1 stops here, so only pass 0 is read and Forwards(1) onward are never
            ' touched.
            If X = (ScreensUsed) Then
                ' The padding starts at the first slot after the pairs already written. Here that
                ' is slot 2, because only slots 0 and 1 are in use.
                For i = 2 To 29
                    FStartStop(i) = 2
                Next
                ' The fill has just set slot 29 to 2, so every early return gives 2. The result is
                ' 2 for ScreensUsed 1 to 14 and the last stop for 15. It is 0 when ScreensUsed is
                ' outside 1 to 15.
                Return FStartStop(29)
            End If
            ' Each later block repeats the same steps. Pass k fills slots 2k and 2k+1, X becomes
            ' k+1, and a match pads from slot 2k+2 through 29.
            FStartStop(2) = mPattern.Forwards(1).Start - 2
            FStartStop(3) = mPattern.Forwards(1).Stop
            X = X + 1
            If X = (ScreensUsed) Then
                For i = 4 To 29
                    FStartStop(i) = 2
                Next
                Return FStartStop(29)
            End If
            FStartStop(4) = mPattern.Forwards(2).Start - 2
            FStartStop(5) = mPattern.Forwards(2).Stop
            X = X + 1
            If X = (ScreensUsed) Then
                For i = 6 To 29
                    FStartStop(i) = 2
                Next
                Return FStartStop(29)
            End If
            FStartStop(6) = mPattern.Forwards(3).Start - 2
            FStartStop(7) = mPattern.Forwards(3).Stop
            X = X + 1
            If X = (ScreensUsed) Then
                For i = 8 To 29
                    FStartStop(i) = 2
                Next
                Return FStartStop(29)
            End If
            FStartStop(8) = mPattern.Forwards(4).Start - 2
            FStartStop(9) = mPattern.Forwards(4).Stop
            X = X + 1


            If X = (ScreensUsed) Then
                For i = 10 To 29
                    FStartStop(i) = 2
                Next
                Return FStartStop(29)
            End If
            FStartStop(10) = mPattern.Forwards(5).Start - 2
            FStartStop(11) = mPattern.Forwards(5).Stop
            X = X + 1
            If X = (ScreensUsed) Then
                For i = 12 To 29
                    FStartStop(i) = 2
                Next
                Return FStartStop(29)
            End If
            FStartStop(12) = mPattern.Forwards(6).Start - 2
            FStartStop(13) = mPattern.Forwards(6).Stop
            X = X + 1
            If X = (ScreensUsed) Then
                For i = 14 To 29
                    FStartStop(i) = 2
                Next
                Return FStartStop(29)
            End If

            ' Pass 7 fills slots 14 and 15. With ScreensUsed = 8 the padding covers slots 16-29.
            FStartStop(14) = mPattern.Forwards(7).Start - 2
            FStartStop(15) = mPattern.Forwards(7).Stop
            X = X + 1
            If X = (ScreensUsed) Then
                For i = 16 To 29
                    FStartStop(i) = 2
                Next
                Return FStartStop(29)
            End If

            FStartStop(16) = mPattern.Forwards(8).Start - 2
            FStartStop(17) = mPattern.Forwards(8).Stop
            X = X + 1


            If X = (ScreensUsed) Then
                For i = 18 To 29
                    FStartStop(i) = 2
                Next
                Return FStartStop(29)
            End If
            FStartStop(18) = mPattern.Forwards(9).Start - 2
            FStartStop(19) = mPattern.Forwards(9).Stop
            X = X + 1
            If X = (ScreensUsed) Then
                For i = 20 To 29
                    FStartStop(i) = 2
                Next
                Return FStartStop(29)
            End If
            FStartStop(20) = mPattern.Forwards(10).Start - 2
            FStartStop(21) = mPattern.Forwards(10).Stop
            X = X + 1
            If X = (ScreensUsed) Then
                For i = 22 To 29
                    FStartStop(i) = 2
                Next
                Return FStartStop(29)
            End If
            FStartStop(22) = mPattern.Forwards(11).Start - 2
            FStartStop(23) = mPattern.Forwards(11).Stop
            X = X + 1
            If X = (ScreensUsed) Then
                For i = 24 To 29
                    FStartStop(i) = 2
                Next
                Return FStartStop(29)
            End If
            FStartStop(24) = mPattern.Forwards(12).Start - 2
            FStartStop(25) = mPattern.Forwards(12).Stop
            X = X + 1
            If X = (ScreensUsed) Then
                For i = 26 To 29
                    FStartStop(i) = 2
                Next
                Return FStartStop(29)
            End If

            ' Pass 13 fills slots 26 and 27. A match at X = 14 leaves only slots 28 and 29 to pad.
            FStartStop(26) = mPattern.Forwards(13).Start - 2
            FStartStop(27) = mPattern.Forwards(13).Stop
            X = X + 1
            If X = (ScreensUsed) Then
                For i = 28 To 29
                    FStartStop(i) = 2
                Next
                Return FStartStop(29)
            End If
            ' Pass 14 writes slots 28 and 29 itself, which are the last two slots, so its block
            ' has no padding loop.
            FStartStop(28) = mPattern.Forwards(14).Start - 2
            FStartStop(29) = mPattern.Forwards(14).Stop
            X = X + 1
            ' X is now 15. Any ScreensUsed that matched none of the checks, such as 0, a negative
            ' number or more than 15, fails here too, and all 15 passes have been read.
            If X = (ScreensUsed) Then

                Return FStartStop(29)
            End If

            ' Control reaches this point only when nothing matched. The array then holds 15 real
            ' pairs with no padding, and the function ends in the final Return 0.
            Exit Try
        Catch ex As Exception
            ' A bare Throw keeps the original stack trace. FStartStop is left holding whatever
            ' pairs were written before the failure.
            Throw
        End Try


        '======================================================================================


        Return 0
    End Function
    ''' <summary>
    ''' Fills RStartStop from mPattern.Reverses in the same way. Example: ScreensUsed = 2 puts
    ''' reverse passes 0 and 1 in slots 0-3, sets slots 4-29 to 2, and returns 2.
    ''' </summary>
    Private Function ReverseStartStopDMValueArray(ByVal ScreensUsed As Integer) As Integer


        'Step 1 - Clear Start STop Array
        Dim X As Integer = 0

        ' Every normal call rewrites all 30 slots. If a reverse read throws, the cleared slots
        ' past that point stay 0.
        Array.Clear(RStartStop, 0, 30)
        ' An exception while reading a reverse pass is caught and passed on to the caller.
        Try
            'Reverse Displacements
            '===========================================================
            RStartStop(0) = mPattern.Reverses(0).Start - 2
            ' As in the forward table, Stop is copied unchanged while Start was lowered by 2 on
            ' the line above.
            RStartStop(1) = mPattern.Reverses(0).Stop
            X = X + 1

            ' ScreensUsed = 1 ends here after reading only Reverses(0). Slot 29 is then one of the
            ' padded 2s, and that value is returned.
            If X = (ScreensUsed) Then
                For i = 2 To 29
                    RStartStop(i) = 2
                Next
                Return RStartStop(29)
            End If
            ' Reverse pass k goes into slots 2k and 2k+1. A match after that pass pads from slot
            ' 2k+2.
            RStartStop(2) = mPattern.Reverses(1).Start - 2
            RStartStop(3) = mPattern.Reverses(1).Stop
            X = X + 1
            If X = (ScreensUsed) Then
                For i = 4 To 29
                    RStartStop(i) = 2
                Next
                Return RStartStop(29)
            End If
            RStartStop(4) = mPattern.Reverses(2).Start - 2
            RStartStop(5) = mPattern.Reverses(2).Stop
            X = X + 1
            If X = (ScreensUsed) Then
                For i = 6 To 29
                    RStartStop(i) = 2
                Next
                Return RStartStop(29)
            End If
            RStartStop(6) = mPattern.Reverses(3).Start - 2
            RStartStop(7) = mPattern.Reverses(3).Stop
            X = X + 1
            If X = (ScreensUsed) Then
                For i = 8 To 29
                    RStartStop(i) = 2
                Next
                Return RStartStop(29)
            End If
            RStartStop(8) = mPattern.Reverses(4).Start - 2
            RStartStop(9) = mPattern.Reverses(4).Stop
            X = X + 1


            If X = (ScreensUsed) Then
                For i = 10 To 29
                    RStartStop(i) = 2
                Next
                Return RStartStop(29)
            End If
            RStartStop(10) = mPattern.Reverses(5).Start - 2
            RStartStop(11) = mPattern.Reverses(5).Stop
            X = X + 1
            If X = (ScreensUsed) Then
                For i = 12 To 29
                    RStartStop(i) = 2
                Next
                Return RStartStop(29)
            End If
            RStartStop(12) = mPattern.Reverses(6).Start - 2
            RStartStop(13) = mPattern.Reverses(6).Stop
            X = X + 1
            If X = (ScreensUsed) Then
                For i = 14 To 29
                    RStartStop(i) = 2
                Next
                Return RStartStop(29)
            End If

            ' Pass 7 fills slots 14 and 15. With ScreensUsed = 8 the padding covers slots 16-29.
            RStartStop(14) = mPattern.Reverses(7).Start - 2
            RStartStop(15) = mPattern.Reverses(7).Stop
            X = X + 1
            If X = (ScreensUsed) Then
                For i = 16 To 29
                    RStartStop(i) = 2
                Next
                Return RStartStop(29)
            End If

            RStartStop(16) = mPattern.Reverses(8).Start - 2
            RStartStop(17) = mPattern.Reverses(8).Stop
            X = X + 1


            If X = (ScreensUsed) Then
                For i = 18 To 29
                    RStartStop(i) = 2
                Next
                Return RStartStop(29)
            End If
            RStartStop(18) = mPattern.Reverses(9).Start - 2
            RStartStop(19) = mPattern.Reverses(9).Stop
            X = X + 1
            If X = (ScreensUsed) Then
                For i = 20 To 29
                    RStartStop(i) = 2
                Next
                Return RStartStop(29)
            End If
            RStartStop(20) = mPattern.Reverses(10).Start - 2
            RStartStop(21) = mPattern.Reverses(10).Stop
            X = X + 1
            If X = (ScreensUsed) Then
                For i = 22 To 29
                    RStartStop(i) = 2
                Next
                Return RStartStop(29)
            End If
            RStartStop(22) = mPattern.Reverses(11).Start - 2
            RStartStop(23) = mPattern.Reverses(11).Stop
            X = X + 1
            If X = (ScreensUsed) Then
                For i = 24 To 29
                    RStartStop(i) = 2
                Next
                Return RStartStop(29)
            End If
            RStartStop(24) = mPattern.Reverses(12).Start - 2
            RStartStop(25) = mPattern.Reverses(12).Stop
            X = X + 1
            If X = (ScreensUsed) Then
                For i = 26 To 29
                    RStartStop(i) = 2
                Next
                Return RStartStop(29)
            End If

            RStartStop(26) = mPattern.Reverses(13).Start - 2
            RStartStop(27) = mPattern.Reverses(13).Stop
            X = X + 1
            If X = (ScreensUsed) Then
                For i = 28 To 29
                    RStartStop(i) = 2
                Next
                Return RStartStop(29)
            End If
            ' The last pass fills slots 28 and 29 itself, so no padding follows. With ScreensUsed
            ' = 15 the result is Reverses(14).Stop.
            RStartStop(28) = mPattern.Reverses(14).Start - 2
            RStartStop(29) = mPattern.Reverses(14).Stop
            X = X + 1
            ' Values of ScreensUsed outside 1 to 15 never match here either. They leave all 15
            ' reverse pairs in place and reach the final Return 0.
            If X = (ScreensUsed) Then

                Return RStartStop(29)
            End If

            ' This exit is taken only after every check failed, with X at 15 and RStartStop fully
            ' written with real pairs.
            Exit Try
        Catch ex As Exception
            ' The exception reaches the caller unchanged, and RStartStop is left partly filled.
            Throw
        End Try


        '======================================================================================


        Return 0
    End Function

End Class

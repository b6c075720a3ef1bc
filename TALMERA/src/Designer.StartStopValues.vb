' Fills the shared tables CommonData.FStartStop and CommonData.RStartStop with start and stop
' values for each screen of the current pattern, using one pair of slots per screen taken from
' mPattern.Forwards and mPattern.Reverses. Both functions take the same steps: clear 30 slots,
' copy screens in order until the running count equals ScreensUsed, then pad every slot after the
' last copied pair with 2. The value returned is slot 29 of the table, so it is 2 when fewer than
' 15 screens are used and the last screen's stop value when all 15 are. Because the tables are
' shared, code that reads them later sees whatever the last call wrote, including a partly written
' table after a failure.
Imports Microsoft.VisualBasic.ApplicationServices
Imports TALMERA.CommonData
Imports KOSI.MathMore
Imports TALMERA.PelreLia

Partial Public Class Designer
    Inherits System.Windows.Forms.Form

#Region " Declarations for Sending Pattern to Machine Controller "
    'Event to tell the calling class that we got a good load from user.
    'Handle Connection and Command events
    'Hold the pattern we are trying to send.

#End Region

#Region "Start Stop Values"

    ''' <summary>
    ''' Builds the forward table for ScreensUsed screens. Values from 1 to 15 end in padding and a
    ''' return inside the Try. Example: ScreensUsed = 2, with screen 0 at Start 100, Stop 180 and
    ''' screen 1 at Start 200, Stop 260, gives 98, 180, 198, 260 in slots 0 to 3, gives 2 in slots 4
    ''' to 29, and returns 2.
    ''' </summary>
    Private Function ForwardStartStopDMValueArray(ByVal ScreensUsed As Integer) As Integer

        ' Array.Clear below needs FStartStop to hold at least 30 elements, or it throws before the
        ' Try is entered.
        Dim ItemIndex As Integer
        ' lCount counts the screens copied so far and is compared with ScreensUsed after each
        ' pair.
        Dim lCount As Integer = 0

        'Initialize the array
        Array.Clear(CommonData.FStartStop, 0, 30)

        ' Every read of mPattern.Forwards sits inside this Try, so a Nothing mPattern or any
        ' failing read is passed on to the caller by the Catch.
        Try
            'Forward Start is Start of Pattern -2 
            'Forward Stop Is End of Pattern - 1
            '  this puts the 305 at Bit 3 behind the RollOver Bragg Gate 
            '  and the 32 at Bit 2 in front of the Rollover Bragg Gate 

            CommonData.FStartStop(0) = mPattern.Forwards(0).Start - 2
            ' Stop is copied as read, with no offset, while Start is moved back by 2.
            CommonData.FStartStop(1) = mPattern.Forwards(0).[Stop]

            ' After screen 0 the count is 1, so ScreensUsed = 1 ends here and no later screen is
            ' read.
            lCount += 1
            If lCount = ScreensUsed Then
                ' Overwrites the zeros left by Array.Clear with 2 in every slot past the last
                ' copied pair; slots 0 and 1 keep the screen 0 values.
                For ItemIndex = 2 To 29
                    CommonData.FStartStop(ItemIndex) = 2
                Next
                ' Slot 29 has just been padded, so every early exit returns 2.
                Return FStartStop(29)
            End If

            ' Screen k goes to slots 2k and 2k+1, so screen 1 fills slots 2 and 3. Each block
            ' reads Forwards only after the previous count check, so Forwards needs at least
            ' ScreensUsed entries, not 15.
            CommonData.FStartStop(2) = mPattern.Forwards(1).Start - 2
            CommonData.FStartStop(3) = mPattern.Forwards(1).[Stop]

            lCount += 1
            ' The padding loop in each block starts two slots past the pair just written. A new
            ' block must keep the screen index, the slot pair and this start index in step.
            If lCount = ScreensUsed Then
                For ItemIndex = 4 To 29
                    CommonData.FStartStop(ItemIndex) = 2
                Next
                Return FStartStop(29)
            End If

            CommonData.FStartStop(4) = mPattern.Forwards(2).Start - 2
            CommonData.FStartStop(5) = mPattern.Forwards(2).[Stop]

            lCount += 1
            If lCount = ScreensUsed Then
                For ItemIndex = 6 To 29
                    CommonData.FStartStop(ItemIndex) = 2
                Next
                Return FStartStop(29)
            End If

            CommonData.FStartStop(6) = mPattern.Forwards(3).Start - 2
            CommonData.FStartStop(7) = mPattern.Forwards(3).[Stop]

            lCount += 1
            If lCount = ScreensUsed Then
                For ItemIndex = 8 To 29
                    CommonData.FStartStop(ItemIndex) = 2
                Next
                Return FStartStop(29)
            End If

            CommonData.FStartStop(8) = mPattern.Forwards(4).Start - 2
            CommonData.FStartStop(9) = mPattern.Forwards(4).[Stop]

            lCount += 1
            If lCount = ScreensUsed Then
                For ItemIndex = 10 To 29
                    CommonData.FStartStop(ItemIndex) = 2
                Next
                Return FStartStop(29)
            End If

            CommonData.FStartStop(10) = mPattern.Forwards(5).Start - 2
            CommonData.FStartStop(11) = mPattern.Forwards(5).[Stop]

            lCount += 1
            If lCount = ScreensUsed Then
                For ItemIndex = 12 To 29
                    CommonData.FStartStop(ItemIndex) = 2
                Next
                Return FStartStop(29)
            End If

            ' Same step for screen 6, which fills slots 12 and 13. Padding then starts at 14.
            CommonData.FStartStop(12) = mPattern.Forwards(6).Start - 2
            CommonData.FStartStop(13) = mPattern.Forwards(6).[Stop]

            lCount += 1
            If lCount = ScreensUsed Then
                For ItemIndex = 14 To 29
                    CommonData.FStartStop(ItemIndex) = 2
                Next
                Return FStartStop(29)
            End If

            CommonData.FStartStop(14) = mPattern.Forwards(7).Start - 2
            CommonData.FStartStop(15) = mPattern.Forwards(7).[Stop]

            lCount += 1
            If lCount = ScreensUsed Then
                For ItemIndex = 16 To 29
                    CommonData.FStartStop(ItemIndex) = 2
                Next
                Return FStartStop(29)
            End If

            CommonData.FStartStop(16) = mPattern.Forwards(8).Start - 2
            CommonData.FStartStop(17) = mPattern.Forwards(8).[Stop]

            lCount += 1
            If lCount = ScreensUsed Then
                For ItemIndex = 18 To 29
                    CommonData.FStartStop(ItemIndex) = 2
                Next
                Return FStartStop(29)
            End If

            CommonData.FStartStop(18) = mPattern.Forwards(9).Start - 2
            CommonData.FStartStop(19) = mPattern.Forwards(9).[Stop]

            lCount += 1
            If lCount = ScreensUsed Then
                For ItemIndex = 20 To 29
                    CommonData.FStartStop(ItemIndex) = 2
                Next
                Return FStartStop(29)
            End If

            CommonData.FStartStop(20) = mPattern.Forwards(10).Start - 2
            CommonData.FStartStop(21) = mPattern.Forwards(10).[Stop]

            lCount += 1
            If lCount = ScreensUsed Then
                For ItemIndex = 22 To 29
                    CommonData.FStartStop(ItemIndex) = 2
                Next
                Return FStartStop(29)
            End If

            CommonData.FStartStop(22) = mPattern.Forwards(11).Start - 2
            CommonData.FStartStop(23) = mPattern.Forwards(11).[Stop]

            lCount += 1
            If lCount = ScreensUsed Then
                For ItemIndex = 24 To 29
                    CommonData.FStartStop(ItemIndex) = 2
                Next
                Return FStartStop(29)
            End If

            CommonData.FStartStop(24) = mPattern.Forwards(12).Start - 2
            CommonData.FStartStop(25) = mPattern.Forwards(12).[Stop]

            lCount += 1
            If lCount = ScreensUsed Then
                For ItemIndex = 26 To 29
                    CommonData.FStartStop(ItemIndex) = 2
                Next
                Return FStartStop(29)
            End If

            CommonData.FStartStop(26) = mPattern.Forwards(13).Start - 2
            CommonData.FStartStop(27) = mPattern.Forwards(13).[Stop]

            lCount += 1
            If lCount = ScreensUsed Then
                For ItemIndex = 28 To 29
                    CommonData.FStartStop(ItemIndex) = 2
                Next
                Return FStartStop(29)
            End If

            ' The final pair writes slot 29 itself, so this block needs no padding loop.
            CommonData.FStartStop(28) = mPattern.Forwards(14).Start - 2
            CommonData.FStartStop(29) = mPattern.Forwards(14).[Stop]

            lCount += 1
            If lCount = ScreensUsed Then
                ' With ScreensUsed = 15 the return value is screen 14's Stop instead of 2.
                Return FStartStop(29)
            End If

        Catch ex As Exception
            ' Throw with no argument rethrows the same exception with its stack trace. Slots
            ' already written to FStartStop stay as they are, and the rest keep the zeros from
            ' Array.Clear.
            Throw
        End Try

        ' Reached when ScreensUsed is 0, negative or above 15, because lCount then never matches
        ' it; exceptions are passed on to the caller. Nothing becomes 0 for an Integer.
        Return Nothing

    End Function

    ''' <summary>
    ''' Builds the reverse table the same way from mPattern.Reverses into CommonData.RStartStop,
    ''' with the same slot layout, padding and return value. Example: ScreensUsed = 3 copies screens
    ''' 0 to 2 into slots 0 to 5, pads slots 6 to 29 with 2, and returns 2; ScreensUsed = 15 returns
    ''' Reverses(14).Stop.
    ''' </summary>
    Private Function ReverseStartStopDMValueArray(ByVal ScreensUsed As Integer) As Integer

        ' ItemIndex is used only by the padding loops.
        Dim ItemIndex As Integer
        ' lCount is the number of reverse screens copied so far; lCount = ScreensUsed is the only
        ' exit before the end.
        Dim lCount As Integer = 0

        'Initialize the array
        Array.Clear(CommonData.RStartStop, 0, 30)

        ' A Nothing mPattern or any failing read of Reverses is passed on to the caller by the
        ' Catch below.
        Try

            'Reverse Start is Start of Pattern -2
            'Reverse Stop Is End of Pattern - 1
            '  this puts the 305 at Bit 3 behind the Bragg Gate 
            '  and the 32 at Bit 2 in front of the Bragg Gate

            CommonData.RStartStop(0) = mPattern.Reverses(0).Start - 2
            ' As in the forward table, Stop is stored unchanged and only Start is moved back by 2.
            ' Example: Start 50, Stop 120 gives 48 in slot 0 and 120 in slot 1.
            CommonData.RStartStop(1) = mPattern.Reverses(0).[Stop]

            lCount += 1
            ' A ScreensUsed of 0 or below never matches, because lCount is already 1 at the first
            ' check.
            If lCount = ScreensUsed Then
                ' Padding with 2 replaces the zeros from Array.Clear, so unused slots hold 2
                ' rather than 0.
                For ItemIndex = 2 To 29
                    CommonData.RStartStop(ItemIndex) = 2
                Next
                ' Returns 2 here, because slot 29 was just padded.
                Return RStartStop(29)
            End If

            ' Reverses(1) is read only when ScreensUsed is not 1, so a one-screen pattern needs
            ' only one entry.
            CommonData.RStartStop(2) = mPattern.Reverses(1).Start - 2
            CommonData.RStartStop(3) = mPattern.Reverses(1).[Stop]

            lCount += 1
            If lCount = ScreensUsed Then
                For ItemIndex = 4 To 29
                    CommonData.RStartStop(ItemIndex) = 2
                Next
                Return RStartStop(29)
            End If

            CommonData.RStartStop(4) = mPattern.Reverses(2).Start - 2
            CommonData.RStartStop(5) = mPattern.Reverses(2).[Stop]

            lCount += 1
            If lCount = ScreensUsed Then
                For ItemIndex = 6 To 29
                    CommonData.RStartStop(ItemIndex) = 2
                Next
                Return RStartStop(29)
            End If

            CommonData.RStartStop(6) = mPattern.Reverses(3).Start - 2
            CommonData.RStartStop(7) = mPattern.Reverses(3).[Stop]

            lCount += 1
            If lCount = ScreensUsed Then
                For ItemIndex = 8 To 29
                    CommonData.RStartStop(ItemIndex) = 2
                Next
                Return RStartStop(29)
            End If

            CommonData.RStartStop(8) = mPattern.Reverses(4).Start - 2
            CommonData.RStartStop(9) = mPattern.Reverses(4).[Stop]

            lCount += 1
            If lCount = ScreensUsed Then
                For ItemIndex = 10 To 29
                    CommonData.RStartStop(ItemIndex) = 2
                Next
                Return RStartStop(29)
            End If

            CommonData.RStartStop(10) = mPattern.Reverses(5).Start - 2
            CommonData.RStartStop(11) = mPattern.Reverses(5).[Stop]

            lCount += 1
            If lCount = ScreensUsed Then
                For ItemIndex = 12 To 29
                    CommonData.RStartStop(ItemIndex) = 2
                Next
                Return RStartStop(29)
            End If

            ' Screen 6 fills slots 12 and 13; the padding loop that follows starts at 14.
            CommonData.RStartStop(12) = mPattern.Reverses(6).Start - 2
            CommonData.RStartStop(13) = mPattern.Reverses(6).[Stop]

            lCount += 1
            If lCount = ScreensUsed Then
                For ItemIndex = 14 To 29
                    CommonData.RStartStop(ItemIndex) = 2
                Next
                Return RStartStop(29)
            End If

            CommonData.RStartStop(14) = mPattern.Reverses(7).Start - 2
            CommonData.RStartStop(15) = mPattern.Reverses(7).[Stop]

            lCount += 1
            If lCount = ScreensUsed Then
                For ItemIndex = 16 To 29
                    CommonData.RStartStop(ItemIndex) = 2
                Next
                Return RStartStop(29)
            End If

            CommonData.RStartStop(16) = mPattern.Reverses(8).Start - 2
            CommonData.RStartStop(17) = mPattern.Reverses(8).[Stop]

            lCount += 1
            If lCount = ScreensUsed Then
                For ItemIndex = 18 To 29
                    CommonData.RStartStop(ItemIndex) = 2
                Next
                Return RStartStop(29)
            End If

            CommonData.RStartStop(18) = mPattern.Reverses(9).Start - 2
            CommonData.RStartStop(19) = mPattern.Reverses(9).[Stop]

            lCount += 1
            If lCount = ScreensUsed Then
                For ItemIndex = 20 To 29
                    CommonData.RStartStop(ItemIndex) = 2
                Next
                Return RStartStop(29)
            End If

            CommonData.RStartStop(20) = mPattern.Reverses(10).Start - 2
            CommonData.RStartStop(21) = mPattern.Reverses(10).[Stop]

            lCount += 1
            If lCount = ScreensUsed Then
                For ItemIndex = 22 To 29
                    CommonData.RStartStop(ItemIndex) = 2
                Next
                Return RStartStop(29)
            End If

            CommonData.RStartStop(22) = mPattern.Reverses(11).Start - 2
            CommonData.RStartStop(23) = mPattern.Reverses(11).[Stop]

            lCount += 1
            If lCount = ScreensUsed Then
                For ItemIndex = 24 To 29
                    CommonData.RStartStop(ItemIndex) = 2
                Next
                Return RStartStop(29)
            End If

            CommonData.RStartStop(24) = mPattern.Reverses(12).Start - 2
            CommonData.RStartStop(25) = mPattern.Reverses(12).[Stop]

            lCount += 1
            If lCount = ScreensUsed Then
                For ItemIndex = 26 To 29
                    CommonData.RStartStop(ItemIndex) = 2
                Next
                Return RStartStop(29)
            End If

            CommonData.RStartStop(26) = mPattern.Reverses(13).Start - 2
            CommonData.RStartStop(27) = mPattern.Reverses(13).[Stop]

            lCount += 1
            If lCount = ScreensUsed Then
                For ItemIndex = 28 To 29
                    CommonData.RStartStop(ItemIndex) = 2
                Next
                Return RStartStop(29)
            End If

            ' The last pair fills slots 28 and 29. ScreensUsed above 15 still reads every screen
            ' and then falls through to the end.
            CommonData.RStartStop(28) = mPattern.Reverses(14).Start - 2
            CommonData.RStartStop(29) = mPattern.Reverses(14).[Stop]

            lCount += 1
            If lCount = ScreensUsed Then
                ' Only a full 15-screen table returns a value read from the pattern.
                Return RStartStop(29)
            End If

        Catch ex As Exception
            ' Rethrows the original exception unchanged to the caller.
            Throw
        End Try

        ' Returns 0 for a ScreensUsed outside 1 to 15. An exception is passed on to the caller,
        ' and the table is then left partly written.
        Return Nothing

    End Function

#End Region

End Class

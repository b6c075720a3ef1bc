Partial Public Class frmPatternBrowserTC
    Inherits System.Windows.Forms.Form

    'This module is used to display patterns
    'The patterns can come from a selection in the pattern designer (mPattern)
    'Or from machine design, clicking a couple of times on a pattern number
    'Or from the main screen clicking on the Jalmeria.. Show pattern at screen 1
    '*******patterns are sent to pattern moddule read from excel

    ''' <summary>
    ''' Fills FStartStop with two timing slots per forward stack for the first ScreensUsed stacks,
    ''' then pads every later slot with 2. Slot 2n takes the start of stack n, and slot 2n+1 takes
    ''' 40 minus its stop. The return value is the last slot, FStartStop(29).
    ''' </summary>
    Private Function ForwardStartStopDMValueArray(ByVal ScreensUsed As Integer) As Integer
        Dim CountScreens As Integer = 0
        Dim StartStop As Integer
        Array.Clear(FStartStop, 0, 30)
        Try
            FStartStop(0) = mPattern.Forwards(0).Start  'stack 0  start
            ' The stop is stored counted back from 40, so Stop 38 gives 2 and Stop 10 gives 30,
            ' while the start is stored as given.
            FStartStop(1) = 40 - mPattern.Forwards(0).Stop 'stack 0  stop
            '#################################################################################################
            CountScreens += 1     'We have done stack 0
            ' Only an exact match ends the work early. A ScreensUsed of 0, below 0 or above 15
            ' never matches, so all 15 stacks are read and the function falls through to the 0
            ' return.
            If CountScreens = ScreensUsed Then
                ' Padding starts at the slot right after the last written pair, so each block's
                ' loop begins two slots later than the one before.
                For StartStop = 2 To 29
                    FStartStop(StartStop) = 2    'stacks 1 to 15 not used , set to 2 mS so easy to to see
                Next
                ' Once padding is in place this return is always 2. Only a pattern using all 15
                ' screens returns a computed value.
                Return FStartStop(29)
            End If
            '#################################################################################################
            FStartStop(2) = mPattern.Forwards(1).Start  'stack 1
            FStartStop(3) = 40 - mPattern.Forwards(1).Stop
            CountScreens += 1
            If CountScreens = ScreensUsed Then
                For StartStop = 4 To 29
                    FStartStop(StartStop) = 2    'stacks 1 to 15 not used , set to 2 mS so easy to to see
                Next
                Return FStartStop(29)
            End If
            '#################################################################################################
            FStartStop(4) = mPattern.Forwards(2).Start  'stack 2
            FStartStop(5) = 40 - mPattern.Forwards(2).Stop
            CountScreens += 1
            If CountScreens = ScreensUsed Then
                For StartStop = 6 To 29
                    FStartStop(StartStop) = 2    'stacks 1 to 15 not used , set to 2 mS so easy to to see
                Next
                Return FStartStop(29)
            End If
            '#################################################################################################
            FStartStop(6) = mPattern.Forwards(3).Start  'stack 3
            FStartStop(7) = 40 - mPattern.Forwards(3).Stop
            CountScreens += 1
            If CountScreens = ScreensUsed Then
                For StartStop = 8 To 29
                    FStartStop(StartStop) = 2    'stacks 1 to 15 not used , set to 2 mS so easy to to see
                Next
                Return FStartStop(29)
            End If
            '#################################################################################################
            FStartStop(8) = mPattern.Forwards(4).Start  'stack 4
            FStartStop(9) = 40 - mPattern.Forwards(4).Stop
            CountScreens += 1
            If CountScreens = ScreensUsed Then
                For StartStop = 10 To 29
                    FStartStop(StartStop) = 2    'stacks 1 to 15 not used , set to 2 mS so easy to to see
                Next
                Return FStartStop(29)
            End If
            '#################################################################################################
            FStartStop(10) = mPattern.Forwards(5).Start  'stack 5
            FStartStop(11) = 40 - mPattern.Forwards(5).Stop
            CountScreens += 1
            If CountScreens = ScreensUsed Then
                For StartStop = 12 To 29
                    FStartStop(StartStop) = 2    'stacks 1 to 15 not used , set to 2 mS so easy to to see
                Next
                Return FStartStop(29)
            End If
            '#################################################################################################
            FStartStop(12) = mPattern.Forwards(6).Start  'stack 6
            FStartStop(13) = 40 - mPattern.Forwards(6).Stop
            CountScreens += 1
            If CountScreens = ScreensUsed Then
                For StartStop = 14 To 29
                    FStartStop(StartStop) = 2    'stacks 1 to 15 not used , set to 2 mS so easy to to see
                Next
                Return FStartStop(29)
            End If
            '#################################################################################################
            FStartStop(14) = mPattern.Forwards(7).Start  'stack 7
            FStartStop(15) = 40 - mPattern.Forwards(7).Stop
            CountScreens += 1
            If CountScreens = ScreensUsed Then
                For StartStop = 16 To 29
                    FStartStop(StartStop) = 2    'stacks 1 to 15 not used , set to 2 mS so easy to to see
                Next
                Return FStartStop(29)
            End If
            '#################################################################################################
            FStartStop(16) = mPattern.Forwards(8).Start  'stack 8
            FStartStop(17) = 40 - mPattern.Forwards(8).Stop
            CountScreens += 1
            If CountScreens = ScreensUsed Then
                For StartStop = 18 To 29
                    FStartStop(StartStop) = 2    'stacks 1 to 15 not used , set to 2 mS so easy to to see
                Next
                Return FStartStop(29)
            End If
            '#################################################################################################
            FStartStop(18) = mPattern.Forwards(9).Start  'stack 9
            FStartStop(19) = 40 - mPattern.Forwards(9).Stop
            CountScreens += 1
            If CountScreens = ScreensUsed Then
                For StartStop = 20 To 29
                    FStartStop(StartStop) = 2    'stacks 1 to 15 not used , set to 2 mS so easy to to see
                Next
                Return FStartStop(29)
            End If
            '#################################################################################################
            FStartStop(20) = mPattern.Forwards(10).Start  'stack 10
            FStartStop(21) = 40 - mPattern.Forwards(10).Stop
            CountScreens += 1
            If CountScreens = ScreensUsed Then
                For StartStop = 22 To 29
                    FStartStop(StartStop) = 2    'stacks 1 to 15 not used , set to 2 mS so easy to to see
                Next
                Return FStartStop(29)
            End If
            '#################################################################################################
            FStartStop(22) = mPattern.Forwards(11).Start  'stack 11
            FStartStop(23) = 40 - mPattern.Forwards(11).Stop
            CountScreens += 1
            If CountScreens = ScreensUsed Then
                For StartStop = 24 To 29
                    FStartStop(StartStop) = 2    'stacks 1 to 15 not used , set to 2 mS so easy to to see
                Next
                Return FStartStop(29)
            End If
            '#################################################################################################
            FStartStop(24) = mPattern.Forwards(12).Start  'stack 12
            FStartStop(25) = 40 - mPattern.Forwards(12).Stop
            CountScreens += 1
            If CountScreens = ScreensUsed Then
                For StartStop = 26 To 29
                    FStartStop(StartStop) = 2    'stacks 1 to 15 not used , set to 2 mS so easy to to see
                Next
                Return FStartStop(29)
            End If
            '#################################################################################################
            FStartStop(26) = mPattern.Forwards(13).Start  'stack 13
            FStartStop(27) = 40 - mPattern.Forwards(13).Stop
            CountScreens += 1
            If CountScreens = ScreensUsed Then
                For StartStop = 28 To 29
                    FStartStop(StartStop) = 2    'stacks 1 to 15 not used , set to 2 mS so easy to to see
                Next
                Return FStartStop(29)
            End If
            '#################################################################################################
            FStartStop(28) = mPattern.Forwards(14).Start  'stack 14
            FStartStop(29) = 40 - mPattern.Forwards(14).Stop
            CountScreens += 1
            If CountScreens = ScreensUsed Then
                ' With all 15 screens used the return is 40 minus the stop of stack 14, so Stop 35
                ' gives 5.
                Return FStartStop(29)
            End If
        Catch ex As Exception
        End Try
        ' Reached when reading mPattern or its Forwards raises an exception, which is swallowed,
        ' or when ScreensUsed never matched the count. Pairs written before a failure are kept,
        ' and no padding with 2 is done on this path.
        Return 0 'error
    End Function

End Class

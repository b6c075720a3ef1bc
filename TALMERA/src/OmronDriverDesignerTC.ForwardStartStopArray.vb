' Fills the shared CommonData.FStartStop array from the forward start and stop values in mPattern
' and returns the array's last slot. It uses two slots per screen for up to fifteen screens.
' ForwardStartStopDMValueArray handles the screens in order. It writes each screen's start as
' given and its stop as 40 minus the stored value. Once the requested number of screens has been
' written, every remaining slot through 29 is set to 2. mPattern must hold the pattern before the
' call, and any code that later reads CommonData.FStartStop sees what this method left there.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread

Partial Public Class OmronDriverDesignerTC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so handlers in this partial class can attach to its events with Handles
    ''' clauses.
    ''' </summary>
    Private WithEvents mSender As PatternReadWrite
    ''' <summary>
    ''' Holds the Forwards entries read below, each with a Start and a Stop. It must be set before
    ''' ForwardStartStopDMValueArray runs.
    ''' </summary>
    Private WithEvents mPattern As PatternMicsPerLoad

    ''' <summary>
    ''' ScreensUsed selects how many screens are copied. Screen n fills slots 2n-2 and 2n-1 from
    ''' Forwards(n-1). A value of zero, a negative value or anything above 15 never equals the
    ''' count. In that case all 15 screens are copied and 0 is returned.
    ''' </summary>
    Private Function ForwardStartStopDMValueArray(ByVal ScreensUsed As Integer) As Integer

        ' initialize local variables
        Dim index As Integer
        ' Number of screen pairs written so far, checked against ScreensUsed after each pair.
        Dim count As Integer

        ' update the global message array
        count = 0
        ' Slots 0 to 29 are zeroed first, so if writing stops part way, those slots hold zeros
        ' rather than values from an earlier pattern.
        Array.Clear(CommonData.FStartStop, 0, 30)

        ' If reading a Forwards entry throws, the catch swallows it. Pairs already written stay,
        ' later slots keep the zeros from the clear, and the method returns 0.
        Try

            ' screen 1 (fixed)
            CommonData.FStartStop(0) = mPattern.Forwards(0).Start
            ' Stop is stored reversed against 40. For example, a Stop of 15 is written as 25 and a
            ' Stop of 40 as 0.
            CommonData.FStartStop(1) = 40 - mPattern.Forwards(0).Stop
            count = count + 1
            ' check screens used 
            If count = ScreensUsed Then
                ' Slots after the last used screen get the filler value 2. For ScreensUsed = 1,
                ' slots 2 to 29 become 2 and the method returns 2.
                For index = 2 To 29
                    CommonData.FStartStop(index) = 2
                Next
                ' The loop has just set slot 29 to 2, so each early exit returns 2, not screen
                ' data.
                Return (CommonData.FStartStop(29))
            End If
            ' screen 2
            CommonData.FStartStop(2) = mPattern.Forwards(1).Start
            CommonData.FStartStop(3) = 40 - mPattern.Forwards(1).Stop
            count = count + 1
            ' check screens used 
            If count = ScreensUsed Then
                For index = 4 To 29
                    CommonData.FStartStop(index) = 2
                Next
                Return (CommonData.FStartStop(29))
            End If
            ' screen 3
            CommonData.FStartStop(4) = mPattern.Forwards(2).Start
            CommonData.FStartStop(5) = 40 - mPattern.Forwards(2).Stop
            count = count + 1
            ' check screens used 
            If count = ScreensUsed Then
                For index = 6 To 29
                    CommonData.FStartStop(index) = 2
                Next
                Return (CommonData.FStartStop(29))
            End If
            ' screen 4
            CommonData.FStartStop(6) = mPattern.Forwards(3).Start
            CommonData.FStartStop(7) = 40 - mPattern.Forwards(3).Stop
            count = count + 1
            ' check screens used 
            If count = ScreensUsed Then
                For index = 8 To 29
                    CommonData.FStartStop(index) = 2
                Next
                Return (CommonData.FStartStop(29))
            End If
            ' screen 5
            CommonData.FStartStop(8) = mPattern.Forwards(4).Start
            CommonData.FStartStop(9) = 40 - mPattern.Forwards(4).Stop
            count = count + 1
            ' check screens used 
            If count = ScreensUsed Then
                For index = 10 To 29
                    CommonData.FStartStop(index) = 2
                Next
                Return (CommonData.FStartStop(29))
            End If
            ' screen 6
            CommonData.FStartStop(10) = mPattern.Forwards(5).Start
            CommonData.FStartStop(11) = 40 - mPattern.Forwards(5).Stop
            count = count + 1
            ' check screens used 
            If count = ScreensUsed Then
                ' For ScreensUsed = 6, slots 0 to 11 hold the six pairs and these 18 slots become
                ' 2.
                For index = 12 To 29
                    CommonData.FStartStop(index) = 2
                Next
                Return (CommonData.FStartStop(29))
            End If
            ' screen 7
            CommonData.FStartStop(12) = mPattern.Forwards(6).Start
            CommonData.FStartStop(13) = 40 - mPattern.Forwards(6).Stop
            count = count + 1
            ' check screens used 
            If count = ScreensUsed Then
                For index = 14 To 29
                    CommonData.FStartStop(index) = 2
                Next
                Return (CommonData.FStartStop(29))
            End If
            ' screen 8
            CommonData.FStartStop(14) = mPattern.Forwards(7).Start
            CommonData.FStartStop(15) = 40 - mPattern.Forwards(7).Stop
            count = count + 1
            ' check screens used 
            If count = ScreensUsed Then
                For index = 16 To 29
                    CommonData.FStartStop(index) = 2
                Next
                Return (CommonData.FStartStop(29))
            End If
            ' screen 9
            CommonData.FStartStop(16) = mPattern.Forwards(8).Start
            CommonData.FStartStop(17) = 40 - mPattern.Forwards(8).Stop
            count = count + 1
            ' check screens used 
            If count = ScreensUsed Then
                For index = 18 To 29
                    CommonData.FStartStop(index) = 2
                Next
                Return (CommonData.FStartStop(29))
            End If
            ' screen 10
            CommonData.FStartStop(18) = mPattern.Forwards(9).Start
            CommonData.FStartStop(19) = 40 - mPattern.Forwards(9).Stop
            count = count + 1
            ' check screens used 
            If count = ScreensUsed Then
                For index = 20 To 29
                    CommonData.FStartStop(index) = 2
                Next
                Return (CommonData.FStartStop(29))
            End If
            ' screen 11
            CommonData.FStartStop(20) = mPattern.Forwards(10).Start
            CommonData.FStartStop(21) = 40 - mPattern.Forwards(10).Stop
            count = count + 1
            ' check screens used 
            If count = ScreensUsed Then
                For index = 22 To 29
                    CommonData.FStartStop(index) = 2
                Next
                Return (CommonData.FStartStop(29))
            End If
            ' screen 12
            CommonData.FStartStop(22) = mPattern.Forwards(11).Start
            CommonData.FStartStop(23) = 40 - mPattern.Forwards(11).Stop
            count = count + 1
            ' check screens used 
            If count = ScreensUsed Then
                For index = 24 To 29
                    CommonData.FStartStop(index) = 2
                Next
                Return (CommonData.FStartStop(29))
            End If
            ' screen 13
            CommonData.FStartStop(24) = mPattern.Forwards(12).Start
            CommonData.FStartStop(25) = 40 - mPattern.Forwards(12).Stop
            count = count + 1
            ' check screens used 
            If count = ScreensUsed Then
                For index = 26 To 29
                    CommonData.FStartStop(index) = 2
                Next
                Return (CommonData.FStartStop(29))
            End If
            ' screen 14
            CommonData.FStartStop(26) = mPattern.Forwards(13).Start
            CommonData.FStartStop(27) = 40 - mPattern.Forwards(13).Stop
            count = count + 1
            ' check screens used 
            If count = ScreensUsed Then
                ' Only slots 28 and 29 remain, since 14 screens fill slots 0 to 27.
                For index = 28 To 29
                    CommonData.FStartStop(index) = 2
                Next
                Return (CommonData.FStartStop(29))
            End If
            ' screen 15
            CommonData.FStartStop(28) = mPattern.Forwards(14).Start
            ' With all 15 screens used, slot 29 holds real data. The return value is then 40 minus
            ' Forwards(14).Stop rather than the filler 2.
            CommonData.FStartStop(29) = 40 - mPattern.Forwards(14).Stop
            count = count + 1
            ' check screens used 
            If count = ScreensUsed Then
                ' No filler is needed here because every slot from 0 to 29 has been written.
                Return (CommonData.FStartStop(29))
            End If
        Catch ex As Exception

        End Try

        ' Reached after a caught exception, or when ScreensUsed is outside 1 to 15 after all 15
        ' pairs have been written.
        Return (0)

    End Function

End Class

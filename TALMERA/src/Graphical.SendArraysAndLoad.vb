Imports System.IO
Imports System.Threading

Partial Public Class Graphical
    Inherits System.Windows.Forms.Form

    Dim WithEvents mSender As CommonData.MachinePatternConnection

    Dim WithEvents mPattern As Jalmeria.Pattern


#Region "New sending Section"

    ''' <summary>
    ''' Builds FStartStop as up to 15 start/stop pairs, with screen k at indices 2k and 2k+1. The
    ''' start is lowered by 2 and the stop is kept, so start 5 and stop 20 become 3 and 20. After
    ''' ScreensUsed pairs, every remaining entry is set to 2. For 3 screens, indices 0-5 hold pairs
    ''' and 6-29 hold 2. Returns element 29, or 0 when an exception is swallowed.
    ''' </summary>
    Private Function ForwardStartStopDMValueArray(ByVal ScreensUsed As Integer) As Integer

        Dim cnt As Integer = 0
        Dim x As Integer

        System.Array.Clear(CommonData.FStartStop, 0, 30)

        Try
            CommonData.FStartStop(0) = mPattern.Forwards(0).Start - 2
            CommonData.FStartStop(1) = mPattern.Forwards(0).Stop

            'add 1 to the count
            cnt = cnt + 1

            'if after adding one to the count we have reach the number of screens
            'used then fill the rest of the array with 2 'do not use'
            If cnt = ScreensUsed Then
                For x = 2 To 29
                    CommonData.FStartStop(x) = 2
                Next
                Return (CommonData.FStartStop(29))
            End If


            CommonData.FStartStop(2) = mPattern.Forwards(1).Start - 2
            CommonData.FStartStop(3) = mPattern.Forwards(1).Stop

            'add 1 to the count
            cnt = cnt + 1

            'if after adding one to the count we have reach the number of screens
            'used then fill the rest of the array with 2 'do not use'
            If cnt = ScreensUsed Then
                For x = 4 To 29
                    CommonData.FStartStop(x) = 2
                Next
                Return (CommonData.FStartStop(29))
            End If


            CommonData.FStartStop(4) = mPattern.Forwards(2).Start - 2
            CommonData.FStartStop(5) = mPattern.Forwards(2).Stop

            'add 1 to the count
            cnt = cnt + 1

            'if after adding one to the count we have reach the number of screens
            'used then fill the rest of the array with 2 'do not use'
            If cnt = ScreensUsed Then
                For x = 6 To 29
                    CommonData.FStartStop(x) = 2
                Next
                Return (CommonData.FStartStop(29))
            End If


            CommonData.FStartStop(6) = mPattern.Forwards(3).Start - 2
            CommonData.FStartStop(7) = mPattern.Forwards(3).Stop

            'add 1 to the count
            cnt = cnt + 1

            'if after adding one to the count we have reach the number of screens
            'used then fill the rest of the array with 2 'do not use'
            If cnt = ScreensUsed Then
                For x = 8 To 29
                    CommonData.FStartStop(x) = 2
                Next
                Return (CommonData.FStartStop(29))
            End If

            CommonData.FStartStop(8) = mPattern.Forwards(4).Start - 2
            CommonData.FStartStop(9) = mPattern.Forwards(4).Stop

            'add 1 to the count
            cnt = cnt + 1

            'if after adding one to the count we have reach the number of screens
            'used then fill the rest of the array with 2 'do not use'
            If cnt = ScreensUsed Then
                For x = 10 To 29
                    CommonData.FStartStop(x) = 2
                Next
                Return (CommonData.FStartStop(29))
            End If

            CommonData.FStartStop(10) = mPattern.Forwards(5).Start - 2
            CommonData.FStartStop(11) = mPattern.Forwards(5).Stop

            'add 1 to the count
            cnt = cnt + 1

            'if after adding one to the count we have reach the number of screens
            'used then fill the rest of the array with 2 'do not use'
            If cnt = ScreensUsed Then
                For x = 12 To 29
                    CommonData.FStartStop(x) = 2
                Next
                Return (CommonData.FStartStop(29))
            End If

            CommonData.FStartStop(12) = mPattern.Forwards(6).Start - 2
            CommonData.FStartStop(13) = mPattern.Forwards(6).Stop

            'add 1 to the count
            cnt = cnt + 1

            'if after adding one to the count we have reach the number of screens
            'used then fill the rest of the array with 2 'do not use'
            If cnt = ScreensUsed Then
                For x = 14 To 29
                    CommonData.FStartStop(x) = 2
                Next
                Return (CommonData.FStartStop(29))
            End If

            CommonData.FStartStop(14) = mPattern.Forwards(7).Start - 2
            CommonData.FStartStop(15) = mPattern.Forwards(7).Stop

            'add 1 to the count
            cnt = cnt + 1

            'if after adding one to the count we have reach the number of screens
            'used then fill the rest of the array with 2 'do not use'
            If cnt = ScreensUsed Then
                For x = 16 To 29
                    CommonData.FStartStop(x) = 2
                Next
                Return (CommonData.FStartStop(29))
            End If

            CommonData.FStartStop(16) = mPattern.Forwards(8).Start - 2
            CommonData.FStartStop(17) = mPattern.Forwards(8).Stop

            'add 1 to the count
            cnt = cnt + 1

            'if after adding one to the count we have reach the number of screens
            'used then fill the rest of the array with 2 'do not use'
            If cnt = ScreensUsed Then
                For x = 18 To 29
                    CommonData.FStartStop(x) = 2
                Next
                Return (CommonData.FStartStop(29))
            End If

            CommonData.FStartStop(18) = mPattern.Forwards(9).Start - 2
            CommonData.FStartStop(19) = mPattern.Forwards(9).Stop

            'add 1 to the count
            cnt = cnt + 1

            'if after adding one to the count we have reach the number of screens
            'used then fill the rest of the array with 2 'do not use'
            If cnt = ScreensUsed Then
                For x = 20 To 29
                    CommonData.FStartStop(x) = 2
                Next
                Return (CommonData.FStartStop(29))
            End If

            CommonData.FStartStop(20) = mPattern.Forwards(10).Start - 2
            CommonData.FStartStop(21) = mPattern.Forwards(10).Stop

            'add 1 to the count
            cnt = cnt + 1

            'if after adding one to the count we have reach the number of screens
            'used then fill the rest of the array with 2 'do not use'
            If cnt = ScreensUsed Then
                For x = 22 To 29
                    CommonData.FStartStop(x) = 2
                Next
                Return (CommonData.FStartStop(29))
            End If

            CommonData.FStartStop(22) = mPattern.Forwards(11).Start - 2
            CommonData.FStartStop(23) = mPattern.Forwards(11).Stop

            'add 1 to the count
            cnt = cnt + 1

            'if after adding one to the count we have reach the number of screens
            'used then fill the rest of the array with 2 'do not use'
            If cnt = ScreensUsed Then
                For x = 24 To 29
                    CommonData.FStartStop(x) = 2
                Next
                Return (CommonData.FStartStop(29))
            End If

            CommonData.FStartStop(24) = mPattern.Forwards(12).Start - 2
            CommonData.FStartStop(25) = mPattern.Forwards(12).Stop

            'add 1 to the count
            cnt = cnt + 1

            'if after adding one to the count we have reach the number of screens
            'used then fill the rest of the array with 2 'do not use'
            If cnt = ScreensUsed Then
                For x = 26 To 29
                    CommonData.FStartStop(x) = 2
                Next
                Return (CommonData.FStartStop(29))
            End If

            CommonData.FStartStop(26) = mPattern.Forwards(13).Start - 2
            CommonData.FStartStop(27) = mPattern.Forwards(13).Stop

            'add 1 to the count
            cnt = cnt + 1

            'if after adding one to the count we have reach the number of screens
            'used then fill the rest of the array with 2 'do not use'
            If cnt = ScreensUsed Then
                For x = 28 To 29
                    CommonData.FStartStop(x) = 2
                Next
                Return (CommonData.FStartStop(29))
            End If

            CommonData.FStartStop(28) = mPattern.Forwards(14).Start - 2
            CommonData.FStartStop(29) = mPattern.Forwards(14).Stop

            'add 1 to the count
            cnt = cnt + 1

            'if after adding one to the count we have reach the number of screens
            'used then return
            If cnt = ScreensUsed Then
                Return (CommonData.FStartStop(29))
            End If

        Catch ex As Exception
        End Try
        Return (0)

    End Function

    ''' <summary>
    ''' Same layout as the forward table, built from mPattern.Reverses into RStartStop. The reverse
    ''' count is passed separately, so it may differ from the forward count.
    ''' </summary>
    Private Function ReverseStartStopDMValueArray(ByVal ScreensUsed As Integer) As Integer

        Dim cnt As Integer = 0
        Dim x As Integer

        System.Array.Clear(CommonData.RStartStop, 0, 30)

        'Start stop has to be this way because of the start stop memory in the 
        'equipment, they are generally not close together, so a neat array will not work
        Try
            CommonData.RStartStop(0) = mPattern.Reverses(0).Start - 2
            CommonData.RStartStop(1) = mPattern.Reverses(0).Stop

            'add 1 to the count
            cnt = cnt + 1

            'if after adding one to the count we have reach the number of screens
            'used then fill the rest of the array with 2 'do not use'
            If cnt = ScreensUsed Then
                For x = 2 To 29
                    CommonData.RStartStop(x) = 2
                Next
                Return (CommonData.RStartStop(29))
            End If


            CommonData.RStartStop(2) = mPattern.Reverses(1).Start - 2
            CommonData.RStartStop(3) = mPattern.Reverses(1).Stop

            'add 1 to the count
            cnt = cnt + 1

            'if after adding one to the count we have reach the number of screens
            'used then fill the rest of the array with 2 'do not use'
            If cnt = ScreensUsed Then
                For x = 4 To 29
                    CommonData.RStartStop(x) = 2
                Next
                Return (CommonData.RStartStop(29))
            End If


            CommonData.RStartStop(4) = mPattern.Reverses(2).Start - 2
            CommonData.RStartStop(5) = mPattern.Reverses(2).Stop

            'add 1 to the count
            cnt = cnt + 1

            'if after adding one to the count we have reach the number of screens
            'used then fill the rest of the array with 2 'do not use'
            If cnt = ScreensUsed Then
                For x = 6 To 29
                    CommonData.RStartStop(x) = 2
                Next
                Return (CommonData.RStartStop(29))
            End If


            CommonData.RStartStop(6) = mPattern.Reverses(3).Start - 2
            CommonData.RStartStop(7) = mPattern.Reverses(3).Stop

            'add 1 to the count
            cnt = cnt + 1

            'if after adding one to the count we have reach the number of screens
            'used then fill the rest of the array with 2 'do not use'
            If cnt = ScreensUsed Then
                For x = 8 To 29
                    CommonData.RStartStop(x) = 2
                Next
                Return (CommonData.RStartStop(29))
            End If

            CommonData.RStartStop(8) = mPattern.Reverses(4).Start - 2
            CommonData.RStartStop(9) = mPattern.Reverses(4).Stop

            'add 1 to the count
            cnt = cnt + 1

            'if after adding one to the count we have reach the number of screens
            'used then fill the rest of the array with 2 'do not use'
            If cnt = ScreensUsed Then
                For x = 10 To 29
                    CommonData.RStartStop(x) = 2
                Next
                Return (CommonData.RStartStop(29))
            End If

            CommonData.RStartStop(10) = mPattern.Reverses(5).Start - 2
            CommonData.RStartStop(11) = mPattern.Reverses(5).Stop

            'add 1 to the count
            cnt = cnt + 1

            'if after adding one to the count we have reach the number of screens
            'used then fill the rest of the array with 2 'do not use'
            If cnt = ScreensUsed Then
                For x = 12 To 29
                    CommonData.RStartStop(x) = 2
                Next
                Return (CommonData.RStartStop(29))
            End If

            CommonData.RStartStop(12) = mPattern.Reverses(6).Start - 2
            CommonData.RStartStop(13) = mPattern.Reverses(6).Stop

            'add 1 to the count
            cnt = cnt + 1

            'if after adding one to the count we have reach the number of screens
            'used then fill the rest of the array with 2 'do not use'
            If cnt = ScreensUsed Then
                For x = 14 To 29
                    CommonData.RStartStop(x) = 2
                Next
                Return (CommonData.RStartStop(29))
            End If

            CommonData.RStartStop(14) = mPattern.Reverses(7).Start - 2
            CommonData.RStartStop(15) = mPattern.Reverses(7).Stop

            'add 1 to the count
            cnt = cnt + 1

            'if after adding one to the count we have reach the number of screens
            'used then fill the rest of the array with 2 'do not use'
            If cnt = ScreensUsed Then
                For x = 16 To 29
                    CommonData.RStartStop(x) = 2
                Next
                Return (CommonData.RStartStop(29))
            End If

            CommonData.RStartStop(16) = mPattern.Reverses(8).Start - 2
            CommonData.RStartStop(17) = mPattern.Reverses(8).Stop

            'add 1 to the count
            cnt = cnt + 1

            'if after adding one to the count we have reach the number of screens
            'used then fill the rest of the array with 2 'do not use'
            If cnt = ScreensUsed Then
                For x = 18 To 29
                    CommonData.RStartStop(x) = 2
                Next
                Return (CommonData.RStartStop(29))
            End If

            CommonData.RStartStop(18) = mPattern.Reverses(9).Start - 2
            CommonData.RStartStop(19) = mPattern.Reverses(9).Stop

            'add 1 to the count
            cnt = cnt + 1

            'if after adding one to the count we have reach the number of screens
            'used then fill the rest of the array with 2 'do not use'
            If cnt = ScreensUsed Then
                For x = 20 To 29
                    CommonData.RStartStop(x) = 2
                Next
                Return (CommonData.RStartStop(29))
            End If

            CommonData.RStartStop(20) = mPattern.Reverses(10).Start - 2
            CommonData.RStartStop(21) = mPattern.Reverses(10).Stop

            'add 1 to the count
            cnt = cnt + 1

            'if after adding one to the count we have reach the number of screens
            'used then fill the rest of the array with 2 'do not use'
            If cnt = ScreensUsed Then
                For x = 22 To 29
                    CommonData.RStartStop(x) = 2
                Next
                Return (CommonData.RStartStop(29))
            End If

            CommonData.RStartStop(22) = mPattern.Reverses(11).Start - 2
            CommonData.RStartStop(23) = mPattern.Reverses(11).Stop

            'add 1 to the count
            cnt = cnt + 1

            'if after adding one to the count we have reach the number of screens
            'used then fill the rest of the array with 2 'do not use'
            If cnt = ScreensUsed Then
                For x = 24 To 29
                    CommonData.RStartStop(x) = 2
                Next
                Return (CommonData.RStartStop(29))
            End If

            CommonData.RStartStop(24) = mPattern.Reverses(12).Start - 2
            CommonData.RStartStop(25) = mPattern.Reverses(12).Stop

            'add 1 to the count
            cnt = cnt + 1

            'if after adding one to the count we have reach the number of screens
            'used then fill the rest of the array with 2 'do not use'
            If cnt = ScreensUsed Then
                For x = 26 To 29
                    CommonData.RStartStop(x) = 2
                Next
                Return (CommonData.RStartStop(29))
            End If

            CommonData.RStartStop(26) = mPattern.Reverses(13).Start - 2
            CommonData.RStartStop(27) = mPattern.Reverses(13).Stop

            'add 1 to the count
            cnt = cnt + 1

            'if after adding one to the count we have reach the number of screens
            'used then fill the rest of the array with 2 'do not use'
            If cnt = ScreensUsed Then
                For x = 28 To 29
                    CommonData.RStartStop(x) = 2
                Next
                Return (CommonData.RStartStop(29))
            End If

            CommonData.RStartStop(28) = mPattern.Reverses(14).Start - 2
            CommonData.RStartStop(29) = mPattern.Reverses(14).Stop

            'add 1 to the count
            cnt = cnt + 1

            'if after adding one to the count we have reach the number of screens
            'used then return
            If cnt = ScreensUsed Then
                Return (CommonData.RStartStop(29))
            End If

        Catch ex As Exception
        End Try
        Return (0)

    End Function

    Private Function ReverseLoadDMValueArray(ByVal ScreensUsed As Integer) As Integer

        'Lets just build the screens that the user send over
        Dim x As Integer

        'clear out the array before sending
        System.Array.Clear(CommonData.RLoads, 0, 15)

        Try
            'These arrays may not always total to 7, it will be the same for both front
            'and back so as long as both arrays are exactly the same length then no
            'problems expected.
            'If the user did not program in the last screens then they want to send less
            'patterns.  The loop will stop at (screensused -1) because of zero base, if (screensUsed)
            'than it may try to reference an array that is not set
            'Ex. send 4 screens (0,1,2,3), x will be incremented to 4 then
            'the loop will stop (0,1,2,3) orr if 1... 1< 4 then stop.
            For x = 0 To ScreensUsed - 1 '... so it stops at 3
                CommonData.RLoads(x) = mPattern.Reverses(x).Loads
            Next

            'Now fill the rest of the array with 0 so if the old array was set for 7 point
            'and the new array is 4 point, then the ramaining 3 need to be set to zero.
            For i = x To 14 'starting at x (whatever the value stopped at)
                CommonData.RLoads(i) = 0
            Next

            Return (CommonData.RLoads(14))

        Catch ex As Exception
        End Try

        Return (0)

    End Function


    ''' <summary>
    ''' Copies the first ScreensUsed forward loads and sets the rest of indices 0-14 to 0. After the
    ''' first loop x equals ScreensUsed, so the second loop starts right after the last real screen.
    ''' For 4 screens, 0-3 hold loads and 4-14 hold 0. If ScreensUsed is 0, all 15 entries are 0. If
    ''' it is 15, the fill loop does not run.
    ''' </summary>
    Private Function ForwardLoadDMValueArray(ByVal ScreensUsed As Integer) As Integer

        'Lets just build the screens that the user send over
        Dim x As Integer

        'clear out the array before sending
        System.Array.Clear(CommonData.FLoads, 0, 15)

        Try
            'These arrays may not always total to 7, it will be the same for both front
            'and back so as long as both arrays are exactly the same length then no
            'problems expected.
            'If the user did not program in the last screens then they want to send less
            'patterns.  The loop will stop at (screensused -1) because of zero base, if (screensUsed)
            'than it may try to reference an array that is not set
            'Ex. send 4 screens (0,1,2,3), x will be incremented to 4 then
            'the loop will stop (0,1,2,3) orr if 1... 1< 4 then stop.
            For x = 0 To ScreensUsed - 1 '... so it stops at 3
                CommonData.FLoads(x) = mPattern.Forwards(x).Loads
            Next

            'Now fill the rest of the array with 0 so if the old array was set for 7 point
            'and the new array is 4 point, then the ramaining 3 need to be set to zero.
            For i = x To 14 'starting at x (whatever the value stopped at)
                CommonData.FLoads(i) = 0
            Next

            Return (CommonData.FLoads(14))

        Catch ex As Exception
        End Try

        Return (0)

    End Function


    ''' <summary>
    ''' Unused reverse screens get speed 10 instead of 0, so the speed table never carries zeros in
    ''' its tail.
    ''' </summary>
    Private Function ReverseSpeedDMValueArray(ByVal ScreensUsed As Integer) As Integer

        'Lets just build the screens that the user send over
        Dim x As Integer
        'clear out the array before sending
        System.Array.Clear(CommonData.RSpeeds, 0, 15)

        Try
            'These arrays may not always total to 7, it will be the same for both front
            'and back so as long as both arrays are exactly the same length then no
            'problems expected.
            'If the user did not program in the last screens then they want to send less
            'patterns.  The loop will stop at (screensused -1) because of zero base, if (screensUsed)
            'than it may try to reference an array that is not set
            'Ex. send 4 screens (0,1,2,3), x will be incremented to 4 then
            'the loop will stop (0,1,2,3) orr if 1... 1< 4 then stop. 
            For x = 0 To ScreensUsed - 1 '... so it stops at 3
                CommonData.RSpeeds(x) = mPattern.Reverses(x).Speed
            Next

            'Now fill the rest of the array with the default speed
            For i = x To 14 'starting at x (whatever the value stopped at)
                CommonData.RSpeeds(i) = 10 'default speed
            Next

            Return (CommonData.RSpeeds(14))

        Catch ex As Exception
        End Try

        Return (0)

    End Function


    ''' <summary>
    ''' Same rule as the reverse speeds: real speeds for the used screens, 10 for the rest of
    ''' indices 0-14.
    ''' </summary>
    Private Function ForwardSpeedDMValueArray(ByVal ScreensUsed As Integer) As Integer

        'Lets just build the screens that the user send over
        Dim x As Integer

        'clear out the array before sending
        System.Array.Clear(CommonData.FSpeeds, 0, 15)

        Try
            'These arrays may not always total to 7, it will be the same for both front
            'and back so as long as both arrays are exactly the same length then no
            'problems expected.
            'If the user did not program in the last screens then they want to send less
            'patterns.  The loop will stop at (screensused -1) because of zero base, if (screensUsed) 
            'than it may try to reference an array that is not set
            'Ex. send 4 screens (0,1,2,3), x will be incremented to 4 then
            'the loop will stop (0,1,2,3) orr if 1... 1< 4 then stop.
            For x = 0 To ScreensUsed - 1 '... so it stops at 3
                CommonData.FSpeeds(x) = mPattern.Forwards(x).Speed
            Next

            'Now fill the rest of the array with the default speed
            For i = x To 14 'starting at x (whatever the value stopped at)
                CommonData.FSpeeds(i) = 10 'default speed
            Next

            Return (CommonData.FSpeeds(14))

        Catch ex As Exception
        End Try

        Return (0)

    End Function


    ''' <summary>
    ''' English math sends end footage as it is. Other math types send it times 10 as a whole
    ''' number: 12.5 becomes 125. CInt rounds halves to even, so 12.25 gives 122.5 and becomes 122.
    ''' </summary>
    Private Function ReverseEndFootageDMValueArray(ByVal ScreensUsed As Integer) As Integer
        Dim x As Integer

        'clear the array before sending
        System.Array.Clear(CommonData.REndFootage, 0, 15)

        Try
            'These arrays may not always total to 7, it will be the same for both front
            'and back so as long as both arrays are exactly the same length then no
            'problems expected.
            'If the user did not program in the last screens then they want to send less
            'patterns.  The loop will stop at (screensused -1) because of zero base, if (screensUsed) 
            'than it may try to reference an array that is not set
            'Ex. send 4 screens (0,1,2,3), x will be incremented to 4 then
            'the loop will stop (0,1,2,3) orr if 1... 1< 4 then stop.
            For x = 0 To ScreensUsed - 1 '... so it stops at 3
                If mMath = MathType.English Then
                    CommonData.REndFootage(x) = CInt(mPattern.Reverses(x).EndFootage)
                Else
                    CommonData.REndFootage(x) = CInt(mPattern.Reverses(x).EndFootage * 10)
                End If
            Next

            'Now fill the rest of the array with 0 so if the old array was set for 7 point
            'and the new array is 4 point, then the ramaining 3 need to be set to zero.
            For i = x To 14
                CommonData.REndFootage(i) = 0
            Next

            Return (CommonData.REndFootage(14))


        Catch ex As Exception
        End Try

        Return (0)

    End Function


    ''' <summary>
    ''' Uses the same scaling as the reverse side, but unused forward screens are filled with
    ''' mPattern.Travel instead of 0. With Travel 40 and non-English math, every unused entry
    ''' becomes 400.
    ''' </summary>
    Private Function ForwardEndFootageDMValueArray(ByVal ScreensUsed As Integer) As Integer
        Dim x As Integer

        'clear the array before sending
        System.Array.Clear(CommonData.FEndFootage, 0, 15)

        Try
            'These arrays may not always total to 7, it will be the same for both front
            'and back so as long as both arrays are exactly the same length then no
            'problems expected.
            'If the user did not program in the last screens then they want to send less
            'patterns.  The loop will stop at (screensused -1) because of zero base, if (screensUsed) 
            'than it may try to reference an array that is not set
            'Ex. send 4 screens (0,1,2,3), x will be incremented to 4 then
            'the loop will stop (0,1,2,3) orr if 1... 1< 4 then stop.
            For x = 0 To ScreensUsed - 1 '... so it stops at 3
                If mMath = MathType.English Then
                    CommonData.FEndFootage(x) = CInt(mPattern.Forwards(x).EndFootage)
                Else
                    CommonData.FEndFootage(x) = CInt(mPattern.Forwards(x).EndFootage * 10)
                End If
            Next

            'Now fill the rest of the array with the travel distance
            For i = x To 14
                If mMath = MathType.English Then
                    CommonData.FEndFootage(i) = mPattern.Travel
                Else
                    ' Scaled by 10 to match the non-English end footage values above.
                    CommonData.FEndFootage(i) = mPattern.Travel * 10
                End If
            Next

            Return (CommonData.FEndFootage(14))

        Catch ex As Exception
        End Try

        Return (0)

    End Function

    ''' <summary>
    ''' Loads holds forward screens at 0-14 and reverse screens at 15-29. Both side arrays have to
    ''' be built first.
    ''' </summary>
    Private Sub AddLoadArrays()

        Dim i As Integer = 0
        For i = 0 To 14
            CommonData.Loads(i) = CommonData.FLoads(i)
        Next


        For i = 15 To 29
            CommonData.Loads(i) = CommonData.RLoads(i - 15)
        Next

    End Sub

    ''' <summary>
    ''' Speeds uses the same 0-14 forward and 15-29 reverse layout as Loads.
    ''' </summary>
    Private Sub AddSpeedArrays()

        Dim i As Integer = 0
        For i = 0 To 14
            CommonData.Speeds(i) = CommonData.FSpeeds(i)
        Next


        For i = 15 To 29
            CommonData.Speeds(i) = CommonData.RSpeeds(i - 15)
        Next

    End Sub

    ''' <summary>
    ''' EndFootage uses the same 0-14 forward and 15-29 reverse layout as Loads.
    ''' </summary>
    Private Sub AddEndFootageArrays()

        Dim i As Integer = 0
        For i = 0 To 14
            CommonData.EndFootage(i) = CommonData.FEndFootage(i)
        Next


        For i = 15 To 29
            CommonData.EndFootage(i) = CommonData.REndFootage(i - 15)
        Next

    End Sub

    ''' <summary>
    ''' Each side's 30 start/stop entries are split into three blocks of ten, or five screens each.
    ''' FStartStop 0-9, 10-19 and 20-29 go to _1F, _2F and _3F. The reverse side uses i - 30 to read
    ''' RStartStop, so i = 45 copies RStartStop(15) into StartStopCPM2A_2R(5).
    ''' </summary>
    Private Sub AddStartStopArrays()
        Dim i As Integer = 0
        For i = 0 To 59
            If i >= 0 And i <= 9 Then CommonData.StartStopCPM2A_1F(i) = CommonData.FStartStop(i)
            If i >= 10 And i <= 19 Then CommonData.StartStopCPM2A_2F(i - 10) = CommonData.FStartStop(i)
            If i >= 20 And i <= 29 Then CommonData.StartStopCPM2A_3F(i - 20) = CommonData.FStartStop(i)

            If i >= 30 And i <= 39 Then CommonData.StartStopCPM2A_1R(i - 30) = CommonData.RStartStop(i - 30)
            If i >= 40 And i <= 49 Then CommonData.StartStopCPM2A_2R(i - 40) = CommonData.RStartStop(i - 30)
            If i >= 50 And i <= 59 Then CommonData.StartStopCPM2A_3R(i - 50) = CommonData.RStartStop(i - 30)
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds every table from the current pattern. The per-side arrays must be filled before the
    ''' combined arrays, because the Add routines only copy them.
    ''' </summary>
    Private Sub PopulatePatternArrays()
        Dim cnt As Integer
        Dim cntRev As Integer

        ' The forward and reverse screen counts come from their own collections and are used
        ' independently.
        cnt = mPattern.Forwards.Count
        cntRev = mPattern.Reverses.Count

        'start stop is built of forward and reverse screen information
        ForwardStartStopDMValueArray(cnt)
        ReverseStartStopDMValueArray(cntRev)

        'Loads is built of forward and reverse screen information
        ForwardLoadDMValueArray(cnt)
        ReverseLoadDMValueArray(cntRev)

        'speeds is built of forward and reverse screen information
        ForwardSpeedDMValueArray(cnt)
        ReverseSpeedDMValueArray(cntRev)

        'endfootage is built of forward and reverse screen information
        ForwardEndFootageDMValueArray(cnt)
        ReverseEndFootageDMValueArray(cntRev)

        'now build the big Arrays
        AddStartStopArrays()

        AddLoadArrays()
        AddSpeedArrays()
        AddEndFootageArrays()

    End Sub


#End Region

    Private Sub Graphical_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Holds the UI thread for 250 ms before the form closes.
        Thread.Sleep(250)
    End Sub

#Region "Loading this form"
    Private Sub Graphical_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' mIsLoading stays True for the rest of loading and is cleared just before the adjustment
        ' list and calculations are set.
        mIsLoading = True
        ListPatterns("PreLoaded", "bru")

        Try
            mThoughtware = My.Settings.Thoughtware
        Catch ex As Exception
            common.doBalloon(MLString.ml_string(1478, "Please go to Center information and RE-Apply Machine Type and Thoughtware"), 3)
            Me.Close()
            Return
        End Try

        ' Math type, machine and model all come from the same MT setting.
        mMath = Jalmeria.Machines.GetMathType(My.Settings.MT)
        mMachine = Jalmeria.Machines.GetMachine(My.Settings.MT)
        mModel = CType(My.Settings.MT, MachineAndModel)

        ' The slot count follows the machine family: 4 for the Kustodian machines and 7 for the
        ' Phoenix and Standard machines. The sender is built with the COM number from settings.
        Select Case mMachine
            Case Machine.Kustodian
                mSender = New KustPatternSR(CType(My.Settings.Comm, Integer), mModel, mThoughtware)
                mSlots = 4
            Case Machine.KustodianPlus
                mSender = New KustPlusPatternSR(CType(My.Settings.Comm, Integer), mModel)
                mSlots = 4
            Case Machine.KustodianION
                mSender = New KustIONPatternSR(CType(My.Settings.Comm, Integer), mModel)
                mSlots = 4
            Case Machine.KustodianWalker
                mSender = New KustWalkerPatternSR(CType(My.Settings.Comm, Integer), mModel)
                mSlots = 4
            Case Machine.PhoenixSModelB
                mSender = New PXSBPatternSR(CType(My.Settings.Comm, Integer), mModel)
                mSlots = 7
            Case Machine.PhoenixSModelC
                mSender = New PXSCPatternSR(CType(My.Settings.Comm, Integer), mModel)
                mSlots = 7
            Case Machine.Standard
                mSender = New StandardPatternSR(CType(My.Settings.Comm, Integer), mModel)
                mSlots = 7
        End Select

        SetStartingPoints()
        LoadMenus() 'menus have to be added at run time

        ' Created with mMath, so this must come after the math type is read. PreloadPattern then
        ' works on this new pattern.
        mPattern = New Jalmeria.Pattern(mMath)
        If mPreloadPattern <> "" Then PreloadPattern()

        Try
            ' A failed port open is only reported. The form stays open and the pattern can still
            ' be edited.
            mSender.PLC.Open()
        Catch ex As Exception
            common.doBalloon(MLString.ml_string(1479, "Error connecting to communication port, be sure you are using the right COM number"), 3)
        End Try
        mIsLoading = False
        drpAdjustments.SelectedIndex = 0
        DoCalculations()
    End Sub

#End Region

#Region "General Use Stuff"

    Private Sub ListPatterns(ByVal Folder As String, ByVal Extension As String)
        Dim pattern As String
        Dim period, slash As Integer

        cboPreLoadedFolder.Items.Clear()
        index = 0
        ' The folder name is appended directly, so AppPath() is expected to end with a path
        ' separator.
        For Each pattern In Directory.GetFiles(common.AppPath() & Folder) 'get current local app directory save folder
            ' The full path is stored before the extension check, but index only advances on a
            ' match. A non-matching file is overwritten by the next one, so Patterns(k) stays
            ' aligned with combo item k.
            Patterns(index) = pattern 'save full pattern name in array Patterns
            slash = pattern.LastIndexOf("\") + 1 'find the direction and remove the path
            ' The extension is compared without its dot. A name with no dot gives -1 + 1 = 0, so
            ' the whole path is compared and does not match.
            period = pattern.LastIndexOf(".") + 1 'find the extension
            If pattern.Substring(period) = Extension Then 'if proper extension
                Dim items As String
                items = pattern.Substring(slash)
                cboPreLoadedFolder.Items.Add(items) 'strip off the path and add to combo box

                index += 1 'increment array index used for updated full name and pattern arrays
            End If
        Next
    End Sub

#End Region

    ''' <summary>
    ''' The graph coordinates are derived from mTwoToTwo and mLength with a factor of 11.66. CInt is
    ''' applied to the product before the offsets are added.
    ''' </summary>
    Private Sub SetStartingPoints()
        mMovePoint = -1 ' when off of anypoint, nothing can move if mMove = 0 then routine will error out, reset on mouse up
        mMoveVolumePoint = -1
        mTwoToTwo = 1.6D 'smallest change in time that is allowed Must add up with current Loads at least
        mLength = 15 'total time for pattern
        ' With mTwoToTwo = 1.6, CInt(18.656) = 19, so X = 41.
        points(0) = New PointF(CInt(mTwoToTwo * 11.66) + 22, 11) 'upper left corner of Drawing field and Upper left point of graph
        points(1) = New PointF(CInt(mTwoToTwo * 11.66) + 22, 233) 'lower left corner of graph
        ' With mLength = 15, CInt(174.9) = 175, so X = 175 - 81.62 + 20 = 113.38.
        points(2) = New PointF(CInt(mLength * 11.66) - 81.62 + 20, 215)
        points(3) = New PointF(CInt(mLength * 11.66) - 81.62 + 20, 29)
        ' X = 18 + CInt(9.328) = 27.
        mTwoVolume = New Rectangle(18 + CInt(mTwoToTwo * 11.66 / 2), 70, 5, 5)

        AreaPoints(0) = New PointF(CInt(mTwoToTwo * 11.66) + 20, 125)
        ' X = 39 + 113.38 - 41 = 111.38. The area spans the same width as the graph between
        ' points(0) and points(2).
        AreaPoints(1) = New PointF(CInt(mTwoToTwo * 11.66) + 20 + points(2).X - points(0).X, 130)
        AreaPoints(2) = New PointF(CInt(mTwoToTwo * 11.66) + 20 + points(2).X - points(0).X, 170)
        AreaPoints(3) = New PointF(CInt(mTwoToTwo * 11.66) + 20, 170)

        BuffPoints(0) = New PointF(AreaPoints(1).X, AreaPoints(1).Y)
        ' X = 175 + 20 = 195.
        BuffPoints(1) = New PointF(CInt(mLength * 11.66) + 20, 165)
        BuffPoints(2) = New PointF(CInt(mLength * 11.66) + 20, 170)
        BuffPoints(3) = New PointF(AreaPoints(2).X, 170)


    End Sub

#Region "    Menus and checking for valid pattern"
    ''' <summary>
    ''' One menu item is added per slot, so mSlots must already be set by the machine selection in
    ''' Graphical_Load.
    ''' </summary>
    Private Sub LoadMenus()
        'load the menus, one per slot
        For i As Integer = 1 To mSlots
            ' The label is the translated prefix, a space and the slot number. The click handler
            ' reads the number back from this text, so the number has to stay the last digits of
            ' the label.
            Dim but = CType(mnuSendtoMachine.DropDownItems.Add(MLString.ml_string(846, " to slot #") & " " & i.ToString), ToolStripMenuItem)
            AddHandler but.Click, AddressOf mnu_slot_ItemClick
        Next
    End Sub

    Sub mnu_slot_ItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'use this event to send to selected location, it gets the menu that was clicked and places into
        'slot sent
        Dim message = mPattern.Validate
        ' Validate returns an empty string for an acceptable pattern. Anything else is shown to
        ' the user and nothing is sent.
        If message <> "" Then
            MessageBoxEx.Show(message, MLString.ml_string(844, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
        Else
            Try
                Dim t As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
                Dim Slot As Integer = 0
                For n As Integer = 0 To t.Text.Length - 1
                    If Char.IsDigit(t.Text(n)) Then
                        ' Parsing restarts at every digit, so each later digit overwrites Slot and
                        ' only the text from the last digit onward survives. A label ending in
                        ' "12" would give slot 2. Slots here go up to 7, so the number is one
                        ' digit. If the translated prefix holds a digit followed by other text,
                        ' the conversion throws and the Catch below reports it.
                        Slot = CType(t.Text.Substring(n), Integer)
                        common.DownloadSlot = CType(Slot, String)
                    End If
                Next

                ' The shared CommonData tables are rebuilt from the current pattern immediately
                ' before SendPattern is called with the parsed slot.
                PopulatePatternArrays()
                SendPattern(Slot)

            Catch ex As Exception
                MessageBoxEx.Show(ex.Message, MLString.ml_string(844, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
            End Try
        End If
    End Sub


#End Region

End Class

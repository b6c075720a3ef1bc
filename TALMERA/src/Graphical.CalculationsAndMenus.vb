' Builds a lane pattern from the shapes drawn on the form and wires up the pattern and graph
' menus. DoCalculations resets the shared per-screen arrays (indexes 0 to 30) and derives boards,
' distances and heights from the drawn points. It then runs ForwardLoads and after it
' ReverseLoads. ReverseLoads fills rows 16 and up: how many loads each board gets, matched left
' and right counts, a speed per screen and a falling distance, ending in a closing row at distance
' 0. DoCalculations copies forward rows 1-15 and reverse rows 16-30 into a new mPattern and
' reports the outcome on the comment labels. The save and graph menus refuse to run while
' mPattern.Validate returns text, and the overhead and composite graphs recalculate before
' drawing.
Partial Public Class Graphical
    Inherits System.Windows.Forms.Form

#Region "Fields"

    ' Screen Vars

    'Variables.

    'Left/RightLoadPerBoard and make sure their same;

#End Region

#Region "Controls"

#End Region

#Region "Variables"

#End Region

#Region "Methods"

    Private Function ReverseLoads() As String
        Dim NumLoad, Col As Integer
        Dim LoadDist As Single
        Dim msg As String = ""

        Try
            ReverseLoadDist = DistTrap
            ' Adds the average of the two heights divided by 5, rounded by Math.Round, which
            ' rounds halves to even: heights 20 and 30 add 0.5*50/5 = 5, while a quotient of 2.5
            ' adds 2.
            NumReverseLoads = NumReverseLoads + Math.Round(0.5 * (StartHeightTrap + EndHeightTrap) / 5)
            ' Reverse screens start at index 17, after the forward rows 1-15 and the reverse start
            ' row 16 written near the end of this method.
            ScreenCount = 17                                        'This variable equals NumLoads;

            'Left 22 Calc
            If NumReverseLoads = LeftShapeChange Then        'Every Slot 1
                ' Loads equal to the shape count give one load per board from LeftEnd down to
                ' LeftStart, or two per board on every second column above 8.
                If LeftShapeChange <= 8 Then                             'Less than 8 Single Loads
                    For Col = LeftEnd To LeftStart Step -1
                        LeftLoadsPerBoard(ScreenCount) = 1              'Even Spacing for even number of loads
                        LeftLoadScreenBoard(ScreenCount) = Col
                        ScreenCount += 1
                    Next
                Else ' if >8 then do 2 loads per board'
                    For Col = LeftEnd To LeftStart Step -2                                                 'Even Spacing for even number of loads
                        LeftLoadsPerBoard(ScreenCount) = 2
                        ' The column that lands exactly on LeftStart gets one load; with an odd
                        ' span the loop stops above LeftStart and no entry is reduced.
                        If Col = LeftStart Then LeftLoadsPerBoard(ScreenCount) = 1
                        LeftLoadScreenBoard(ScreenCount) = Col
                        ScreenCount += 1
                    Next
                End If
            ElseIf NumReverseLoads < LeftShapeChange Then  'Remove loads in center
                ' Offset is how many columns must stay empty so that only NumReverseLoads single
                ' loads remain.
                Dim Offset As Integer = 0
                Offset = LeftShapeChange - NumReverseLoads
                For Col = LeftEnd To LeftStart Step -1                                                 'Even Spacing for even number of loads
                    ' A column is skipped while it is odd and Offset is left, or while Offset is
                    ' still at least half the load count. Example: Offset 2, 4 loads, columns 10
                    ' down to 5: 10 is skipped (2 >= 2), 9 is skipped (odd), and 8, 7, 6, 5 each
                    ' get one load.
                    If (((IsOdd(Col) = True) And (Offset > 0)) Or (Offset >= NumReverseLoads / 2)) Then
                        Offset -= 1                                 'Decrease Offset
                    Else                                            ' if not move data over
                        LeftLoadsPerBoard(ScreenCount) = 1
                        LeftLoadScreenBoard(ScreenCount) = Col
                        ScreenCount += 1
                    End If
                Next
            Else                                            'Spread out Loads
                Dim Temp As Integer
                Dim ExtraLoad As Integer                                'Irregular Pattern

                ' Temp is the whole quotient and ExtraLoad the remainder, so the first ExtraLoad
                ' columns from LeftEnd get one more. Example: 14 loads over 4 gives 4, 4, 3, 3. A
                ' zero divisor raises an exception that the Catch returns as the message.
                Temp = Math.Floor(NumReverseLoads / LeftShapeChange)
                Math.DivRem(NumReverseLoads, LeftShapeChange, ExtraLoad)

                For Col = LeftEnd To LeftStart Step -1
                    If ExtraLoad > 0 Then
                        LeftLoadsPerBoard(ScreenCount) = Temp + 1
                        ExtraLoad -= 1
                    Else
                        LeftLoadsPerBoard(ScreenCount) = Temp
                    End If
                    LeftLoadScreenBoard(ScreenCount) = Col
                    ScreenCount += 1
                Next
            End If

            ' The 22 loads are added as one more screen on board 2, after the columns of the
            ' shape.
            If Num22Reverse > 0 Then
                LeftLoadsPerBoard(ScreenCount) = Num22Reverse
                LeftLoadScreenBoard(ScreenCount) = 2
                ScreenCount += 1
            End If

            'Set this for next calc.
            MaxScreenCount = ScreenCount - 1

            '+-+-+-+-+-+-+-+-+-+-+-+-+-+-+-+-+-+-+-+-+-+-+-+-+-+-+-+-+-+-+
            'Right 22 Calc
            ScreenCount = 17                                    'This variable equals NumLoads;

            ' Same three cases as the left side, written to the Right arrays from index 17. At the
            ' end ScreenCount is the right side's last index and MaxScreenCount the left side's.
            If NumReverseLoads = RightShapeChange Then             'Every Slot 1
                If RightShapeChange <= 8 Then                             'Less than 8 Single Loads
                    For Col = RightEnd To RightStart Step -1
                        RightLoadsPerBoard(ScreenCount) = 1              'Even Spacing for even number of loads
                        RightLoadScreenBoard(ScreenCount) = Col
                        ScreenCount += 1
                    Next
                Else ' if >8 then do 2 loads per board'
                    For Col = RightEnd To RightStart Step -2                                                 'Even Spacing for even number of loads
                        RightLoadsPerBoard(ScreenCount) = 2
                        If Col = RightStart Then RightLoadsPerBoard(ScreenCount) = 1
                        RightLoadScreenBoard(ScreenCount) = Col
                        ScreenCount += 1
                    Next
                End If
            ElseIf NumReverseLoads < RightShapeChange Then  'Remove loads in center
                Dim Offset As Integer = 0
                Offset = RightShapeChange - NumReverseLoads
                For Col = RightEnd To RightStart Step -1                                                 'Even Spacing for even number of loads
                    If (((IsOdd(Col) = True) And (Offset > 0)) Or (Offset >= NumReverseLoads / 2)) Then
                        Offset -= 1                                 'Decrease Offset
                    Else                                            ' if not move data over
                        RightLoadsPerBoard(ScreenCount) = 1
                        RightLoadScreenBoard(ScreenCount) = Col
                        ScreenCount += 1
                    End If
                Next
            Else                                            'Spread out Loads
                Dim Temp As Integer
                Dim Extra As Integer
                Temp = Math.Floor(NumReverseLoads / RightShapeChange)
                Math.DivRem(NumReverseLoads, RightShapeChange, Extra)
                For Col = RightEnd To RightStart Step -1 ' Incase all loads are at the end of last move
                    If Extra > 0 Then
                        RightLoadsPerBoard(ScreenCount) = Temp + 1
                        Extra -= 1
                    Else
                        RightLoadsPerBoard(ScreenCount) = Temp
                    End If
                    RightLoadScreenBoard(ScreenCount) = Col
                    ScreenCount += 1
                Next

            End If

            If Num22Reverse > 0 Then
                RightLoadsPerBoard(ScreenCount) = Num22Reverse
                RightLoadScreenBoard(ScreenCount) = 2
                ScreenCount += 1
            End If

            ' Turns the next free index into the last used right index, so it can be compared with
            ' the left side's MaxScreenCount.
            ScreenCount -= 1

            'If same numbers were present in left and right we have to make sure both have the same # of loads

            If ScreenCount <> MaxScreenCount Then           'Make sure both left and right arrays are in shape
                ' Both sides must end with the same count at every index, because each index
                ' becomes one screen holding both boards. The larger last index is used as the
                ' bound.
                If ScreenCount > MaxScreenCount Then MaxScreenCount = ScreenCount
                For NumLoad = 17 To MaxScreenCount - 1
                    ' While the counts differ, the side with more loads is split. Example: left 3
                    ' and right 2 at index 17 makes left 2 at 17 and 1 at 18 on the same board,
                    ' and the old entries from 18 move up one place. The loop then checks 17 again
                    ' and finds it equal.
                    Do While LeftLoadsPerBoard(NumLoad) <> RightLoadsPerBoard(NumLoad)
                        If LeftLoadsPerBoard(NumLoad) > RightLoadsPerBoard(NumLoad) Then  'Right needs move
                            ' Copies from the top down so that no entry is overwritten before it
                            ' has moved. It writes to MaxScreenCount+1, so the arrays need that
                            ' slot.
                            For Col = MaxScreenCount + 1 To NumLoad + 2 Step -1
                                LeftLoadScreenBoard(Col) = LeftLoadScreenBoard(Col - 1)
                                LeftLoadsPerBoard(Col) = LeftLoadsPerBoard(Col - 1)
                            Next
                            LeftLoadScreenBoard(NumLoad + 1) = LeftLoadScreenBoard(NumLoad)
                            LeftLoadsPerBoard(NumLoad + 1) = LeftLoadsPerBoard(NumLoad) - RightLoadsPerBoard(NumLoad)
                            LeftLoadsPerBoard(NumLoad) = RightLoadsPerBoard(NumLoad)
                            ' MaxScreenCount grows when the shift carries a screen past it.
                            If LeftLoadsPerBoard(MaxScreenCount + 1) <> 0 Then
                                MaxScreenCount += 1
                            End If
                        End If

                        ' Mirror of the left split above. The right entry with more loads is cut
                        ' down to the left count, and the rest moves to the next index on the same
                        ' board.
                        If RightLoadsPerBoard(NumLoad) > LeftLoadsPerBoard(NumLoad) Then  'Left needs move
                            For Col = MaxScreenCount + 1 To NumLoad + 2 Step -1
                                RightLoadScreenBoard(Col) = RightLoadScreenBoard(Col - 1)
                                RightLoadsPerBoard(Col) = RightLoadsPerBoard(Col - 1)
                            Next
                            RightLoadScreenBoard(NumLoad + 1) = RightLoadScreenBoard(NumLoad)
                            RightLoadsPerBoard(NumLoad + 1) = RightLoadsPerBoard(NumLoad) - LeftLoadsPerBoard(NumLoad)
                            RightLoadsPerBoard(NumLoad) = LeftLoadsPerBoard(NumLoad)
                            ' A shift that fills the slot past the end extends MaxScreenCount, so
                            ' the outer For bound is already fixed but later loops see the new
                            ' end.
                            If RightLoadsPerBoard(MaxScreenCount + 1) <> 0 Then
                                MaxScreenCount += 1
                            End If
                        End If
                    Loop
                Next
            End If

            If Num22Reverse > 0 Then
                ' The usable reverse length is multiplied by 12, the factor the distance step
                ' later divides out. Example: ReverseLoadDist 40, Dist22 5 and no 22 loads gives
                ' (40-5-4)*12 = 372.
                LoadDist = ((ReverseLoadDist - Dist22 - 1) * 12)
                ' The 22 loads join the total only after the per-board layout, so they count in
                ' the average speed but were already placed as their own screen.
                NumReverseLoads += Num22Reverse
            Else
                LoadDist = ((ReverseLoadDist - Dist22 - 4) * 12)
            End If

            ' Example: 372 over 20 loads is 372/34, about 10.94, which falls in the under-11 band
            ' and sets every screen to 10.
            AvgReverseSpeed = LoadDist / (NumReverseLoads * 1.7)

            ' Each band splits screens 17 to MaxScreenCount into runs: faster speeds first, slower
            ' at the end. The split indexes come from Math.Round of a fraction of the screen span.
            Select Case AvgReverseSpeed
                Case Is < 10
                    For Col = 17 To MaxScreenCount
                        SpeedPerLoad(Col) = 10
                    Next
                    ' Below 10 every screen is set to the lowest speed and a warning is returned,
                    ' but the pattern is still built.
                    msg = ml_string(946, "Too short or too many loads. Lengthen pattern or increase height.")

                Case Is < 11
                    For Col = 17 To MaxScreenCount
                        SpeedPerLoad(Col) = 10
                    Next

                Case Is < 12
                    ' Example: MaxScreenCount 25 gives Round(0.25*8) = 2, so screens 17-19 run at
                    ' 14 and 20-25 at 10.
                    For Col = 17 To 17 + Math.Round(0.25 * (MaxScreenCount - 17))
                        SpeedPerLoad(Col) = 14
                    Next
                    For Col = 17 + Math.Round(0.25 * (MaxScreenCount - 17)) + 1 To MaxScreenCount
                        SpeedPerLoad(Col) = 10
                    Next

                Case Is < 13
                    For Col = 17 To 17 + Math.Round(0.5 * (MaxScreenCount - 17))
                        SpeedPerLoad(Col) = 14
                    Next
                    For Col = 17 + Math.Round(0.5 * (MaxScreenCount - 17)) + 1 To MaxScreenCount
                        SpeedPerLoad(Col) = 10
                    Next

                Case Is < 14
                    For Col = 17 To 17 + Math.Round(0.75 * (MaxScreenCount - 17))
                        SpeedPerLoad(Col) = 14
                    Next
                    For Col = 17 + Math.Round(0.75 * (MaxScreenCount - 17)) + 1 To MaxScreenCount
                        SpeedPerLoad(Col) = 10
                    Next

                Case Is < 15
                    ' Three runs split at 30% and 80% of the span. Example: MaxScreenCount 27
                    ' gives 17-20 at 18, 21-25 at 14, and 26-27 at 10.
                    For Col = 17 To 17 + Math.Round(0.3 * (MaxScreenCount - 17))
                        SpeedPerLoad(Col) = 18
                    Next
                    For Col = 17 + Math.Round(0.3 * (MaxScreenCount - 17)) + 1 To 17 + Math.Round(0.8 * (MaxScreenCount - 17))
                        SpeedPerLoad(Col) = 14
                    Next
                    For Col = 17 + Math.Round(0.8 * (MaxScreenCount - 17)) + 1 To MaxScreenCount
                        SpeedPerLoad(Col) = 10
                    Next
                Case Is < 16
                    For Col = 17 To 17 + Math.Round(0.5 * (MaxScreenCount - 17))
                        SpeedPerLoad(Col) = 18
                    Next
                    For Col = 17 + Math.Round(0.5 * (MaxScreenCount - 17)) + 1 To 17 + Math.Round(0.8 * (MaxScreenCount - 17))
                        SpeedPerLoad(Col) = 14
                    Next
                    For Col = 17 + Math.Round(0.8 * (MaxScreenCount - 17)) + 1 To MaxScreenCount
                        SpeedPerLoad(Col) = 10
                    Next
                Case Is < 17
                    For Col = 17 To 17 + Math.Round(0.7 * (MaxScreenCount - 17))
                        SpeedPerLoad(Col) = 18
                    Next
                    For Col = 17 + Math.Round(0.7 * (MaxScreenCount - 17)) + 1 To MaxScreenCount
                        SpeedPerLoad(Col) = 14
                    Next
                Case Is < 18
                    For Col = 17 To 17 + Math.Round(0.8 * (MaxScreenCount - 17))
                        SpeedPerLoad(Col) = 18
                    Next
                    For Col = 17 + Math.Round(0.8 * (MaxScreenCount - 17)) + 1 To MaxScreenCount
                        SpeedPerLoad(Col) = 14
                    Next

                Case Is < 19
                    For Col = 17 To 17 + Math.Round(0.3 * (MaxScreenCount - 17))
                        SpeedPerLoad(Col) = 22
                    Next
                    For Col = 17 + Math.Round(0.3 * (MaxScreenCount - 17)) + 1 To 17 + Math.Round(0.8 * (MaxScreenCount - 17))
                        SpeedPerLoad(Col) = 18
                    Next
                    For Col = 17 + Math.Round(0.8 * (MaxScreenCount - 17)) + 1 To MaxScreenCount
                        SpeedPerLoad(Col) = 14
                    Next
                Case Is < 20
                    For Col = 17 To 17 + Math.Round(0.5 * (MaxScreenCount - 17))
                        SpeedPerLoad(Col) = 22
                    Next
                    For Col = 17 + Math.Round(0.5 * (MaxScreenCount - 17)) + 1 To 17 + Math.Round(0.8 * (MaxScreenCount - 17))
                        SpeedPerLoad(Col) = 18
                    Next
                    For Col = 17 + Math.Round(0.8 * (MaxScreenCount - 17)) + 1 To MaxScreenCount
                        SpeedPerLoad(Col) = 14
                    Next
                Case Is < 21
                    For Col = 17 To 17 + Math.Round(0.7 * (MaxScreenCount - 17))
                        SpeedPerLoad(Col) = 22
                    Next
                    For Col = 17 + Math.Round(0.7 * (MaxScreenCount - 17)) + 1 To MaxScreenCount
                        SpeedPerLoad(Col) = 18
                    Next
                Case Is < 22
                    For Col = 17 To 17 + Math.Round(0.8 * (MaxScreenCount - 17))
                        SpeedPerLoad(Col) = 22
                    Next
                    For Col = 17 + Math.Round(0.8 * (MaxScreenCount - 17)) + 1 To MaxScreenCount
                        SpeedPerLoad(Col) = 18
                    Next
                ' At 22 and above every screen gets the top speed and a warning is returned.
                Case Is >= 22
                    For Col = 17 To MaxScreenCount
                        SpeedPerLoad(Col) = 22
                    Next
                    msg = ml_string(947, "Too long or too few loads. Shorten pattern or reduce height.")
            End Select

            ' Row 16 is the reverse start: board 2 on both sides, no loads, speed 26, at the full
            ' reverse distance. The screen distances below count down from it.
            LeftLoad(16) = 2
            RightLoad(16) = 2
            NumLoads(16) = 0
            Speed(16) = 26
            Distance(16) = ReverseLoadDist
            ' A first screen slower than 18 (more than 8 under the start speed) is raised by 4, so
            ' 10 becomes 14 while 18 is left as it is.
            If SpeedPerLoad(17) < Speed(16) - 8 Then
                SpeedPerLoad(17) += 4
            End If
            For Col = 17 To MaxScreenCount
                ' The combined count is the larger of the two sides, which after the split loop
                ' are normally equal.
                LoadsPerBoard(Col) = LeftLoadsPerBoard(Col)
                If RightLoadsPerBoard(Col) > LeftLoadsPerBoard(Col) Then LoadsPerBoard(Col) = RightLoadsPerBoard(Col)

                LeftLoad(Col) = LeftLoadScreenBoard(Col)
                RightLoad(Col) = RightLoadScreenBoard(Col)

                NumLoads(Col) = LoadsPerBoard(Col)
                Speed(Col) = SpeedPerLoad(Col)
                ' Each screen moves back by speed*1.7*loads/12 from the row before it. Example:
                ' from 40 at speed 14 with 2 loads, 14*1.7*2/12 is about 3.97, giving 36.03.
                Distance(Col) = Distance(Col - 1) - (Speed(Col) * 1.7 * NumLoads(Col)) / 12
            Next

            ' A closing row after the last screen at board 2, with no loads and distance 0.
            ' DoCalculations stops its reverse loop at this 0 distance.
            LeftLoad(MaxScreenCount + 1) = 2
            RightLoad(MaxScreenCount + 1) = 2
            NumLoads(MaxScreenCount + 1) = 0
            Speed(MaxScreenCount + 1) = 10
            Distance(MaxScreenCount + 1) = 0

        Catch ex As Exception
            ' An index error becomes the slope warning. Any other exception returns its own
            ' message.
            If TypeOf ex Is IndexOutOfRangeException OrElse ex.Message = ml_string(944, "Index was outside the bounds of the array.") Then
                msg = ml_string(945, "Too much side-to-side slope. Please reduce.")
                Return msg
            End If
            ' Any other exception's text goes back to DoCalculations, which shows it as the
            ' comment body.
            msg = ex.Message
        End Try
        Return msg
    End Function
    Public Function IsOdd(ByVal x As Integer) As Boolean
        ' Compares x/2 as a Double with its Int. For a negative value Int rounds down, so -3 gives
        ' -1.5 against -2 and counts as odd.
        If x / 2 = Int(x / 2) Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Returns only the reverse-pass message. The forward result only sets the comment labels.
    ''' </summary>
    Private Function DoCalculations() As String
        Dim temp As String
        Dim msg As String

        ' Zero out variables
        For Col As Integer = 0 To 30
            ' Nothing clears numeric entries to 0. Every array used here needs at least 31
            ' elements.
            SpeedPerLoad(Col) = Nothing
            LeftLoadScreenBoard(Col) = Nothing
            RightLoadScreenBoard(Col) = Nothing
            LeftLoad(Col) = Nothing
            RightLoad(Col) = Nothing
            NumLoads(Col) = Nothing
            Speed(Col) = Nothing
            Distance(Col) = Nothing
            LeftLoadsPerBoard(Col) = Nothing
            RightLoadsPerBoard(Col) = Nothing
            LoadsPerBoard(Col) = Nothing
        Next

        NumReverseLoads = 0
        Dist22 = Convert.ToSingle(mTwoToTwo)
        ' Truncates toward zero. Example: points(3).X = 487 gives 467*0.0857 = 40.02, which
        ' becomes 40.
        DistTrap = Convert.ToSingle(Decimal.Truncate((New Decimal((points(3).X - 20) * 0.0857))))
        DistBuff = mLength
        ' Turns a Y coordinate into a board number by truncating (Y-5)/6+1, so Y = 59 gives 10.
        ' The right side is mirrored as 41 minus that value, so the same Y gives 31.
        LeftStart = Convert.ToInt32(Decimal.Truncate((New Decimal((points(0).Y - 5) / 6 + 1))))
        RightStart = 41 - Convert.ToInt32(Decimal.Truncate((New Decimal((points(1).Y - 5) / 6 + 1))))
        LeftEnd = Convert.ToInt32(Decimal.Truncate((New Decimal((points(3).Y - 5) / 6 + 1))))
        RightEnd = 41 - Convert.ToInt32(Decimal.Truncate((New Decimal((points(2).Y - 5) / 6 + 1))))
        ' Heights are (170 - top)/2. Height22 and StartHeightTrap both come from mTwoVolume.Top
        ' and are always equal here.
        Height22 = (170 - mTwoVolume.Top) / 2
        StartHeightTrap = (170 - mTwoVolume.Top) / 2
        EndHeightTrap = (170 - BuffPoints(0).Y) / 2
        EndHeightBuff = (170 - BuffPoints(1).Y) / 2

        ' ForwardLoads runs before ReverseLoads. ReverseLoads writes only rows from 16 up, so the
        ' forward rows are kept.
        temp = ForwardLoads()
        msg = ReverseLoads()

        ' A new Pattern object is built on every calculation, so name, travel and rows come from
        ' the current drawing only.
        mPattern = New Jalmeria.Pattern(MathType.New_Math)
        mPattern.Pattern = txtName.Text
        mPattern.Travel = mLength
        mPattern.FVPB = 40

        For e As Integer = 1 To 15
            ' Empty boards are written as 2 before the row is added. The right board is passed as
            ' 40 minus its stored value, so 31 is sent as 9.
            If LeftLoadScreenBoard(e) = 0 Then LeftLoadScreenBoard(e) = 2
            If RightLoadScreenBoard(e) = 0 Then RightLoadScreenBoard(e) = 2

            mPattern.Forwards.Add(LeftLoadScreenBoard(e), 40 - RightLoadScreenBoard(e), _
                                  NumLoads(e), Speed(e), Distance(e))


            ' Stops after the row whose distance reaches the full length, so rows after it are not
            ' added.
            If Distance(e) = mLength Then Exit For
        Next

        mPattern.RTravel = ReverseLoadDist

        For e As Integer = 16 To 30
            If LeftLoadScreenBoard(e) = 0 Then LeftLoadScreenBoard(e) = 2
            If RightLoadScreenBoard(e) = 0 Then RightLoadScreenBoard(e) = 2

            mPattern.Reverses.Add(LeftLoadScreenBoard(e), 40 - RightLoadScreenBoard(e), _
                                    NumLoads(e), Speed(e), Distance(e))

            ' Ends on the 0-distance closing row written by ReverseLoads, which is added before
            ' the exit.
            If Distance(e) = 0 Then Exit For
        Next

        lblCommentVal.Text = ""
        lblCommentBody.Text = ""

        ' Forward text marks the pattern invalid. Reverse text then replaces the body but leaves
        ' the Valid or Invalid label as set.
        If temp <> "" Then
            ' Invalid chart
            lblCommentVal.Text = ml_string(948, "Invalid Pattern")
            lblCommentBody.Text = temp
        Else
            lblCommentVal.Text = ml_string(949, "Valid Pattern")
        End If

        If msg <> "" Then
            lblCommentBody.Text = msg
        End If

        Return msg

    End Function

    Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        ' Keeps the pattern name in step with the text box between calculations.
        mPattern.Pattern = txtName.Text
    End Sub

    Private Sub SendPattern(ByVal slot As Integer)

        ' Uses the shared msg field, not a local, to build the confirmation text.
        msg = ml_string(845, "Download ") & mPattern.Pattern & ml_string(846, " to slot #") & slot.ToString _
            & vbLf & ml_string(847, " in lane machine?")

        If common.DoQuestionBalloon(msg) = Windows.Forms.DialogResult.Yes Then
            ' mMessage must be set before the thread starts, because DoWaitPatterns reads it on
            ' that thread.
            mMessage = ml_string(848, "Sending Pattern...")

            ' The wait dialog runs modal on its own thread, so SendPattern below continues on the
            ' calling thread. The third argument is True only when mMath is Old_Math.
            mWait = New System.Threading.Thread(AddressOf DoWaitPatterns)
            mWait.Start()

            mSender.SendPattern(slot, mPattern, mMath = MathType.Old_Math)
        End If
    End Sub

    Private Sub DoWaitPatterns()
        ' ShowDialog blocks only the thread it runs on, until the form closes.
        Dim waitForm As New Wait()
        waitForm.CustomText = mMessage
        waitForm.ShowDialog()
    End Sub

    Private Sub DoWait()
        Dim waitForm As New Wait()
        ' Same as DoWaitPatterns, but with fixed calculation text instead of mMessage.
        waitForm.CustomText = ml_string(865, "Calculating Graphs...")
        waitForm.ShowDialog()
    End Sub

    Private Sub mnuNewPattern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewPattern.Click
        NewPattern()
    End Sub

    Private Sub mnuOpenPattern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpenPattern.Click
        OpenPattern()
    End Sub

    Private Sub mnuSavePattern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSavePattern.Click
        ' Validation text stops the save and is shown in a message box. Nothing is written while
        ' it is non-empty.
        Dim err As String = mPattern.Validate

        If err <> "" Then
            MessageBoxEx.Show(err, ml_string(844, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Hand, _
                              MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
            Exit Sub
        End If

        SavePattern()
    End Sub

    Private Sub mnuSavePatternAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSavePatternAs.Click
        Dim err As String = mPattern.Validate

        If err <> "" Then
            MessageBoxEx.Show(err, ml_string(844, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Hand, _
                              MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
            Exit Sub
        End If

        ' Same validation check as Save, before choosing a new file.
        SavePatternAs()
    End Sub

    Private Sub mnuOverheadGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOverheadGraph.Click
        Dim err As String = mPattern.Validate
        Dim ret As String

        If err <> "" Then
            MessageBoxEx.Show(err, ml_string(844, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Hand, _
                              MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
            Exit Sub
        End If

        ' Recalculates before drawing. A reverse warning only shows a balloon, and the graph is
        ' still drawn from the best result.
        ret = DoCalculations()
        If ret <> "" Then common.doBalloon(ml_string(933, "Current design is not valid, best approximation will be shown"), 3)

        DoGraphs(True)
    End Sub

    Private Sub muCompositeGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles muCompositeGraph.Click
        Dim err As String = mPattern.Validate()
        Dim ret As String

        If err <> "" Then
            MessageBoxEx.Show(err, ml_string(844, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Hand, _
                              MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
            Exit Sub
        End If

        ' Same as the overhead graph, with False passed to DoGraphs.
        ret = DoCalculations()
        If ret <> "" Then common.doBalloon(ml_string(933, "Current design is not valid, best approximation will be shown"), 3)

        DoGraphs(False)
    End Sub

    Private Sub mnu3DGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3DGraph.Click
        Dim err As String = ""

        err = mPattern.Validate()
        If err <> "" Then
            MessageBoxEx.Show(err, ml_string(844, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Hand, _
                              MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
            Exit Sub
        End If

        ' Unlike the other two graphs, this one draws the current mPattern without running
        ' DoCalculations again.
        DoGraphs(2)
    End Sub

    Private Sub mnuAdvancedDesigner_Click(sender As Object, e As EventArgs) Handles mnuAdvancedDesigner.Click
        ' The designer opens with mPatternPath whether or not the user chose to save. Unsaved
        ' changes are then not in that file.
        If common.DoQuestionBalloon(ml_string(1635, "You must save the pattern in order to see changes") & vbCr &
                          ml_string(1636, "Do You want to Save now?")) = DialogResult.Yes Then
            SavePattern()
        End If

        MdiMain.openfromIntance(New Designer(mPatternPath))
    End Sub


#End Region

End Class

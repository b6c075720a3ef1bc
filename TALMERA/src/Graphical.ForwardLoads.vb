' Builds a table of forward-load steps from the class's distance and height fields, writing
' boards, load counts, speeds and running distances into class arrays that start at index 1.
' ForwardLoads first sizes the loads and then spreads them over the left and right board ranges.
' It then splits entries so both sides carry the same count at each index, picks speed tiers from
' the average speed, and writes the step table with a leading step at index 1 and closing steps
' after MaxScreenCount. The results live in shared fields; the return value is only a warning text
' or an empty string. Dist22 is clamped in place, so later code sees the clamped value.
Imports System.Data.OleDb
Imports FarPoint.Win.Spread
Imports FarPoint.Excel
Imports System.IO.Ports
Imports KjsCommunication
Partial Public Class Graphical
    Inherits System.Windows.Forms.Form
    'Variables

#Region "Global Variables"
#End Region

#Region "Local Variables"

#End Region

#Region "Calculations"
    ''' <summary>
    ''' Returns an empty string on success, or a localized warning when the speed band is extreme or
    ''' an exception is caught. The step arrays are filled even when a band warning is returned.
    ''' </summary>
    Private Function ForwardLoads() As String
        Dim Message As String = ""
        Dim i As Integer

        Try

            If Dist22 <= 5.6 Then 'if less than 1/4 BPF width
                ' CInt rounds half to even, so Dist22 = 2.8 gives 2 + 1 = 3 forward loads here,
                ' and Dist22 = 0 still gives 1.
                Num22Forward = CInt((Dist22 / 1.4) + 1)
                Num22Reverse = 0
            Else
                Num22Forward = 5
                ' Beyond 5.6 the forward count is fixed at 5 and the excess goes to reverse, e.g.
                ' Dist22 = 8.4 gives (8.4 - 5.6) / 1.4 = 2 reverse loads.
                Num22Reverse = CInt(((Dist22 - 5.6) / 1.4))
            End If

            ' Midpoint between Dist22 and DistTrap plus 0.4 per unit of EndHeightBuff above 15,
            ' e.g. DistTrap 100, Dist22 4, EndHeightBuff 20 gives 48 + 4 + 2 = 54.
            ForwardLoadDist = CSng(((DistTrap - Dist22) / 2) + Dist22 + (0.4 * (EndHeightBuff - 15)))
            ' With StartHeightTrap 60 and EndHeightTrap 30 this is (60 + 45) * 0.5 / 4.5 = 11.67,
            ' rounded to 12.
            NumForwardLoads = CInt(((StartHeightTrap + ((StartHeightTrap + EndHeightTrap) / 2)) * 0.5) / 4.5)
            If NumForwardLoads > EndHeightBuff / 1.5 Then
                ' The count is capped at EndHeightBuff / 1.5 and the rest become reverse loads,
                ' e.g. 12 loads with EndHeightBuff 15 gives a cap of 10 and 2 reverse loads.
                NumReverseLoads = CInt(NumForwardLoads - Math.Round(EndHeightBuff / 1.5))
                NumForwardLoads = NumForwardLoads - NumReverseLoads
                ' The distance shrinks by the forward share of all loads (10 of 12 in the example
                ' above) and is rounded to a whole number.
                ForwardLoadDist = CInt(ForwardLoadDist * (NumForwardLoads / (NumForwardLoads + NumReverseLoads)))
            End If
            ' The loads already given to step 1 (Num22Forward) are removed, so only the remainder
            ' is spread over the boards.
            NumForwardLoads = NumForwardLoads - Num22Forward
            LeftShapeChange = LeftEnd - LeftStart + 1
            RightShapeChange = RightEnd - RightStart + 1
            ' Index 1 of the per-step arrays is kept for the leading step written below, so board
            ' entries start at 2.
            ScreenCount = 2

            If NumForwardLoads = LeftShapeChange Then
                If LeftShapeChange <= 8 Then
                    For i = LeftStart To LeftEnd
                        LeftLoadsPerBoard(ScreenCount) = 1
                        LeftLoadScreenBoard(ScreenCount) = i
                        ScreenCount += 1
                    Next
                Else
                    ' With more than 8 boards, each entry covers a board pair and carries 2 loads;
                    ' an odd count leaves 1 on the last board, e.g. boards 1 to 9 give entries 2,
                    ' 2, 2, 2, 1.
                    For i = LeftStart To LeftEnd Step 2
                        LeftLoadsPerBoard(ScreenCount) = 2
                        If i = LeftEnd Then LeftLoadsPerBoard(ScreenCount) = 1
                        LeftLoadScreenBoard(ScreenCount) = i
                        ScreenCount += 1
                    Next
                End If
            ElseIf NumForwardLoads < LeftShapeChange Then
                Dim xcount, xload, xboards, xextra As Integer
                ' xcount is the number of boards to leave without a load, so each remaining board
                ' gets exactly one.
                xcount = LeftShapeChange - NumForwardLoads
                For i = LeftStart To LeftEnd
                    ' Odd-numbered boards are skipped while any surplus remains, and any board is
                    ' skipped while the surplus is at least half the loads, e.g. boards 1 to 6
                    ' with 4 loads skip board 1 and board 3 and load boards 2, 4, 5 and 6.
                    If (IsOdd(i) AndAlso xcount > 0) Or (xcount >= NumForwardLoads / 2) Then
                        xcount -= 1
                    Else
                        LeftLoadsPerBoard(ScreenCount) = 1
                        LeftLoadScreenBoard(ScreenCount) = i
                        ScreenCount += 1
                    End If
                Next
            Else
                Dim xcount, xload, xboards, xextra As Integer
                xboards = Math.Floor(NumForwardLoads / LeftShapeChange)
                ' DivRem puts the remainder into xcount, so the first xcount boards take one extra
                ' load, e.g. 11 loads on 4 boards gives 3, 3, 3, 2.
                xextra = Math.DivRem(NumForwardLoads, LeftShapeChange, xcount)
                For i = LeftStart To LeftEnd
                    If xcount > 0 Then
                        LeftLoadsPerBoard(ScreenCount) = xboards + 1
                        xcount -= 1
                    Else
                        LeftLoadsPerBoard(ScreenCount) = xboards
                    End If
                    LeftLoadScreenBoard(ScreenCount) = i
                    ScreenCount += 1
                Next
            End If
            ' MaxScreenCount is the last index filled for the left side; ScreenCount is reset so
            ' the right side fills the same indices.
            MaxScreenCount = ScreenCount - 1
            ScreenCount = 2
            If NumForwardLoads = RightShapeChange Then
                If RightShapeChange <= 8 Then
                    For i = RightStart To RightEnd
                        RightLoadsPerBoard(ScreenCount) = 1
                        RightLoadScreenBoard(ScreenCount) = i
                        ScreenCount += 1
                    Next
                Else
                    For i = RightStart To RightEnd Step 2
                        RightLoadsPerBoard(ScreenCount) = 2
                        If i = RightEnd Then RightLoadsPerBoard(ScreenCount) = 1
                        RightLoadScreenBoard(ScreenCount) = i
                        ScreenCount += 1
                    Next
                End If
            ElseIf NumForwardLoads < RightShapeChange Then
                Dim xcount, xload, xboards, xextra As Integer
                xcount = RightShapeChange - NumForwardLoads
                For i = RightStart To RightEnd
                    If (IsOdd(i) AndAlso xcount > 0) Or (xcount >= NumForwardLoads / 2) Then
                        xcount -= 1
                    Else
                        RightLoadsPerBoard(ScreenCount) = 1
                        RightLoadScreenBoard(ScreenCount) = i
                        ScreenCount += 1
                    End If
                Next
            Else
                Dim xcount, xload, xboards, xextra As Integer
                xboards = Math.Floor(NumForwardLoads / RightShapeChange)
                xextra = Math.DivRem(NumForwardLoads, RightShapeChange, xcount)
                For i = RightStart To RightEnd
                    If xcount > 0 Then
                        RightLoadsPerBoard(ScreenCount) = xboards + 1
                        xcount -= 1
                    Else
                        RightLoadsPerBoard(ScreenCount) = xboards
                    End If
                    RightLoadScreenBoard(ScreenCount) = i
                    ScreenCount += 1
                Next
            End If
            ' ScreenCount now holds the last index filled for the right side.
            ScreenCount -= 1

            ' Splitting runs only when the two sides end at different indices; the larger end
            ' index becomes the working length.
            If ScreenCount <> MaxScreenCount Then
                If ScreenCount > MaxScreenCount Then
                    MaxScreenCount = ScreenCount
                End If

                For i = 2 To MaxScreenCount
                    Do While LeftLoadsPerBoard(i) <> RightLoadsPerBoard(i)
                        If LeftLoadsPerBoard(i) > RightLoadsPerBoard(i) Then
                            ' The tail from i + 1 to MaxScreenCount moves up one slot, copied from
                            ' the top down so no entry is overwritten before it is moved.
                            For j = MaxScreenCount + 1 To i + 2 Step -1
                                LeftLoadScreenBoard(j) = LeftLoadScreenBoard(j - 1)
                                LeftLoadsPerBoard(j) = LeftLoadsPerBoard(j - 1)
                            Next
                            LeftLoadScreenBoard(i + 1) = LeftLoadScreenBoard(i)
                            ' The same board is inserted at i + 1 with the leftover loads, and
                            ' entry i is cut to the other side's count, e.g. left 3 against right
                            ' 2 becomes 2 at i and 1 at i + 1. The loop on i then compares the
                            ' inserted entry with the right side.
                            LeftLoadsPerBoard(i + 1) = LeftLoadsPerBoard(i) - RightLoadsPerBoard(i)
                            LeftLoadsPerBoard(i) = RightLoadsPerBoard(i)
                            ' MaxScreenCount grows when the shift carries a step past it.
                            If LeftLoadsPerBoard(MaxScreenCount + 1) <> 0 Then
                                MaxScreenCount += 1
                            End If
                        End If
                        If RightLoadsPerBoard(i) > LeftLoadsPerBoard(i) Then
                            For j = MaxScreenCount + 1 To i + 2 Step -1
                                RightLoadScreenBoard(j) = RightLoadScreenBoard(j - 1)
                                RightLoadsPerBoard(j) = RightLoadsPerBoard(j - 1)
                            Next
                            RightLoadScreenBoard(i + 1) = RightLoadScreenBoard(i)
                            RightLoadsPerBoard(i + 1) = RightLoadsPerBoard(i) - LeftLoadsPerBoard(i)
                            RightLoadsPerBoard(i) = LeftLoadsPerBoard(i)
                            If RightLoadsPerBoard(MaxScreenCount + 1) <> 0 Then
                                MaxScreenCount += 1
                            End If
                        End If
                    Loop
                Next

            End If

            ' The clamp changes the shared Dist22 field, not a local copy.
            If Dist22 > 5.6 Then Dist22 = 5.6
            ' This is the constant speed that covers the forward distance with these loads, using
            ' the same 1.7 and 12 factors as the Distance formulas below, e.g. (30 - 4) * 12 / (12
            ' * 1.7) = 15.3 falls in the band below 16.
            AvgForwardSpeed = CSng((ForwardLoadDist - Dist22) * 12 / (NumForwardLoads * 1.7))
            Select Case AvgForwardSpeed
                Case Is < 10
                    For i = 2 To NumForwardLoads + 1
                        SpeedPerLoad(i) = 10
                    Next
                    Message = MLString.ml_string(942, "Too short or too many loads. Increase pattern length or reduce height.")
                Case Is < 11
                    For i = 2 To NumForwardLoads + 1
                        SpeedPerLoad(i) = 10
                    Next
                Case Is < 12
                    ' The limit is converted to Integer with the same half-to-even rounding as
                    ' Math.Round below, so the tiers meet without gap or overlap, e.g. 11 loads
                    ' give 0.75 * 12 = 9, so indices 2 to 9 get 10 and 10 to 12 get 14.
                    For i = 2 To 0.75 * (NumForwardLoads + 1)
                        SpeedPerLoad(i) = 10
                    Next
                    For i = Math.Round(0.75 * (NumForwardLoads + 1)) + 1 To NumForwardLoads + 1
                        SpeedPerLoad(i) = 14
                    Next
                Case Is < 13
                    For i = 2 To 0.5 * (NumForwardLoads + 1)
                        SpeedPerLoad(i) = 10
                    Next
                    For i = Math.Round(0.5 * (NumForwardLoads + 1)) + 1 To NumForwardLoads + 1
                        SpeedPerLoad(i) = 14
                    Next
                Case Is < 14
                    For i = 2 To 0.25 * (NumForwardLoads + 1)
                        SpeedPerLoad(i) = 10
                    Next
                    For i = Math.Round(0.25 * (NumForwardLoads + 1)) + 1 To NumForwardLoads + 1
                        SpeedPerLoad(i) = 14
                    Next
                Case Is < 15
                    For i = 2 To 0.2 * (NumForwardLoads + 1)
                        SpeedPerLoad(i) = 10
                    Next
                    For i = Math.Round(0.2 * (NumForwardLoads + 1)) + 1 To 0.7 * (NumForwardLoads + 1)
                        SpeedPerLoad(i) = 14
                    Next
                    For i = Math.Round(0.7 * (NumForwardLoads + 1)) + 1 To NumForwardLoads + 1
                        SpeedPerLoad(i) = 18
                    Next
                Case Is < 16
                    For i = 2 To 0.2 * (NumForwardLoads + 1)
                        SpeedPerLoad(i) = 10
                    Next
                    For i = Math.Round(0.2 * (NumForwardLoads + 1)) + 1 To 0.5 * (NumForwardLoads + 1)
                        SpeedPerLoad(i) = 14
                    Next
                    For i = Math.Round(0.5 * (NumForwardLoads + 1)) + 1 To NumForwardLoads + 1
                        SpeedPerLoad(i) = 18
                    Next
                Case Is < 17
                    For i = 2 To 0.3 * (NumForwardLoads + 1)
                        SpeedPerLoad(i) = 14
                    Next
                    For i = Math.Round(0.3 * (NumForwardLoads + 1)) + 1 To NumForwardLoads + 1
                        SpeedPerLoad(i) = 18
                    Next
                Case Is < 18
                    For i = 2 To 0.2 * (NumForwardLoads + 1)
                        SpeedPerLoad(i) = 14
                    Next
                    For i = Math.Round(0.2 * (NumForwardLoads + 1)) + 1 To NumForwardLoads + 1
                        SpeedPerLoad(i) = 18
                    Next
                Case Is < 19
                    For i = 2 To 0.2 * (NumForwardLoads + 1)
                        SpeedPerLoad(i) = 14
                    Next
                    For i = Math.Round(0.2 * (NumForwardLoads + 1)) + 1 To 0.7 * (NumForwardLoads + 1)
                        SpeedPerLoad(i) = 18
                    Next
                    For i = Math.Round(0.7 * (NumForwardLoads + 1)) + 1 To NumForwardLoads + 1
                        SpeedPerLoad(i) = 22
                    Next
                Case Is < 20
                    For i = 2 To 0.2 * (NumForwardLoads + 1)
                        SpeedPerLoad(i) = 14
                    Next
                    For i = Math.Round(0.2 * (NumForwardLoads + 1)) + 1 To 0.5 * (NumForwardLoads + 1)
                        SpeedPerLoad(i) = 18
                    Next
                    For i = Math.Round(0.5 * (NumForwardLoads + 1)) + 1 To NumForwardLoads + 1
                        SpeedPerLoad(i) = 22
                    Next
                Case Is < 21
                    For i = 2 To 0.3 * (NumForwardLoads + 1)
                        SpeedPerLoad(i) = 18
                    Next
                    For i = Math.Round(0.3 * (NumForwardLoads + 1)) + 1 To NumForwardLoads + 1
                        SpeedPerLoad(i) = 22
                    Next
                Case Is < 22
                    For i = 2 To 0.2 * (NumForwardLoads + 1)
                        SpeedPerLoad(i) = 18
                    Next
                    For i = Math.Round(0.2 * (NumForwardLoads + 1)) + 1 To NumForwardLoads + 1
                        SpeedPerLoad(i) = 22
                    Next
                Case Is >= 22
                    For i = 2 To NumForwardLoads + 1
                        SpeedPerLoad(i) = 22
                    Next
                    Message = MLString.ml_string(943, "Too long or too few loads. Shorten pattern or increase buff height.")
            End Select


            ' Step 1 is the leading step: both boards set to 2 and the loads held back as
            ' Num22Forward.
            LeftLoad(1) = 2
            RightLoad(1) = 2
            NumLoads(1) = Num22Forward
            ' Step 1 runs at 14 only when StartHeightTrap is below 48 and the first forward tier
            ' is at least 14; otherwise it runs at 10.
            If StartHeightTrap < 48 And SpeedPerLoad(2) >= 14 Then
                Speed(1) = 14
            Else
                Speed(1) = 10
            End If
            If SpeedPerLoad(2) > Speed(1) + 8 Then
                ' A jump of more than 8 from step 1 is eased by 4, e.g. 10 followed by 22 becomes
                ' 10 followed by 18.
                SpeedPerLoad(2) -= 4
            End If
            ' Step 1 counts one load fewer than it holds, e.g. speed 10 with 5 loads gives 10 *
            ' 1.7 * 4 / 12 = 5.67.
            Distance(1) = Speed(1) * 1.7 * (NumLoads(1) - 1) / 12

            For i = 2 To MaxScreenCount
                LoadsPerBoard(i) = LeftLoadsPerBoard(i)
                ' Each step takes the larger of the two sides' counts; after the splitting above
                ' they match at most indices.
                If RightLoadsPerBoard(i) > LeftLoadsPerBoard(i) Then LoadsPerBoard(i) = RightLoadsPerBoard(i)
                LeftLoad(i) = LeftLoadScreenBoard(i)
                RightLoad(i) = RightLoadScreenBoard(i)
                NumLoads(i) = LoadsPerBoard(i)
                Speed(i) = SpeedPerLoad(i)
                ' Distances accumulate, so each entry is the end position of its step.
                Distance(i) = Distance(i - 1) + (Speed(i) * 1.7 * NumLoads(i)) / 12
            Next

            ' A closing step with no loads, speed 30 and distance DistBuff follows the last board
            ' step.
            LeftLoad(MaxScreenCount + 1) = 2
            RightLoad(MaxScreenCount + 1) = 2
            NumLoads(MaxScreenCount + 1) = 0
            Speed(MaxScreenCount + 1) = 30
            Distance(MaxScreenCount + 1) = DistBuff

            ' When the last step is slower than 18, an extra step at that speed plus 8 is placed
            ' halfway between ForwardLoadDist and DistBuff, and the closing step moves one index
            ' later, e.g. speed 14 with 54 and 80 gives 22 at 67.
            If Speed(MaxScreenCount) < 18 Then
                Speed(MaxScreenCount + 1) = Speed(MaxScreenCount) + 8
                Distance(MaxScreenCount + 1) = CInt((ForwardLoadDist + DistBuff) / 2)
                LeftLoad(MaxScreenCount + 2) = 2
                RightLoad(MaxScreenCount + 2) = 2
                NumLoads(MaxScreenCount + 2) = 0
                Speed(MaxScreenCount + 2) = 30
                Distance(MaxScreenCount + 2) = DistBuff
            End If
            Return Message

        Catch ex As Exception
            ' An out-of-range index becomes the slope warning.
            ' Any other exception returns its own message as the warning.
            If TypeOf ex Is IndexOutOfRangeException Then
                Message = MLString.ml_string(945, "Too much side-to-side slope. Please reduce.")
                Return Message
            End If
            Message = ex.Message

        End Try

        ' Reached only from the catch block for exceptions other than an out-of-range index, since
        ' the success path returns earlier.
        Return Message
    End Function
#End Region

End Class

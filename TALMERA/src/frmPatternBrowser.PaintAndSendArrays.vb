' Draws the loaded pattern onto the FpLane sheet as colored cells, and flattens its forward and
' reverse screens into fixed-size value arrays. DoPaint paints the same cells in layered passes. A
' later pass reads the colors an earlier pass left behind, so the passes must stay in their order.
' PopulatePatternArrays fills per-direction arrays of up to 15 screens from mPattern, then merges
' them into 30-entry arrays and, for start/stop values, into six 10-entry blocks. OpenPattern
' test-loads a file before it replaces mPattern, then refreshes the labels.
#Region "Imports"

Imports TALMERA.Jalmeria
#End Region

Partial Public Class frmPatternBrowser

    Inherits System.Windows.Forms.Form

#Region " Declarations "

#End Region

    ''' <summary>
    ''' Sheet rows run upward as the pattern advances: pattern row j sits on sheet row 59 - j, and
    ''' sheet columns 1 to 37 show columns 2 to 38 of mPattern.GetGraph.
    ''' </summary>
    Private Sub DoPaint()
        Dim i As Integer
        Dim j As Integer
        Dim GreenVal As Integer = 0
        Dim BlueVal As Integer = 0
        Dim RedVal As Integer = 255

        ' Background fill for sheet rows 59 down to 5 in columns 1 to 37. Rows past the travel
        ' keep this color, which has a green of 209.
        For Col = 1 To 55
            For Row = 1 To 37
                FpLane.ActiveSheet.Cells(60 - Col, Row).BackColor = Color.FromArgb(253, 209, 119)
            Next Row
        Next Col
        ' Pattern row i gets a ramp of 10 * i on two channels with blue held at 255. For example,
        ' row 1 (sheet row 59) gets (10,10,255) and row 20 gets (200,200,255). From row 26 on,
        ' both channels clamp to 255.
        For i = 1 To mPattern.Travel
            BlueVal = BlueVal + 10
            GreenVal = GreenVal + 10

            For j = 1 To 37
                ' The clamp sits inside the column loop, but the values are the same across the
                ' whole row.
                If BlueVal > 255 Then BlueVal = 255
                If GreenVal > 255 Then GreenVal = 255

                ' Color.FromArgb takes red, green and blue in that order. GreenVal becomes red,
                ' BlueVal becomes green and RedVal becomes blue, so the ramp runs from deep blue
                ' toward white.
                FpLane.ActiveSheet.Cells(60 - i, j).BackColor = Color.FromArgb(GreenVal, BlueVal, RedVal)
            Next j
        Next i

        ' _____________________

        For j = 0 To mPattern.Travel
            ' First graph pass: any cell whose code is 1, 2 or 3 becomes pure blue (0,0,255) as a
            ' marker. Its green of 0 sets it apart from every background cell (green 209) and
            ' every ramp cell (green at least 10). The next pass depends on that difference.
            For i = 2 To 38

                ' GetGraph takes the graph column first and the pattern row second. Codes other
                ' than 1, 2 and 3 leave the cell unchanged.
                Dim a = mPattern.GetGraph(i, j)

                Select Case a
                    Case 1

                        FpLane.ActiveSheet.Cells(59 - j, i - 1).BackColor = Color.FromArgb(0, 0, 255)

                    Case 2

                        FpLane.ActiveSheet.Cells(59 - j, i - 1).BackColor = Color.FromArgb(0, 0, 255)
                    Case 3

                        FpLane.ActiveSheet.Cells(59 - j, i - 1).BackColor = Color.FromArgb(0, 0, 255)
                End Select
            Next i
        Next j


        ' Second pass, column by column. It looks for the first pattern row j whose cell is a
        ' marker (green 0) while the cell one pattern row further is not. From there to Travel, it
        ' repaints the column with its own lighter ramp.
        For i = 2 To 38



            For j = 0 To mPattern.Travel
                ' These values are reset for every j, so each ramp starts fresh. Its first painted
                ' cell is (7,62,255).
                GreenVal = 0
                BlueVal = 55



                ' These reads see whatever the earlier passes left, including ramp cells this same
                ' loop painted at lower j.
                Dim R = FpLane.ActiveSheet.Cells(59 - j, i - 1).BackColor.R
                Dim G = FpLane.ActiveSheet.Cells(59 - j, i - 1).BackColor.G
                Dim B = FpLane.ActiveSheet.Cells(59 - j, i - 1).BackColor.B


                ' This is the cell one pattern row further on, at sheet row 58 - j. At j = Travel
                ' it reads the background row just past the travel.
                Dim R1 = FpLane.ActiveSheet.Cells(59 - j - 1, i - 1).BackColor.R
                Dim G1 = FpLane.ActiveSheet.Cells(59 - j - 1, i - 1).BackColor.G
                Dim B1 = FpLane.ActiveSheet.Cells(59 - j - 1, i - 1).BackColor.B

                ' Only green is tested. The ramp writes a green of at least 62 from row j through
                ' Travel, so no later j in the same column can match again, and each column gets
                ' at most one ramp. VB's And evaluates both sides, which is harmless for these
                ' comparisons.
                If G1 <> 0 And G = 0 Then

                    ' Worked steps: k = j gives (7,62,255) and k = j + 1 gives (14,69,255). Green
                    ' reaches the clamp at the 29th step (55 + 7 * 29 = 258), and red at the 37th
                    ' step (7 * 37 = 259).
                    For k = j To mPattern.Travel

                        GreenVal = GreenVal + 7
                        BlueVal = BlueVal + 7

                        If GreenVal > 255 Then GreenVal = 255
                        If BlueVal > 255 Then BlueVal = 255


                        ' The range includes row j itself. Marker cells inside the ramp are
                        ' repainted by the final pass.
                        FpLane.ActiveSheet.Cells(59 - k, i - 1).BackColor = Color.FromArgb(GreenVal, BlueVal, 255)

                    Next k

                End If

            Next j


        Next i

        ' Final graph pass. It paints each graph cell with the color for its code, overwriting
        ' both the markers and any ramp cell at the same spot. It must run after the second pass,
        ' because DarkTurquoise has a nonzero green and would hide code-1 cells from the green-0
        ' test.
        For j = 0 To mPattern.Travel
            For i = 2 To 38

                Dim a = mPattern.GetGraph(i, j)

                Select Case a
                    Case 1

                        FpLane.ActiveSheet.Cells(59 - j, i - 1).BackColor = Color.DarkTurquoise

                    Case 2

                        FpLane.ActiveSheet.Cells(59 - j, i - 1).BackColor = Color.MediumBlue
                    Case 3

                        FpLane.ActiveSheet.Cells(59 - j, i - 1).BackColor = Color.DarkBlue
                End Select
            Next i
        Next j

        ' Gray strip on sheet row 60, the row just below pattern row 0, across columns 0 to 38.
        For j = 0 To 38
            FpLane.ActiveSheet.Cells(60, j).BackColor = Color.Gray
        Next j

    End Sub

    ''' <summary>
    ''' Packs forward screen start/stop pairs into FStartStop: screen n writes Start - 2 at slot 2n
    ''' and Stop at slot 2n + 1. Once ScreensUsed screens are written, slots 2 * ScreensUsed to 29
    ''' are padded with 2 and FStartStop(29) is returned. For example, with 2 screens you get
    ''' [F0.Start-2, F0.Stop, F1.Start-2, F1.Stop, 2, 2, ...] and a return of 2. The count is
    ''' already 1 at the first test, so ScreensUsed of 0 or above 15 never matches and the method
    ''' falls through to Return 0.
    ''' </summary>
    Private Function ForwardStartStopDMValueArray(ByVal ScreensUsed As Integer) As Integer
        Dim i As Integer
        Dim DMValueCount As Integer = 0
        ' Clearing all 30 slots first means any pair that is never reached stays 0. That happens,
        ' for instance, when the Catch ends the work early.
        Array.Clear(FStartStop, 0, 30)

        Try
            ' Start is stored two lower than the screen's value, while Stop is stored unchanged.
            ' Every level keeps this same offset.
            FStartStop(0) = mPattern.Forwards(0).Start - 2
            FStartStop(1) = mPattern.Forwards(0).Stop
            DMValueCount = DMValueCount + 1

            ' This compare-then-pad block repeats at each of the fifteen nesting levels. A change
            ' to the offset, the padding value or the return must be made at every level.
            If DMValueCount = ScreensUsed Then

                ' For example, ScreensUsed = 3 pads slots 6 through 29.
                For i = DMValueCount * 2 To 29
                    FStartStop(i) = 2
                Next
                Return FStartStop(29)

            Else
                FStartStop(2) = mPattern.Forwards(1).Start - 2
                FStartStop(3) = mPattern.Forwards(1).Stop
                DMValueCount = DMValueCount + 1

                If DMValueCount = ScreensUsed Then

                    For i = DMValueCount * 2 To 29
                        FStartStop(i) = 2
                    Next
                    Return FStartStop(29)

                Else
                    FStartStop(4) = mPattern.Forwards(2).Start - 2
                    FStartStop(5) = mPattern.Forwards(2).Stop
                    DMValueCount = DMValueCount + 1

                    If DMValueCount = ScreensUsed Then

                        For i = DMValueCount * 2 To 29
                            FStartStop(i) = 2
                        Next
                        Return FStartStop(29)

                    Else
                        FStartStop(6) = mPattern.Forwards(3).Start - 2
                        FStartStop(7) = mPattern.Forwards(3).Stop
                        DMValueCount = DMValueCount + 1

                        If DMValueCount = ScreensUsed Then

                            For i = DMValueCount * 2 To 29
                                FStartStop(i) = 2
                            Next
                            Return FStartStop(29)

                        Else
                            FStartStop(8) = mPattern.Forwards(4).Start - 2
                            FStartStop(9) = mPattern.Forwards(4).Stop
                            DMValueCount = DMValueCount + 1

                            If DMValueCount = ScreensUsed Then

                                For i = DMValueCount * 2 To 29
                                    FStartStop(i) = 2
                                Next
                                Return FStartStop(29)

                            Else
                                FStartStop(10) = mPattern.Forwards(5).Start - 2
                                FStartStop(11) = mPattern.Forwards(5).Stop
                                DMValueCount = DMValueCount + 1

                                If DMValueCount = ScreensUsed Then

                                    For i = DMValueCount * 2 To 29
                                        FStartStop(i) = 2
                                    Next
                                    Return FStartStop(29)

                                Else
                                    FStartStop(12) = mPattern.Forwards(6).Start - 2
                                    FStartStop(13) = mPattern.Forwards(6).Stop
                                    DMValueCount = DMValueCount + 1

                                    If DMValueCount = ScreensUsed Then

                                        For i = DMValueCount * 2 To 29
                                            FStartStop(i) = 2
                                        Next
                                        Return FStartStop(29)

                                    Else
                                        FStartStop(14) = mPattern.Forwards(7).Start - 2
                                        FStartStop(15) = mPattern.Forwards(7).Stop
                                        DMValueCount = DMValueCount + 1

                                        If DMValueCount = ScreensUsed Then

                                            For i = DMValueCount * 2 To 29
                                                FStartStop(i) = 2
                                            Next
                                            Return FStartStop(29)

                                        Else
                                            FStartStop(16) = mPattern.Forwards(8).Start - 2
                                            FStartStop(17) = mPattern.Forwards(8).Stop
                                            DMValueCount = DMValueCount + 1

                                            If DMValueCount = ScreensUsed Then

                                                For i = DMValueCount * 2 To 29
                                                    FStartStop(i) = 2
                                                Next
                                                Return FStartStop(29)

                                            Else
                                                FStartStop(18) = mPattern.Forwards(9).Start - 2
                                                FStartStop(19) = mPattern.Forwards(9).Stop
                                                DMValueCount = DMValueCount + 1

                                                If DMValueCount = ScreensUsed Then

                                                    For i = DMValueCount * 2 To 29
                                                        FStartStop(i) = 2
                                                    Next
                                                    Return FStartStop(29)

                                                Else
                                                    FStartStop(20) = mPattern.Forwards(10).Start - 2
                                                    FStartStop(21) = mPattern.Forwards(10).Stop
                                                    DMValueCount = DMValueCount + 1

                                                    If DMValueCount = ScreensUsed Then

                                                        For i = DMValueCount * 2 To 29
                                                            FStartStop(i) = 2
                                                        Next
                                                        Return FStartStop(29)

                                                    Else
                                                        FStartStop(22) = mPattern.Forwards(11).Start - 2
                                                        FStartStop(23) = mPattern.Forwards(11).Stop
                                                        DMValueCount = DMValueCount + 1

                                                        If DMValueCount = ScreensUsed Then

                                                            For i = DMValueCount * 2 To 29
                                                                FStartStop(i) = 2
                                                            Next
                                                            Return FStartStop(29)

                                                        Else
                                                            FStartStop(24) = mPattern.Forwards(12).Start - 2
                                                            FStartStop(25) = mPattern.Forwards(12).Stop
                                                            DMValueCount = DMValueCount + 1

                                                            If DMValueCount = ScreensUsed Then

                                                                For i = DMValueCount * 2 To 29
                                                                    FStartStop(i) = 2
                                                                Next
                                                                Return FStartStop(29)

                                                            Else
                                                                FStartStop(26) = mPattern.Forwards(13).Start - 2
                                                                FStartStop(27) = mPattern.Forwards(13).Stop
                                                                DMValueCount = DMValueCount + 1

                                                                If DMValueCount = ScreensUsed Then

                                                                    For i = DMValueCount * 2 To 29
                                                                        FStartStop(i) = 2
                                                                    Next
                                                                    Return FStartStop(29)

                                                                Else
                                                                    ' The fifteenth pair fills slots 28 and 29, so this
                                                                    ' level has no padding loop. It returns
                                                                    ' Forwards(14).Stop.
                                                                    FStartStop(28) = mPattern.Forwards(14).Start - 2
                                                                    FStartStop(29) = mPattern.Forwards(14).Stop
                                                                    DMValueCount = DMValueCount + 1

                                                                    If DMValueCount = ScreensUsed Then
                                                                        Return FStartStop(29)

                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
        ' Reached when ScreensUsed never matched the running count, or when an exception was
        ' swallowed. FStartStop keeps whatever pairs were written before that point.
        Return 0
    End Function

    ''' <summary>
    ''' Mirror of the forward version over mPattern.Reverses into RStartStop. It uses the same Start
    ''' - 2 offset, padding with 2, return of slot 29 and fallback to 0.
    ''' </summary>
    Private Function ReverseStartStopDMValueArray(ByVal ScreensUsed As Integer) As Integer
        Dim i As Integer
        Dim DMValueCount As Integer = 0
        ' As on the forward side, pairs that are never reached stay 0 after this clear.
        Array.Clear(RStartStop, 0, 30)

        Try
            RStartStop(0) = mPattern.Reverses(0).Start - 2
            RStartStop(1) = mPattern.Reverses(0).Stop
            DMValueCount = DMValueCount + 1

            If DMValueCount = ScreensUsed Then

                For i = DMValueCount * 2 To 29
                    RStartStop(i) = 2
                Next
                Return RStartStop(29)

            Else
                RStartStop(2) = mPattern.Reverses(1).Start - 2
                RStartStop(3) = mPattern.Reverses(1).Stop
                DMValueCount = DMValueCount + 1

                If DMValueCount = ScreensUsed Then

                    For i = DMValueCount * 2 To 29
                        RStartStop(i) = 2
                    Next
                    Return RStartStop(29)

                Else
                    RStartStop(4) = mPattern.Reverses(2).Start - 2
                    RStartStop(5) = mPattern.Reverses(2).Stop
                    DMValueCount = DMValueCount + 1

                    If DMValueCount = ScreensUsed Then

                        For i = DMValueCount * 2 To 29
                            RStartStop(i) = 2
                        Next
                        Return RStartStop(29)

                    Else
                        RStartStop(6) = mPattern.Reverses(3).Start - 2
                        RStartStop(7) = mPattern.Reverses(3).Stop
                        DMValueCount = DMValueCount + 1

                        If DMValueCount = ScreensUsed Then

                            For i = DMValueCount * 2 To 29
                                RStartStop(i) = 2
                            Next
                            Return RStartStop(29)

                        Else
                            RStartStop(8) = mPattern.Reverses(4).Start - 2
                            RStartStop(9) = mPattern.Reverses(4).Stop
                            DMValueCount = DMValueCount + 1

                            If DMValueCount = ScreensUsed Then

                                For i = DMValueCount * 2 To 29
                                    RStartStop(i) = 2
                                Next
                                Return RStartStop(29)

                            Else
                                RStartStop(10) = mPattern.Reverses(5).Start - 2
                                RStartStop(11) = mPattern.Reverses(5).Stop
                                DMValueCount = DMValueCount + 1

                                If DMValueCount = ScreensUsed Then

                                    For i = DMValueCount * 2 To 29
                                        RStartStop(i) = 2
                                    Next
                                    Return RStartStop(29)

                                Else
                                    RStartStop(12) = mPattern.Reverses(6).Start - 2
                                    RStartStop(13) = mPattern.Reverses(6).Stop
                                    DMValueCount = DMValueCount + 1

                                    If DMValueCount = ScreensUsed Then

                                        For i = DMValueCount * 2 To 29
                                            RStartStop(i) = 2
                                        Next
                                        Return RStartStop(29)

                                    Else
                                        RStartStop(14) = mPattern.Reverses(7).Start - 2
                                        RStartStop(15) = mPattern.Reverses(7).Stop
                                        DMValueCount = DMValueCount + 1

                                        If DMValueCount = ScreensUsed Then

                                            For i = DMValueCount * 2 To 29
                                                RStartStop(i) = 2
                                            Next
                                            Return RStartStop(29)

                                        Else
                                            RStartStop(16) = mPattern.Reverses(8).Start - 2
                                            RStartStop(17) = mPattern.Reverses(8).Stop
                                            DMValueCount = DMValueCount + 1

                                            If DMValueCount = ScreensUsed Then

                                                For i = DMValueCount * 2 To 29
                                                    RStartStop(i) = 2
                                                Next
                                                Return RStartStop(29)

                                            Else
                                                RStartStop(18) = mPattern.Reverses(9).Start - 2
                                                RStartStop(19) = mPattern.Reverses(9).Stop
                                                DMValueCount = DMValueCount + 1

                                                If DMValueCount = ScreensUsed Then

                                                    For i = DMValueCount * 2 To 29
                                                        RStartStop(i) = 2
                                                    Next
                                                    Return RStartStop(29)

                                                Else
                                                    RStartStop(20) = mPattern.Reverses(10).Start - 2
                                                    RStartStop(21) = mPattern.Reverses(10).Stop
                                                    DMValueCount = DMValueCount + 1

                                                    If DMValueCount = ScreensUsed Then

                                                        For i = DMValueCount * 2 To 29
                                                            RStartStop(i) = 2
                                                        Next
                                                        Return RStartStop(29)

                                                    Else
                                                        RStartStop(22) = mPattern.Reverses(11).Start - 2
                                                        RStartStop(23) = mPattern.Reverses(11).Stop
                                                        DMValueCount = DMValueCount + 1

                                                        If DMValueCount = ScreensUsed Then

                                                            For i = DMValueCount * 2 To 29
                                                                RStartStop(i) = 2
                                                            Next
                                                            Return RStartStop(29)

                                                        Else
                                                            RStartStop(24) = mPattern.Reverses(12).Start - 2
                                                            RStartStop(25) = mPattern.Reverses(12).Stop
                                                            DMValueCount = DMValueCount + 1

                                                            If DMValueCount = ScreensUsed Then

                                                                For i = DMValueCount * 2 To 29
                                                                    RStartStop(i) = 2
                                                                Next
                                                                Return RStartStop(29)

                                                            Else
                                                                RStartStop(26) = mPattern.Reverses(13).Start - 2
                                                                RStartStop(27) = mPattern.Reverses(13).Stop
                                                                DMValueCount = DMValueCount + 1

                                                                If DMValueCount = ScreensUsed Then

                                                                    For i = DMValueCount * 2 To 29
                                                                        RStartStop(i) = 2
                                                                    Next
                                                                    Return RStartStop(29)

                                                                Else
                                                                    ' The fifteenth reverse pair fills the last two
                                                                    ' slots, so no padding follows.
                                                                    RStartStop(28) = mPattern.Reverses(14).Start - 2
                                                                    RStartStop(29) = mPattern.Reverses(14).Stop
                                                                    DMValueCount = DMValueCount + 1

                                                                    If DMValueCount = ScreensUsed Then
                                                                        Return RStartStop(29)

                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
        ' Reached when ScreensUsed never matched or a swallowed exception cut the work short.
        Return 0
    End Function

    ''' <summary>
    ''' Copies Loads from the first ScreensUsed forward screens into FLoads slots 0 onward, and
    ''' leaves the remaining slots up to 14 at 0. With ScreensUsed = 0 the Do loop never runs and
    ''' every slot stays 0.
    ''' </summary>
    Private Function ForwardLoadDMValueArray(ByVal ScreensUsed As Integer) As Integer
        Dim DMValueCount As Integer = 0
        Array.Clear(FLoads, 0, 15)

        Try
            ' The loop stops on equality, so ScreensUsed sets exactly how many screens are read.
            Do Until DMValueCount = ScreensUsed
                FLoads(DMValueCount) = mPattern.Forwards(DMValueCount).Loads
                DMValueCount = DMValueCount + 1
            Loop
            ' After Array.Clear these slots already hold 0. The Speed and EndFootage versions use
            ' this same padding loop with nonzero values.
            For i = DMValueCount To 14
                FLoads(i) = 0
            Next
            ' This is Forwards(14).Loads when all 15 screens are used, and 0 otherwise.
            Return FLoads(14)

        Catch ex As Exception

        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Same scheme as ForwardLoadDMValueArray, over mPattern.Reverses into RLoads, with unused
    ''' slots left at 0.
    ''' </summary>
    Private Function ReverseLoadDMValueArray(ByVal ScreensUsed As Integer) As Integer
        Dim DMValueCount As Integer = 0
        Array.Clear(RLoads, 0, 15)

        Try
            Do Until DMValueCount = ScreensUsed
                RLoads(DMValueCount) = mPattern.Reverses(DMValueCount).Loads
                DMValueCount = DMValueCount + 1
            Loop
            For i = DMValueCount To 14
                RLoads(i) = 0
            Next
            Return RLoads(14)

        Catch ex As Exception

        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Copies forward screen speeds into FSpeeds. Unused slots are padded with 10, so the return is
    ''' 10 unless all 15 screens are used.
    ''' </summary>
    Private Function ForwardSpeedDMValueArray(ByVal ScreensUsed As Integer) As Integer
        Dim DMValueCount As Integer = 0
        Array.Clear(FSpeeds, 0, 15)

        Try
            Do Until DMValueCount = ScreensUsed
                FSpeeds(DMValueCount) = mPattern.Forwards(DMValueCount).Speed
                DMValueCount = DMValueCount + 1
            Loop
            ' Pad value 10 differs from the 0 that Array.Clear left behind.
            For i = DMValueCount To 14
                FSpeeds(i) = 10
            Next
            Return FSpeeds(14)

        Catch ex As Exception

        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Reverse counterpart of ForwardSpeedDMValueArray, filling RSpeeds and padding unused slots
    ''' with 10.
    ''' </summary>
    Private Function ReverseSpeedDMValueArray(ByVal ScreensUsed As Integer) As Integer
        Dim DMValueCount As Integer = 0
        Array.Clear(RSpeeds, 0, 15)

        Try
            Do Until DMValueCount = ScreensUsed
                RSpeeds(DMValueCount) = mPattern.Reverses(DMValueCount).Speed
                DMValueCount = DMValueCount + 1
            Loop
            For i = DMValueCount To 14
                RSpeeds(i) = 10
            Next
            Return RSpeeds(14)

        Catch ex As Exception

        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Copies forward screen end footages into FEndFootage. When mMath is not English each value is
    ''' multiplied by ten, so 12 becomes 120. Unused slots get the pattern's Travel at the same
    ''' scale. For example, 3 English screens with Travel 40 leave slots 3 to 14 at 40.
    ''' </summary>
    Private Function ForwardEndFootageDMValueArray(ByVal ScreensUsed As Integer) As Integer
        Dim DMValueCount As Integer = 0
        Array.Clear(FEndFootage, 0, 15)

        Try
            Do Until DMValueCount = ScreensUsed
                ' The unit check runs for every screen, so mMath must be set before this method is
                ' called.
                If mMath = MathType.English Then
                    FEndFootage(DMValueCount) = mPattern.Forwards(DMValueCount).EndFootage
                Else
                    FEndFootage(DMValueCount) = mPattern.Forwards(DMValueCount).EndFootage * 10
                End If
                DMValueCount = DMValueCount + 1
            Loop
            For i = DMValueCount To 14
                If mMath = MathType.English Then
                    FEndFootage(i) = mPattern.Travel
                Else
                    FEndFootage(i) = mPattern.Travel * 10
                End If

            Next
            Return FEndFootage(14)

        Catch ex As Exception

        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Reverse counterpart with the same scaling by ten when mMath is not English. Unlike the
    ''' forward side, it pads unused slots with 0 rather than Travel.
    ''' </summary>
    Private Function ReverseEndFootageDMValueArray(ByVal ScreensUsed As Integer) As Integer
        Dim DMValueCount As Integer = 0
        Array.Clear(REndFootage, 0, 15)

        Try
            Do Until DMValueCount = ScreensUsed
                If mMath = MathType.English Then
                    REndFootage(DMValueCount) = mPattern.Reverses(DMValueCount).EndFootage
                Else
                    REndFootage(DMValueCount) = mPattern.Reverses(DMValueCount).EndFootage * 10
                End If
                DMValueCount = DMValueCount + 1
            Loop
            For i = DMValueCount To 14
                REndFootage(i) = 0
            Next
            Return REndFootage(14)

        Catch ex As Exception

        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Builds the combined Loads array: forward slots 0 to 14, then reverse slots 15 to 29. For
    ''' example, reverse screen index 2 lands at Loads(17). FLoads and RLoads must be filled first.
    ''' </summary>
    Private Sub AddLoadArrays()
        Dim i As Integer
        For i = 0 To 14
            Loads(i) = FLoads(i)
        Next
        For i = 15 To 29
            Loads(i) = RLoads(i - 15)
        Next
    End Sub

    ''' <summary>
    ''' Same layout for Speeds: forward values at 0 to 14, reverse values at 15 to 29.
    ''' </summary>
    Private Sub AddSpeedArrays()
        Dim i As Integer
        For i = 0 To 14
            Speeds(i) = FSpeeds(i)
        Next
        For i = 15 To 29
            Speeds(i) = RSpeeds(i - 15)
        Next
    End Sub

    ''' <summary>
    ''' Same layout for EndFootage. The reverse half carries that side's 0 padding, while the
    ''' forward half carries the Travel padding.
    ''' </summary>
    Private Sub AddEndFootageArrays()
        Dim i As Integer
        For i = 0 To 14
            EndFootage(i) = FEndFootage(i)
        Next
        For i = 15 To 29
            EndFootage(i) = REndFootage(i - 15)
        Next
    End Sub

    ''' <summary>
    ''' Splits the 30 forward and 30 reverse start/stop values into six 10-value blocks of five
    ''' screens each. The _1F, _2F and _3F blocks take FStartStop 0 to 9, 10 to 19 and 20 to 29. For
    ''' example, forward screen index 5 (FStartStop 10 and 11) lands in StartStopCPM2A_2F(0) and
    ''' (1).
    ''' </summary>
    Private Sub AddStartStopArrays()
        Dim i As Integer
        For i = 0 To 59
            If i >= 0 And i <= 9 Then
                StartStopCPM2A_1F(i) = FStartStop(i)
            End If
            If i >= 10 And i <= 19 Then
                StartStopCPM2A_2F(i - 10) = FStartStop(i)
            End If

            If i >= 20 And i <= 29 Then
                StartStopCPM2A_3F(i - 20) = FStartStop(i)
            End If
            ' For the reverse side, i - 30 maps the loop's 30 to 59 onto RStartStop 0 to 29.
            ' Subtracting 30, 40 or 50 picks the slot inside each block.
            If i >= 30 And i <= 39 Then
                StartStopCPM2A_1R(i - 30) = RStartStop(i - 30)
            End If
            If i >= 40 And i <= 49 Then
                StartStopCPM2A_2R(i - 40) = RStartStop(i - 30)
            End If
            If i >= 50 And i <= 59 Then
                StartStopCPM2A_3R(i - 50) = RStartStop(i - 30)
            End If
        Next
    End Sub
    ''' <summary>
    ''' The screen counts come straight from the collections. The eight per-direction fills run
    ''' first, and the four merges then copy from their results.
    ''' </summary>
    Private Sub PopulatePatternArrays()

        Dim ForwardScreens As Integer = mPattern.Forwards.Count
        Dim ReverseScreens As Integer = mPattern.Reverses.Count
        ForwardStartStopDMValueArray(ForwardScreens)
        ReverseStartStopDMValueArray(ReverseScreens)
        ForwardLoadDMValueArray(ForwardScreens)
        ReverseLoadDMValueArray(ReverseScreens)
        ForwardSpeedDMValueArray(ForwardScreens)
        ReverseSpeedDMValueArray(ReverseScreens)
        ForwardEndFootageDMValueArray(ForwardScreens)
        ReverseEndFootageDMValueArray(ReverseScreens)

        ' The merges must follow the fills above, since they only copy whatever the F and R arrays
        ' hold at this point.
        AddStartStopArrays()
        AddLoadArrays()
        AddSpeedArrays()
        AddEndFootageArrays()
    End Sub
    ''' <summary>
    ''' Test-loads the file before touching mPattern. A bad file therefore leaves the current
    ''' pattern, PatternPath and labels as they were.
    ''' </summary>
    Private Sub OpenPattern()
        ' Throwaway Pattern used only to check that the file opens.
        Dim tPattern = New Jalmeria.Pattern(mMath)

        Try

            ' The path is Patterns at L.SelectedIndex. PatternPath is set only after the open
            ' succeeds.
            tPattern.OpenPattern(Patterns(L.SelectedIndex))
            PatternPath = Patterns(L.SelectedIndex)

        Catch ex As Exception
            ' Any exception from the test open shows this balloon and ends the method before
            ' mPattern is replaced.
            doBalloon(MLString.ml_string(1482, "Invalid Pattern File"), 3)
            Exit Sub
        End Try

        ' The file is opened a second time into the pattern the form keeps. This open sits outside
        ' the Try, so an exception here reaches the caller.
        mPattern = New Jalmeria.Pattern(mMath)
        mPattern.OpenPattern(PatternPath)

        ' Travel is appended as-is, without number formatting.
        lblPatternDistance.Text = String.Concat(MLString.ml_string(913, "Pattern Distance: "), mPattern.Travel)
        lblSelectedPattern.Text = mPattern.Pattern


        ' Oil totals are formatted to two decimals. The total label sums both directions, so 12.3
        ' forward and 10.5 reverse show as 22.80.
        lblForwardOil.Text = String.Concat(MLString.ml_string(914, "Forward Oil: "), FormatNumber(mPattern.TotalOil(Direction.Forward), 2).ToString, " mL")
        lblReverseOil.Text = String.Concat(MLString.ml_string(915, "Reverse Oil: "), FormatNumber(mPattern.TotalOil(Direction.Reverse), 2).ToString, " mL")
        lblTotalOil.Text = String.Concat(MLString.ml_string(916, "Total Oil: "), FormatNumber(mPattern.TotalOil(Direction.Forward) + mPattern.TotalOil(Direction.Reverse), 2).ToString, " mL")

        ' Ratios runs only after a successful open, so it works with the newly loaded mPattern.
        Ratios()

    End Sub


End Class

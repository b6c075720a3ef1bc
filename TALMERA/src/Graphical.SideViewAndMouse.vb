' Handles mouse work and painting for two picture boxes: PB, whose length line, two-to-two marker
' and four points can be grabbed, and PBSide, a side view drawn from mTwoVolume, AreaPoints and
' BuffPoints. Horizontally one unit is 11.66 pixels from x = 20; on PBSide one unit of height is 2
' pixels above the baseline y = 170. Each MouseDown handler hit-tests the pointer and sets one
' drag flag (mMoveLength, mMoveTwo, mMovePoint, mMoveTwoVolume or mMoveVolumePoint); for a
' PictureBox sender it also clears mStack and disables cmdUndo. PBSide_MouseMove reshapes the side
' view while keeping its heights ordered, and each MouseUp clears the flags and calls
' DoCalculations. BtnUndo_Click reverses one step of the adjustment chosen in drpAdjustments,
' using the per-adjustment counts in mClickCount.
Imports TALMERA.CommonData
Partial Public Class Graphical
    Inherits System.Windows.Forms.Form

    'For Undo
    Private Sub PB_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB.MouseDown
        ' Only presses inside the drawing area (x 20 to 719, y 5 to 237) are tested. (e.X - 20) *
        ' 0.0857 turns pixels back into units, since 0.0857 is about 1/11.66. The branches are
        ' tried in order, so the length line wins over the two-to-two marker, and both win over
        ' the points.
        If e.Y >= 5 And e.Y < 238 And e.X > 19 And e.X < (20 + 700) Then
            ' Example: e.X = 137 gives 117 * 0.0857 = 10.03, which rounds to 10. With mLength =
            ' 10, any x from about 131 to 142 grabs the length line.
            If Math.Round((e.X - 20) * 0.0857, 0) = mLength Then
                'This is the line that moves the length
                mMoveLength = True
                ' The undo history in mStack is dropped and cmdUndo disabled only when sender is a
                ' PictureBox; any other sender object skips this step.
                If TypeOf sender Is PictureBox Then
                    cmdUndo.Enabled = False
                    mStack.Clear()
                End If
            ElseIf e.Y >= 11 And e.Y < 232 And Math.Round((e.X - 20) * 0.0857, 1) >= mTwoToTwo And Math.Round((e.X - 20) * 0.0857, 1) <= (mTwoToTwo + 0.1D) Then
                ' The marker is compared at one decimal, so the hit band is narrow. With mTwoToTwo
                ' = 5 the rounded value must be 5.0 or 5.1, meaning unrounded 4.95 to about 5.15,
                ' which is roughly x 78 to 80, and only for y 11 to 231.
                mMoveTwo = True
                If TypeOf sender Is PictureBox Then
                    cmdUndo.Enabled = False
                    mStack.Clear()
                End If
            ElseIf e.Y >= (points(0).Y - 2) And e.Y <= (points(0).Y + 7) And e.X >= (points(0).X - 2) And e.X <= (points(0).X + 7) Then
                ' Each point's hit box runs from 2 pixels before to 7 pixels after points(i) on
                ' both axes, so it lies mostly below and right of the point. Where boxes overlap,
                ' the lowest index wins.
                mMovePoint = 0
                If TypeOf sender Is PictureBox Then
                    cmdUndo.Enabled = False
                    mStack.Clear()
                End If
            ElseIf e.Y >= (points(1).Y - 2) And e.Y <= (points(1).Y + 7) And e.X >= (points(1).X - 2) And e.X <= (points(1).X + 7) Then
                mMovePoint = 1
                If TypeOf sender Is PictureBox Then
                    cmdUndo.Enabled = False
                    mStack.Clear()
                End If
            ElseIf e.Y >= (points(2).Y - 2) And e.Y <= (points(2).Y + 7) And e.X >= (points(2).X - 2) And e.X <= (points(2).X + 7) Then
                mMovePoint = 2
                If TypeOf sender Is PictureBox Then
                    cmdUndo.Enabled = False
                    mStack.Clear()
                End If
            ElseIf e.Y >= (points(3).Y - 2) And e.Y <= (points(3).Y + 7) And e.X >= (points(3).X - 2) And e.X <= (points(3).X + 7) Then
                mMovePoint = 3
                If TypeOf sender Is PictureBox Then
                    cmdUndo.Enabled = False
                    mStack.Clear()
                End If
            End If
        End If

    End Sub

    Private Sub PB_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB.MouseUp
        ' Clearing all three flags (mMovePoint = -1 means no point) stops further moves, and
        ' DoCalculations then runs once on the final geometry.
        Cursor = System.Windows.Forms.Cursors.Arrow
        mMoveLength = False
        mMoveTwo = False
        mMovePoint = -1
        DoCalculations()
    End Sub
    Private Sub PBSide_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PBSide.Paint
        Dim g As Graphics = e.Graphics
        Dim r As New Rectangle(20, 170, 700, 10)
        Dim r1 As New Rectangle(20, 176, 695, 6)
        ' Every paint re-centres the handle horizontally over the salmon block and resets its size
        ' to 7; only its Y is kept. Example: mTwoToTwo = 10 gives a block width of CInt(116.6) =
        ' 117 and a handle X of 18 + CInt(58.3) = 76.
        mTwoVolume = New Rectangle(18 + CInt(mTwoToTwo * 11.66 / 2), mTwoVolume.Y, 7, 7)
        Dim r2 As New Rectangle(20, (mTwoVolume.Y + 2), CInt(mTwoToTwo * 11.66), 168 - mTwoVolume.Y)

        ' AreaPoints(0) and (3) are pinned to the right edge of the salmon block, from the block's
        ' top down to the baseline 170, so the crimson polygon starts where the block ends.
        AreaPoints(0) = New PointF(CInt(mTwoToTwo * 11.66) + 20, r2.Y)
        AreaPoints(3) = New PointF(CInt(mTwoToTwo * 11.66) + 20, 170)
        g.DrawRectangle(Pens.Black, r)
        g.FillRectangle(Brushes.Tan, r)
        ' Ticks sit at 20 + n * 11.66 for n = 5, 15, 25, 35, 45 and 55 (78.3 to 661.3, truncated).
        g.DrawLine(Pens.Black, 78, 170, 78, 181)
        g.DrawLine(Pens.Black, 195, 170, 195, 181)
        g.DrawLine(Pens.Black, 312, 170, 312, 181)
        g.DrawLine(Pens.Black, 428, 170, 428, 181)
        g.DrawLine(Pens.Black, 545, 170, 545, 181)
        g.DrawLine(Pens.Black, 662, 170, 662, 181)
        g.DrawRectangle(Pens.Black, r1)
        g.FillRectangle(Brushes.Green, mTwoVolume)
        g.FillRectangle(Brushes.LightGray, r1)
        g.FillRectangle(Brushes.Salmon, r2)
        g.FillPolygon(Brushes.Crimson, AreaPoints)
        g.FillPolygon(Brushes.LightBlue, BuffPoints)
        g.FillRectangle(Brushes.Green, New RectangleF(AreaPoints(1).X - 3, AreaPoints(1).Y - 3, 7, 7))
        g.FillRectangle(Brushes.Green, New RectangleF(BuffPoints(1).X - 3, BuffPoints(1).Y - 3, 7, 7))
        g.FillRectangle(Brushes.Black, New Rectangle(16, 170, 5, 11))
        Using p As New Pen(Color.Black, 2)
            ' The vertical axis runs from y = 170 up to 10 with a tick every 20 pixels, which at 2
            ' pixels per unit is every 10 units, up to 80.
            g.DrawLine(p, 19, 10, 19, 170)
            g.DrawLine(p, 14, 170, 19, 170)
            g.DrawLine(p, 14, 150, 19, 150)
            g.DrawLine(p, 14, 130, 19, 130)
            g.DrawLine(p, 14, 110, 19, 110)
            g.DrawLine(p, 14, 90, 19, 90)
            g.DrawLine(p, 14, 70, 19, 70)
            g.DrawLine(p, 14, 50, 19, 50)
            g.DrawLine(p, 14, 30, 19, 30)
            g.DrawLine(p, 14, 10, 19, 10)
        End Using
        g.DrawLine(Pens.Black, 20, 170, 720, 170)
        g.DrawLine(Pens.Black, 20, 176, 715, 176)
        g.DrawLine(Pens.Black, 20, 176, 20, 182)
        Using f As New Font("Arial", 8, FontStyle.Bold)
            ' Each label turns height back into units as (baseline - Y) / 2; for example,
            ' mTwoVolume.Top = 110 gives (170 - 110) / 2 = 30. The two point labels use 172
            ' instead of 170.
            g.DrawString(Math.Round((170 - mTwoVolume.Top) / 2, 0).ToString, f, Brushes.Blue, mTwoVolume.X - 3, mTwoVolume.Y - 12)
            g.DrawString(Math.Round((172 - AreaPoints(1).Y) / 2, 0).ToString, f, Brushes.Blue, AreaPoints(1).X - 5, AreaPoints(1).Y - 15)
            g.DrawString(Math.Round((172 - BuffPoints(1).Y) / 2, 0).ToString, f, Brushes.Blue, BuffPoints(1).X - 5, BuffPoints(1).Y - 15)
        End Using

        ' The salmon block and polygons drawn earlier overlap the handle, so filling it again last
        ' keeps it visible.
        g.FillRectangle(Brushes.Green, mTwoVolume)
    End Sub
    Private Sub PBSide_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PBSide.MouseDown
        ' Only the left button starts a side-view drag. Hit boxes are ±3 pixels around the
        ' handle's top-left corner, around AreaPoints(1) and around BuffPoints(1); the first match
        ' in this order wins.
        If e.Button.Equals(Windows.Forms.MouseButtons.Left) Then
            If e.X >= (mTwoVolume.X - 3) And e.X <= (mTwoVolume.X + 3) And e.Y >= (mTwoVolume.Y - 3) And e.Y <= (mTwoVolume.Y + 3) Then
                mMoveTwoVolume = True
                If TypeOf sender Is PictureBox Then
                    cmdUndo.Enabled = False
                    mStack.Clear()
                End If
            ElseIf e.X >= (AreaPoints(1).X - 3) And e.X <= (AreaPoints(1).X + 3) And e.Y >= (AreaPoints(1).Y - 3) And e.Y <= (AreaPoints(1).Y + 3) Then
                ' Index 2 makes PBSide_MouseMove move AreaPoints(1) vertically only; index 4 does
                ' the same for BuffPoints(1).
                mMoveVolumePoint = 2
                If TypeOf sender Is PictureBox Then
                    cmdUndo.Enabled = False
                    mStack.Clear()
                End If
            ElseIf e.X >= (BuffPoints(1).X - 3) And e.X <= (BuffPoints(1).X + 3) And e.Y >= (BuffPoints(1).Y - 3) And e.Y <= (BuffPoints(1).Y + 3) Then
                mMoveVolumePoint = 4
                If TypeOf sender Is PictureBox Then
                    cmdUndo.Enabled = False
                    mStack.Clear()
                End If
            End If
        End If
    End Sub
    Private Sub PBSide_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PBSide.MouseMove
        ' With no drag in progress only the cursor changes, to SizeNS over any draggable point.
        ' VB's And binds tighter than Or, so each line of the condition is one ±3 pixel box.
        If mMoveTwoVolume = False And mMoveVolumePoint = -1 Then
            If (e.X >= (mTwoVolume.X - 3) And e.X <= (mTwoVolume.X + 3) And e.Y >= (mTwoVolume.Y - 3) And e.Y <= (mTwoVolume.Y + 3) Or _
              e.X >= (AreaPoints(2).X - 3) And e.X <= (AreaPoints(2).X + 3) And e.Y >= (AreaPoints(2).Y - 3) And e.Y <= (AreaPoints(2).Y + 3) Or _
              e.X >= (BuffPoints(2).X - 3) And e.X <= (BuffPoints(2).X + 3) And e.Y >= (BuffPoints(2).Y - 3) And e.Y <= (BuffPoints(2).Y + 3)) Then
                Cursor = Cursors.SizeNS
            ElseIf (e.X >= (AreaPoints(1).X - 3) And e.X <= (AreaPoints(1).X + 3) And e.Y >= (AreaPoints(1).Y - 3) And e.Y <= (AreaPoints(1).Y + 3) Or _
                   e.X >= (BuffPoints(1).X - 3) And e.X <= (BuffPoints(1).X + 3) And e.Y >= (BuffPoints(1).Y - 3) And e.Y <= (BuffPoints(1).Y + 3)) Then
                Cursor = Cursors.SizeNS
            Else
                Cursor = Cursors.Arrow
            End If
        ElseIf mMoveTwoVolume = True And e.Button.Equals(Windows.Forms.MouseButtons.Left) And e.Y <= 168 And e.Y >= 10 Then
            ' Drags the handle within y 10 to 168. A smaller Y is higher on screen, so the checks
            ' below cascade downward: AreaPoints(1) stays no higher than the handle, BuffPoints(0)
            ' no higher than AreaPoints(1), and BuffPoints(1) and (2) no higher than
            ' BuffPoints(0). Example: dragging to 120 with AreaPoints(1).Y = 100 pushes
            ' AreaPoints(1) to 123, and a BuffPoints(0) at 110 also goes to 123.
            mTwoVolume = New Rectangle(18 + CInt(mTwoToTwo * 11.66 / 2), e.Y, 5, 5)
            If mTwoVolume.Y > AreaPoints(1).Y Then AreaPoints(1).Y = mTwoVolume.Y + 3
            If AreaPoints(1).Y > BuffPoints(0).Y Then
                BuffPoints(0).Y = AreaPoints(1).Y
                BuffPoints(0).X = AreaPoints(1).X
            End If
            If BuffPoints(0).Y > BuffPoints(1).Y Then
                BuffPoints(1).Y = BuffPoints(0).Y
            End If
            If BuffPoints(0).Y > BuffPoints(2).Y Then
                BuffPoints(2).Y = BuffPoints(0).Y
            End If
        ElseIf mMoveVolumePoint = 1 And e.Button.Equals(Windows.Forms.MouseButtons.Left) And (e.X - 6) >= AreaPoints(0).X And (e.X + 6) <= AreaPoints(2).X And e.Y <= 168 And e.Y > mTwoVolume.Y Then
            ' Index 1 moves AreaPoints(1) freely. It stays at least 6 pixels inside
            ' AreaPoints(0).X and AreaPoints(2).X and below the handle; if it drops below
            ' BuffPoints(0), AreaPoints(2) and the buffer start follow its Y.
            AreaPoints(1) = New PointF(e.X, e.Y)
            If AreaPoints(1).Y > BuffPoints(0).Y Then
                BuffPoints(0).Y = AreaPoints(1).Y
                AreaPoints(2).Y = AreaPoints(1).Y
            End If
            If BuffPoints(0).Y > BuffPoints(1).Y Then
                BuffPoints(1).Y = BuffPoints(0).Y
            End If
            If BuffPoints(0).Y > BuffPoints(2).Y Then
                BuffPoints(2).Y = BuffPoints(0).Y
            End If
        ElseIf mMoveVolumePoint = 2 And e.Button.Equals(Windows.Forms.MouseButtons.Left) And e.Y <= 168 And e.Y >= AreaPoints(0).Y Then
            ' Index 2 moves AreaPoints(1) vertically only. AreaPoints(2) is pinned under it on the
            ' baseline, and BuffPoints(0) is placed on it, so the two polygons stay joined.
            AreaPoints(1) = New PointF(AreaPoints(1).X, e.Y)
            AreaPoints(2) = New PointF(AreaPoints(1).X, 170)
            BuffPoints(0) = New PointF(AreaPoints(1).X, e.Y)
            If BuffPoints(0).Y > BuffPoints(1).Y Then
                BuffPoints(1).Y = BuffPoints(0).Y
            End If
            If BuffPoints(0).Y > BuffPoints(2).Y Then
                BuffPoints(2).Y = BuffPoints(0).Y
            End If
        ElseIf mMoveVolumePoint = 3 And e.Button.Equals(Windows.Forms.MouseButtons.Left) And (e.X - 6) >= BuffPoints(0).X And (e.X + 6) <= BuffPoints(2).X And e.Y <= 168 And e.Y >= BuffPoints(0).Y Then
            ' Index 3 moves BuffPoints(1) freely between BuffPoints(0).X + 6 and BuffPoints(2).X -
            ' 6, no higher than BuffPoints(0), and pushes BuffPoints(2) down with it.
            BuffPoints(1) = New PointF(e.X, e.Y)
            If BuffPoints(1).Y > BuffPoints(2).Y Then
                BuffPoints(2).Y = BuffPoints(1).Y
            End If
        ElseIf mMoveVolumePoint = 4 And e.Button.Equals(Windows.Forms.MouseButtons.Left) And e.Y <= 168 And e.Y >= BuffPoints(0).Y Then
            ' Index 4 moves BuffPoints(1) vertically only, no higher than BuffPoints(0); no other
            ' point is pushed.
            BuffPoints(1) = New PointF(BuffPoints(1).X, e.Y)

        End If
        ' Refresh repaints at once on every move event, even when no branch changed anything.
        PBSide.Refresh()

    End Sub
    Private Sub PBSide_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PBSide.MouseUp
        ' Ends a side-view drag in the same way as PB_MouseUp.
        Me.Cursor = Cursors.Arrow
        mMoveTwoVolume = False
        mMoveVolumePoint = -1
        DoCalculations()
    End Sub
    Private Sub cmdCurrentGraph_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A non-empty string from DoCalculations marks the design as invalid; the user is told,
        ' but DoGraphs(True) still runs.
        If DoCalculations() <> "" Then
            MessageBox.Show(MLString.ml_string(933, "Current design is not valid, best approximation will be shown"), "TALMERA", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        DoGraphs(True)
    End Sub
    Private Sub PB_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB.MouseLeave
        ' Leaving the top view blanks both value labels with "-" and then recalculates from the
        ' current geometry.
        lblBoardVal.Text = "-"
        lblFeetVal.Text = "-"
        DoCalculations()
    End Sub
    Private Sub PBSide_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PBSide.MouseLeave
        DoCalculations()
    End Sub
    Private Sub Designer_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' The close is cancelled when CheckChanged returns False; mSender.PLC is closed only when
        ' the form really closes.
        e.Cancel = Not CheckChanged()
        If Not e.Cancel Then
            mSender.PLC.Close()
        End If

    End Sub

    Private Sub mSender_GotPattern(ByVal pattern As Jalmeria.Pattern) Handles mSender.GotPattern
        mPattern = pattern
    End Sub
    Private Sub BtnUndo_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Runs only while the selected adjustment's count in mClickCount is above zero, and lowers
        ' that count afterwards. DoCalculations and both repaints run even when there was nothing
        ' to undo.
        If mClickCount(drpAdjustments.SelectedIndex) > 0 Then
            Select Case drpAdjustments.SelectedIndex
                Case 0 'Board Length
                    mLength += 1
                    ' The buffer end points are re-placed from the length as x = CInt(mLength *
                    ' 11.66) + 20; for example, mLength 41 gives 478 + 20 = 498.
                    BuffPoints(1) = New PointF(CInt(mLength * 11.66) + 20, BuffPoints(1).Y)
                    BuffPoints(2) = New PointF(CInt(mLength * 11.66) + 20, BuffPoints(2).Y)
                Case 1 'Board length
                    mLength -= 1
                    BuffPoints(1) = New PointF(CInt(mLength * 11.66) + 20, BuffPoints(1).Y)
                    BuffPoints(2) = New PointF(CInt(mLength * 11.66) + 20, BuffPoints(2).Y)
                Case 2 '2"  - > 2'
                    ' Shifts points(2) and (3) one unit (11.66 pixels) right, and the area edge
                    ' and buffer start move with them.
                    points(2).X = points(2).X + 11.66 'Length of 1" box
                    points(3).X = points(3).X + 11.66 'Length of 1" box
                    AreaPoints(1) = New PointF(points(2).X, AreaPoints(1).Y)
                    AreaPoints(2) = New PointF(points(2).X, AreaPoints(2).Y)
                    BuffPoints(0) = New PointF(AreaPoints(2).X, BuffPoints(0).Y)
                    BuffPoints(3) = New PointF(AreaPoints(2).X, BuffPoints(3).Y)
                Case 3 '2" -> 1.5"
                    points(2).X = points(2).X - 11.66 'Length of 1" box
                    points(3).X = points(3).X - 11.66 'Length of 1" box
                    AreaPoints(1) = New PointF(points(2).X, AreaPoints(1).Y)
                    AreaPoints(2) = New PointF(points(2).X, AreaPoints(2).Y)
                    BuffPoints(0) = New PointF(AreaPoints(1).X, AreaPoints(1).Y)
                    BuffPoints(3) = New PointF(AreaPoints(2).X, AreaPoints(2).Y)
                    ' This case also lowers the buffer peak by 2.1 pixels, about one unit on the
                    ' 2-pixels-per-unit vertical scale.
                    BuffPoints(1) = New PointF(BuffPoints(1).X, BuffPoints(1).Y + 2.1)
                Case 4 'Delay
                    points(2).X = points(2).X - 11.66 'Length of 1" box
                    points(3).X = points(3).X - 11.66 'Length of 1" box
                    AreaPoints(1) = New PointF(points(2).X, AreaPoints(1).Y)
                    AreaPoints(2) = New PointF(points(2).X, AreaPoints(2).Y)
                    BuffPoints(0) = New PointF(AreaPoints(1).X, AreaPoints(1).Y)
                    BuffPoints(3) = New PointF(AreaPoints(2).X, AreaPoints(2).Y)
                Case 5 'Flange straight
                    ' The parity of the remaining count picks the pair: an even count moves
                    ' points(0) and (1) by 6 pixels, and an odd count moves points(2) and (3), so
                    ' successive undos alternate between the two ends.
                    If Not (IsOdd(mClickCount(5))) Then
                        points(0).Y -= 6
                        points(1).Y += 6
                    Else
                        points(2).Y -= 6
                        points(3).Y += 6
                    End If
                Case 6 'Flange Edge
                    ' Same parity rule as case 5, with the directions reversed.
                    If Not (IsOdd(mClickCount(6))) Then
                        points(0).Y += 6
                        points(1).Y -= 6
                    Else
                        points(2).Y += 6
                        points(3).Y -= 6
                    End If
                Case 7 'Two Flange Width
                    mTwoToTwo += 1
                    ' Widening by one unit moves points(0) and (1) 11.66 pixels right;
                    ' PBSide_Paint rebuilds the salmon block from mTwoToTwo.
                    points(0).X = points(0).X + 11.66 'Length of 1" box
                    points(1).X = points(1).X + 11.66 'Length of 1" box
                    AreaPoints(0) = New PointF(points(0).X, AreaPoints(1).Y)
                    AreaPoints(3) = New PointF(points(1).X, AreaPoints(2).Y)
                    BuffPoints(0) = New PointF(AreaPoints(1).X, AreaPoints(1).Y)
                    BuffPoints(3) = New PointF(AreaPoints(2).X, AreaPoints(2).Y)
            End Select
            mClickCount(drpAdjustments.SelectedIndex) -= 1
        End If
        DoCalculations()
        ' Invalidate only schedules the repaints, so both views redraw after DoCalculations has
        ' finished.
        PB.Invalidate()
        PBSide.Invalidate()
    End Sub
End Class

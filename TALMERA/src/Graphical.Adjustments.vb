' Applies a fixed set of pattern adjustments by replaying synthetic mouse drags through the form's
' own PB and PBSide mouse handlers, with "Do" as the sender, so each adjustment runs the same code
' path as a user dragging on the graph. Each applied adjustment pushes an integer code on mStack
' and raises a per-option counter in mClickCount. cmdUndo_Click pops the code, replays the
' opposite drag and lowers the counter, so Do and Undo have to stay mirror images case by case.
' The drop-down selection also sets the helper text in lblHelper. The remaining handlers react to
' mSender's download outcome by aborting mWait when it is set and then reporting the result.
Option Explicit On

Imports System.Threading

Partial Public Class Graphical
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Turns the selected adjustment index into a down, move, up, leave sequence. Graph X positions
    ''' are built as CInt(units * 11.66) + 20 at a fixed Y of 75, so one unit is about 11.66 pixels
    ''' to the right of a 20-pixel offset. For example, mLength = 40 gives CInt(466.4) + 20 = 486,
    ''' and the move to 39 gives CInt(454.74) + 20 = 475. The MouseUp is always sent at the mLength
    ''' position, not where the move ended.
    ''' </summary>
    Private Sub cmdDo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDo.Click
        Select Case drpAdjustments.SelectedIndex
            Case 0
                ' Option 0 grabs the graph at mLength and drags one unit left, to mLength - 1;
                ' undo code 0 drags one unit right again.
                PB_MouseDown("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mLength * 11.66) + 20, 75, 0))
                PB_MouseMove("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt((mLength - 1) * 11.66) + 20, 75, 0))
                PB_MouseUp("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mLength * 11.66) + 20, 75, 0))
                PB_MouseLeave("Do", New System.EventArgs)

                ' The pushed code is what cmdUndo_Click switches on, so it must match the undo
                ' case that reverses this exact drag.
                mStack.Push(0)
            Case 1
                ' Option 1 mirrors option 0: it drags one unit right from mLength, to mLength + 1.
                PB_MouseDown("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mLength * 11.66) + 20, 75, 0))
                PB_MouseMove("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt((mLength + 1) * 11.66) + 20, 75, 0))
                PB_MouseUp("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mLength * 11.66) + 20, 75, 0))
                PB_MouseLeave("Do", New System.EventArgs)

                mStack.Push(1)
            ' Options 2 and 7 run the same drag, one unit left from mTwoToTwo, and both push code
            ' 2. Undo therefore treats them alike and decrements mClickCount(2), while the counter
            ' raised below is the one for the selected index, 7 in the second case.
            Case 2, 7
                PB_MouseDown("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mTwoToTwo * 11.66) + 20, 75, 0))
                PB_MouseMove("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt((mTwoToTwo - 1) * 11.66) + 20, 75, 0))
                PB_MouseUp("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mLength * 11.66) + 20, 75, 0))
                PB_MouseLeave("Do", New System.EventArgs)

                mStack.Push(2)
            Case 3

                ' Option 3 first drags mTwoToTwo one unit right, then makes a second edit on the
                ' side picture box, starting at BuffPoints(1) and keeping its X unchanged.
                PB_MouseDown("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mTwoToTwo * 11.66) + 20, 75, 0))
                PB_MouseMove("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt((mTwoToTwo + 1) * 11.66) + 20, 75, 0))
                PB_MouseUp("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mLength * 11.66) + 20, 75, 0))
                PB_MouseLeave("Do", New System.EventArgs)

                PBSide_MouseDown("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, BuffPoints(1).X, BuffPoints(1).Y, 0))

                ' The upward step is chosen so that a positive Y lands on an even value: an odd Y
                ' such as 47 moves by 1 to 46, and an even Y such as 46 moves by 2 to 44.
                If BuffPoints(1).Y Mod 2 = 1 Then
                    PBSide_MouseMove("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, BuffPoints(1).X, BuffPoints(1).Y - 1, 0))
                Else
                    PBSide_MouseMove("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, BuffPoints(1).X, BuffPoints(1).Y - 2, 0))
                End If

                ' The side gesture ends with a button-less MouseMove back at the start point
                ' rather than a MouseUp; the undo of option 3 sends PBSide_MouseUp here instead.
                PBSide_MouseMove("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.None, 1, BuffPoints(1).X, BuffPoints(1).Y, 0))
                PBSide_MouseLeave("Do", New System.EventArgs)

                mStack.Push(3)
            Case 4
                ' Option 4 drags points(2) one unit (11.66 pixels) right at its current height.
                ' The Double sum is converted to the Integer X argument, so an X of 300 becomes
                ' 311.66 and is passed as 312.
                PB_MouseDown("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(2).X, points(2).Y, 0))
                PB_MouseMove("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(2).X + 11.66, points(2).Y, 0))
                PB_MouseUp("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mLength * 11.66) + 20, 75, 0))
                PB_MouseLeave("Do", New System.EventArgs)

                mStack.Push(4)
            Case 5
                ' PointHigh and PointLow are row indexes on a 6-pixel grid starting at Y = 5, and
                ' each drag target is 5 + row * 6. For example, points(0).Y = 65 gives (60 / 6) +
                ' 1 = 11 and a target of 5 + 66 = 71, one row lower on screen. A Y of 68 gives
                ' 11.5, which Decimal.Truncate cuts to 11, so the target still snaps to a grid
                ' line.
                Dim PointHigh As Integer
                Dim PointLow As Integer

                PointHigh = Decimal.Truncate(((points(0).Y - 5) / 6) + 1)
                PointLow = Decimal.Truncate(((points(1).Y - 5) / 6) - 1)

                ' Option 5 alternates on the parity of mClickCount(5). On even counts, points(0)
                ' moves one row down the screen (Y + 6) and points(1) moves one row up (Y - 6).
                ' The counter is raised only after the drags, so successive presses switch pairs,
                ' and undo reads the same parity to pick the pair to reverse.
                If mClickCount(5) Mod 2 = 0 Then
                    PointHigh = Decimal.Truncate(((points(0).Y - 5) / 6) + 1)
                    PointLow = Decimal.Truncate(((points(1).Y - 5) / 6) - 1)

                    PB_MouseDown("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(0).X, points(0).Y, 0))
                    PB_MouseMove("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(0).X, 5 + (PointHigh * 6), 0))
                    PB_MouseUp("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mLength * 11.66) + 20, 75, 0))
                    PB_MouseLeave("Do", New System.EventArgs)

                    PB_MouseDown("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(1).X, points(1).Y, 0))
                    PB_MouseMove("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(1).X, 5 + (PointLow * 6), 0))
                    PB_MouseUp("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mLength * 11.66) + 20, 75, 0))
                    PB_MouseLeave("Do", New System.EventArgs)
                Else
                    ' On odd counts the other pair is used with the directions swapped: points(3)
                    ' goes one row up and points(2) goes one row down.
                    PointHigh = Decimal.Truncate(((points(3).Y - 5) / 6) - 1)
                    PointLow = Decimal.Truncate(((points(2).Y - 5) / 6) + 1)

                    PB_MouseDown("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(3).X, points(3).Y, 0))
                    PB_MouseMove("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(3).X, 5 + (PointHigh * 6), 0))
                    PB_MouseUp("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mLength * 11.66) + 20, 75, 0))
                    PB_MouseLeave("Do", New System.EventArgs)

                    PB_MouseDown("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(2).X, points(2).Y, 0))
                    PB_MouseMove("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(2).X, 5 + (PointLow * 6), 0))
                    PB_MouseUp("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mLength * 11.66) + 20, 75, 0))
                    PB_MouseLeave("Do", New System.EventArgs)
                End If

                mStack.Push(5)
            Case 6
                Dim PointHigh As Integer
                Dim PointLow As Integer

                ' Option 6 is the reverse of option 5 under the same parity scheme. On even
                ' counts, points(0) moves one row up and points(1) one row down. On odd counts,
                ' points(3) moves one row down and points(2) one row up.
                If mClickCount(6) Mod 2 = 0 Then
                    PointHigh = Decimal.Truncate(((points(0).Y - 5) / 6) - 1)
                    PointLow = Decimal.Truncate(((points(1).Y - 5) / 6) + 1)

                    PB_MouseDown("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(0).X, points(0).Y, 0))
                    PB_MouseMove("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(0).X, 5 + (PointHigh * 6), 0))
                    PB_MouseUp("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mLength * 11.66) + 20, 75, 0))
                    PB_MouseLeave("Do", New System.EventArgs)

                    PB_MouseDown("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(1).X, points(1).Y, 0))
                    PB_MouseMove("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(1).X, 5 + (PointLow * 6), 0))
                    PB_MouseUp("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mLength * 11.66) + 20, 75, 0))
                    PB_MouseLeave("Do", New System.EventArgs)
                Else
                    PointHigh = Decimal.Truncate(((points(3).Y - 5) / 6) + 1)
                    PointLow = Decimal.Truncate(((points(2).Y - 5) / 6) - 1)

                    PB_MouseDown("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(3).X, points(3).Y, 0))
                    PB_MouseMove("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(3).X, 5 + (PointHigh * 6), 0))
                    PB_MouseUp("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mLength * 11.66) + 20, 75, 0))
                    PB_MouseLeave("Do", New System.EventArgs)

                    PB_MouseDown("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(2).X, points(2).Y, 0))
                    PB_MouseMove("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(2).X, 5 + (PointLow * 6), 0))
                    PB_MouseUp("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mLength * 11.66) + 20, 75, 0))
                    PB_MouseLeave("Do", New System.EventArgs)
                End If

                mStack.Push(6)
        End Select

        ' The counter is raised after the drags, so cases 5 and 6 above read the count from before
        ' this press.
        mClickCount(drpAdjustments.SelectedIndex) += 1

        ' Undo is enabled whenever at least one adjustment is left on the stack to reverse.
        If mStack.Count <> 0 Then
            cmdUndo.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Shows a description of the selected adjustment in lblHelper. Each index has its own message
    ''' id passed to MLString.ml_string together with English fallback text, in the same order as
    ''' the cases in cmdDo_Click. An index outside 0 to 7, such as -1 when nothing is selected,
    ''' leaves sMsg empty and clears the label.
    ''' </summary>
    Private Sub drpAdjustments_SelectedIndexChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles drpAdjustments.SelectedIndexChanged
        Dim sMsg As String = ""
        Select Case drpAdjustments.SelectedIndex
            Case 0
                sMsg = MLString.ml_string(934, "The pattern length will be reduced by one foot to increase the hook on the back end.")
            Case 1
                sMsg = MLString.ml_string(935, "The pattern length will be increased by one foot to reduce the hook on the back end.")
            Case 2
                sMsg = MLString.ml_string(936, "The machine will be slowed down to end up with less on the end of the pattern.")
            Case 3
                sMsg = MLString.ml_string(937, "An additional load will be added and the height of the backend will be increased to increase hold.")
            Case 4
                sMsg = MLString.ml_string(938, "A load will be added and the machine will be slowed down to put more in the front.")
            Case 5
                sMsg = MLString.ml_string(939, "The pattern shape will be narrowed to provide more area in the pattern.")
            Case 6
                sMsg = MLString.ml_string(940, "The pattern shape will be widened to provide more blend and playing angles in the pattern.")
            Case 7
                sMsg = MLString.ml_string(941, "One of the initial loads will be removed to reduce the amount of conditioner on the back end of the pattern.")
        End Select

        lblHelper.Text = sMsg
    End Sub

    ''' <summary>
    ''' Reverses the most recent adjustment by popping its code and replaying the opposite drag from
    ''' the current positions, so adjustments are undone last-in, first-out. Nothing happens when
    ''' the stack is empty.
    ''' </summary>
    Private Sub cmdUndo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUndo.Click
        If mStack.Count <> 0 Then
            ' The popped code is converted with CInt. cmdDo_Click pushes 2 for both options 2 and
            ' 7, so both are reversed by the same case below.
            Dim iCode As Integer = CInt(mStack.Pop)
            Select Case iCode
                ' Code 0 was a one-unit drag left from mLength, so this drags one unit right; code
                ' 1 below does the opposite.
                Case 0
                    PB_MouseDown("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mLength * 11.66) + 20, 75, 0))
                    PB_MouseMove("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt((mLength + 1) * 11.66) + 20, 75, 0))
                    PB_MouseUp("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mLength * 11.66) + 20, 75, 0))
                    PB_MouseLeave("Do", New System.EventArgs)
                Case 1
                    PB_MouseDown("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mLength * 11.66) + 20, 75, 0))
                    PB_MouseMove("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt((mLength - 1) * 11.66) + 20, 75, 0))
                    PB_MouseUp("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mLength * 11.66) + 20, 75, 0))
                    PB_MouseLeave("Do", New System.EventArgs)
                ' Drags mTwoToTwo one unit right, reversing the one-unit left drag of options 2
                ' and 7.
                Case 2, 7
                    PB_MouseDown("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mTwoToTwo * 11.66) + 20, 75, 0))
                    PB_MouseMove("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt((mTwoToTwo + 1) * 11.66) + 20, 75, 0))
                    PB_MouseUp("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mLength * 11.66) + 20, 75, 0))
                    PB_MouseLeave("Do", New System.EventArgs)
                ' Reverses option 3 in both places. mTwoToTwo goes one unit left, and
                ' BuffPoints(1) moves down by 1 when its Y is odd and by 2 when even, mirroring
                ' the upward step in cmdDo_Click.
                Case 3
                    PB_MouseDown("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mTwoToTwo * 11.66) + 20, 75, 0))
                    PB_MouseMove("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt((mTwoToTwo - 1) * 11.66) + 20, 75, 0))
                    PB_MouseUp("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mLength * 11.66) + 20, 75, 0))
                    PB_MouseLeave("Do", New System.EventArgs)

                    PBSide_MouseDown("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, BuffPoints(1).X, BuffPoints(1).Y, 0))
                    If BuffPoints(1).Y Mod 2 = 1 Then
                        PBSide_MouseMove("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, BuffPoints(1).X, BuffPoints(1).Y + 1, 0))
                    Else
                        PBSide_MouseMove("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, BuffPoints(1).X, BuffPoints(1).Y + 2, 0))
                    End If
                    PBSide_MouseUp("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.None, 1, BuffPoints(1).X, BuffPoints(1).Y, 0))
                    PBSide_MouseLeave("Do", New System.EventArgs)
                ' Moves points(2) 11.66 pixels left, the reverse of option 4's drag to the right.
                Case 4
                    PB_MouseDown("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(2).X, points(2).Y, 0))
                    PB_MouseMove("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(2).X - 11.66, points(2).Y, 0))
                    PB_MouseUp("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mLength * 11.66) + 20, 75, 0))
                    PB_MouseLeave("Do", New System.EventArgs)
                ' PointHigh and PointLow use the same 6-pixel row grid with an offset of 5 as in
                ' cmdDo_Click.
                Case 5
                    Dim PointLow As Integer
                    Dim PointHigh As Integer

                    PointHigh = Decimal.Truncate(((points(0).Y - 5) / 6) - 1)
                    PointLow = Decimal.Truncate(((points(1).Y - 5) / 6) + 1)

                    ' The counter has not been lowered yet, so an odd mClickCount(5) means the
                    ' last option 5 press ran at an even count and used the points(0)/points(1)
                    ' pair. This branch moves points(0) up a row and points(1) down a row.
                    ' Otherwise the last press used points(3)/points(2), and the else branch moves
                    ' those back the other way.
                    If mClickCount(5) Mod 2 = 1 Then
                        PointHigh = Decimal.Truncate(((points(0).Y - 5) / 6) - 1)
                        PointLow = Decimal.Truncate(((points(1).Y - 5) / 6) + 1)

                        PB_MouseDown("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(0).X, points(0).Y, 0))
                        PB_MouseMove("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(0).X, 5 + (PointHigh * 6), 0))
                        PB_MouseUp("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mLength * 11.66) + 20, 75, 0))
                        PB_MouseLeave("Do", New System.EventArgs)

                        PB_MouseDown("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(1).X, points(1).Y, 0))
                        PB_MouseMove("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(1).X, 5 + (PointLow * 6), 0))
                        PB_MouseUp("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mLength * 11.66) + 20, 75, 0))
                        PB_MouseLeave("Do", New System.EventArgs)
                    Else
                        PointHigh = Decimal.Truncate(((points(3).Y - 5) / 6) + 1)
                        PointLow = Decimal.Truncate(((points(2).Y - 5) / 6) - 1)

                        PB_MouseDown("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(3).X, points(3).Y, 0))
                        PB_MouseMove("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(3).X, 5 + (PointHigh * 6), 0))
                        PB_MouseUp("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mLength * 11.66) + 20, 75, 0))
                        PB_MouseLeave("Do", New System.EventArgs)

                        PB_MouseDown("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(2).X, points(2).Y, 0))
                        PB_MouseMove("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(2).X, 5 + (PointLow * 6), 0))
                        PB_MouseUp("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mLength * 11.66) + 20, 75, 0))
                        PB_MouseLeave("Do", New System.EventArgs)
                    End If

                Case 6
                    Dim PointLow As Integer
                    Dim PointHigh As Integer
                    ' The parity reasoning matches code 5. An odd mClickCount(6) means the last
                    ' option 6 press moved points(0) up and points(1) down, so both move one row
                    ' back. Otherwise points(3) returns up a row and points(2) down a row.
                    If mClickCount(6) Mod 2 = 1 Then
                        PointHigh = Decimal.Truncate(((points(0).Y - 5) / 6) + 1)
                        PointLow = Decimal.Truncate(((points(1).Y - 5) / 6) - 1)

                        PB_MouseDown("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(0).X, points(0).Y, 0))
                        PB_MouseMove("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(0).X, 5 + (PointHigh * 6), 0))
                        PB_MouseUp("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mLength * 11.66) + 20, 75, 0))
                        PB_MouseLeave("Do", New System.EventArgs)

                        PB_MouseDown("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(1).X, points(1).Y, 0))
                        PB_MouseMove("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(1).X, 5 + (PointLow * 6), 0))
                        PB_MouseUp("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mLength * 11.66) + 20, 75, 0))
                        PB_MouseLeave("Do", New System.EventArgs)
                    Else
                        PointHigh = Decimal.Truncate(((points(3).Y - 5) / 6) - 1)
                        PointLow = Decimal.Truncate(((points(2).Y - 5) / 6) + 1)

                        PB_MouseDown("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(3).X, points(3).Y, 0))
                        PB_MouseMove("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(3).X, 5 + (PointHigh * 6), 0))
                        PB_MouseUp("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mLength * 11.66) + 20, 75, 0))
                        PB_MouseLeave("Do", New System.EventArgs)

                        PB_MouseDown("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(2).X, points(2).Y, 0))
                        PB_MouseMove("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, points(2).X, 5 + (PointLow * 6), 0))
                        PB_MouseUp("Do", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, CInt(mLength * 11.66) + 20, 75, 0))
                        PB_MouseLeave("Do", New System.EventArgs)
                    End If

            End Select

            ' Lowering the counter of the popped code restores the parity that cmdDo_Click reads
            ' next, so the next press of option 5 or 6 uses the pair that was just undone.
            mClickCount(iCode) -= 1

            ' Undo is disabled once nothing is left to reverse; cmdDo_Click enables it again after
            ' the next adjustment.
            If mStack.Count = 0 Then
                cmdUndo.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs when mSender raises PatternSent. It aborts mWait if set and shows a completion balloon.
    ''' It then records the pattern with DownloadSlot, the name typed in txtName and today's date as
    ''' a short date string.
    ''' </summary>
    Private Sub mSender_PatternSent() Handles mSender.PatternSent
        ' The IsNothing check lets this handler, and the two below, run when mWait was never
        ' assigned.
        If Not IsNothing(mWait) Then
            mWait.Abort()
        End If

        doBalloon(MLString.ml_string(1474, "Download Complete!"), 3)
        AddDownloadedPattern(DownloadSlot, txtName.Text, Date.Today.ToShortDateString)
    End Sub

    ''' <summary>
    ''' On a timeout, mWait is aborted if set and the timeout is reported in a balloon; unlike
    ''' PatternSent, nothing is recorded as downloaded.
    ''' </summary>
    Private Sub mSender_PatternTimedOut() Handles mSender.PatternTimedOut
        If Not IsNothing(mWait) Then
            mWait.Abort()
        End If

        doBalloon(MLString.ml_string(1475, "Pattern Timed out"), 3)
    End Sub

    ''' <summary>
    ''' On an error, mWait is aborted if set, then the message passed by mSender is shown in a
    ''' dialog with an error icon and a single OK button.
    ''' </summary>
    Private Sub mSender_GotError(ByVal msg As String) Handles mSender.GotError
        If Not IsNothing(mWait) Then
            mWait.Abort()
        End If

        MessageBoxEx.Show(msg, "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
    End Sub

End Class

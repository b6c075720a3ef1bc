' Loads, edits, draws and saves a pattern on the Graphical form. The three loaders (dropdown, open
' dialog, and preload by name) read the same eleven values, mPattern(0) to mPattern(10), into
' mLength, mTwoToTwo, the four-corner polygon points, mTwoVolume, AreaPoints and BuffPoints. Both
' save routines write those values back to the same slots before calling SaveAs. Screen positions
' use 11.66 pixels per unit from a left edge at x = 20, and 0.0857 converts pixels back to units.
' PB's Paint draws 39 board rows and the polygon from this shared state, and PB_MouseMove drags
' it, so each load or edit ends with PB refreshed.
Imports TALMERA.Jalmeria
Imports System.Drawing.Drawing2D
Imports System.Math
Partial Public Class Graphical
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' PatternName is a file of the PreLoaded folder, without ".bru", opened when the form loads.
    ''' The drawing, calculation and undo arrays get their fixed sizes here.
    ''' </summary>
    Public Sub New(ByVal PatternName As String)
        InitializeComponent()
        ' The name is only stored here; PreloadPattern later builds the path AppPath &
        ' "PreLoaded\" & name & ".bru" from it.
        mPreloadPattern = PatternName
        mStack = New Stack
        ' These are upper bounds, not counts: Patterns holds 1500 entries, points, AreaPoints and
        ' BuffPoints hold 4 each, and mClickCount holds 8.
        ReDim Patterns(1499), points(3), AreaPoints(3), BuffPoints(3), mClickCount(7)
        ' Each per-board table gets 31 slots, indices 0 to 30.
        ReDim SpeedPerLoad(30), LeftLoadScreenBoard(30), RightLoadScreenBoard(30), LeftLoad(30), RightLoad(30), NumLoads(30), Speed(30), Distance(30)
        ReDim LeftLoadsPerBoard(30), RightLoadsPerBoard(30), LoadsPerBoard(30)
    End Sub

#End Region

    Private Sub cboPreLoadedFolder_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPreLoadedFolder.SelectedIndexChanged
        ' An empty selection is ignored, and CheckChanged may save or drop pending edits; a False
        ' from it (Cancel, invalid pattern or failed save) keeps the current pattern.
        If cboPreLoadedFolder.Text <> "" AndAlso CheckChanged() Then
            ' The selected index maps straight into Patterns, so the dropdown and that array must
            ' list files in the same order.
            OpenPatternFromDropDown(Patterns(cboPreLoadedFolder.SelectedIndex))
            Threading.Thread.Sleep(100)
        End If

    End Sub
    Private Sub OpenPatternFromDropDown(Path As String)
        ' mIsLoading is raised for the whole load and mChanged is cleared at the end, so a freshly
        ' loaded pattern counts as unmodified for CheckChanged.
        mIsLoading = True
        Try
            mPattern.OpenPattern(Path)
            mPatternPath = Path
            ' Cancels any handle drag left from the previous pattern; -1 means no point is being
            ' moved in PB_MouseMove.
            mMovePoint = -1
            mMoveVolumePoint = -1
            ' This slot layout must match the one written by SavePattern and SavePatternAs: 0
            ' length, 1 two-to-two, 2 and 3 the left corners' Y, 4 to 7 the right corners, 8 the
            ' volume marker Y, 9 AreaPoints(1).Y, and 10 BuffPoints(1).Y.
            mLength = CInt(mPattern(0))
            mTwoToTwo = mPattern(1)
            ' Left corners have no stored X and are rebuilt from mTwoToTwo; for example, 3.0 gives
            ' CInt(34.98) + 22 = 57, two pixels right of the two-to-two line drawn at 55.
            points(0) = New PointF(CInt(mTwoToTwo * 11.66) + 22, mPattern(2))
            points(1) = New PointF(CInt(mTwoToTwo * 11.66) + 22, mPattern(3))
            points(2) = New PointF(mPattern(4), mPattern(5))
            points(3) = New PointF(mPattern(6), mPattern(7))
            ' The 5x5 volume marker sits halfway along the two-to-two span; for example, 3.0 gives
            ' 18 + CInt(17.49) = 35.
            mTwoVolume = New Rectangle(18 + CInt((mTwoToTwo * 11.66) / 2), mPattern(8), 5, 5)
            AreaPoints(1) = New PointF(points(2).X, mPattern(9))
            AreaPoints(2) = New PointF(points(2).X, 170)
            ' Because points(0).X is CInt(mTwoToTwo * 11.66) + 22, this X reduces to points(2).X -
            ' 2, at the fixed bottom y of 170.
            AreaPoints(2) = New PointF((CInt(mTwoToTwo * 11.66) + 20) + points(2).X - points(0).X, 170)
            BuffPoints(0) = AreaPoints(1)
            ' The buffer polygon shares its left edge with the area polygon and reaches the length
            ' line; for example, length 40 gives CInt(466.4) + 20 = 486.
            BuffPoints(1) = New PointF(CInt(mLength * 11.66) + 20, mPattern(10))
            BuffPoints(2) = New PointF(CInt(mLength * 11.66) + 20, 170)
            BuffPoints(3) = AreaPoints(2)
            PB.Refresh()
            txtName.Text = mPattern.Pattern
            mPath = Path
        Catch ex As Exception
            ' On failure the message is shown and mPath is emptied, so the next SavePattern asks
            ' for a file instead of writing to the one that failed to load.
            MessageBoxEx.Show(ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
            mPath = ""
        End Try
        mIsLoading = False
        mChanged = False
    End Sub
    Private Sub OpenPattern()
        Dim fd As New System.Windows.Forms.OpenFileDialog

        ' This runs the same load sequence as OpenPatternFromDropDown, but the file comes from a
        ' dialog opened in the PreLoaded folder; cancelling the dialog leaves all state untouched.
        fd.Filter = "Transfer Brush Files (*.bru) |*.bru"
        fd.DefaultExt = "bru"
        fd.InitialDirectory = AppPath() & "PreLoaded"
        If fd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            mIsLoading = True
            Try
                mPattern.OpenPattern(fd.FileName)
                mPatternPath = fd.FileName
                mMovePoint = -1
                mMoveVolumePoint = -1
                mLength = CInt(mPattern(0))
                mTwoToTwo = mPattern(1)
                points(0) = New PointF(CInt(mTwoToTwo * 11.66) + 22, mPattern(2))
                points(1) = New PointF(CInt(mTwoToTwo * 11.66) + 22, mPattern(3))
                points(2) = New PointF(mPattern(4), mPattern(5))
                points(3) = New PointF(mPattern(6), mPattern(7))
                mTwoVolume = New Rectangle(18 + CInt((mTwoToTwo * 11.66) / 2), mPattern(8), 5, 5)
                AreaPoints(1) = New PointF(points(2).X, mPattern(9))
                AreaPoints(2) = New PointF(points(2).X, 170)
                AreaPoints(2) = New PointF((CInt(mTwoToTwo * 11.66) + 20) + points(2).X - points(0).X, 170)
                BuffPoints(0) = AreaPoints(1)
                BuffPoints(1) = New PointF(CInt(mLength * 11.66) + 20, mPattern(10))
                BuffPoints(2) = New PointF(CInt(mLength * 11.66) + 20, 170)
                BuffPoints(3) = AreaPoints(2)
                PB.Refresh()
                txtName.Text = mPattern.Pattern
                mPath = fd.FileName
            Catch ex As Exception
                MessageBoxEx.Show(ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
                mPath = ""
            End Try
            mIsLoading = False
            mChanged = False
        End If
    End Sub
    Private Sub SavePatternAs()
        Dim fd As New System.Windows.Forms.SaveFileDialog
        Dim Result As Windows.Forms.DialogResult

        fd.Filter = "Transfer Brush Files (*.bru) |*.bru"
        ' A non-empty string from DoCalculations marks the design as invalid; answering No stops
        ' the save before any file dialog opens.
        If DoCalculations() <> "" Then
            msg = ml_string(930, "Current design is not valid, you want to save the best approximation")
            If DoQuestionBalloon(msg) = Windows.Forms.DialogResult.No Then Exit Sub
        End If
        fd.InitialDirectory = AppPath() & "PreLoaded"
        fd.DefaultExt = "bru"
        fd.FilterIndex = 0
        fd.FileName = txtName.Text
        Result = fd.ShowDialog()
        ' Writing happens only after OK with a file name; a failure inside SaveAs is reported by
        ' balloon and not thrown further.
        If fd.FileName <> "" And Result = Windows.Forms.DialogResult.OK Then
            Try
                ' The X of points(0) and points(1) is not stored, because loading rebuilds it from
                ' slot 1.
                mPattern(0) = mLength
                mPattern(1) = mTwoToTwo
                mPattern(2) = points(0).Y
                mPattern(3) = points(1).Y
                mPattern(4) = points(2).X
                mPattern(5) = points(2).Y
                mPattern(6) = points(3).X
                mPattern(7) = points(3).Y
                mPattern(8) = mTwoVolume.Y
                mPattern(9) = AreaPoints(1).Y
                mPattern(10) = BuffPoints(1).Y
                mPattern.SaveAs(fd.FileName, CurrentMachine)
                ' mPath is updated here too, so a later plain Save writes to this path.
                mPath = fd.FileName
                mPatternPath = fd.FileName
                ' Re-lists the PreLoaded folder so a newly named file shows in the dropdown.
                ListPatterns("PreLoaded", "bru")
                doBalloon(ml_string(1476, "Pattern Saved"), 3)
            Catch ex As Exception
                doBalloon(ml_string(1477, "Pattern couldn't be saved"), 3)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when the file was written; CheckChanged uses this result to decide whether
    ''' the pending action may go on.
    ''' </summary>
    Private Function SavePattern() As Boolean
        Dim fd As New System.Windows.Forms.SaveFileDialog
        Dim Result As Windows.Forms.DialogResult

        fd.Filter = ml_string(1385, "Transfer Brush Files (*.bru) |*.bru")
        fd.DefaultExt = "bru"
        fd.FilterIndex = 0
        If DoCalculations() <> "" Then
            msg = ml_string(930, "Current design is not valid, you want to save the best approximation")
            If DoQuestionBalloon(msg) = Windows.Forms.DialogResult.No Then Return False
        End If
        ' With no current file a dialog picks one, and cancelling it returns False with mPath
        ' still empty; an existing mPath is written over without asking.
        If mPath = "" Then
            fd.FileName = txtName.Text
            Result = fd.ShowDialog()
            If fd.FileName <> "" And Result = Windows.Forms.DialogResult.OK Then
                mPath = fd.FileName
            Else
                Return False
            End If
        End If
        Try
            mPattern(0) = mLength
            mPattern(1) = mTwoToTwo
            mPattern(2) = points(0).Y
            mPattern(3) = points(1).Y
            mPattern(4) = points(2).X
            mPattern(5) = points(2).Y
            mPattern(6) = points(3).X
            mPattern(7) = points(3).Y
            mPattern(8) = mTwoVolume.Y
            mPattern(9) = AreaPoints(1).Y
            mPattern(10) = BuffPoints(1).Y
            mPattern.SaveAs(mPath, CurrentMachine)
            ' mPatternPath follows the file just written, as in the loaders.
            mPatternPath = mPath
            doBalloon(ml_string(1476, "Pattern Saved"), 3)
        Catch ex As System.Exception
            doBalloon(ml_string(1477, "Pattern couldn't be saved"), 3)
            Return False
        End Try
        Return True
    End Function
    Private Sub DoGraphs(ByVal overhead As Boolean)
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The wait thread runs DoWait and is handed to GraphsC; the dialog is modal, so this
            ' method returns only after it closes.
            mWait = New Threading.Thread(AddressOf DoWait)
            mWait.Start()
            Dim gr As New GraphsC(mPattern, overhead, mWait, "", mMachine)
            gr.ShowDialog()
        Catch ex As Exception
            MessageBoxEx.Show(ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
        End Try
    End Sub
    ''' <summary>
    ''' This overload takes a single index and, unlike the Boolean one, passes no machine to
    ''' GraphsC.
    ''' </summary>
    Private Sub DoGraphs(ByVal index As Integer)
        Try
            Me.Cursor = Cursors.WaitCursor
            mWait = New Threading.Thread(AddressOf DoWait)
            mWait.Start()
            Dim gr As New GraphsC(mPattern, index, mWait, "")
            gr.ShowDialog()
        Catch ex As Exception
            MessageBoxEx.Show(ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
        End Try
    End Sub
    Private Sub NewPattern()
        ' Only when CheckChanged allows it, the pattern is replaced by a blank New_Math one and
        ' the name and path are cleared, so the first save asks for a file.
        If CheckChanged() Then
            mPattern = New Pattern(MathType.New_Math)
            txtName.Text = ""
            mPath = ""
            mIsLoading = True
            ' SetStartingPoints runs with mIsLoading raised, and both picture boxes are redrawn
            ' afterwards.
            SetStartingPoints()
            PB.Refresh()
            PBSide.Refresh()
            mIsLoading = False
            mChanged = False
        End If
    End Sub
    Private Sub ReloadPattern()
        mIsLoading = True
        ' Only the name box is synced from mPattern; the drawing arrays are left as they are.
        txtName.Text = mPattern.Pattern
        mIsLoading = False
        mChanged = False
        doBalloon(ml_string(841, "Read Successful"), 4)
    End Sub
    ''' <summary>
    ''' Returns True when the caller may drop the current pattern: nothing changed, the user
    ''' answered No, or the save succeeded.
    ''' </summary>
    Private Function CheckChanged() As Boolean
        Dim Result As System.Windows.Forms.DialogResult
        Dim msg1 As String

        ' Validate runs even when nothing changed, but its message matters only if the user
        ' answers Yes.
        msg1 = mPattern.Validate()
        If mChanged Then
            msg = ml_string(932, "Pattern has changed, do you want to save changes?")
            Result = DoQuestionBalloon(msg)
            If Result = Windows.Forms.DialogResult.Yes Then
                ' An invalid pattern is never saved from here; the error is shown and False is
                ' returned, so the pending action is cancelled.
                If msg1 = "" Then
                    If SavePattern() Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    MessageBoxEx.Show(msg1, ml_string(844, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
                    Return False
                End If
            ElseIf Result = Windows.Forms.DialogResult.Cancel Then
                Return False
            Else
                Return True
            End If
        Else
            Return True
        End If
    End Function
    Private Sub PreloadPattern()
        Try
            ' A fresh New_Math pattern is created before opening, so mPattern holds an object even
            ' if the file fails to open.
            mPattern = New Pattern(MathType.New_Math)
            mPattern.OpenPattern(String.Concat(AppPath(), "PreLoaded\", mPreloadPattern, ".bru"))
            mPatternPath = String.Concat(AppPath(), "PreLoaded\", mPreloadPattern, ".bru")
            mMovePoint = -1
            mMoveVolumePoint = -1
            mLength = CInt(mPattern(0))
            mTwoToTwo = mPattern(1)
            points(0) = New PointF(CInt(mTwoToTwo * 11.66) + 22, mPattern(2))
            points(1) = New PointF(CInt(mTwoToTwo * 11.66) + 22, mPattern(3))
            points(2) = New PointF(mPattern(4), mPattern(5))
            points(3) = New PointF(mPattern(6), mPattern(7))
            mTwoVolume = New Rectangle(18 + CInt((mTwoToTwo * 11.66) / 2), mPattern(8), 5, 5)
            AreaPoints(1) = New PointF(points(2).X, mPattern(9))
            AreaPoints(2) = New PointF(points(2).X, 170)
            AreaPoints(2) = New PointF((CInt(mTwoToTwo * 11.66) + 20) + points(2).X - points(0).X, 170)
            BuffPoints(0) = AreaPoints(1)
            BuffPoints(1) = New PointF(CInt(mLength * 11.66) + 20, mPattern(10))
            BuffPoints(2) = New PointF(CInt(mLength * 11.66) + 20, 170)
            BuffPoints(3) = AreaPoints(2)
            PB.Refresh()
            txtName.Text = mPattern.Pattern
        Catch ex As Exception
            MessageBoxEx.Show(ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
            mPath = ""
        End Try
        mIsLoading = False
        mChanged = False
    End Sub
    Private Sub PicPins_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles PB.Paint
        Dim g As Graphics = e.Graphics
        Dim i As Integer
        Dim area As New Rectangle(19, 9, 700, 200)
        Dim bounds As Rectangle
        Dim point As Rectangle

        ' Board row i starts at y = 5 + (i - 1) * 6 and is 5 pixels tall with a 1-pixel gap, so
        ' row 39 starts at 233 and the strip ends at 238.
        i = 1
        Do While i <= 39
            bounds = New Rectangle(20, 5 + (i - 1) * 6, 700, 5)
            g.DrawRectangle(Pens.Black, bounds)
            g.FillRectangle(Brushes.Tan, bounds)
            i = i + 1
        Loop
        i = 1
        Do While i <= 39
            ' Every row is shaded up to the length; for example, length 40 fills 466 pixels.
            bounds = New Rectangle(20, 5 + (i - 1) * 6, mLength * 11.66, 5)
            g.FillRectangle(Brushes.LightBlue, bounds)
            i = i + 1
        Loop
        Using p As New Pen(Brushes.BlueViolet, 4)
            g.DrawLine(p, CInt(mLength * 11.66) + 20, 5, CInt(mLength * 11.66) + 20, 238)
        End Using
        ' The two-to-two span covers only rows 2 to 38, matching the line drawn from y 11 to 232
        ' and the y 11 to 232 hit test in PB_MouseMove.
        i = 2
        Do While i <= 38
            bounds = New Rectangle(20, 5 + (i - 1) * 6, mTwoToTwo * 11.66, 5)
            g.FillRectangle(Brushes.Salmon, bounds)
            i = i + 1
        Loop
        Using p As New Pen(Brushes.BlueViolet, 4)
            g.DrawLine(p, CInt(mTwoToTwo * 11.66) + 20, 11, CInt(mTwoToTwo * 11.66) + 20, 232)
        End Using
        g.DrawPolygon(Pens.Yellow, points)
        g.FillPolygon(Brushes.Crimson, points)
        ' Outlines are drawn again so they stay visible over the fills.
        For i = 1 To 39
            bounds = New Rectangle(20, 5 + (i - 1) * 6, 700, 5)
            g.DrawRectangle(Pens.Black, bounds)
        Next
        point = New Rectangle(16, 4, 3, 234)
        g.DrawRectangle(Pens.Black, point)
        g.FillRectangle(Brushes.Black, point)
        ' Guide lines sit at 20 + n * 11.66 for n = 5, 15, 25, 35, 45 and 55; for example, 20 +
        ' 58.3 gives about 78.
        g.DrawLine(Pens.Black, 78, 5, 78, 238)
        g.DrawLine(Pens.Black, 195, 5, 195, 238)
        g.DrawLine(Pens.Black, 312, 5, 312, 238)
        g.DrawLine(Pens.Black, 428, 5, 428, 238)

        g.DrawLine(Pens.Black, 545, 5, 545, 238)
        g.DrawLine(Pens.Black, 662, 5, 662, 238)
        ' These are 7x7 yellow handles around each corner; PB_MouseMove's hit boxes use similar
        ' offsets.
        g.FillRectangle(Brushes.Yellow, New RectangleF(points(0).X - 3, points(0).Y - 3, 7, 7))
        g.FillRectangle(Brushes.Yellow, New RectangleF(points(1).X - 3, points(1).Y - 3, 7, 7))
        g.FillRectangle(Brushes.Yellow, New RectangleF(points(2).X - 3, points(2).Y - 3, 7, 7))
        g.FillRectangle(Brushes.Yellow, New RectangleF(points(3).X - 3, points(3).Y - 3, 7, 7))
        ' Every redraw of PB also redraws PBSide.
        PBSide.Refresh()
    End Sub
    Private Sub PB_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles PB.MouseMove
        Dim index As Integer
        Dim tempY As Integer
        Dim tempX As Decimal

        ' Outside the board strip (x 20 to 719, y 5 to 237) the Else branch ends any drag in
        ' progress and clears the readouts.
        If e.Y >= 5 And e.Y < 238 And e.X > 19 And e.X < 720 Then
            ' The row index comes from y; for example, y = 40 gives Truncate(35 / 6 + 1) = 6, and
            ' any y in a row's 6-pixel band maps to that row.
            index = Decimal.Truncate((((e.Y - 5) / 6) + 1))
            ' Cursor feedback is given only while nothing is being dragged.
            If Not mMoveLength And Not mMoveTwo And mMovePoint = -1 Then
                ' The cursor counts as near the length line when the position rounds to mLength,
                ' or near the two-to-two line when within 0.1 units right of it on rows 2 to 38.
                If Round((e.X - 20) * 0.0857, 0) = mLength Or (e.Y >= 11 And e.Y < 232 And Round((e.X - 20) * 0.0857, 1) >= mTwoToTwo And Round((e.X - 20) * 0.0857, 1) <= mTwoToTwo + 0.1D) Then
                    Me.Cursor = Cursors.SizeWE
                ElseIf (e.Y >= points(0).Y - 2 And e.Y <= points(0).Y + 7 And e.X >= points(0).X And e.X - 2 <= points(0).X + 7) Or (e.Y >= points(1).Y - 2 And e.Y <= points(1).Y + 7 And e.X >= points(1).X And e.X - 2 <= points(1).X + 7) Then
                    Me.Cursor = Cursors.SizeNS
                ElseIf (e.Y >= points(2).Y - 2 And e.Y <= points(2).Y + 7 And e.X >= points(2).X - 2 And e.X <= points(2).X + 7) Or (e.Y >= points(3).Y - 2 And e.Y <= points(3).Y + 7 And e.X >= points(3).X - 2 And e.X <= points(3).X + 7) Then
                    Me.Cursor = Cursors.SizeAll
                ElseIf Not mMoveLength And Not mMoveTwo And mMovePoint = -1 Then
                    Me.Cursor = Cursors.Arrow
                End If
            End If
            ' Left corners move only vertically, snapping to the top of the row under the mouse;
            ' point 0 stays at or above point 3 and below row 1, and point 1 stays at or below
            ' point 2.
            If mMovePoint = 0 And e.Button = Windows.Forms.MouseButtons.Left And e.Y <= points(3).Y And e.Y >= 11 Then
                points(0) = New PointF(CInt(mTwoToTwo * 11.66) + 22, 5 + (index - 1) * 6)
                PB.Refresh()
            ElseIf mMovePoint = 1 And e.Button = Windows.Forms.MouseButtons.Left And e.Y >= points(2).Y And e.Y <= 238 Then
                points(1) = New PointF(CInt(mTwoToTwo * 11.66) + 22, 5 + (index - 1) * 6)
                PB.Refresh()
            ElseIf mMovePoint = 2 And e.Button = Windows.Forms.MouseButtons.Left And e.Y <= points(1).Y Then
                ' Moving point 2 down always follows the mouse, but moving it up is allowed only
                ' while point 3's row is at least five rows above point 2's, judged on the current
                ' positions.
                If e.Y > points(2).Y Or CInt(Decimal.Truncate(((points(3).Y - 5) / 6) + 1)) < CInt(Decimal.Truncate(((points(2).Y - 5) / 6) + 1)) - 4 Then
                    tempY = 5 + (index - 1) * 6
                Else
                    tempY = points(2).Y
                End If
                ' X follows the mouse only between 1.4 units right of the two-to-two line and 4
                ' units left of the length; for example, with mTwoToTwo 3 and mLength 40 the range
                ' is 4.4 to under 36 units.
                If Round((e.X - 20) * 0.0857, 1) < mLength - 4 And Round((e.X - 20) * 0.0857, 1) - 1.4 >= mTwoToTwo Then
                    tempX = e.X
                Else
                    tempX = points(2).X
                End If
                ' Points 2 and 3 always share one X, and the shared edge of the area and buffer
                ' polygons follows it; the buffer's right corner is then pushed out to keep it at
                ' least 12 pixels wide.
                points(2) = New PointF(tempX, tempY)
                points(3).X = tempX
                AreaPoints(1) = New PointF(points(2).X, AreaPoints(1).Y)
                AreaPoints(2) = New PointF(points(2).X, AreaPoints(2).Y)
                BuffPoints(0) = New PointF(AreaPoints(2).X, BuffPoints(0).Y)
                BuffPoints(3) = New PointF(AreaPoints(2).X, BuffPoints(3).Y)
                If BuffPoints(0).X > BuffPoints(1).X - 12 Then
                    BuffPoints(1).X = (BuffPoints(0).X) + 12
                End If
            ElseIf mMovePoint = 3 And e.Button = Windows.Forms.MouseButtons.Left And e.Y >= points(0).Y Then

                ' This mirrors point 2: moving up always follows the mouse, and moving down needs
                ' the same five-row gap.
                If e.Y < points(3).Y Or CInt(Decimal.Truncate(((points(3).Y - 5) / 6) + 1)) < CInt(Decimal.Truncate(((points(2).Y - 5) / 6) + 1)) - 4 Then
                    tempY = 5 + (index - 1) * 6
                Else
                    tempY = points(3).Y
                End If
                If Round((e.X - 20) * 0.0857, 1) < mLength - 4 And Round((e.X - 20) * 0.0857, 1) - 1.4 >= mTwoToTwo Then
                    tempX = e.X
                Else
                    tempX = points(3).X
                End If
                points(3) = New PointF(tempX, tempY)
                points(2).X = tempX
                AreaPoints(1) = New PointF(points(2).X, AreaPoints(1).Y)
                AreaPoints(2) = New PointF(points(2).X, AreaPoints(2).Y)
                BuffPoints(0) = New PointF(AreaPoints(2).X, BuffPoints(0).Y)
                BuffPoints(3) = New PointF(AreaPoints(2).X, BuffPoints(3).Y)
                If BuffPoints(0).X > BuffPoints(1).X - 12 Then
                    BuffPoints(1).X = (BuffPoints(0).X) + 12
                End If
            End If
            If mMoveLength And e.Button = Windows.Forms.MouseButtons.Left Then
                ' The length line snaps to whole units and must stay more than 4 units right of
                ' the right corners; the buffer's right edge follows it.
                If ((e.X - 20) * 0.0857) - 4 > (points(2).X - 20) * 0.0857 Then
                    mLength = Round((e.X - 20) * 0.0857, 0)
                    BuffPoints(1) = New PointF(CInt(mLength * 11.66) + 20, BuffPoints(1).Y)
                    BuffPoints(2) = New PointF(CInt(mLength * 11.66) + 20, BuffPoints(2).Y)
                End If
            ElseIf mMoveTwo And e.Button = Windows.Forms.MouseButtons.Left Then
                ' Two-to-two snaps to 0.1 units, must be at least 1.4 and must stay more than 1.4
                ' units left of the right corners; otherwise the old value is kept, but the left
                ' corners are still realigned below.
                If Round((e.X - 20) * 0.0857, 1) + 1.4 < Round((points(2).X - 20) * 0.0857, 1) And Round((e.X - 20) * 0.0857, 1) >= 1.4 Then
                    mTwoToTwo = Round(((e.X - 20) * 0.0857), 1)
                End If

                points(0) = New PointF(CInt(mTwoToTwo * 11.66) + 22, points(0).Y)
                points(1) = New PointF(CInt(mTwoToTwo * 11.66) + 22, points(1).Y)
                ' Keeps AreaPoints(1) at least 12 pixels right of the two-to-two line.
                If AreaPoints(1).X - 12 < CInt(mTwoToTwo * 11.66) + 20 Then
                    AreaPoints(1).X = CInt(mTwoToTwo * 11.66) + 32
                End If
                PB.Refresh()
            End If

            ' Rows 1 to 19 count from the left, row 20 is the centre, and rows 21 to 39 count back
            ' from the right; for example, row 25 shows 15R.
            If index < 20 Then
                lblBoardVal.Text = CStr(index) + "L"
            ElseIf index = 20 Then
                lblBoardVal.Text = "20"
            Else
                lblBoardVal.Text = CStr(40 - index) + "R"
            End If
            ' Shows the position along the board in units, to one decimal place.
            lblFeetVal.Text = FormatNumber((e.X - 20) * 0.0857, 1)
        Else
            lblBoardVal.Text = "-"
            lblFeetVal.Text = "-"
            mMoveLength = False
            mMoveTwo = False
            mMovePoint = -1
            Me.Cursor = Cursors.Arrow
        End If
        ' PB is redrawn on every mouse move, also outside the strip, so drags of points 2 and 3,
        ' which don't refresh on their own, appear at once.
        PB.Refresh()
    End Sub

End Class

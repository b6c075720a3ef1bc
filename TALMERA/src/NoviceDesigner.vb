' Builds a lane-pattern name from the user's lane surface, age and lineage choices and the House,
' Sport or Tourn selection, then loads the preloaded pattern file with that name and downloads it
' to a numbered slot on the lane machine. At load, the settings pick a machine-specific sender and
' the slot count, and the sender's port is opened. Before sending, the forward and reverse screens
' of the pattern are flattened into fixed-size per-direction arrays, which are then merged into
' combined arrays. The download runs through the sender, while a wait dialog shows on its own
' thread until the sender raises a completed, timed-out or error event. Open instead releases the
' port and hands the pattern name to the graphical editor.
Imports System.Threading
Imports System.ComponentModel

Public Class NoviceDesigner

#Region " VARIABLES "

    ''' <summary>
    ''' Three ratings whose sum forms the numeric suffix of the pattern name: the lane type's bound
    ''' value, the age index and the lineage index.
    ''' </summary>
    Dim mRating(2) As Integer
    ''' <summary>
    ''' The first five characters are always the type prefix (House, Sport or Tourn), and any rating
    ''' sum follows them. Every rename uses Substring(0, 5) or Substring(5), so every prefix must
    ''' stay exactly five characters long.
    ''' </summary>
    Dim mPatternName As String = "House"

    Dim WithEvents mPattern As Jalmeria.Pattern
    ''' <summary>
    ''' Created once in LoadPLC, according to the configured machine. Its events end the wait dialog
    ''' and report the result of a download.
    ''' </summary>
    Dim WithEvents mSender As MachinePatternConnection    'defines what kind of pattern sending to use, whether it is for Standard machine or others

    Private mMachine As Machine
    Private mModel As MachineAndModel
    ''' <summary>
    ''' Chooses whether end footages are stored as they are or scaled by ten, and is also passed to
    ''' the pattern and to the sender.
    ''' </summary>
    Private mMath As MathType
    ''' <summary>
    ''' The thread that shows the wait dialog during a download. It stays Nothing until the first
    ''' send, which is why each sender event handler checks it before aborting.
    ''' </summary>
    Private mWait As Thread
    ''' <summary>
    ''' Text that DoWait puts on the wait dialog, set just before the thread starts.
    ''' </summary>
    Private mMessage As String
    Private mThoughtware As String = ""

    Dim msg As String = ""

#End Region

#Region " DATA MANIPULATION "

    ''' <summary>
    ''' Writes each forward screen as a pair (Start - 2, Stop) at FStartStop(2k) and
    ''' FStartStop(2k+1), for up to fifteen screens. Once ScreensUsed screens are written, every
    ''' remaining slot up to 29 is padded with 2. For example, with ScreensUsed = 2, slots 0 to 3
    ''' come from screens 0 and 1, slots 4 to 29 become 2, and the function returns 2. If reading a
    ''' screen throws, the exception is swallowed, the array stays partly filled, and 0 is returned.
    ''' PopulatePatternArrays ignores the return value.
    ''' </summary>
    Private Function ForwardStartStopDMValueArray(ByVal ScreensUsed As Integer) As Integer
        Dim ScreenCounter As Integer = 0
        ' Clears all thirty slots first, so nothing left over from a previously sent pattern
        ' survives a failed or shorter fill.
        Array.Clear(FStartStop, 0, 30)
        Try
            ' The first screen is read before the count is checked, so a ScreensUsed of 0 still
            ' reads screen 0. The counter can never equal 0 after it is incremented.
            FStartStop(0) = mPattern.Forwards(0).Start - 2
            FStartStop(1) = mPattern.Forwards(0).Stop
            ScreenCounter = ScreenCounter + 1
            If ScreenCounter = ScreensUsed Then
                For Index = 2 To 29
                    FStartStop(Index) = 2
                Next
                Return FStartStop(29)
            End If

            FStartStop(2) = mPattern.Forwards(1).Start - 2
            FStartStop(3) = mPattern.Forwards(1).Stop
            ScreenCounter = ScreenCounter + 1
            If ScreenCounter = ScreensUsed Then
                For Index = 4 To 29
                    FStartStop(Index) = 2
                Next
                Return FStartStop(29)
            End If

            FStartStop(4) = mPattern.Forwards(2).Start - 2
            FStartStop(5) = mPattern.Forwards(2).Stop
            ScreenCounter = ScreenCounter + 1
            If ScreenCounter = ScreensUsed Then
                For Index = 6 To 29
                    FStartStop(Index) = 2
                Next
                Return FStartStop(29)
            End If

            FStartStop(6) = mPattern.Forwards(3).Start - 2
            FStartStop(7) = mPattern.Forwards(3).Stop
            ScreenCounter = ScreenCounter + 1
            If ScreenCounter = ScreensUsed Then
                For Index = 8 To 29
                    FStartStop(Index) = 2
                Next
                Return FStartStop(29)
            End If

            FStartStop(8) = mPattern.Forwards(4).Start - 2
            FStartStop(9) = mPattern.Forwards(4).Stop
            ScreenCounter = ScreenCounter + 1
            If ScreenCounter = ScreensUsed Then
                For Index = 10 To 29
                    FStartStop(Index) = 2
                Next
                Return FStartStop(29)
            End If

            FStartStop(10) = mPattern.Forwards(5).Start - 2
            FStartStop(11) = mPattern.Forwards(5).Stop
            ScreenCounter = ScreenCounter + 1
            If ScreenCounter = ScreensUsed Then
                For Index = 12 To 29
                    FStartStop(Index) = 2
                Next
                Return FStartStop(29)
            End If

            FStartStop(12) = mPattern.Forwards(6).Start - 2
            FStartStop(13) = mPattern.Forwards(6).Stop
            ScreenCounter = ScreenCounter + 1
            If ScreenCounter = ScreensUsed Then
                For Index = 14 To 29
                    FStartStop(Index) = 2
                Next
                Return FStartStop(29)
            End If

            FStartStop(14) = mPattern.Forwards(7).Start - 2
            FStartStop(15) = mPattern.Forwards(7).Stop
            ScreenCounter = ScreenCounter + 1
            If ScreenCounter = ScreensUsed Then
                For Index = 16 To 29
                    FStartStop(Index) = 2
                Next
                Return FStartStop(29)
            End If

            FStartStop(16) = mPattern.Forwards(8).Start - 2
            FStartStop(17) = mPattern.Forwards(8).Stop
            ScreenCounter = ScreenCounter + 1
            If ScreenCounter = ScreensUsed Then
                For Index = 18 To 29
                    FStartStop(Index) = 2
                Next
                Return FStartStop(29)
            End If

            FStartStop(18) = mPattern.Forwards(9).Start - 2
            FStartStop(19) = mPattern.Forwards(9).Stop
            ScreenCounter = ScreenCounter + 1
            If ScreenCounter = ScreensUsed Then
                For Index = 20 To 29
                    FStartStop(Index) = 2
                Next
                Return FStartStop(29)
            End If

            FStartStop(20) = mPattern.Forwards(10).Start - 2
            FStartStop(21) = mPattern.Forwards(10).Stop
            ScreenCounter = ScreenCounter + 1
            If ScreenCounter = ScreensUsed Then
                For Index = 22 To 29
                    FStartStop(Index) = 2
                Next
                Return FStartStop(29)
            End If

            FStartStop(22) = mPattern.Forwards(11).Start - 2
            FStartStop(23) = mPattern.Forwards(11).Stop
            ScreenCounter = ScreenCounter + 1
            If ScreenCounter = ScreensUsed Then
                For Index = 24 To 29
                    FStartStop(Index) = 2
                Next
                Return FStartStop(29)
            End If

            FStartStop(24) = mPattern.Forwards(12).Start - 2
            FStartStop(25) = mPattern.Forwards(12).Stop
            ScreenCounter = ScreenCounter + 1
            If ScreenCounter = ScreensUsed Then
                For Index = 26 To 29
                    FStartStop(Index) = 2
                Next
                Return FStartStop(29)
            End If

            FStartStop(26) = mPattern.Forwards(13).Start - 2
            FStartStop(27) = mPattern.Forwards(13).Stop
            ScreenCounter = ScreenCounter + 1
            If ScreenCounter = ScreensUsed Then
                For Index = 28 To 29
                    FStartStop(Index) = 2
                Next
                Return FStartStop(29)
            End If

            ' The fifteenth pair fills the array completely, so there is nothing to pad. When
            ' ScreensUsed is greater than 15, execution falls through to Return 0 with all thirty
            ' slots written.
            FStartStop(28) = mPattern.Forwards(14).Start - 2
            FStartStop(29) = mPattern.Forwards(14).Stop
            ScreenCounter = ScreenCounter + 1
            If ScreenCounter = ScreensUsed Then
                Return FStartStop(29)
            End If

        Catch ex As Exception

        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Mirror of the forward start/stop fill for the reverse screens, into RStartStop. It uses the
    ''' same Start - 2 offset, the same padding value of 2 and the same return behaviour.
    ''' </summary>
    Private Function ReverseStartStopDMValueArray(ByVal ScreensUsed As Integer) As Integer
        Dim ScreenCounter As Integer = 0
        Array.Clear(RStartStop, 0, 30)
        Try
            RStartStop(0) = mPattern.Reverses(0).Start - 2
            RStartStop(1) = mPattern.Reverses(0).Stop
            ScreenCounter = ScreenCounter + 1
            If ScreenCounter = ScreensUsed Then
                For Index = 2 To 29
                    RStartStop(Index) = 2
                Next
                Return RStartStop(29)
            End If

            RStartStop(2) = mPattern.Reverses(1).Start - 2
            RStartStop(3) = mPattern.Reverses(1).Stop
            ScreenCounter = ScreenCounter + 1
            If ScreenCounter = ScreensUsed Then
                For Index = 4 To 29
                    RStartStop(Index) = 2
                Next
                Return RStartStop(29)
            End If

            RStartStop(4) = mPattern.Reverses(2).Start - 2
            RStartStop(5) = mPattern.Reverses(2).Stop
            ScreenCounter = ScreenCounter + 1
            If ScreenCounter = ScreensUsed Then
                For Index = 6 To 29
                    RStartStop(Index) = 2
                Next
                Return RStartStop(29)
            End If

            RStartStop(6) = mPattern.Reverses(3).Start - 2
            RStartStop(7) = mPattern.Reverses(3).Stop
            ScreenCounter = ScreenCounter + 1
            If ScreenCounter = ScreensUsed Then
                For Index = 8 To 29
                    RStartStop(Index) = 2
                Next
                Return RStartStop(29)
            End If

            RStartStop(8) = mPattern.Reverses(4).Start - 2
            RStartStop(9) = mPattern.Reverses(4).Stop
            ScreenCounter = ScreenCounter + 1
            If ScreenCounter = ScreensUsed Then
                For Index = 10 To 29
                    RStartStop(Index) = 2
                Next
                Return RStartStop(29)
            End If

            RStartStop(10) = mPattern.Reverses(5).Start - 2
            RStartStop(11) = mPattern.Reverses(5).Stop
            ScreenCounter = ScreenCounter + 1
            If ScreenCounter = ScreensUsed Then
                For Index = 12 To 29
                    RStartStop(Index) = 2
                Next
                Return RStartStop(29)
            End If

            RStartStop(12) = mPattern.Reverses(6).Start - 2
            RStartStop(13) = mPattern.Reverses(6).Stop
            ScreenCounter = ScreenCounter + 1
            If ScreenCounter = ScreensUsed Then
                For Index = 14 To 29
                    RStartStop(Index) = 2
                Next
                Return RStartStop(29)
            End If

            RStartStop(14) = mPattern.Reverses(7).Start - 2
            RStartStop(15) = mPattern.Reverses(7).Stop
            ScreenCounter = ScreenCounter + 1
            If ScreenCounter = ScreensUsed Then
                For Index = 16 To 29
                    RStartStop(Index) = 2
                Next
                Return RStartStop(29)
            End If

            RStartStop(16) = mPattern.Reverses(8).Start - 2
            RStartStop(17) = mPattern.Reverses(8).Stop
            ScreenCounter = ScreenCounter + 1
            If ScreenCounter = ScreensUsed Then
                For Index = 18 To 29
                    RStartStop(Index) = 2
                Next
                Return RStartStop(29)
            End If

            RStartStop(18) = mPattern.Reverses(9).Start - 2
            RStartStop(19) = mPattern.Reverses(9).Stop
            ScreenCounter = ScreenCounter + 1
            If ScreenCounter = ScreensUsed Then
                For Index = 20 To 29
                    RStartStop(Index) = 2
                Next
                Return RStartStop(29)
            End If

            RStartStop(20) = mPattern.Reverses(10).Start - 2
            RStartStop(21) = mPattern.Reverses(10).Stop
            ScreenCounter = ScreenCounter + 1
            If ScreenCounter = ScreensUsed Then
                For Index = 22 To 29
                    RStartStop(Index) = 2
                Next
                Return RStartStop(29)
            End If

            RStartStop(22) = mPattern.Reverses(11).Start - 2
            RStartStop(23) = mPattern.Reverses(11).Stop
            ScreenCounter = ScreenCounter + 1
            If ScreenCounter = ScreensUsed Then
                For Index = 24 To 29
                    RStartStop(Index) = 2
                Next
                Return RStartStop(29)
            End If

            RStartStop(24) = mPattern.Reverses(12).Start - 2
            RStartStop(25) = mPattern.Reverses(12).Stop
            ScreenCounter = ScreenCounter + 1
            If ScreenCounter = ScreensUsed Then
                For Index = 26 To 29
                    RStartStop(Index) = 2
                Next
                Return RStartStop(29)
            End If

            RStartStop(26) = mPattern.Reverses(13).Start - 2
            RStartStop(27) = mPattern.Reverses(13).Stop
            ScreenCounter = ScreenCounter + 1
            If ScreenCounter = ScreensUsed Then
                For Index = 28 To 29
                    RStartStop(Index) = 2
                Next
                Return RStartStop(29)
            End If

            RStartStop(28) = mPattern.Reverses(14).Start - 2
            RStartStop(29) = mPattern.Reverses(14).Stop
            ScreenCounter = ScreenCounter + 1
            If ScreenCounter = ScreensUsed Then
                Return RStartStop(29)
            End If

        Catch ex As Exception

        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Copies the Loads value of each used forward screen into FLoads, in order, and sets the
    ''' remaining slots up to 14 to 0. The loop ends when Index reaches ScreensUsed, so the second
    ''' loop continues from the first unused slot. For example, with 4 screens, slots 0 to 3 hold
    ''' loads and slots 4 to 14 hold 0.
    ''' </summary>
    Private Function ForwardLoadDMValueArray(ByVal ScreensUsed As Integer) As Integer
        Dim Index As Integer = 0
        Array.Clear(FLoads, 0, 15)
        Try
            Do Until Index = ScreensUsed
                FLoads(Index) = mPattern.Forwards(Index).Loads
                Index = Index + 1
            Loop
            For Index = Index To 14
                FLoads(Index) = 0
            Next
            Return FLoads(14)
        Catch ex As Exception
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Same fill as the forward loads, for the reverse screens into RLoads, with unused slots
    ''' padded with 0.
    ''' </summary>
    Private Function ReverseLoadDMValueArray(ByVal ScreensUsed As Integer) As Integer
        Dim Index As Integer = 0
        Array.Clear(RLoads, 0, 15)
        Try
            Do Until Index = ScreensUsed
                RLoads(Index) = mPattern.Reverses(Index).Loads
                Index = Index + 1
            Loop
            For Index = Index To 14
                RLoads(Index) = 0
            Next
            Return RLoads(14)
        Catch ex As Exception
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Copies the Speed of each used forward screen into FSpeeds. Unused slots are padded with 10
    ''' rather than 0.
    ''' </summary>
    Private Function ForwardSpeedDMValueArray(ByVal ScreensUsed As Integer) As Integer
        Dim Index As Integer = 0
        Array.Clear(FSpeeds, 0, 15)
        Try
            Do Until Index = ScreensUsed
                FSpeeds(Index) = mPattern.Forwards(Index).Speed
                Index = Index + 1
            Loop
            For Index = Index To 14
                FSpeeds(Index) = 10
            Next
            Return FSpeeds(14)
        Catch ex As Exception
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Reverse counterpart of the speed fill, into RSpeeds, with the same padding value of 10.
    ''' </summary>
    Private Function ReverseSpeedDMValueArray(ByVal ScreensUsed As Integer) As Integer
        Dim Index As Integer = 0
        Array.Clear(RSpeeds, 0, 15)
        Try
            Do Until Index = ScreensUsed
                RSpeeds(Index) = mPattern.Reverses(Index).Speed
                Index = Index + 1
            Loop
            For Index = Index To 14
                RSpeeds(Index) = 10
            Next
            Return RSpeeds(14)
        Catch ex As Exception
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Stores each forward screen's end footage. Under Old_Math the value is stored as it is;
    ''' otherwise it is multiplied by ten, so one decimal place survives the conversion to Integer.
    ''' CInt rounds half to even, so 37.25 becomes 372.5 and then 372, while 37.35 becomes 374.
    ''' Unused forward slots are filled with the pattern's Travel, scaled the same way.
    ''' </summary>
    Private Function ForwardEndFootageDMValueArray(ByVal ScreensUsed As Integer) As Integer
        Dim ScreenCounter As Integer = 0
        Array.Clear(FEndFootage, 0, 15)
        Try
            Do Until ScreenCounter = ScreensUsed
                If mMath = MathType.Old_Math Then
                    FEndFootage(ScreenCounter) = CInt(mPattern.Forwards(ScreenCounter).EndFootage)
                Else
                    FEndFootage(ScreenCounter) = CInt(mPattern.Forwards(ScreenCounter).EndFootage * 10)
                End If
                ScreenCounter = ScreenCounter + 1
            Loop
            ' Unlike the reverse fill, unused forward slots get the full travel value rather than
            ' 0.
            For ScreenCounter = ScreenCounter To 14
                If mMath = MathType.Old_Math Then
                    FEndFootage(ScreenCounter) = mPattern.Travel
                Else
                    FEndFootage(ScreenCounter) = mPattern.Travel * 10
                End If
            Next
            Return FEndFootage(14)
        Catch ex As Exception
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Reverse end footages use the same Old_Math versus times-ten scaling as the forward ones, but
    ''' unused slots are set to 0 instead of the travel.
    ''' </summary>
    Private Function ReverseEndFootageDMValueArray(ByVal ScreensUsed As Integer) As Integer
        Dim ScreenCounter As Integer = 0
        Array.Clear(REndFootage, 0, 15)
        Try
            Do Until ScreenCounter = ScreensUsed
                If mMath = MathType.Old_Math Then
                    REndFootage(ScreenCounter) = CInt(mPattern.Reverses(ScreenCounter).EndFootage)
                Else
                    REndFootage(ScreenCounter) = CInt(mPattern.Reverses(ScreenCounter).EndFootage * 10)
                End If
                ScreenCounter = ScreenCounter + 1
            Loop
            For ScreenCounter = ScreenCounter To 14
                REndFootage(ScreenCounter) = 0
            Next
            Return REndFootage(14)
        Catch ex As Exception
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Concatenates the two fifteen-slot load arrays into Loads: forward in slots 0 to 14 and
    ''' reverse in slots 15 to 29. For example, Loads(17) comes from RLoads(2).
    ''' </summary>
    Private Sub AddLoadArrays()
        For Index = 0 To 29
            If Index <= 14 Then
                Loads(Index) = FLoads(Index)
            Else
                Loads(Index) = RLoads(Index - 15)
            End If

        Next
    End Sub

    ''' <summary>
    ''' Same forward-then-reverse concatenation for speeds, into the thirty-slot Speeds array.
    ''' </summary>
    Private Sub AddSpeedArrays()
        For Index = 0 To 29
            If Index <= 14 Then
                Speeds(Index) = FSpeeds(Index)
            Else
                Speeds(Index) = RSpeeds(Index - 15)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same concatenation for end footages, with forward in slots 0 to 14 and reverse in slots 15
    ''' to 29.
    ''' </summary>
    Private Sub AddEndFootageArrays()
        For Index = 0 To 29
            If Index <= 14 Then
                EndFootage(Index) = FEndFootage(Index)
            Else
                EndFootage(Index) = REndFootage(Index - 15)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Splits each thirty-slot start/stop array into three blocks of ten, which is five screen
    ''' pairs per block. A single index from 0 to 59 covers all six blocks. Forward blocks read
    ''' FStartStop(Index), and reverse blocks read RStartStop(Index - 30). For example, Index 45
    ''' writes StartStopCPM2A_2R(5) from RStartStop(15).
    ''' </summary>
    Private Sub AddStartStopArrays()
        For Index = 0 To 59
            If Index >= 0 And Index <= 9 Then
                StartStopCPM2A_1F(Index) = FStartStop(Index)
            End If
            If Index >= 10 And Index <= 19 Then
                StartStopCPM2A_2F(Index - 10) = FStartStop(Index)
            End If
            If Index >= 20 And Index <= 29 Then
                StartStopCPM2A_3F(Index - 20) = FStartStop(Index)
            End If
            If Index >= 30 And Index <= 39 Then
                StartStopCPM2A_1R(Index - 30) = RStartStop(Index - 30)
            End If
            If Index >= 40 And Index <= 49 Then
                StartStopCPM2A_2R(Index - 40) = RStartStop(Index - 30)
            End If
            If Index >= 50 And Index <= 59 Then
                StartStopCPM2A_3R(Index - 50) = RStartStop(Index - 30)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The screen counts come from the pattern's own collections, so mPattern must already be
    ''' opened. The eight per-direction fills have to finish before the four Add calls, because
    ''' those calls only read the per-direction arrays.
    ''' </summary>
    Private Sub PopulatePatternArrays()
        Dim FScreensUsed As Integer = mPattern.Forwards.Count
        Dim RScreensUsed As Integer = mPattern.Reverses.Count

        ForwardStartStopDMValueArray(FScreensUsed)
        ReverseStartStopDMValueArray(RScreensUsed)
        ForwardLoadDMValueArray(FScreensUsed)
        ReverseLoadDMValueArray(RScreensUsed)
        ForwardSpeedDMValueArray(FScreensUsed)
        ReverseSpeedDMValueArray(RScreensUsed)
        ForwardEndFootageDMValueArray(FScreensUsed)
        ReverseEndFootageDMValueArray(RScreensUsed)
        AddStartStopArrays()
        AddLoadArrays()
        AddSpeedArrays()
        AddEndFootageArrays()
    End Sub


#End Region

#Region " MY METHODS "
    ''' <summary>
    ''' The lane types come from lanes.xml in the application folder: column Surface is displayed
    ''' and column Value becomes SelectedValue, which feeds the first rating. DisplayMember and
    ''' ValueMember are set before DataSource, so the list binds with both in place. The sender and
    ''' the port are prepared only after the lane list is bound.
    ''' </summary>
    Private Sub NoviceDesigner_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ds As New DataSet
        ds.ReadXml(AppPath() & "lanes.xml")
        drpLaneType.DisplayMember = "Surface"
        drpLaneType.ValueMember = "Value"
        drpLaneType.DataSource = ds.Tables(0)

        LoadPLC()
    End Sub

    Private Sub Designer_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        ' The port is closed only when the close was not cancelled and Open has not already cleared
        ' it. The 250 ms pause follows in either case.
        If Not e.Cancel AndAlso mSender.PLC IsNot Nothing Then
            mSender.PLC.Close()
        End If
        Thread.Sleep(250)
    End Sub

    ''' <summary>
    ''' The single MT setting drives three things: the math type, the machine, and the model, which
    ''' is the same integer cast to MachineAndModel. The machine chooses the sender class and how
    ''' many slots the dropdown offers, which is 7 or 4 depending on the case.
    ''' </summary>
    Private Sub LoadPLC()
        mMath = Jalmeria.Machines.GetMathType(CInt(My.Settings.MT))
        mMachine = Jalmeria.Machines.GetMachine(CInt(My.Settings.MT))
        mModel = CType(CInt(My.Settings.MT), MachineAndModel)
        ' Only one sender type takes this setting in its constructor.
        mThoughtware = My.Settings.Thoughtware
        Dim SlotAmount As Integer
        Select Case mMachine
            Case Machine.Standard
                mSender = New StandardPatternSR(CInt(My.Settings.Comm), mModel)
                SlotAmount = 7
            Case Machine.Kustodian
                mSender = New KustPatternSR(CInt(My.Settings.Comm), mModel, mThoughtware)
                SlotAmount = 4
            Case Machine.KustodianPlus
                mSender = New KustPlusPatternSR(CInt(My.Settings.Comm), mModel)
                SlotAmount = 4
            Case Machine.KustodianION
                mSender = New KustIONPatternSR(CInt(My.Settings.Comm), mModel)
                SlotAmount = 4
            Case Machine.KustodianWalker
                mSender = New KustWalkerPatternSR(CInt(My.Settings.Comm), mModel)
                SlotAmount = 4
            Case Machine.PhoenixSModelB
                mSender = New PXSBPatternSR(CInt(My.Settings.Comm), mModel)
                SlotAmount = 7
            Case Machine.PhoenixSModelC
                mSender = New PXSCPatternSR(CInt(My.Settings.Comm), mModel)
                SlotAmount = 7
        End Select
        ' Slots are listed from 1, and BtnSend adds 1 to the selected index, so the first entry
        ' sends to slot 1.
        For i = 1 To SlotAmount
            drpSlot.Items.Add(i.ToString)
        Next i
        drpSlot.SelectedIndex = 0
        ' A failure to open the port is only reported in a balloon. The form stays open, and the
        ' slot and lane choices remain usable.
        Try
            mSender.PLC.Open()
        Catch ex As Exception
            doBalloon(ml_string(1479, "Error connecting to communication port, be sure you are using the right COM number"), AlertType.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the lane type's bound value as the first rating. The layout changes only when the
    ''' text is Wood: a longer label takes 45 units from the dropdown.
    ''' </summary>
    Private Sub drpLaneType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles drpLaneType.SelectedIndexChanged
        mRating(0) = CInt(drpLaneType.SelectedValue)
        If drpLaneType.Text = "Wood" Then
            With drpLaneType
                .Width -= 45
            End With
            With Label5
                .Width += 45
                .Height += 10
                .Top -= 8
                .Left -= 45
                .Text = ml_string(973, "Years Since Resurfaced:")
            End With
        Else
            ' The width test tells a dropdown already narrowed by a Wood selection from one at
            ' normal width. Without it, switching between two non-Wood surfaces would widen the
            ' dropdown again on every change.
            If drpLaneType.Width < 280 Then
                With drpLaneType
                    .Width += 45
                End With
                With Label5
                    .Width -= 45
                    .Height -= 10
                    .Top += 8
                    .Left += 45
                    .Text = ml_string(744, "Age:")
                End With
            End If
        End If

        ' Send and Open are enabled only when all three choices are made. The name's suffix is
        ' then rebuilt from the sum of the three ratings. For example, lane value 2, age index 1
        ' and lineage index 3 give House6. Because only the sum is kept, different combinations
        ' that add up to the same total load the same file.
        If CInt(drpLaneType.SelectedValue) > -1 And drpAge.SelectedIndex > -1 And drpLineage.SelectedIndex > -1 Then
            Me.BtnSend.Enabled = True
            Me.BtnOpen.Enabled = True
            mPatternName = mPatternName.Substring(0, 5) & (mRating(0) + mRating(1) + mRating(2)).ToString
        Else
            Me.BtnSend.Enabled = False
            Me.BtnOpen.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Stores the age index as the second rating. It then repeats the same enable-and-rename step
    ''' as the lane type handler, checking only the other two choices.
    ''' </summary>
    Private Sub drpAge_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles drpAge.SelectedIndexChanged
        mRating(1) = drpAge.SelectedIndex
        If CInt(drpLaneType.SelectedValue) > -1 And drpLineage.SelectedIndex > -1 Then
            Me.BtnSend.Enabled = True
            Me.BtnOpen.Enabled = True
            mPatternName = mPatternName.Substring(0, 5) & (mRating(0) + mRating(1) + mRating(2)).ToString
        Else
            Me.BtnSend.Enabled = False
            Me.BtnOpen.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Stores the lineage index as the third rating, with the same enable-and-rename step based on
    ''' the lane type and age choices.
    ''' </summary>
    Private Sub drpLineage_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles drpLineage.SelectedIndexChanged
        mRating(2) = drpLineage.SelectedIndex
        If drpAge.SelectedIndex > -1 And CInt(drpLaneType.SelectedValue) > -1 Then
            Me.BtnSend.Enabled = True
            Me.BtnOpen.Enabled = True
            mPatternName = mPatternName.Substring(0, 5) & (mRating(0) + mRating(1) + mRating(2)).ToString
        Else
            Me.BtnSend.Enabled = False
            Me.BtnOpen.Enabled = False
        End If
    End Sub

    '*************
    'JUST IN CASE WE NEED THOSE PICTURE BUTTONS BACK
    '*************

    Private Sub picHouse_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        RbtnHouse.Checked = True
        If mPatternName.Length > 5 Then
            mPatternName = "House" & mPatternName.Substring(5)
        Else
            mPatternName = "House"
        End If
    End Sub

    Private Sub picTourn_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        RbtnTourn.Checked = True
        If mPatternName.Length > 5 Then
            mPatternName = "Tourn" & mPatternName.Substring(5)
        Else
            mPatternName = "Tourn"
        End If
    End Sub

    Private Sub picSport_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        RbtnSport.Checked = True
        If mPatternName.Length > 5 Then
            mPatternName = "Sport" & mPatternName.Substring(5)
        Else
            mPatternName = "Sport"
        End If
    End Sub

    Private Sub RbtnHouse_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbtnHouse.CheckedChanged
        ' Only the newly checked button acts, since CheckedChanged also fires on the button being
        ' cleared. Each button sits in a panel of its own, so it clears the other two itself. The
        ' numeric suffix is kept, and with no rating yet the name is just the prefix.
        If RbtnHouse.Checked Then
            RbtnSport.Checked = False
            RbtnTourn.Checked = False
            If mPatternName.Length > 5 Then
                mPatternName = "House" & mPatternName.Substring(5)
            Else
                mPatternName = "House"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the House handler, applied to the Sport prefix.
    ''' </summary>
    Private Sub RbtnSport_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbtnSport.CheckedChanged
        If RbtnSport.Checked Then
            RbtnHouse.Checked = False
            RbtnTourn.Checked = False
            If mPatternName.Length > 5 Then
                mPatternName = "Sport" & mPatternName.Substring(5)
            Else
                mPatternName = "Sport"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the House handler, applied to the Tourn prefix.
    ''' </summary>
    Private Sub RbtnTourn_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbtnTourn.CheckedChanged
        If RbtnTourn.Checked Then
            RbtnHouse.Checked = False
            RbtnSport.Checked = False
            If mPatternName.Length > 5 Then
                mPatternName = "Tourn" & mPatternName.Substring(5)
            Else
                mPatternName = "Tourn"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaces this form with the Home form in the main window.
    ''' </summary>
    Private Sub BtnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MdiMain.openfromIntance(New Home)
    End Sub

    Private Sub BtnSend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSend.Click
        ' Converts the zero-based dropdown index to the one-based slot number.
        SendPattern(drpSlot.SelectedIndex + 1)
    End Sub

    ''' <summary>
    ''' Releases the port before moving to the graphical editor. Setting PLC to Nothing is also what
    ''' makes the closing handler skip a second Close. The editor receives only the pattern name,
    ''' with its type prefix and rating suffix.
    ''' </summary>
    Private Sub BtnOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnOpen.Click
        Me.Hide()
        mSender.PLC.Close()
        mSender.PLC.Dispose()
        mSender.PLC = Nothing
        ' Waits one second after the port is disposed and before the graphical form is created.
        Thread.Sleep(1000)
        MdiMain.openfromIntance(New Graphical(mPatternName))
    End Sub

    ''' <summary>
    ''' Runs on mWait. ShowDialog blocks that thread, so the dialog stays up until one of the
    ''' sender's event handlers aborts the thread.
    ''' </summary>
    Private Sub DoWait()
        Dim waitscreen As New Wait
        waitscreen.CustomText = mMessage
        waitscreen.ShowDialog()
    End Sub

    ''' <summary>
    ''' The pattern file is opened from the PreLoaded folder before the user is asked, so the
    ''' question and the download both use the name current at the moment of the click. Nothing is
    ''' flattened or sent unless the answer is Yes.
    ''' </summary>
    Private Sub SendPattern(ByVal slot As Integer)
        mPattern = New Jalmeria.Pattern(mMath)
        mPattern.OpenPattern(AppPath() & "PreLoaded\" & mPatternName & ".bru")
        msg = ml_string(845, "Download ") & mPatternName & ml_string(846, " to slot #") & slot.ToString & Chr(10) & ml_string(847, " in lane machine?")
        If DoQuestionBalloon(msg) = DialogResult.Yes Then
            PopulatePatternArrays()
            mMessage = ml_string(848, "Sending Pattern...")
            ' The wait dialog starts on its own thread before SendPattern is called, so it can be
            ' shown while the sender works. The outcome arrives through the sender's events rather
            ' than as a return value.
            mWait = New Thread(AddressOf DoWait)
            mWait.Start()
            mSender.SendPattern(slot, mPattern, mMath = MathType.Old_Math)
        End If
    End Sub

    ''' <summary>
    ''' Each of the three sender outcomes ends the wait thread first, if a send ever started one,
    ''' and then tells the user the result.
    ''' </summary>
    Private Sub mSender_PatternSent() Handles mSender.PatternSent
        If Not IsNothing(mWait) Then
            mWait.Abort()
        End If
        doBalloon(ml_string(1474, "Download Complete!"), AlertType.Information)
    End Sub

    Private Sub mSender_PatternTimedOut() Handles mSender.PatternTimedOut
        If Not IsNothing(mWait) Then
            mWait.Abort()
        End If
        doBalloon(ml_string(1475, "Pattern Timed out"), AlertType.Information)
    End Sub

    ''' <summary>
    ''' The error text passed by the sender is shown as it is, in an error message box.
    ''' </summary>
    Private Sub mSender_GotError(ByVal msg As String) Handles mSender.GotError
        If Not IsNothing(mWait) Then
            mWait.Abort()
        End If
        MessageBoxEx.Show(msg, "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
    End Sub

#End Region

End Class

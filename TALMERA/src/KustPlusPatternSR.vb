''' <summary>
''' Reads a lane pattern from a numbered slot in the machine's PLC data memory (DM), or writes one
''' to it, over a serial port. The transfer is a chain of single PLC requests, and each completion
''' event issues the next request. ReadPattern and SendPattern both work out the slot's DM addresses
''' and begin by reading word 0073 and then word 0585. After that, mPLC_ReadDone stores each reply
''' and mPLC_AfterReadDone picks the next address, so the model check, the initial settings and the
''' load-screen words are walked in a fixed order. Writes continue in mPLC_AfterWriteDone, one block
''' per completion, and results come back only through the GotPattern, PatternSent, GotError and
''' PatternTimedOut events.
''' </summary>
Public Class KustPlusPatternSR
    Implements CommonData.MachinePatternConnection
    ' Fields
    Private WithEvents mPLC As PLC
    ''' <summary>
    ''' ReadPattern or SendPattern sets this. Once word 0585 passes the check, it decides whether
    ''' the initial-setting words are read or written.
    ''' </summary>
    Private mAction As CurrentAction
    ''' <summary>
    ''' True when word 0073 came back blank or "I". While it is False, mPLC_AfterReadDone raises
    ''' GotError on every read completion.
    ''' </summary>
    Private mCheckMachine As Boolean
    ''' <summary>
    ''' True when word 0585 matches the configured model's two-character code or is "9". Every step
    ''' after 0585 in both handlers runs only while this is True.
    ''' </summary>
    Private mPassword As Boolean
    Private mPattern As Jalmeria.Pattern
    ''' <summary>
    ''' One-based slot number. Each slot shifts the left/right addresses by 60 words and the loads,
    ''' speed and footage addresses by 30.
    ''' </summary>
    Private mSlot As Integer
    ''' <summary>
    ''' The mSF and mSR fields without the DM suffix are read cursors. Each starts at the slot's
    ''' base address, and each stored reply moves it to the next word (left/right by 2, the rest by
    ''' 1), so it always names the next address to request.
    ''' </summary>
    Private mSFLeft As Integer
    Private mSFRight As Integer
    Private mSFLoads As Integer
    Private mSFSpeed As Integer
    Private mSFFootage As Integer
    Private mSRLeft As Integer
    Private mSRRight As Integer
    Private mSRLoads As Integer
    Private mSRSpeed As Integer
    Private mSRFootage As Integer
    ''' <summary>
    ''' Base of the three initial-setting words, at 731 + 3 × (slot − 1); slot 4 gives 740.
    ''' </summary>
    Private mInitialSettingsToReadWrite As Integer
    ''' <summary>
    ''' The fields ending in DM keep the slot's base addresses and are never advanced. They define
    ''' the ranges that tell the handlers what kind of word a reply holds.
    ''' </summary>
    Private mSFLeftDM As Integer
    Private mSFRightDM As Integer
    Private mSFLoadsDM As Integer
    Private mSRLoadsDM As Integer
    Private mSFSpeedDM As Integer
    Private mSRSpeedDM As Integer
    Private mSRLeftDM As Integer
    Private mSRRightDM As Integer
    Private mSRFootageDM As Integer
    Private mSFFootageDM As Integer
    ''' <summary>
    ''' Stays False until the first reverse-footage word has been taken as RTravel. This lets the
    ''' same address be read twice: first as RTravel, then as the first reverse screen's end
    ''' footage.
    ''' </summary>
    Private mCheckRTravel As Boolean
    ''' <summary>
    ''' With new math, footage words that are read back are divided by 10; with old math they are
    ''' kept raw.
    ''' </summary>
    Private mOldMath As Boolean
    Private mWriteIndex As Integer
    Private mModel As MachineAndModel
    Private mZeros As Boolean = False

    ' Events
    Public Event GotError As CommonData.MachinePatternConnection.GotErrorEventHandler Implements CommonData.MachinePatternConnection.GotError

    ''' <summary>
    ''' Carries the finished pattern after the last reverse screen has been read. GotError reports a
    ''' failed machine or model check.
    ''' </summary>
    Public Event GotPattern As CommonData.MachinePatternConnection.GotPatternEventHandler Implements CommonData.MachinePatternConnection.GotPattern

    ''' <summary>
    ''' Raised after the reverse end-footage block, the last write, completes.
    ''' </summary>
    Public Event PatternSent As CommonData.MachinePatternConnection.PatternSentEventHandler Implements CommonData.MachinePatternConnection.PatternSent

    ''' <summary>
    ''' Raised for any read error the PLC reports, whether uploading or downloading.
    ''' </summary>
    Public Event PatternTimedOut As CommonData.MachinePatternConnection.PatternTimedOutEventHandler Implements CommonData.MachinePatternConnection.PatternTimedOut

    ' Nested Types
    Private Enum CurrentAction
        Reading
        Writing
        None
    End Enum
    ''' <summary>
    ''' Has the same shape as mPLC.Write, so mPLC_AfterWriteDone can issue every block through one
    ''' delegate.
    ''' </summary>
    Public Delegate Sub delWriteDMBlock(ByVal type As PLC.MemoryType, ByVal Initial As String, ByVal Values() As Integer)

    ' Methods
    Public Sub New(ByVal commPort As Integer, ByVal model As MachineAndModel)
        ' Because mPLC is declared WithEvents, this assignment connects the Handles methods below
        ' to the new PLC's events.
        Me.mPLC = New PLC(commPort, 4000)
        Me.mAction = CurrentAction.None
        mModel = model
        Thoughtware = My.Settings.Thoughtware
    End Sub

    ''' <summary>
    ''' Private, so the class can only be built with a port and a model.
    ''' </summary>
    Private Sub New()

    End Sub

    ''' <summary>
    ''' Starts an upload. It throws if the port is closed or busy, builds an empty pattern flagged
    ''' as loading, works out the slot addresses and fires the first read. Everything after that
    ''' happens in the PLC event handlers.
    ''' </summary>
    Public Sub ReadPattern(ByVal slot As Integer, ByVal oldMath As Boolean) Implements CommonData.MachinePatternConnection.ReadPattern
        If Not Me.mPLC.IsPortOpen Then
            Throw New Exception(ml_string(964, "Cannot use port, please use correct COM"))
        End If
        If mPLC.IsBusy Then
            Throw New Exception(ml_string(834, "Cannot use port,it is already in use"))
        End If
        mSlot = slot
        mOldMath = oldMath
        If mOldMath Then
            mPattern = New Jalmeria.Pattern(MathType.Old_Math)
        Else
            mPattern = New Jalmeria.Pattern(MathType.New_Math)
        End If
        mPattern.Loading = True
        mAction = CurrentAction.Reading
        mCheckRTravel = False
        ' Slot 1 gives forward left 1250, loads 1610, speed 1730 and footage 1490. Slot 2 gives
        ' 1310, 1640, 1760 and 1520.
        mSFLeft = 1250 + ((mSlot - 1) * 60)
        mSFRight = 1251 + ((mSlot - 1) * 60)
        mSFLoads = 1610 + ((mSlot - 1) * 30)
        mSFSpeed = 1730 + ((mSlot - 1) * 30)
        mSFFootage = 1490 + ((mSlot - 1) * 30)

        ' Reverse addresses sit 30 words after forward left/right and 15 words after forward
        ' loads, speed and footage; for slot 1, reverse left is 1280 and reverse loads is 1625.
        mSRLeft = 1280 + ((mSlot - 1) * 60)
        mSRRight = 1281 + ((mSlot - 1) * 60)
        mSRLoads = 1625 + ((mSlot - 1) * 30)
        mSRSpeed = 1745 + ((mSlot - 1) * 30)
        mSRFootage = 1505 + ((mSlot - 1) * 30)

        mInitialSettingsToReadWrite = 731 + ((mSlot - 1) * 3)

        mSFLeftDM = 1250 + ((mSlot - 1) * 60)
        mSFRightDM = 1251 + ((mSlot - 1) * 60)
        mSFLoadsDM = 1610 + ((mSlot - 1) * 30)
        mSFSpeedDM = 1730 + ((mSlot - 1) * 30)
        mSFFootageDM = 1490 + ((mSlot - 1) * 30)


        mSRLeftDM = 1280 + ((mSlot - 1) * 60)
        mSRRightDM = 1281 + ((mSlot - 1) * 60)
        mSRLoadsDM = 1625 + ((mSlot - 1) * 30)
        mSRSpeedDM = 1745 + ((mSlot - 1) * 30)
        mSRFootageDM = 1505 + ((mSlot - 1) * 30)
        ' Reading word 0073 starts the identity check. Its completion leads to 0585, and then to
        ' the pattern data.
        Me.mPLC.Read(PLC.MemoryType.DM, "0073", 1)
    End Sub

    ''' <summary>
    ''' Starts a download with the same checks and addresses as ReadPattern but keeps the caller's
    ''' pattern. Writing only begins after the 0073 and 0585 checks pass in mPLC_AfterReadDone.
    ''' </summary>
    Public Sub SendPattern(ByVal slot As Integer, ByVal pattern As Jalmeria.Pattern, ByVal oldMath As Boolean) Implements CommonData.MachinePatternConnection.SendPattern
        If Not Me.mPLC.IsPortOpen Then
            Throw New Exception(ml_string(964, "Cannot use port, please use correct COM"))
        End If
        If Me.mPLC.IsBusy Then
            Throw New Exception(ml_string(834, "Cannot use port,it is already in use"))
        End If
        mSlot = slot
        mOldMath = oldMath
        mPattern = pattern
        mAction = CurrentAction.Writing
        mWriteIndex = 0
        mCheckRTravel = False
        mSFLeft = 1250 + ((mSlot - 1) * 60)
        mSFRight = 1251 + ((mSlot - 1) * 60)
        mSFLoads = 1610 + ((mSlot - 1) * 30)
        mSFSpeed = 1730 + ((mSlot - 1) * 30)
        mSFFootage = 1490 + ((mSlot - 1) * 30)

        mSRLeft = 1280 + ((mSlot - 1) * 60)
        mSRRight = 1281 + ((mSlot - 1) * 60)
        mSRLoads = 1625 + ((mSlot - 1) * 30)
        mSRSpeed = 1745 + ((mSlot - 1) * 30)
        mSRFootage = 1505 + ((mSlot - 1) * 30)


        mInitialSettingsToReadWrite = 731 + ((mSlot - 1) * 3)

        mSFLeftDM = 1250 + ((mSlot - 1) * 60)
        mSFRightDM = 1251 + ((mSlot - 1) * 60)
        mSFLoadsDM = 1610 + ((mSlot - 1) * 30)
        mSFSpeedDM = 1730 + ((mSlot - 1) * 30)
        mSFFootageDM = 1490 + ((mSlot - 1) * 30)


        mSRLeftDM = 1280 + ((mSlot - 1) * 60)
        mSRRightDM = 1281 + ((mSlot - 1) * 60)
        mSRLoadsDM = 1625 + ((mSlot - 1) * 30)
        mSRSpeedDM = 1745 + ((mSlot - 1) * 30)
        mSRFootageDM = 1505 + ((mSlot - 1) * 30)
        ' The download still opens with the 0073 read, so a wrong machine is caught before
        ' anything is written.
        Me.mPLC.Read(PLC.MemoryType.DM, "0073", 1)
    End Sub
    ''' <summary>
    ''' Stores one reply. 0073 and 0585 are matched as exact strings, while every other address is
    ''' parsed with CDbl so it can be compared with the integer address fields whatever leading
    ''' zeros it has. The first matching branch wins, so the order of the branches matters.
    ''' </summary>
    Private Sub mPLC_ReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal valuesBCD() As Integer, ByVal stringValue As String) Handles mPLC.ReadDone
        Dim dblInitial As Double = CDbl(Initial)
        If Initial = "0073" Then
            If Trim(stringValue) = "" Or Trim(stringValue) = "I" Then
                mCheckMachine = True
            Else
                mCheckMachine = False
            End If
        ElseIf Initial = "0585" Then
            ' And binds tighter than Or, so each model is tested only against its own code; a bare
            ' "9" is accepted for any model.
            If mModel = MachineAndModel.KustodianPlus9K And stringValue = "9K" Or mModel = MachineAndModel.KustodianPlus9L And stringValue = "9L" Or _
                mModel = MachineAndModel.KustodianPlus9M And stringValue = "9M" Or mModel = MachineAndModel.KustodianPlus9N And stringValue = "9N" Or _
                mModel = MachineAndModel.KustodianPlus9O And stringValue = "9O" Or mModel = MachineAndModel.KustodianPlus9P And stringValue = "9P" Or _
                mModel = MachineAndModel.KustodianPlus9Q And stringValue = "9Q" Or mModel = MachineAndModel.KustodianPlus9R And stringValue = "9R" Or _
                mModel = MachineAndModel.KustodianPlus9S And stringValue = "9S" Or mModel = MachineAndModel.KustodianPlus9T And stringValue = "9T" Or _
                 mModel = MachineAndModel.KustodianPlus9U And stringValue = "9U" Or mModel = MachineAndModel.KustodianPlus9W And stringValue = "9W" Or _
                  mModel = MachineAndModel.KustodianPlus9X And stringValue = "9X" Or mModel = MachineAndModel.KustodianPlus9Y And stringValue = "9Y" Or _
                  mModel = MachineAndModel.KustodianPlus9Z And stringValue = "9Z" Or mModel = MachineAndModel.KustodianPlusA1 And stringValue = "A1" Or _
                  Trim(stringValue) = "9" Then
                mPassword = True
            Else
                mPassword = False
            End If
        ElseIf dblInitial = mInitialSettingsToReadWrite Then
            ' Models listed in neither case below keep the pattern's existing start brush, travel
            ' and third setting, but they still get FVPB and the notes.
            Dim dboDefaultMicroliters As Integer = CInt(My.Settings.DefaultMicroliters)
            Select Case mModel
                ' These models hold drop-brush-in-reverse in the third word. The 9K group below
                ' holds oil-only-dust in the second word and travel in the third.
                Case MachineAndModel.KustodianPlus9W, MachineAndModel.KustodianPlus9X, MachineAndModel.KustodianPlus9Y, MachineAndModel.KustodianPlus9Z, MachineAndModel.KustodianPlusA1
                    mPattern.StartBrush = values(0)
                    mPattern.Travel = values(1)
                    mPattern.DropBrushInReverse = values(2)
                Case MachineAndModel.KustodianPlus9K, MachineAndModel.KustodianPlus9L, MachineAndModel.KustodianPlus9M, _
                    MachineAndModel.KustodianPlus9R, MachineAndModel.KustodianPlus9S, MachineAndModel.KustodianPlus9T, _
                    MachineAndModel.KustodianPlus9U
                    mPattern.StartBrush = values(0)
                    mPattern.OilOnlyDust = values(1)
                    mPattern.Travel = values(2)
            End Select
            mPattern.FVPB = dboDefaultMicroliters
            mPattern.Notes = ml_string(965, "This Pattern Up Loaded From Slot # ") & mSlot & ml_string(968, " In Lane Machine On ") & Now.ToShortDateString & " " & Now.ToShortTimeString
        ElseIf dblInitial = mSRFootageDM And Not mCheckRTravel Then
            If Not mOldMath Then
                mPattern.RTravel = CInt(values(0) / 10)
            Else
                mPattern.RTravel = values(0)
            End If
        ElseIf dblInitial >= mSFLeftDM And dblInitial <= mSFLeftDM + 28 Then
            mPattern.Forwards.Add()
            If mPattern.Forwards.Count > 1 Then
                mPattern.Forwards(mPattern.Forwards.Count - 1).PreviousLoadScreen = mPattern.Forwards(mPattern.Forwards.Count - 2)
            End If
            mPattern.Forwards(mPattern.Forwards.Count - 1).Start = values(0) + 2
            mPattern.Forwards(mPattern.Forwards.Count - 1).Stop = values(1)
            mSFLeft += 2
        ElseIf dblInitial >= mSRLeftDM And dblInitial <= mSRLeftDM + 28 Then
            ' Reverse screens are built the same way from their own 30-word range.
            mPattern.Reverses.Add()
            If mPattern.Reverses.Count > 1 Then
                mPattern.Reverses(mPattern.Reverses.Count - 1).PreviousLoadScreen = mPattern.Reverses(mPattern.Reverses.Count - 2)
            End If
            mPattern.Reverses(mPattern.Reverses.Count - 1).Start = values(0) + 2
            mPattern.Reverses(mPattern.Reverses.Count - 1).Stop = values(1)
            mSRLeft += 2
        ElseIf dblInitial >= mSFLoadsDM And dblInitial <= mSFLoadsDM + 14 Then
            ' Loads, speed and footage replies always update the most recently added screen, so
            ' they must arrive after that screen's left/right read.
            mPattern.Forwards(mPattern.Forwards.Count - 1).Loads = values(0)
            ' A screen with zero loads is reset to start 2 and stop 38, whatever the PLC held.
            If mPattern.Forwards(mPattern.Forwards.Count - 1).Loads = 0 Then
                mPattern.Forwards(mPattern.Forwards.Count - 1).Start = 2
                mPattern.Forwards(mPattern.Forwards.Count - 1).Stop = 38
            End If
            mSFLoads += 1
        ElseIf dblInitial >= mSRLoadsDM And dblInitial <= mSRLoadsDM + 14 Then
            mPattern.Reverses(mPattern.Reverses.Count - 1).Loads = values(0)
            If mPattern.Reverses(mPattern.Reverses.Count - 1).Loads = 0 Then
                mPattern.Reverses(mPattern.Reverses.Count - 1).Start = 2
                mPattern.Reverses(mPattern.Reverses.Count - 1).Stop = 38
            End If
            mSRLoads += 1
        ElseIf dblInitial >= mSFSpeedDM And dblInitial <= mSFSpeedDM + 14 Then
            mPattern.Forwards(mPattern.Forwards.Count - 1).Speed = values(0)
            mSFSpeed += 1
        ElseIf dblInitial >= mSRSpeedDM And dblInitial <= mSRSpeedDM + 14 Then
            mPattern.Reverses(mPattern.Reverses.Count - 1).Speed = values(0)
            mSRSpeed += 1
        ElseIf dblInitial >= mSFFootageDM And dblInitial <= mSFFootageDM + 14 Then
            If Not mOldMath Then
                ' New math divides by 10 into a Single, so 455 becomes 45.5.
                mPattern.Forwards(mPattern.Forwards.Count - 1).EndFootage = CSng(values(0) / 10)
            Else
                mPattern.Forwards(mPattern.Forwards.Count - 1).EndFootage = values(0)
            End If
            mSFFootage += 1
        ElseIf dblInitial >= mSRFootageDM And dblInitial <= mSRFootageDM + 14 Then
            If Not mOldMath Then
                mPattern.Reverses(mPattern.Reverses.Count - 1).EndFootage = CSng(values(0) / 10)
            Else
                mPattern.Reverses(mPattern.Reverses.Count - 1).EndFootage = values(0)
            End If
            mSRFootage += 1
        End If
    End Sub

    ''' <summary>
    ''' Chooses the next request after each reply, testing the machine check first on every
    ''' completion. An upload runs in this order: 0073, 0585, the initial settings, RTravel, then
    ''' left/right, loads, speed and footage for each forward screen, then the same for each reverse
    ''' screen.
    ''' </summary>
    Private Sub mPLC_AfterReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone
        Dim dblInitial As Double = CDbl(Initial)
        If Not mCheckMachine Then
            RaiseEvent GotError(ml_string(969, "This is not a the correct lane machine"))
        ElseIf Initial = "0073" Then
            Me.mPLC.Read(PLC.MemoryType.DM, "0585", 1)
        ElseIf Initial = "0585" Then
            If Not mPassword Then
                RaiseEvent GotError(ml_string(969, "This is not a the correct lane machine"))
            Else
                If mAction = CurrentAction.Reading Then
                    ' An upload reads the three initial-setting words. A download writes them
                    ' instead, and mPLC_AfterWriteDone takes over from there.
                    Me.mPLC.Read(PLC.MemoryType.DM, mInitialSettingsToReadWrite.ToString(), 3)
                Else
                    ' A model in neither list issues no write here, so no AfterWriteDone follows.
                    Select Case mModel
                        Case MachineAndModel.KustodianPlus9W, MachineAndModel.KustodianPlus9X, MachineAndModel.KustodianPlus9Y, MachineAndModel.KustodianPlus9Z, MachineAndModel.KustodianPlusA1
                            Dim dboIniSettings() As Integer = {mPattern.StartBrush, mPattern.Travel, mPattern.DropBrushInReverse}
                            Me.mPLC.Write(PLC.MemoryType.DM, mInitialSettingsToReadWrite.ToString(), dboIniSettings)
                        Case MachineAndModel.KustodianPlus9K, MachineAndModel.KustodianPlus9L, MachineAndModel.KustodianPlus9M, _
                             MachineAndModel.KustodianPlus9R, MachineAndModel.KustodianPlus9S, MachineAndModel.KustodianPlus9T, _
                             MachineAndModel.KustodianPlus9U
                            Dim dboIniSettings() As Integer = {mPattern.StartBrush, mPattern.OilOnlyDust, mPattern.Travel}
                            Me.mPLC.Write(PLC.MemoryType.DM, mInitialSettingsToReadWrite.ToString(), dboIniSettings)
                    End Select
                End If
            End If
        ElseIf mPassword Then
            If dblInitial = mInitialSettingsToReadWrite Then
                ' mSRFootage still equals its base address at this point, so this is the RTravel
                ' read.
                Me.mPLC.Read(PLC.MemoryType.DM, mSRFootage, 1)
            ElseIf dblInitial >= mSRFootageDM And dblInitial <= mSRFootageDM + 14 And Not mCheckRTravel Then
                Me.mPLC.Read(PLC.MemoryType.DM, mSFLeft, 2)
                ' Set only after ReadDone has already stored RTravel, so later replies from this
                ' address go to the reverse screens.
                mCheckRTravel = True
            ElseIf dblInitial >= mSFLeftDM And dblInitial <= mSFLeftDM + 28 Then
                Me.mPLC.Read(PLC.MemoryType.DM, mSFLoads, 1)

            ElseIf dblInitial >= mSRLeftDM And dblInitial <= mSRLeftDM + 28 Then
                Me.mPLC.Read(PLC.MemoryType.DM, mSRLoads, 1)

            ElseIf dblInitial >= mSFLoadsDM And dblInitial <= mSFLoadsDM + 14 Then
                Me.mPLC.Read(PLC.MemoryType.DM, mSFSpeed, 1)

            ElseIf dblInitial >= mSRLoadsDM And dblInitial <= mSRLoadsDM + 14 Then
                Me.mPLC.Read(PLC.MemoryType.DM, mSRSpeed, 1)
            ElseIf dblInitial >= mSFSpeedDM And dblInitial <= mSFSpeedDM + 14 Then
                Me.mPLC.Read(PLC.MemoryType.DM, mSFFootage, 1)

            ElseIf dblInitial >= mSRSpeedDM And dblInitial <= mSRSpeedDM + 14 Then
                Me.mPLC.Read(PLC.MemoryType.DM, mSRFootage, 1)

            ElseIf dblInitial >= mSFFootageDM And dblInitial <= mSFFootageDM + 14 Then
                ' Forward screens continue until one ends exactly at the pattern's travel, and
                ' then reading switches to the first reverse pair. With travel 40, a screen whose
                ' end footage is 40 ends the forwards.
                If mPattern.Forwards(mPattern.Forwards.Count - 1).EndFootage <> mPattern.Travel Then
                    Me.mPLC.Read(PLC.MemoryType.DM, mSFLeft, 2)
                Else
                    Me.mPLC.Read(PLC.MemoryType.DM, mSRLeft, 2)
                End If

            ElseIf dblInitial >= mSRFootageDM And dblInitial <= mSRFootageDM + 14 Then
                ' Reverse screens continue until one has end footage 0. That screen marks the end,
                ' so the pattern is named with a timestamp, its loading flag is cleared, and it is
                ' handed over.
                If mPattern.Reverses(mPattern.Reverses.Count - 1).EndFootage <> 0 Then
                    Me.mPLC.Read(PLC.MemoryType.DM, mSRLeft, 2)
                Else
                    mPattern.Pattern = ml_string(967, "New Upload #") & Now.Year.ToString & Now.DayOfYear.ToString & Now.Hour.ToString & Now.Minute.ToString & Now.Second.ToString & Now.Millisecond.ToString
                    mPattern.Loading = False
                    RaiseEvent GotPattern(mPattern)

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every failed read, including the 0073 and 0585 checks, is reported as a timeout. The chain
    ''' stops here because no next request is issued.
    ''' </summary>
    Private Sub mPLC_ReadError(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.ReadError
        RaiseEvent PatternTimedOut()
    End Sub

    ''' <summary>
    ''' Drives the download. Each completed write is identified by its start address and triggers
    ''' the next block, until the reverse end-footage block completes and PatternSent is raised.
    ''' Nothing is written after the initial settings unless the 0585 check passed.
    ''' </summary>
    Private Sub mPLC_AfterWriteDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone
        Dim dlgWriteDM As New delWriteDMBlock(AddressOf mPLC.Write)
        Dim VerWriteEM(0) As Integer
        Dim dblInitial As Double = CDbl(Initial)
        If mPassword Then
            Select Case dblInitial
                Case CDbl(mInitialSettingsToReadWrite.ToString())
                    ' Waits 5 ms after the initial settings. The six start/stop blocks then go to
                    ' SFLeftDM, +10, +20, +30, +40 and +50; +30 equals the reverse left base, so
                    ' the last three blocks are the reverse ones.
                    System.Threading.Thread.Sleep(5)
                    dlgWriteDM.Invoke(PLC.MemoryType.DM, mSFLeftDM.ToString(), StartStopCPM2A_1F)
                Case mSFLeftDM
                    dlgWriteDM.Invoke(PLC.MemoryType.DM, (mSFLeftDM + 10).ToString(), StartStopCPM2A_2F)
                Case mSFLeftDM + 10
                    dlgWriteDM.Invoke(PLC.MemoryType.DM, (mSFLeftDM + 20).ToString(), StartStopCPM2A_3F)
                Case mSFLeftDM + 20
                    dlgWriteDM.Invoke(PLC.MemoryType.DM, (mSFLeftDM + 30).ToString(), StartStopCPM2A_1R)
                Case mSFLeftDM + 30
                    dlgWriteDM.Invoke(PLC.MemoryType.DM, (mSFLeftDM + 40).ToString(), StartStopCPM2A_2R)
                Case mSFLeftDM + 40
                    dlgWriteDM.Invoke(PLC.MemoryType.DM, (mSFLeftDM + 50).ToString(), StartStopCPM2A_3R)
                Case mSFLeftDM + 50
                    ' After the start/stop blocks come the loads, speed and end-footage blocks,
                    ' each forward block followed by its reverse block.
                    dlgWriteDM.Invoke(PLC.MemoryType.DM, mSFLoadsDM, FLoads)
                Case CDbl(mSFLoadsDM.ToString())
                    dlgWriteDM.Invoke(PLC.MemoryType.DM, mSRLoadsDM, RLoads)
                Case CDbl(mSRLoadsDM.ToString())
                    dlgWriteDM.Invoke(PLC.MemoryType.DM, mSFSpeedDM, FSpeeds)
                Case CDbl(mSFSpeedDM.ToString())
                    dlgWriteDM.Invoke(PLC.MemoryType.DM, mSRSpeedDM, RSpeeds)
                Case CDbl(mSRSpeedDM.ToString())
                    dlgWriteDM.Invoke(PLC.MemoryType.DM, mSFFootageDM, FEndFootage)
                Case CDbl(mSFFootageDM.ToString())
                    dlgWriteDM.Invoke(PLC.MemoryType.DM, mSRFootageDM, REndFootage)
                Case CDbl(mSRFootageDM.ToString())
                    ' Raised only after the last block is acknowledged, so listeners know every
                    ' earlier block completed.
                    RaiseEvent PatternSent()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Assigning a new PLC moves the WithEvents handlers onto the new object.
    ''' </summary>
    Public Property PLC() As PLC Implements CommonData.MachinePatternConnection.PLC
        Get
            Return Me.mPLC
        End Get
        Set(ByVal value As PLC)
            Me.mPLC = value
        End Set
    End Property

End Class

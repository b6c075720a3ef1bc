''' <summary>
''' Moves a lane pattern between a TALMERA.Jalmeria.Pattern and one numbered slot of a PLC's DM
''' memory. Each step is an asynchronous PLC event. SendPattern and ReadPattern only compute the
''' slot's addresses and issue a first read at "0073". After that, ReadDone stores the returned
''' words and AfterReadDone or AfterWriteDone picks the next block from the address that just
''' finished. Both directions first pass two checks on values read from the machine, and results are
''' reported through the GotPattern, PatternSent, GotError and PatternTimedOut events. All progress
''' lives in instance fields, so a second transfer started on the same instance overwrites the first
''' one's state.
''' </summary>
Public Class KustPatternSRCP1L
    Implements CommonData.MachinePatternConnectionTC
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below receive its events; assigning a new object
    ''' through the PLC property moves those handlers to it.
    ''' </summary>
    Private WithEvents mPLC As PLCTC
    Private mAction As CurrentAction
    ''' <summary>
    ''' Set from the "0073" reply and tested first in every AfterReadDone, so once it is false every
    ''' later read step raises GotError instead of continuing.
    ''' </summary>
    Private mCheckMachine As Boolean
    ''' <summary>
    ''' Set from the "0585" reply; it gates the rest of the read chain and every step of the write
    ''' chain.
    ''' </summary>
    Private mPassword As Boolean
    Private mPattern As TALMERA.Jalmeria.Pattern
    Private mSlot As Integer
    ''' <summary>
    ''' Read cursors, recomputed per transfer and advanced in ReadDone (by 2 for the left/right
    ''' pairs, by 1 otherwise), so the next AfterReadDone request fetches the next entry.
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
    Private mInitialSettingsToReadWrite As Integer
    ''' <summary>
    ''' Fixed base addresses for the same blocks; they are never advanced and define the ranges that
    ''' tell which block a reply or write belongs to.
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
    ''' False until the first footage read after the initial settings, so that reply is stored as
    ''' RTravel rather than as a reverse screen's end footage.
    ''' </summary>
    Private mCheckRTravel As Boolean
    ''' <summary>
    ''' When false, footage words are treated as tenths and divided by 10 on read.
    ''' </summary>
    Private mOldMath As Boolean
    Private mWriteIndex As Integer
    Private mModel As MachineAndModel
    Private mZeros As Boolean = False
    Public Event GotError(ByVal msg As String) Implements CommonData.MachinePatternConnectionTC.GotError
    Public Event GotPattern(ByVal pattern As TALMERA.Jalmeria.Pattern) Implements CommonData.MachinePatternConnectionTC.GotPattern
    Public Event PatternSent() Implements CommonData.MachinePatternConnectionTC.PatternSent
    Public Event PatternTimedOut() Implements CommonData.MachinePatternConnectionTC.PatternTimedOut
    ''' <summary>
    ''' Private so an instance cannot be built without a port and a model.
    ''' </summary>
    Private Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal commPort As Integer, ByVal model As MachineAndModel)
        MyBase.New()
        mPLC = New PLCTC(commPort)
        mAction = CurrentAction.None
        mModel = model
        mOldMath = (Jalmeria.Machines.GetMathType(model) = MathType.Old_Math)
    End Sub
    Public Property PLC As PLCTC Implements CommonData.MachinePatternConnectionTC.PLC
        Get
            Return mPLC
        End Get
        Set(ByVal Value As PLCTC)
            mPLC = Value
        End Set
    End Property
    ''' <summary>
    ''' Only starts the write chain; completion is reported later by PatternSent, and a closed port
    ''' throws before any state changes.
    ''' </summary>
    Public Sub SendPattern(ByVal slot As Integer, ByVal pattern As TALMERA.Jalmeria.Pattern) Implements CommonData.MachinePatternConnectionTC.SendPattern
        If Me.mPLC.IsPortOpen = False Then
            Throw New Exception(MLString.ml_string(964, "Cannot use port, please use correct COM"))
        End If
        mSlot = slot
        mPattern = pattern
        mAction = CurrentAction.Writing
        mWriteIndex = 0
        mCheckRTravel = False
        ' Slot addresses: slot 3 gives mSFLeft = 1250 + 2*60 = 1370, mSFLoads = 1610 + 2*30 = 1670
        ' and mInitialSettingsToReadWrite = 731 + 2*3 = 737.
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
        ' The first request is the same for reading and writing; mAction decides the branch taken
        ' after the "0585" check.
        mPLC.Read(PLCTC.MemoryType.DM, "0073", 1)
    End Sub
    Public Sub ReadPattern(ByVal slot As Integer) Implements CommonData.MachinePatternConnectionTC.ReadPattern
        If Me.mPLC.IsPortOpen = False Then
            Throw New Exception(MLString.ml_string(964, "Cannot use port, please use correct COM"))
        End If
        mSlot = slot
        If mOldMath = True Then
            ' The new pattern's math type follows the model, matching how ReadDone scales footage.
            mPattern = New TALMERA.Jalmeria.Pattern(MathType.Old_Math)
        Else
            mPattern = New TALMERA.Jalmeria.Pattern(MathType.New_Math)
        End If
        ' Stays True until the chain finishes and GotPattern is raised.
        mPattern.Loading = True
        mAction = CurrentAction.Reading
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
        mPLC.Read(PLCTC.MemoryType.DM, "0073", 1)
    End Sub
    ''' <summary>
    ''' Stores each reply according to the address it came from. The "0073" and "0585" replies are
    ''' matched as text, and all others are matched numerically against the slot's fixed ranges. The
    ''' reverse-footage test guarded by mCheckRTravel comes before the range tests so that the first
    ''' reply from that address sets RTravel.
    ''' </summary>
    Private Sub mPLC_ReadDone(type As PLCTC.MemoryType, Initial As String, message As String, values() As Integer, stringValue() As String) Handles mPLC.ReadDone
        Dim dblInitial As Double = CDbl(Initial)
        If Initial = "0073" Then
            ' The machine passes when the reply's first string is one of these three.
            If stringValue(0) = "KU" Or stringValue(0) = "ST" Or stringValue(0) = " K" Then
                mCheckMachine = True
            Else
                mCheckMachine = False
            End If
        ElseIf Initial = "0585" Then
            ' The reply must match the configured model, so a 9K setting against a machine
            ' answering "9L" fails.
            If mModel = MachineAndModel.Kustodian9K And stringValue(0) = "9K" Then
                mPassword = True
            ElseIf mModel = MachineAndModel.Kustodian9L And stringValue(0) = "9L" Then
                mPassword = True
            Else
                mPassword = False
            End If
        ElseIf dblInitial = mInitialSettingsToReadWrite Then
            Dim microliter As Integer = CInt(My.Settings.DefaultMicroliters)
            Select Case mModel
                ' Only these two models take StartBrush, Travel and DropBrushInReverse from the
                ' three words. Every model still gets FVPB and Notes.
                Case MachineAndModel.Kustodian9L, MachineAndModel.Kustodian9K
                    mPattern.StartBrush = values(0)
                    mPattern.Travel = values(1)
                    mPattern.DropBrushInReverse = values(2)
            End Select
            mPattern.FVPB = microliter
            mPattern.Notes = MLString.ml_string(965, "This Pattern Up Loaded From Slot # ") & mSlot & " In Lane Machine On " & Now.ToShortDateString() & " " & Now.ToShortTimeString()
        ElseIf dblInitial = mSRFootageDM And Not mCheckRTravel Then
            If mOldMath = False Then
                ' New math stores tenths: a reply of 125 gives 12.5, which CInt rounds to 12.
                mPattern.RTravel = CInt(values(0) / 10)
            Else
                mPattern.RTravel = values(0)
            End If
        ElseIf dblInitial >= mSFLeftDM And dblInitial <= mSFLeftDM + 28 Then
            mPattern.Forwards.Add()
            If mPattern.Forwards.Count > 1 Then mPattern.Forwards(mPattern.Forwards.Count - 1).PreviousLoadScreen = mPattern.Forwards(mPattern.Forwards.Count - 2)
            mPattern.Forwards(mPattern.Forwards.Count - 1).Start = values(0) + 2
            mPattern.Forwards(mPattern.Forwards.Count - 1).Stop = values(1)
            mSFLeft += 2
        ElseIf dblInitial >= mSRLeftDM And dblInitial <= mSRLeftDM + 28 Then
            mPattern.Reverses.Add()
            If mPattern.Reverses.Count > 1 Then mPattern.Reverses(mPattern.Reverses.Count - 1).PreviousLoadScreen = mPattern.Reverses(mPattern.Reverses.Count - 2)
            mPattern.Reverses(mPattern.Reverses.Count - 1).Start = values(0) + 2
            mPattern.Reverses(mPattern.Reverses.Count - 1).Stop = values(1)
            mSRLeft += 2
        ElseIf dblInitial >= mSFLoadsDM And dblInitial <= mSFLoadsDM + 14 Then
            ' Loads, speed and footage always apply to the last screen added, which works because
            ' AfterReadDone reads the pair before these.
            mPattern.Forwards(mPattern.Forwards.Count - 1).Loads = values(0)
            ' A screen with zero loads gets Start 2 and Stop 38, replacing the pair just read.
            If mPattern.Forwards(mPattern.Forwards.Count - 1).Loads = 0 Then mPattern.Forwards(mPattern.Forwards.Count - 1).Start = 2 : mPattern.Forwards(mPattern.Forwards.Count - 1).Stop = 38
            mSFLoads += 1
        ElseIf dblInitial >= mSRLoadsDM And dblInitial <= mSRLoadsDM + 14 Then
            mPattern.Reverses(mPattern.Reverses.Count - 1).Loads = values(0)
            If mPattern.Reverses(mPattern.Reverses.Count - 1).Loads = 0 Then mPattern.Reverses(mPattern.Reverses.Count - 1).Start = 2 : mPattern.Reverses(mPattern.Reverses.Count - 1).Stop = 38
            mSRLoads += 1
        ElseIf dblInitial >= mSFSpeedDM And dblInitial <= mSFSpeedDM + 14 Then
            mPattern.Forwards(mPattern.Forwards.Count - 1).Speed = values(0)
            mSFSpeed += 1
        ElseIf dblInitial >= mSRSpeedDM And dblInitial <= mSRSpeedDM + 14 Then
            mPattern.Reverses(mPattern.Reverses.Count - 1).Speed = values(0)
            mSRSpeed += 1
        ElseIf dblInitial >= mSFFootageDM And dblInitial <= mSFFootageDM + 14 Then
            If mOldMath = False Then
                ' For example, 450 becomes 45 under new math.
                mPattern.Forwards(mPattern.Forwards.Count - 1).EndFootage = values(0) / 10
            Else
                mPattern.Forwards(mPattern.Forwards.Count - 1).EndFootage = values(0)
            End If
            mSFFootage += 1
        ElseIf dblInitial >= mSRFootageDM And dblInitial <= mSRFootageDM + 14 Then
            If mOldMath = False Then
                mPattern.Reverses(mPattern.Reverses.Count - 1).EndFootage = values(0) / 10
            Else
                mPattern.Reverses(mPattern.Reverses.Count - 1).EndFootage = values(0)
            End If
            mSRFootage += 1
        End If
    End Sub
    ''' <summary>
    ''' Chooses the next read from the one just finished. The order is: "0073", "0585", the three
    ''' initial settings, the reverse footage base for RTravel, then per forward screen its pair,
    ''' loads, speed and footage. Reverse screens follow in the same order, and GotPattern is raised
    ''' at the end.
    ''' </summary>
    Private Sub mPLC_AfterReadDone(type As PLCTC.MemoryType, Initial As String) Handles mPLC.AfterReadDone
        Dim dblInitial As Double = CDbl(Initial)
        If mCheckMachine = False Then
            RaiseEvent GotError(MLString.ml_string(966, "This is not the correct lane machine"))
            Exit Sub
        ElseIf Initial = "0073" Then
            mPLC.Read(PLCTC.MemoryType.DM, "0585", 1)
        ElseIf Initial = "0585" Then
            If mPassword = False Then
                RaiseEvent GotError(MLString.ml_string(966, "This is not the correct lane machine"))
                Exit Sub
            Else
                If mAction = CurrentAction.Reading Then
                    ' When writing, StartBrush, Travel and DropBrushInReverse go to the same three
                    ' words, and AfterWriteDone continues from there. Only these two models start
                    ' that write.
                    mPLC.Read(PLCTC.MemoryType.DM, mInitialSettingsToReadWrite.ToString(), 3)
                Else
                    Select Case mModel
                        Case MachineAndModel.Kustodian9K, MachineAndModel.Kustodian9L
                            Dim arr(2) As Integer
                            arr(0) = CInt(mPattern.StartBrush)
                            arr(1) = CInt(mPattern.Travel)
                            arr(2) = CInt(mPattern.DropBrushInReverse)
                            mPLC.Write(PLCTC.MemoryType.DM, mInitialSettingsToReadWrite.ToString(), arr.Length, arr)
                    End Select
                End If
            End If
        ElseIf mPassword Then
            If dblInitial = mInitialSettingsToReadWrite Then
                ' mSRFootage still equals its base here, so this is the RTravel read.
                mPLC.Read(PLCTC.MemoryType.DM, CStr(mSRFootage), 1)
            ElseIf dblInitial >= mSRFootageDM And dblInitial <= mSRFootageDM + 14 And mCheckRTravel = False Then
                mPLC.Read(PLCTC.MemoryType.DM, CStr(mSFLeft), 2)
                ' From here on, replies in the reverse-footage range fall through to the
                ' per-screen branch.
                mCheckRTravel = True
            ElseIf dblInitial >= mSFLeftDM And dblInitial <= mSFLeftDM + 28 Then
                mPLC.Read(PLCTC.MemoryType.DM, CStr(mSFLoads), 1)
            ElseIf dblInitial >= mSRLeftDM And dblInitial <= mSRLeftDM + 28 Then
                mPLC.Read(PLCTC.MemoryType.DM, CStr(mSRLoads), 1)
            ElseIf dblInitial >= mSFLoadsDM And dblInitial <= mSFLoadsDM + 14 Then
                mPLC.Read(PLCTC.MemoryType.DM, CStr(mSFSpeed), 1)
            ElseIf dblInitial >= mSRLoadsDM And dblInitial <= mSRLoadsDM + 14 Then
                mPLC.Read(PLCTC.MemoryType.DM, CStr(mSRSpeed), 1)
            ElseIf dblInitial >= mSFSpeedDM And dblInitial <= mSFSpeedDM + 14 Then
                mPLC.Read(PLCTC.MemoryType.DM, CStr(mSFFootage), 1)
            ElseIf dblInitial >= mSRSpeedDM And dblInitial <= mSRSpeedDM + 14 Then
                mPLC.Read(PLCTC.MemoryType.DM, CStr(mSRFootage), 1)
            ElseIf dblInitial >= mSFFootageDM And dblInitial <= mSFFootageDM + 14 Then
                ' Forward screens continue until one ends at the pattern's Travel. With Travel 38,
                ' an end footage of 38 switches to the reverse pairs.
                If mPattern.Forwards(mPattern.Forwards.Count - 1).EndFootage <> mPattern.Travel Then
                    mPLC.Read(PLCTC.MemoryType.DM, CStr(mSFLeft), 2)
                Else
                    mPLC.Read(PLCTC.MemoryType.DM, CStr(mSRLeft), 2)
                End If
            ElseIf dblInitial >= mSRFootageDM And dblInitial <= mSRFootageDM + 14 Then
                ' Reverse screens continue until an end footage of zero, which finishes the
                ' upload.
                If mPattern.Reverses(mPattern.Reverses.Count - 1).EndFootage <> 0 Then
                    mPLC.Read(PLCTC.MemoryType.DM, CStr(mSRLeft), 2)
                Else
                    ' The name joins the date and time parts without padding or separators.
                    mPattern.Pattern = MLString.ml_string(967, "New Upload #") & Now.Year.ToString & Now.DayOfYear.ToString & Now.Hour.ToString & Now.Minute.ToString & Now.Second.ToString & Now.Millisecond.ToString
                    mPattern.Loading = False
                    RaiseEvent GotPattern(mPattern)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Any read error is reported as a timeout, and no further request is issued.
    ''' </summary>
    Private Sub mPLC_ReadError(type As PLCTC.MemoryType, Initial As String) Handles mPLC.ReadError
        RaiseEvent PatternTimedOut()
    End Sub
    ''' <summary>
    ''' Each finished block triggers the next one, matched by its start address. The six 10-word
    ''' blocks from mSFLeftDM cover 60 words, so they include the reverse pairs (mSRLeftDM =
    ''' mSFLeftDM + 30). Six 15-word blocks follow for loads, speeds and end footage. These values
    ''' come from the CommonData arrays at the time each step fires, not from mPattern.
    ''' </summary>
    Private Sub mPLC_AfterWriteDone(type As PLCTC.MemoryType, Initial As String) Handles mPLC.AfterWriteDone
        ' Bound to the PLC object held when this event fires.
        Dim Write As delWriteDMBlock = AddressOf mPLC.Write
        Dim Values(0) As Integer
        Dim dblInitial As Double = CDbl(Initial)
        If mPassword Then
            If dblInitial = mInitialSettingsToReadWrite Then
                ' Short pause after the initial settings before the first block is written.
                Threading.Thread.Sleep(5)
                Write(PLCTC.MemoryType.DM, mSFLeftDM.ToString, 10, CommonData.StartStopCPM2A_1F)
            ElseIf dblInitial = mSFLeftDM Then
                Write(PLCTC.MemoryType.DM, (mSFLeftDM + 10).ToString, 10, CommonData.StartStopCPM2A_2F)
            ElseIf dblInitial = mSFLeftDM + 10 Then
                Write(PLCTC.MemoryType.DM, (mSFLeftDM + 20).ToString, 10, CommonData.StartStopCPM2A_3F)
            ElseIf dblInitial = mSFLeftDM + 20 Then
                Write(PLCTC.MemoryType.DM, (mSFLeftDM + 30).ToString, 10, CommonData.StartStopCPM2A_1R)
            ElseIf dblInitial = mSFLeftDM + 30 Then
                Write(PLCTC.MemoryType.DM, (mSFLeftDM + 40).ToString, 10, CommonData.StartStopCPM2A_2R)
            ElseIf dblInitial = mSFLeftDM + 40 Then
                Write(PLCTC.MemoryType.DM, (mSFLeftDM + 50).ToString, 10, CommonData.StartStopCPM2A_3R)
            ElseIf dblInitial = mSFLeftDM + 50 Then
                ' Each remaining block is 15 words, one per screen, forward first and then
                ' reverse.
                Write(PLCTC.MemoryType.DM, CStr(mSFLoadsDM), 15, CommonData.FLoads)
            ElseIf dblInitial = mSFLoadsDM Then
                Write(PLCTC.MemoryType.DM, CStr(mSRLoadsDM), 15, CommonData.RLoads)
            ElseIf dblInitial = mSRLoadsDM Then
                Write(PLCTC.MemoryType.DM, CStr(mSFSpeedDM), 15, CommonData.FSpeeds)
            ElseIf dblInitial = mSFSpeedDM Then
                Write(PLCTC.MemoryType.DM, CStr(mSRSpeedDM), 15, CommonData.RSpeeds)
            ElseIf dblInitial = mSRSpeedDM Then
                Write(PLCTC.MemoryType.DM, CStr(mSFFootageDM), 15, CommonData.FEndFootage)
            ElseIf dblInitial = mSFFootageDM Then
                Write(PLCTC.MemoryType.DM, CStr(mSRFootageDM), 15, CommonData.REndFootage)
            ElseIf dblInitial = mSRFootageDM Then
                ' The reverse end footage is the last block written.
                RaiseEvent PatternSent()
            End If
        End If
    End Sub
    Private Enum CurrentAction
        Reading
        Writing
        None
    End Enum
    ''' <summary>
    ''' Matches mPLC.Write so the write steps can call it through a delegate.
    ''' </summary>
    Public Delegate Sub delWriteDMBlock(ByVal type As PLCTC.MemoryType, ByVal Initial As String, ByVal Length As Integer, ByVal Values() As Integer)
End Class

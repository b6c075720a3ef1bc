' Uploads a lane pattern from one slot of a lane machine PLC, or downloads one into it, as a chain
' of PLC event callbacks rather than a loop. SendPattern and ReadPattern both work out the slot's
' DM addresses. They then read DM 0094 and DM 0585 to check the machine identity and model before
' any pattern data moves. On an upload, ReadDone stores each block into mPattern and AfterReadDone
' issues the next read, advancing per-slot cursors until a reverse segment with zero end footage
' ends it with GotPattern. On a send, AfterWriteDone chains block writes until PatternSent is
' raised, and any read error raises PatternTimedOut.
Option Explicit On
Public Class KustWalkerPatternSR
    Implements CommonData.MachinePatternConnection

    ''' <summary>
    ''' WithEvents keeps the handlers below attached; assigning a new object through the PLC
    ''' property moves them to that object, as VB WithEvents does.
    ''' </summary>
    Private WithEvents mPLC As PLC

    ''' <summary>
    ''' Set by each Send/Read call; read only once the model check at DM 0585 passes, to choose
    ''' between reading and writing the initial settings.
    ''' </summary>
    Private mAction As CurrentAction
    ''' <summary>
    ''' Set by ReadDone for DM 0094 and tested by AfterReadDone for the same address, so the check
    ''' relies on ReadDone running first for each block.
    ''' </summary>
    Private mCheckMachine As Boolean
    ''' <summary>
    ''' Set by ReadDone for DM 0585; it also gates every data step in AfterReadDone and every step
    ''' in AfterWriteDone.
    ''' </summary>
    Private mPassword As Boolean
    ''' <summary>
    ''' Pattern being filled during an upload (created fresh by ReadPattern), or the source of the
    ''' initial settings words during a send.
    ''' </summary>
    Private mPattern As Jalmeria.Pattern
    Private mSlot As Integer
    ''' <summary>
    ''' Cursor addresses, SF for forward and SR for reverse. During an upload each one advances
    ''' after its value is stored (start/stop by 2 words, the others by 1), so AfterReadDone always
    ''' requests the next segment's word.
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
    ''' First DM of the slot's initial settings block; the stride in the address formula is 2 words
    ''' per slot, or 3 for ZTR47.
    ''' </summary>
    Private mInitialSettingsToReadWrite As Integer
    ''' <summary>
    ''' Fixed base addresses for the slot, never advanced. Incoming addresses are matched against
    ''' ranges built on them to tell which block they belong to, and AfterWriteDone uses them as
    ''' write targets.
    ''' </summary>
    Private mSFLeftDM As Integer
    Private mSFRightDM As Integer
    Private mSFLoadsDM As Integer
    Private mSRLoadsDM As Integer ' DM Number
    Private mSFSpeedDM As Integer
    Private mSRSpeedDM As Integer
    Private mSRLeftDM As Integer
    Private mSRRightDM As Integer
    Private mSRFootageDM As Integer
    Private mSFFootageDM As Integer
    ''' <summary>
    ''' False until the first read of mSRFootageDM has been taken as RTravel; after that the same
    ''' address counts as the first reverse end footage.
    ''' </summary>
    Private mCheckRTravel As Boolean
    ''' <summary>
    ''' When False, footage words are divided by 10 as they are read.
    ''' </summary>
    Private mOldMath As Boolean
    Private mWriteIndex As Integer
    ''' <summary>
    ''' Picks the expected model string at DM 0585 and the word layout of the initial settings
    ''' block.
    ''' </summary>
    Private mModel As MachineAndModel
    Dim mZeros As Boolean = False

    ''' <summary>
    ''' Private, so an instance can only be built with a port and a model.
    ''' </summary>
    Private Sub New()
        mZeros = False
    End Sub
 
    Public Sub New(ByVal commPort As Integer, ByVal model As MachineAndModel)
        mZeros = False
        ' Assigning the WithEvents field hooks the handlers to this PLC.
        mPLC = New PLC(commPort, 4000)
        mAction = CurrentAction.None
        mModel = model
    End Sub
    Public Property PLC() As PLC Implements CommonData.MachinePatternConnection.PLC
        Get
            Return mPLC
        End Get
        Set(ByVal Value As PLC)
            mPLC = Value
        End Set
    End Property
    ''' <summary>
    ''' Starts a download of pattern into slot; after the identity read is issued, the remaining
    ''' steps run from the PLC event handlers. Throws if the port is closed or busy. Only the
    ''' initial settings words are taken from pattern.
    ''' </summary>
    Public Sub SendPattern(ByVal slot As Integer, ByVal pattern As Jalmeria.Pattern, ByVal oldMath As Boolean) Implements CommonData.MachinePatternConnection.SendPattern
        If Not mPLC.IsPortOpen Then
            Throw New System.Exception(MLString.ml_string(964, "Cannot use port, please use correct COM"))
        End If
        If mPLC.IsBusy Then
            Throw New System.Exception(MLString.ml_string(834, "Cannot use port,it is already in use"))
        Else
            ' Slot is 1-based: slot 1 gives offset 0 in every address formula.
            mSlot = slot
            mOldMath = oldMath
            mPattern = pattern
            mAction = CurrentAction.Writing
            mWriteIndex = 0
            mCheckRTravel = False
            'Setting Each DM to Write To
            'Normal Bushing
            mSFLeft = 1250 + (mSlot - 1) * 60
            ' Example for slot 2: forward start/stop at 1310/1311, loads at 1640, speed at 1760,
            ' footage at 1520. Each slot owns 60 start/stop words (30 forward, then 30 reverse)
            ' and 30 words in each of the loads, speed and footage tables (15 forward, then 15
            ' reverse).
            mSFRight = 1251 + (mSlot - 1) * 60
            mSFLoads = 1610 + (mSlot - 1) * 30
            mSFSpeed = 1730 + (mSlot - 1) * 30
            mSFFootage = 1490 + (mSlot - 1) * 30
            'Reverse Bushing
            mSRLeft = 1280 + (mSlot - 1) * 60
            mSRRight = 1281 + (mSlot - 1) * 60
            mSRLoads = 1625 + (mSlot - 1) * 30
            mSRSpeed = 1745 + (mSlot - 1) * 30
            mSRFootage = 1505 + (mSlot - 1) * 30
            ' ZTR47 keeps a third word per slot, so its block starts one word later and strides by
            ' 3: slot 2 gives 1160, against 1158 for the other models.
            If mModel = MachineAndModel.KustodianWalkerZTR47 Then
                ' Start Brush <m>, Brush Travel <m>, Drop Brush In Reverse<0,1> : <m> = thousandths of an inch
                mInitialSettingsToReadWrite = 1157 + (mSlot - 1) * 3
            Else
                ' Start Brush <m>, Brush Travel <m> : <m> = thousandths of an inch
                mInitialSettingsToReadWrite = 1156 + (mSlot - 1) * 2
            End If
            'Setting Each DM To Read From
            'Reading
            'Normal Bushing
            mSFLeftDM = 1250 + (mSlot - 1) * 60
            ' The DM fields get the same values as the cursors, but unlike them they stay fixed
            ' while the chain runs.
            mSFRightDM = 1251 + (mSlot - 1) * 60
            mSFLoadsDM = 1610 + (mSlot - 1) * 30
            mSFSpeedDM = 1730 + (mSlot - 1) * 30
            mSFFootageDM = 1490 + (mSlot - 1) * 30
            'Reverse Bushing
            mSRLeftDM = 1280 + (mSlot - 1) * 60
            mSRRightDM = 1281 + (mSlot - 1) * 60
            mSRLoadsDM = 1625 + (mSlot - 1) * 30
            mSRSpeedDM = 1745 + (mSlot - 1) * 30
            mSRFootageDM = 1505 + (mSlot - 1) * 30
            ' First step of the chain: DM 0094 holds the machine identity, checked in ReadDone;
            ' AfterReadDone then reads the model at DM 0585.
            mPLC.Read(TALMERA.PLC.MemoryType.DM, "0094", 1)
           
        End If
    End Sub
    ''' <summary>
    ''' Starts an upload from slot into a new pattern whose math type follows oldMath. The result
    ''' arrives through GotPattern, or the operation ends with GotError or PatternTimedOut.
    ''' </summary>
    Public Sub ReadPattern(ByVal slot As Integer, ByVal oldMath As Boolean) Implements CommonData.MachinePatternConnection.ReadPattern
        If Not mPLC.IsPortOpen Then
            Throw New System.Exception(MLString.ml_string(964, "Cannot use port, please use correct COM"))
        End If
        If mPLC.IsBusy Then
            Throw New System.Exception(MLString.ml_string(834, "Cannot use port,it is already in use"))
        Else
            mSlot = slot
            mOldMath = oldMath
            If mOldMath Then
                mPattern = New Jalmeria.Pattern(MathType.Old_Math)
            Else
                mPattern = New Jalmeria.Pattern(MathType.New_Math)
            End If
            ' Loading stays True until the final step in AfterReadDone clears it just before
            ' GotPattern.
            mPattern.Loading = True
            mAction = CurrentAction.Reading
            ' Reset so the first read at mSRFootageDM is taken as RTravel again.
            mCheckRTravel = False
            'Setting Each DM to Write To
            'Normal Bushing
            mSFLeft = 1250 + (mSlot - 1) * 60
            mSFRight = 1251 + (mSlot - 1) * 60
            mSFLoads = 1610 + (mSlot - 1) * 30
            mSFSpeed = 1730 + (mSlot - 1) * 30
            mSFFootage = 1490 + (mSlot - 1) * 30
            'Reverse Bushing
            mSRLeft = 1280 + (mSlot - 1) * 60
            mSRRight = 1281 + (mSlot - 1) * 60
            mSRLoads = 1625 + (mSlot - 1) * 30
            mSRSpeed = 1745 + (mSlot - 1) * 30
            mSRFootage = 1505 + (mSlot - 1) * 30
            If mModel = MachineAndModel.KustodianWalkerZTR47 Then
                ' Start Brush <m>, Brush Travel <m>, Drop Brush In Reverse<0,1> : <m> = thousandths of an inch
                mInitialSettingsToReadWrite = 1157 + (mSlot - 1) * 3
            Else
                ' Start Brush <m>, Brush Travel <m> : <m> = thousandths of an inch
                mInitialSettingsToReadWrite = 1156 + (mSlot - 1) * 2
            End If
            'Setting Each DM To Read From
            'Reading
            'Normal Bushing
            mSFLeftDM = 1250 + (mSlot - 1) * 60
            mSFRightDM = 1251 + (mSlot - 1) * 60
            mSFLoadsDM = 1610 + (mSlot - 1) * 30
            mSFSpeedDM = 1730 + (mSlot - 1) * 30
            mSFFootageDM = 1490 + (mSlot - 1) * 30
            'Reverse Bushing
            mSRLeftDM = 1280 + (mSlot - 1) * 60
            mSRRightDM = 1281 + (mSlot - 1) * 60
            mSRLoadsDM = 1625 + (mSlot - 1) * 30
            mSRSpeedDM = 1745 + (mSlot - 1) * 30
            mSRFootageDM = 1505 + (mSlot - 1) * 30
            mPLC.Read(TALMERA.PLC.MemoryType.DM, "0094", 1)

        End If
    End Sub
    Private Sub mPLC_ReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal valuesBCD() As Integer, ByVal stringValue As String) Handles mPLC.ReadDone
        ' Implicit String-to-Double conversion turns "0094" into 94, so the numeric comparisons
        ' below ignore leading zeros in the address text.
        Dim mDMAddress As Double = Initial
        Select Case Initial
            Case "0094"
                ' Trimmed so padding around the two characters does not fail the identity check.
                If Trim(stringValue) = "KW" Then
                    mCheckMachine = True
                Else
                    mCheckMachine = False
                End If
            Case "0585"
                ' Passes only when the two-character string at DM 0585 equals the number in the
                ' configured model's name.
                If _
                    (mModel = MachineAndModel.KustodianWalkerZTR42 And stringValue = "42") Or _
                    (mModel = MachineAndModel.KustodianWalkerZTR39 And stringValue = "39") Or _
                    (mModel = MachineAndModel.KustodianWalkerZTR40 And stringValue = "40") Or _
                    (mModel = MachineAndModel.KustodianWalkerZTR41 And stringValue = "41") Or _
                    (mModel = MachineAndModel.KustodianWalkerZTR43 And stringValue = "43") Or _
                    (mModel = MachineAndModel.KustodianWalkerZTR44 And stringValue = "44") Or _
                    (mModel = MachineAndModel.KustodianWalkerZTR45 And stringValue = "45") Or _
                    (mModel = MachineAndModel.KustodianWalkerZTR46 And stringValue = "46") Or _
                    (mModel = MachineAndModel.KustodianWalkerZTR47 And stringValue = "47") _
                Then
                    mPassword = True
                Else
                    mPassword = False
                End If
            Case Else
                ' Word order differs by model. ZTR44 to ZTR46 hold DropBrushInReverse in word 0
                ' and have no StartBrush word; ZTR47 reads StartBrush and Travel like the older
                ' models and adds DropBrushInReverse as word 2.
                If mDMAddress = mInitialSettingsToReadWrite Then 'If Initial = 1156 This is Start Brush
                    Dim mDefaultMicroliters As Integer
                    ' FVPB comes from the application setting, not from the machine.
                    mDefaultMicroliters = My.Settings.DefaultMicroliters
                    Select Case mModel
                        Case MachineAndModel.KustodianWalkerZTR44, MachineAndModel.KustodianWalkerZTR45, MachineAndModel.KustodianWalkerZTR46
                            mPattern.DropBrushInReverse = values(0)
                            mPattern.Travel = values(1)
                        Case MachineAndModel.KustodianWalkerZTR40, MachineAndModel.KustodianWalkerZTR41, MachineAndModel.KustodianWalkerZTR42, MachineAndModel.KustodianWalkerZTR39, MachineAndModel.KustodianWalkerZTR43
                            mPattern.StartBrush = values(0)
                            mPattern.Travel = values(1)
                        Case MachineAndModel.KustodianWalkerZTR47
                            mPattern.StartBrush = values(0)
                            mPattern.Travel = values(1)
                            mPattern.DropBrushInReverse = values(2)
                    End Select
                    mPattern.FVPB = mDefaultMicroliters
                    ' Notes record the slot number and the local date and time of the upload.
                    mPattern.Notes = MLString.ml_string(965, "This Pattern Up Loaded From Slot # ") & mSlot & MLString.ml_string(968, " In Lane Machine On ") & Now.ToShortDateString & " " & Now.ToShortTimeString
                ElseIf mDMAddress = mSRFootageDM And mCheckRTravel = False Then 'Checking Travel
                    If Not mOldMath Then
                        ' New math keeps tenths: a raw word of 385 gives 38.5 before it is
                        ' assigned to RTravel.
                        mPattern.RTravel = values(0) / 10
                    Else
                        mPattern.RTravel = values(0)
                    End If
                ElseIf mDMAddress >= mSFLeftDM And mDMAddress <= mSFLeftDM + 28 Then 'Normal Bushing Forward Start
                    mPattern.Forwards.Add()
                    If mPattern.Forwards.Count > 1 Then
                        mPattern.Forwards(mPattern.Forwards.Count - 1).PreviousLoadScreen = mPattern.Forwards(mPattern.Forwards.Count - 2)
                    End If
                    ' Start is stored 2 higher than the machine word; Stop is stored as read.
                    mPattern.Forwards(mPattern.Forwards.Count - 1).Start = values(0) + 2
                    mPattern.Forwards(mPattern.Forwards.Count - 1).Stop = values(1)
                    ' Moves to the next pair, so AfterReadDone's next start/stop read targets the
                    ' following segment.
                    mSFLeft += 2
                ElseIf mDMAddress >= mSRLeftDM And mDMAddress <= mSRLeftDM + 28 Then 'Reverse Bushing Forward Start
                    mPattern.Reverses.Add()
                    If mPattern.Reverses.Count > 1 Then
                        mPattern.Reverses(mPattern.Reverses.Count - 1).PreviousLoadScreen = mPattern.Reverses(mPattern.Reverses.Count - 2)
                    End If
                    mPattern.Reverses(mPattern.Reverses.Count - 1).Start = values(0) + 2
                    mPattern.Reverses(mPattern.Reverses.Count - 1).Stop = values(1)
                    mSRLeft += 2
                ElseIf mDMAddress >= mSFLoadsDM And mDMAddress <= mSFLoadsDM + 14 Then 'Loads Normal
                    mPattern.Forwards(mPattern.Forwards.Count - 1).Loads = values(0)
                    ' A segment with zero loads gets start 2 and stop 38 in place of the values
                    ' just read.
                    If mPattern.Forwards(mPattern.Forwards.Count - 1).Loads = 0 Then
                        mPattern.Forwards(mPattern.Forwards.Count - 1).Start = 2
                        mPattern.Forwards(mPattern.Forwards.Count - 1).Stop = 38
                    End If
                    mSFLoads += 1
                ElseIf mDMAddress >= mSRLoadsDM And mDMAddress <= mSRLoadsDM + 14 Then 'Loads Reverse
                    mPattern.Reverses(mPattern.Reverses.Count - 1).Loads = values(0)
                    If mPattern.Reverses(mPattern.Reverses.Count - 1).Loads = 0 Then
                        mPattern.Reverses(mPattern.Reverses.Count - 1).Start = 2
                        mPattern.Reverses(mPattern.Reverses.Count - 1).Stop = 38
                    End If
                    mSRLoads += 1
                ElseIf mDMAddress >= mSFSpeedDM And mDMAddress <= mSFSpeedDM + 14 Then 'Speed Normal
                    mPattern.Forwards(mPattern.Forwards.Count - 1).Speed = values(0)
                    mSFSpeed += 1
                ElseIf mDMAddress >= mSRSpeedDM And mDMAddress <= mSRSpeedDM + 14 Then 'Speed Reverse
                    mPattern.Reverses(mPattern.Reverses.Count - 1).Speed = values(0)
                    mSRSpeed += 1
                ElseIf mDMAddress >= mSFFootageDM And mDMAddress <= mSFFootageDM + 14 Then 'Footage Normal
                    ' Converted the same way as RTravel; AfterReadDone compares this value with
                    ' Travel to decide whether more forward segments follow.
                    If Not mOldMath Then
                        mPattern.Forwards(mPattern.Forwards.Count - 1).EndFootage = values(0) / 10
                    Else
                        mPattern.Forwards(mPattern.Forwards.Count - 1).EndFootage = values(0)
                    End If

                    mSFFootage += 1
                ElseIf mDMAddress >= mSRFootageDM And mDMAddress <= mSRFootageDM + 14 Then 'Footage Reverse
                    If Not mOldMath Then
                        mPattern.Reverses(mPattern.Reverses.Count - 1).EndFootage = values(0) / 10
                    Else
                        mPattern.Reverses(mPattern.Reverses.Count - 1).EndFootage = values(0)
                    End If

                    mSRFootage += 1
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Issues the next read once ReadDone has stored a block, so each finished address decides the
    ''' next one. After the model check it also starts the write side of the chain.
    ''' </summary>
    Private Sub mPLC_AfterReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone
        Dim mDMAddress As Double = Initial
        ' Checked for every address: once DM 0094 did not hold KW, every later callback raises
        ' GotError and issues nothing further.
        If mCheckMachine = False Then
            RaiseEvent GotError(MLString.ml_string(969, "This is not a the correct lane machine"))
            Exit Sub
        End If
        Select Case Initial
            Case "0094"
                ' Identity passed; the next read is the model string.
                mPLC.Read(TALMERA.PLC.MemoryType.DM, "0585", 1)
            Case "0585"
                If mPassword = False Then
                    RaiseEvent GotError(MLString.ml_string(969, "This is not a the correct lane machine"))
                    Exit Sub
                Else
                    ' Reads 3 words for ZTR47 and 2 for the other models, matching the block
                    ' layout in ReadDone.
                    If mAction = CurrentAction.Reading Then
                        If mModel = MachineAndModel.KustodianWalkerZTR47 Then
                            mPLC.Read(TALMERA.PLC.MemoryType.DM, mInitialSettingsToReadWrite.ToString, 3)
                        Else
                            mPLC.Read(TALMERA.PLC.MemoryType.DM, mInitialSettingsToReadWrite.ToString, 2)
                        End If
                    Else
                        ' The write side starts here with the initial settings built from
                        ' mPattern; AfterWriteDone continues from this address.
                        Select Case mModel
                            Case MachineAndModel.KustodianWalkerZTR44, MachineAndModel.KustodianWalkerZTR45, MachineAndModel.KustodianWalkerZTR46
                                Dim mInitialArray() As Integer = {mPattern.DropBrushInReverse, mPattern.Travel}
                                mPLC.Write(TALMERA.PLC.MemoryType.DM, mInitialSettingsToReadWrite.ToString, mInitialArray)
                            Case MachineAndModel.KustodianWalkerZTR40, MachineAndModel.KustodianWalkerZTR41, MachineAndModel.KustodianWalkerZTR42, MachineAndModel.KustodianWalkerZTR39, MachineAndModel.KustodianWalkerZTR43
                                Dim mInitialArray() As Integer = {mPattern.StartBrush, mPattern.Travel}
                                mPLC.Write(TALMERA.PLC.MemoryType.DM, mInitialSettingsToReadWrite.ToString, mInitialArray)
                            Case MachineAndModel.KustodianWalkerZTR47
                                Dim mInitialArray() As Integer = {mPattern.StartBrush, mPattern.Travel, mPattern.DropBrushInReverse}
                                mPLC.Write(TALMERA.PLC.MemoryType.DM, mInitialSettingsToReadWrite.ToString, mInitialArray)
                        End Select
                    End If
                End If
            Case Else
                If mPassword = True Then
                    ' After the initial settings, read one word at the slot's mSRFootageDM (1505 +
                    ' 30 per slot) to get RTravel. For example, ZTR47 slot 2 sits at 1160 and
                    ' reads 1535.
                    If mDMAddress = mInitialSettingsToReadWrite Then
                        If mModel = MachineAndModel.KustodianWalkerZTR47 Then
                            Select Case mDMAddress
                                Case 1157
                                    mPLC.Read(TALMERA.PLC.MemoryType.DM, "1505", 1)
                                Case 1160
                                    mPLC.Read(TALMERA.PLC.MemoryType.DM, "1535", 1)
                                Case 1163
                                    mPLC.Read(TALMERA.PLC.MemoryType.DM, "1565", 1)
                                Case 1166
                                    mPLC.Read(TALMERA.PLC.MemoryType.DM, "1595", 1)
                            End Select
                        Else
                            Select Case mDMAddress
                                Case 1156
                                    mPLC.Read(TALMERA.PLC.MemoryType.DM, "1505", 1)
                                Case 1158
                                    mPLC.Read(TALMERA.PLC.MemoryType.DM, "1535", 1)
                                Case 1160
                                    mPLC.Read(TALMERA.PLC.MemoryType.DM, "1565", 1)
                                Case 1162
                                    mPLC.Read(TALMERA.PLC.MemoryType.DM, "1595", 1)
                            End Select
                        End If
                    Else
                        ' RTravel has been stored. Set mCheckRTravel and read the first forward
                        ' start/stop pair, which starts the segment loop.
                        If mDMAddress >= mSRFootageDM And mDMAddress <= mSRFootageDM + 14 And mCheckRTravel = False Then 'Checking Travel 'Reading From Computer Reading From Machine
                            mPLC.Read(TALMERA.PLC.MemoryType.DM, mSFLeft, 2)
                            mCheckRTravel = True
                        ElseIf mDMAddress >= mSFLeftDM And mDMAddress <= mSFLeftDM + 28 Then 'Normal Bushing Forward Start 'Reading From Computer Reading From Machine
                            mPLC.Read(TALMERA.PLC.MemoryType.DM, mSFLoads, 1)
                        ElseIf mDMAddress >= mSRLeftDM And mDMAddress <= mSRLeftDM + 28 Then 'Reverse Bushing Forward Start 'Reading From Computer Reading From Machine
                            mPLC.Read(TALMERA.PLC.MemoryType.DM, mSRLoads, 1)
                        ElseIf mDMAddress >= mSFLoadsDM And mDMAddress <= mSFLoadsDM + 14 Then 'Loads Normal 'Reading From Computer Reading From Machine
                            mPLC.Read(TALMERA.PLC.MemoryType.DM, mSFSpeed, 1)
                        ElseIf mDMAddress >= mSRLoadsDM And mDMAddress <= mSRLoadsDM + 14 Then 'Loads Reverse 'Reading From Computer Reading From Machine
                            mPLC.Read(TALMERA.PLC.MemoryType.DM, mSRSpeed, 1)
                        ElseIf mDMAddress >= mSFSpeedDM And mDMAddress <= mSFSpeedDM + 14 Then 'Speed Normal 'Reading From Computer Reading From Machine
                            mPLC.Read(TALMERA.PLC.MemoryType.DM, mSFFootage, 1)
                        ElseIf mDMAddress >= mSRSpeedDM And mDMAddress <= mSRSpeedDM + 14 Then 'Speed Reverse 'Reading From Computer Reading From Machine
                            mPLC.Read(TALMERA.PLC.MemoryType.DM, mSRFootage, 1)
                        ElseIf mDMAddress >= mSFFootageDM And mDMAddress <= mSFFootageDM + 14 Then 'Footage Normal 'Reading From Computer Reading From Machine
                            ' A forward segment whose end footage equals Travel is the last
                            ' forward one, and reading moves on to the reverse pairs at mSRLeft.
                            ' For example, Travel 40 with end footage 40 switches to reverse.
                            If mPattern.Forwards(mPattern.Forwards.Count - 1).EndFootage <> mPattern.Travel Then
                                mPLC.Read(TALMERA.PLC.MemoryType.DM, mSFLeft, 2)
                            Else
                                mPLC.Read(TALMERA.PLC.MemoryType.DM, mSRLeft, 2)
                            End If

                        ElseIf mDMAddress >= mSRFootageDM And mDMAddress <= mSRFootageDM + 14 Then 'Footage Reverse 'Reading From Computer Reading From Machine
                            ' A reverse end footage of zero marks the end: the pattern is named,
                            ' Loading is cleared and GotPattern is raised.
                            If mPattern.Reverses(mPattern.Reverses.Count - 1).EndFootage <> 0 Then
                                mPLC.Read(TALMERA.PLC.MemoryType.DM, mSRLeft, 2)
                            Else
                                ' The name joins year, day of year and time parts with no zero
                                ' padding, so it changes from one upload to the next.
                                mPattern.Pattern = MLString.ml_string(967, "New Upload #") & Now.Year.ToString & Now.DayOfYear.ToString & Now.Hour.ToString & Now.Minute.ToString & Now.Second.ToString & Now.Millisecond.ToString
                                mPattern.Loading = False
                                RaiseEvent GotPattern(mPattern)
                            End If
                        End If
                    End If
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Any read error from the PLC ends the operation with PatternTimedOut.
    ''' </summary>
    Private Sub mPLC_ReadError(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.ReadError
        RaiseEvent PatternTimedOut()
    End Sub
    ''' <summary>
    ''' Write side of the chain. Each finished block's address picks the next block, in this order:
    ''' initial settings, six 10-word start/stop blocks, forward and reverse loads, speeds, end
    ''' footage, then PatternSent.
    ''' </summary>
    Private Sub mPLC_AfterWriteDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone
        ' Delegate bound to mPLC.Write. The integer addresses passed further down are converted to
        ' String by the call's implicit conversion.
        Dim writeIt As delWriteDMBlock = AddressOf mPLC.Write
        Dim mTemp(0) As Integer
        Dim mDMAddress As Double = Initial
        If mPassword = True Then
            If mDMAddress = mInitialSettingsToReadWrite Then
                ' Sleeps 5 ms on the handler's thread before the first start/stop block.
                Threading.Thread.Sleep(5)
                ' The six start/stop blocks cover mSFLeftDM to mSFLeftDM+59. 1F to 3F fill the
                ' forward half and 1R to 3R the reverse half, since mSFLeftDM+30 equals mSRLeftDM;
                ' slot 1 writes at 1250, 1260, 1270, 1280, 1290 and 1300.
                writeIt(TALMERA.PLC.MemoryType.DM, mSFLeftDM.ToString, CommonData.StartStopCPM2A_1F)
            ElseIf mDMAddress = mSFLeftDM Then
                writeIt(TALMERA.PLC.MemoryType.DM, (mSFLeftDM + 10).ToString, CommonData.StartStopCPM2A_2F)
            ElseIf mDMAddress = mSFLeftDM + 10 Then
                writeIt(TALMERA.PLC.MemoryType.DM, (mSFLeftDM + 20).ToString, CommonData.StartStopCPM2A_3F)
            ElseIf mDMAddress = mSFLeftDM + 20 Then
                writeIt(TALMERA.PLC.MemoryType.DM, (mSFLeftDM + 30).ToString, CommonData.StartStopCPM2A_1R)
            ElseIf mDMAddress = mSFLeftDM + 30 Then
                writeIt(TALMERA.PLC.MemoryType.DM, (mSFLeftDM + 40).ToString, CommonData.StartStopCPM2A_2R)
            ElseIf mDMAddress = mSFLeftDM + 40 Then
                writeIt(TALMERA.PLC.MemoryType.DM, (mSFLeftDM + 50).ToString, CommonData.StartStopCPM2A_3R)
            ElseIf mDMAddress = mSFLeftDM + 50 Then
                ' Data comes from the CommonData arrays as they stand at this moment, not from
                ' mPattern, so they need to hold the pattern before the chain reaches each step.
                writeIt(TALMERA.PLC.MemoryType.DM, mSFLoadsDM, CommonData.FLoads)
            ElseIf mDMAddress = mSFLoadsDM Then
                writeIt(TALMERA.PLC.MemoryType.DM, mSRLoadsDM, CommonData.RLoads)
            ElseIf mDMAddress = mSRLoadsDM Then
                writeIt(TALMERA.PLC.MemoryType.DM, mSFSpeedDM, CommonData.FSpeeds)
            ElseIf mDMAddress = mSFSpeedDM Then
                writeIt(TALMERA.PLC.MemoryType.DM, mSRSpeedDM, CommonData.RSpeeds)
            ElseIf mDMAddress = mSRSpeedDM Then
                writeIt(TALMERA.PLC.MemoryType.DM, mSFFootageDM, CommonData.FEndFootage)
            ElseIf mDMAddress = mSFFootageDM Then
                writeIt(TALMERA.PLC.MemoryType.DM, mSRFootageDM, CommonData.REndFootage)
            ElseIf mDMAddress = mSRFootageDM Then
                ' The last block has been written and the send is complete.
                RaiseEvent PatternSent()
            End If
        End If
    End Sub
#Region "ENUMS"
    ''' <summary>
    ''' None applies only after construction. Each Send/Read call sets Reading or Writing, and only
    ''' the 0585 step of AfterReadDone reads it.
    ''' </summary>
    Private Enum CurrentAction
        Reading
        Writing
        None
    End Enum
#End Region
    ''' <summary>
    ''' Raised from the handlers: GotError on an identity or model mismatch, GotPattern when an
    ''' upload ends, PatternSent after the last block, PatternTimedOut on any read error.
    ''' </summary>
    Public Event GotError(ByVal message As String) Implements CommonData.MachinePatternConnection.GotError
    Public Event GotPattern(ByVal pattern As Jalmeria.Pattern) Implements CommonData.MachinePatternConnection.GotPattern
    Public Event PatternSent() Implements CommonData.MachinePatternConnection.PatternSent
    Public Event PatternTimedOut() Implements CommonData.MachinePatternConnection.PatternTimedOut
    ''' <summary>
    ''' Matches PLC.Write, so AfterWriteDone can make its calls through writeIt.
    ''' </summary>
    Public Delegate Sub delWriteDMBlock(ByVal type As PLC.MemoryType, ByVal Initial As String, ByVal Values As Integer())
End Class

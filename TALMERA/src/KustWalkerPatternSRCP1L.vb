' Reads a lane pattern from, or writes one to, a numbered slot in a PLC, one request at a time,
' with each step started by the completion event of the one before it. SendPattern and ReadPattern
' set the slot addresses and start the chain by reading word 94, which must hold "KW". Word 585
' must then match the model. After that, mPLC_AfterReadDone and mPLC_AfterWriteDone decide the
' next request from the start address that just finished, and mPLC_ReadDone copies the values it
' receives into mPattern. The chain ends with GotPattern, PatternSent, GotError or
' PatternTimedOut.
Option Explicit On
Imports OmronDriver131

Public Class KustWalkerPatternSRCP1L
    Implements CommonData.MachinePatternConnectionTC
    ''' <summary>
    ''' WithEvents is required so the Handles clauses below can receive ReadDone, AfterReadDone,
    ''' ReadError and AfterWriteDone from this PLC.
    ''' </summary>
    Private WithEvents mPLC As PLCTC
    ''' <summary>
    ''' Checked once word 585 passes, to choose between reading the settings block and writing it.
    ''' </summary>
    Private mAction As CurrentAction
    ''' <summary>
    ''' Set by mPLC_ReadDone for word 94 and checked by mPLC_AfterReadDone on every later step;
    ''' while it is False, each completion raises GotError and issues no further request.
    ''' </summary>
    Private mCheckMachine As Boolean
    Private mPassword As Boolean
    Private mPattern As Jalmeria.Pattern
    ''' <summary>
    ''' The non-DM fields are cursors: mPLC_ReadDone advances them as each segment is read, and
    ''' mPLC_AfterReadDone reads from them next.
    ''' </summary>
    Private mSlot, mSFLeft, mSFRight, mSFLoads, mSFSpeed, mSFFootage, _
    mSRLeft, mSRRight, mSRLoads, mSRSpeed, mSRFootage, mInitialSettingsToReadWrite As Integer
    ''' <summary>
    ''' The DM fields hold the same slot addresses but never move, so the range tests keep
    ''' recognising every address a cursor has advanced to.
    ''' </summary>
    Private mSFLeftDM, mSFRightDM, mSFLoadsDM, mSRLoadsDM, mSFSpeedDM, mSRSpeedDM, mSRLeftDM, mSRRightDM, mSRFootageDM, mSFFootageDM As Integer
    ''' <summary>
    ''' mCheckRTravel separates the first read at mSRFootageDM, which fills RTravel, from the later
    ''' reverse-footage read at that same address.
    ''' </summary>
    Private mCheckRTravel, mOldMath As Boolean
    Private mWriteIndex As Integer
    Private mModel As MachineAndModel
    ''' <summary>
    ''' Hidden so that every instance gets a port and a model.
    ''' </summary>
    Private Sub New()
    End Sub
    Private mZeros As Boolean = False
    Public Sub New(ByVal commPort As Integer, ByVal model As MachineAndModel)
        mPLC = New PLCTC(commPort)
        mAction = CurrentAction.None
        mModel = model
    End Sub

    Private Enum CurrentAction
        Reading
        Writing
        None
    End Enum

    ''' <summary>
    ''' Matches the signature of PLCTC.Write, so mPLC_AfterWriteDone can bind it with AddressOf.
    ''' </summary>
    Public Delegate Sub delWriteDMBlock(ByVal type As PLCTC.MemoryType, ByVal Initial As String, ByVal Length As Integer, ByVal Values() As Integer)

    Public Event GotError(ByVal msg As String) Implements CommonData.MachinePatternConnectionTC.GotError
    Public Event GotPattern(ByVal pattern As Jalmeria.Pattern) Implements CommonData.MachinePatternConnectionTC.GotPattern
    Public Event PatternSent() Implements CommonData.MachinePatternConnectionTC.PatternSent
    Public Event PatternTimedOut() Implements CommonData.MachinePatternConnectionTC.PatternTimedOut

    Public Property PLC() As PLCTC Implements CommonData.MachinePatternConnectionTC.PLC
        Get
            Return mPLC
        End Get
        Set(value As PLCTC)
            mPLC = value
        End Set
    End Property

    ''' <summary>
    ''' Of the pattern's fields, only StartBrush, Travel and DropBrushInReverse are written. The
    ''' start/stop, loads, speed and footage blocks come from the CommonData arrays.
    ''' </summary>
    Public Sub SendPattern(ByVal slot As Integer, ByVal pattern As Jalmeria.Pattern) Implements CommonData.MachinePatternConnectionTC.SendPattern
        If mPLC.IsPortOpen() = False Then
            Throw New Exception(MLString.ml_string(964, "Cannot use port, please use correct COM"))
        End If
        mSlot = slot
        mPattern = pattern
        mAction = CurrentAction.Writing
        mWriteIndex = 0
        mCheckRTravel = False


        ' Each slot owns 60 start/stop words and 30 words of every other table. For slot 2,
        ' mSFLeft = 1250 + 60 = 1310, mSRLeft = 1340, mSFLoads = 1640 and the settings block
        ' starts at 1160.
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

        mInitialSettingsToReadWrite = 1157 + ((mSlot - 1) * 3)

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
        ' "0094" arrives back as Initial, and CDbl turns it into 94, so the Case 94 branches in
        ' both handlers match.
        mPLC.Read(PLCTC.MemoryType.DM, "0094", 1)

    End Sub
    ''' <summary>
    ''' Builds a fresh pattern marked Loading, which stays set until mPLC_AfterReadDone finishes the
    ''' reverse segments and raises GotPattern.
    ''' </summary>
    Public Sub ReadPattern(ByVal slot As Integer) Implements CommonData.MachinePatternConnectionTC.ReadPattern

        If mPLC.IsPortOpen() = False Then
            Throw New Exception(MLString.ml_string(964, "Cannot use port, please use correct COM"))
        End If
        mSlot = slot
        mPattern = New Jalmeria.Pattern(MathType.New_Math)
        mPattern.Loading = True
        mAction = CurrentAction.Reading
        mCheckRTravel = False
        ' These addresses must match the ones in SendPattern, because both handlers decode every
        ' reply by range against them.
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

        mInitialSettingsToReadWrite = 1157 + ((mSlot - 1) * 3)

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

        mPLC.Read(PLCTC.MemoryType.DM, "0094", 1)

    End Sub
    ''' <summary>
    ''' Receives the data of one completed read and stores it according to its start address; it
    ''' never issues a request itself.
    ''' </summary>
    Private Sub mPLC_ReadDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String,
            ByVal message As String, ByVal values() As Integer, ByVal stringValue() As String) Handles mPLC.ReadDone
        Dim dblInitial As Double
        Dim microliters As Integer

        ' Initial is a decimal address string, so leading zeros do not affect the comparisons.
        dblInitial = CDbl(Initial)
        Select Case dblInitial
            Case 94
                ' Trim allows padding around the two characters.
                If Trim(stringValue(0)) = "KW" Then
                    mCheckMachine = True
                Else
                    mCheckMachine = False
                End If
                Return
            Case 585 'password is in this spot
                ' The word must equal the configured model's own code, "48" or "49"; any other
                ' model never sets mPassword.
                If ((mModel = MachineAndModel.KustodianWalkerZTR48) And (stringValue(0) = "48")) Then
                    mPassword = True
                ElseIf ((mModel = MachineAndModel.KustodianWalkerZTR49) And (stringValue(0) = "49")) Then
                    mPassword = True
                Else
                    mPassword = False
                End If

                Return
        End Select
        ' The three settings words map in order to StartBrush, Travel and DropBrushInReverse.
        If dblInitial = mInitialSettingsToReadWrite Then
            ' FVPB and Notes are filled for every model, whether or not the settings words were
            ' copied.
            microliters = CInt(My.Settings.DefaultMicroliters)
            Select Case mModel
                Case MachineAndModel.KustodianWalkerSRCP1L, MachineAndModel.SparkCleanerSRCP1L, MachineAndModel.KustodianWalkerZTR48, MachineAndModel.KustodianWalkerZTR49
                    ' Only these models have their settings block copied into the pattern. For
                    ' others, Travel keeps the value the new pattern starts with.
                    mPattern.StartBrush = values(0)
                    mPattern.Travel = values(1)
                    mPattern.DropBrushInReverse = values(2)
            End Select
            mPattern.FVPB = microliters
            mPattern.Notes = MLString.ml_string(965, "This Pattern Up Loaded From Slot # ") + CStr(mSlot) + MLString.ml_string(968, " In Lane Machine On ") + Now.ToShortDateString + " " + Now.ToShortTimeString
            Return
        End If
        ' This must be tested before the range tests, because mSRFootageDM also lies inside the
        ' reverse-footage range. Reverse travel is stored in tenths: a raw 613 gives CInt(61.3) =
        ' 61.
        If (dblInitial = mSRFootageDM) And (Not mCheckRTravel) Then
            mPattern.RTravel = CInt(values(0) / 10)
        ElseIf (dblInitial >= mSFLeftDM) And (dblInitial <= mSFLeftDM + 28) Then
            ' Each two-word start/stop read opens a new forward segment, linked to the one before
            ' it through PreviousLoadScreen.
            mPattern.Forwards.Add()
            If mPattern.Forwards.Count > 1 Then
                mPattern.Forwards(mPattern.Forwards.Count - 1).PreviousLoadScreen = mPattern.Forwards(mPattern.Forwards.Count - 2)
            End If
            ' The PLC word is two below Start, so a raw 8 becomes Start 10.
            mPattern.Forwards(mPattern.Forwards.Count - 1).Start = values(0) + 2
            mPattern.Forwards(mPattern.Forwards.Count - 1).Stop = values(1)
            ' The cursor moves by two words, one for start and one for stop; the +28 range allows
            ' 15 segments.
            mSFLeft = mSFLeft + 2
        ElseIf (dblInitial >= mSRLeftDM) And (dblInitial <= mSRLeftDM + 28) Then
            mPattern.Reverses.Add()
            If mPattern.Reverses.Count > 1 Then
                mPattern.Reverses(mPattern.Reverses.Count - 1).PreviousLoadScreen = mPattern.Reverses(mPattern.Reverses.Count - 2)
            End If
            mPattern.Reverses(mPattern.Reverses.Count - 1).Start = values(0) + 2
            mPattern.Reverses(mPattern.Reverses.Count - 1).Stop = values(1)
            mSRLeft = mSRLeft + 2
        ElseIf (dblInitial >= mSFLoadsDM) And (dblInitial <= mSFLoadsDM + 14) Then
            ' Loads, speed and footage always belong to the most recently added segment, because
            ' each is read right after its start/stop pair.
            mPattern.Forwards(mPattern.Forwards.Count - 1).Loads = values(0)
            If mPattern.Forwards(mPattern.Forwards.Count - 1).Loads = 0 Then
                ' A segment with no loads gets the default range 2 to 38, whatever the PLC held.
                mPattern.Forwards(mPattern.Forwards.Count - 1).Start = 2
                mPattern.Forwards(mPattern.Forwards.Count - 1).Stop = 38

            End If
            mSFLoads = mSFLoads + 1
        ElseIf (dblInitial >= mSRLoadsDM) And (dblInitial <= mSRLoadsDM + 14) Then
            mPattern.Reverses(mPattern.Reverses.Count - 1).Loads = values(0)
            If mPattern.Reverses(mPattern.Reverses.Count - 1).Loads = 0 Then
                mPattern.Reverses(mPattern.Reverses.Count - 1).Start = 2
                mPattern.Reverses(mPattern.Reverses.Count - 1).Stop = 38
            End If
            mSRLoads = mSRLoads + 1
        ElseIf (dblInitial >= mSFSpeedDM) And (dblInitial <= mSFSpeedDM + 14) Then
            mPattern.Forwards(mPattern.Forwards.Count - 1).Speed = values(0)
            mSFSpeed = mSFSpeed + 1
        ElseIf (dblInitial >= mSRSpeedDM) And (dblInitial <= mSRSpeedDM + 14) Then
            mPattern.Reverses(mPattern.Reverses.Count - 1).Speed = values(0)
            mSRSpeed = mSRSpeed + 1
        ElseIf (dblInitial >= mSFFootageDM) And (dblInitial <= mSFFootageDM + 14) Then
            ' Footage is stored in tenths; a raw 450 becomes 45.
            mPattern.Forwards(mPattern.Forwards.Count - 1).EndFootage = values(0) / 10
            mSFFootage = mSFFootage + 1
        ElseIf (dblInitial >= mSRFootageDM) And (dblInitial <= mSRFootageDM + 14) Then
            mPattern.Reverses(mPattern.Reverses.Count - 1).EndFootage = values(0) / 10
            mSRFootage = mSRFootage + 1
        End If
    End Sub

    ''' <summary>
    ''' Chooses and issues the next read from the address just completed, using the state
    ''' mPLC_ReadDone has just updated.
    ''' </summary>
    Private Sub mPLC_AfterReadDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone
        Dim dblInitial As Double

        dblInitial = CDbl(Initial)
        If mCheckMachine = False Then
            RaiseEvent GotError(MLString.ml_string(969, "This is not a the correct lane machine"))
        Else
            If dblInitial = 94 Then
                mPLC.Read(PLCTC.MemoryType.DM, "0585", 1)
            ElseIf dblInitial = 585 Then
                If mPassword = False Then
                    RaiseEvent GotError(MLString.ml_string(969, "This is not a the correct lane machine"))
                Else
                    If mAction = CurrentAction.Reading Then
                        ' Three words, matching the three values mPLC_ReadDone copies for the
                        ' settings block.
                        mPLC.Read(PLCTC.MemoryType.DM, mInitialSettingsToReadWrite.ToString, 3)
                    Else 'write
                        Select Case mModel

                            Case MachineAndModel.KustodianWalkerSRCP1L, MachineAndModel.SparkCleanerSRCP1L, MachineAndModel.KustodianWalkerZTR48, MachineAndModel.KustodianWalkerZTR49
                                ' Only these models write the settings block. Since
                                ' mPLC_AfterWriteDone starts the rest only after this write
                                ' completes, other models send nothing more.
                                Dim write(0 To 2) As Integer
                                write(0) = mPattern.StartBrush
                                write(1) = mPattern.Travel
                                write(2) = mPattern.DropBrushInReverse
                                mPLC.Write(PLCTC.MemoryType.DM, mInitialSettingsToReadWrite.ToString, 3, write)

                        End Select
                    End If

                End If
            Else
                If mPassword = True Then
                    If dblInitial = mInitialSettingsToReadWrite Then
                        ' Only these two models go on past the settings block. The settings start
                        ' for slots 1 to 4 maps to that slot's mSRFootageDM: slot 3 gives 1157 + 6
                        ' = 1163, which reads 1505 + 60 = 1565. Other slots get no further read.
                        If (mModel = MachineAndModel.KustodianWalkerZTR48) Or (mModel = MachineAndModel.KustodianWalkerZTR49) Then
                            Select Case dblInitial
                                Case 1157
                                    mPLC.Read(PLCTC.MemoryType.DM, "1505", 1)

                                Case 1160
                                    mPLC.Read(PLCTC.MemoryType.DM, "1535", 1)

                                Case 1163
                                    mPLC.Read(PLCTC.MemoryType.DM, "1565", 1)

                                Case 1166
                                    mPLC.Read(PLCTC.MemoryType.DM, "1595", 1)
                            End Select
                        End If
                    Else
                        ' Once RTravel is read, reading of the pattern body starts with the first
                        ' forward start/stop pair.
                        If ((dblInitial >= mSRFootageDM) And (dblInitial <= mSRFootageDM + 14)) And (Not mCheckRTravel) Then
                            mPLC.Read(PLCTC.MemoryType.DM, CStr(mSFLeft), 2)
                            mCheckRTravel = True
                        ElseIf (dblInitial >= mSFLeftDM) And (dblInitial <= mSFLeftDM + 28) Then
                            mPLC.Read(PLCTC.MemoryType.DM, CStr(mSFLoads), 1)
                        ElseIf (dblInitial >= mSRLeftDM) And (dblInitial <= mSRLeftDM + 28) Then
                            mPLC.Read(PLCTC.MemoryType.DM, CStr(mSRLoads), 1)
                        ElseIf (dblInitial >= mSFLoadsDM) And (dblInitial <= mSFLoadsDM + 14) Then
                            mPLC.Read(PLCTC.MemoryType.DM, CStr(mSFSpeed), 1)
                        ElseIf (dblInitial >= mSRLoadsDM) And (dblInitial <= mSRLoadsDM + 14) Then
                            mPLC.Read(PLCTC.MemoryType.DM, CStr(mSRSpeed), 1)
                        ElseIf (dblInitial >= mSFSpeedDM) And (dblInitial <= mSFSpeedDM + 14) Then
                            mPLC.Read(PLCTC.MemoryType.DM, CStr(mSFFootage), 1)
                        ElseIf (dblInitial >= mSRSpeedDM) And (dblInitial <= mSRSpeedDM + 14) Then
                            mPLC.Read(PLCTC.MemoryType.DM, CStr(mSRFootage), 1)
                        ElseIf (dblInitial >= mSFFootageDM) And (dblInitial <= mSFFootageDM + 14) Then
                            ' Forward segments keep coming until one ends at the pattern's Travel;
                            ' then reading moves to the reverse table.
                            If mPattern.Forwards(mPattern.Forwards.Count - 1).EndFootage <> mPattern.Travel Then
                                mPLC.Read(PLCTC.MemoryType.DM, CStr(mSFLeft), 2)
                            Else
                                mPLC.Read(PLCTC.MemoryType.DM, CStr(mSRLeft), 2)
                            End If
                        ElseIf (dblInitial >= mSRFootageDM) And (dblInitial <= mSRFootageDM + 14) Then
                            ' A reverse segment with zero end footage is the last one, and the
                            ' pattern is complete.
                            If mPattern.Reverses(mPattern.Reverses.Count - 1).EndFootage <> 0 Then
                                mPLC.Read(PLCTC.MemoryType.DM, CStr(mSRLeft), 2)
                            Else
                                ' The name joins the timestamp parts without padding, so it is not
                                ' fixed-width.
                                mPattern.Pattern = MLString.ml_string(967, "New Upload #") + Now.Year.ToString + Now.DayOfYear.ToString + Now.Hour.ToString + Now.Minute.ToString + Now.Second.ToString + Now.Millisecond.ToString
                                mPattern.Loading = False

                                RaiseEvent GotPattern(mPattern)

                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every failed read, at any step, is reported as a timeout.
    ''' </summary>
    Private Sub mPLC_ReadError(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.ReadError
        RaiseEvent PatternTimedOut()
    End Sub

    ''' <summary>
    ''' Each completed write chooses the next block by its start address, so the blocks always go
    ''' out in this fixed order until PatternSent is raised.
    ''' </summary>
    Private Sub mPLC_AfterWriteDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone
        Dim dblInitial As Double
        Dim write() As Integer
        Dim mWriteDM As delWriteDMBlock

        ' Invoke on this delegate calls mPLC.Write directly, on the thread handling the event.
        mWriteDM = AddressOf mPLC.Write
        ReDim write(0)
        dblInitial = CDbl(Initial)
        If mPassword = True Then

            If dblInitial = mInitialSettingsToReadWrite Then
                System.Threading.Thread.Sleep(5)
                mWriteDM.Invoke(PLCTC.MemoryType.DM, mSFLeftDM.ToString, 10, CommonData.StartStopCPM2A_1F)
            ElseIf dblInitial = mSFLeftDM Then
                mWriteDM.Invoke(PLCTC.MemoryType.DM, (mSFLeftDM + 10).ToString, 10, CommonData.StartStopCPM2A_2F)
            ElseIf dblInitial = mSFLeftDM + 10 Then
                mWriteDM.Invoke(PLCTC.MemoryType.DM, (mSFLeftDM + 20).ToString, 10, CommonData.StartStopCPM2A_3F)
            ElseIf dblInitial = mSFLeftDM + 20 Then
                ' mSFLeftDM + 30 equals mSRLeftDM, so the last three 10-word blocks fill the
                ' reverse start/stop table.
                mWriteDM.Invoke(PLCTC.MemoryType.DM, (mSFLeftDM + 30).ToString, 10, CommonData.StartStopCPM2A_1R)
            ElseIf dblInitial = mSFLeftDM + 30 Then
                mWriteDM.Invoke(PLCTC.MemoryType.DM, (mSFLeftDM + 40).ToString, 10, CommonData.StartStopCPM2A_2R)
            ElseIf dblInitial = mSFLeftDM + 40 Then
                mWriteDM.Invoke(PLCTC.MemoryType.DM, (mSFLeftDM + 50).ToString, 10, CommonData.StartStopCPM2A_3R)
            ElseIf dblInitial = mSFLeftDM + 50 Then
                ' The 15-word blocks are contiguous: forward loads at mSFLoadsDM and reverse loads
                ' at mSFLoadsDM + 15, which is mSRLoadsDM. Speeds and footages follow the same
                ' layout.
                mWriteDM.Invoke(PLCTC.MemoryType.DM, CStr(mSFLoadsDM), 15, CommonData.FLoads)
            ElseIf dblInitial = mSFLoadsDM Then
                mWriteDM.Invoke(PLCTC.MemoryType.DM, CStr(mSRLoadsDM), 15, CommonData.RLoads)
            ElseIf dblInitial = mSRLoadsDM Then
                mWriteDM.Invoke(PLCTC.MemoryType.DM, CStr(mSFSpeedDM), 15, CommonData.FSpeeds)
            ElseIf dblInitial = mSFSpeedDM Then
                mWriteDM.Invoke(PLCTC.MemoryType.DM, CStr(mSRSpeedDM), 15, CommonData.RSpeeds)
            ElseIf dblInitial = mSRSpeedDM Then
                mWriteDM.Invoke(PLCTC.MemoryType.DM, CStr(mSFFootageDM), 15, CommonData.FEndFootage)
            ElseIf dblInitial = mSFFootageDM Then
                mWriteDM.Invoke(PLCTC.MemoryType.DM, CStr(mSRFootageDM), 15, CommonData.REndFootage)
            ElseIf dblInitial = mSRFootageDM Then
                ' Raised only after the reverse end-footage block, the last write in the chain.
                RaiseEvent PatternSent()
            End If
        End If
    End Sub
End Class

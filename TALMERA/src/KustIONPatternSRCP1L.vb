' Uploads a lane-machine pattern from a numbered PLC slot, or downloads one to it, as a chain of
' asynchronous DM reads and writes. Each completion event issues the next request. SendPattern and
' ReadPattern both derive the slot's DM addresses and then read DM 0073 and DM 0585 to check the
' machine and model. After that, the read path walks settings, reverse travel, forward screens and
' reverse screens into mPattern until GotPattern is raised, while the write path sends settings
' and fixed-size blocks until PatternSent is raised. The handlers tell which step just finished
' only by comparing the reply's start address with the stored fields, so starting another sequence
' before one ends overwrites that shared state.
Imports System.Threading
Public Class KustIONPatternSRCP1L
    Implements MachinePatternConnectionTC
    ''' <summary>
    ''' Declared WithEvents so the ReadDone, AfterReadDone, ReadError and AfterWriteDone handlers
    ''' below follow whatever PLC is assigned, including one set through the PLC property.
    ''' </summary>
    Private WithEvents mPLC As PLCTC
    ''' <summary>
    ''' Decides in AfterReadDone whether a passed 0585 check continues into the read chain or the
    ''' write chain.
    ''' </summary>
    Private mAction As CurrentAction
    ''' <summary>
    ''' Set from the DM 0073 reply; while it is False, every completed read ends in GotError.
    ''' </summary>
    Private mCheckMachine As Boolean
    ''' <summary>
    ''' Set from the DM 0585 reply; it gates every later step of both chains.
    ''' </summary>
    Private mPassword As Boolean

    Private mPattern As Jalmeria.Pattern
    Private mSlot As Integer

    ''' <summary>
    ''' Moving cursors that start at the slot's base addresses and advance in ReadDone after each
    ''' reply, so AfterReadDone requests the next screen's word.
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
    ''' Base of the 3-word block holding StartBrush, Travel and DropBrushInReverse; slots are 3
    ''' words apart, so slot 3 gives 731 + 6 = 737.
    ''' </summary>
    Private mInitialSettingsToReadWrite As Integer
    ''' <summary>
    ''' Fixed base addresses used for range matching in the handlers; unlike the cursors above,
    ''' these never change during a sequence.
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
    ''' False until the first read at the reverse footage base, which holds RTravel, has been
    ''' handled; it separates that read from the later reverse footage reads at the same address.
    ''' </summary>
    Private mCheckRTravel As Boolean
    Private mWriteIndex As Integer

    Public Event GotError As MachinePatternConnectionTC.GotErrorEventHandler Implements MachinePatternConnectionTC.GotError
    Public Event GotPattern As MachinePatternConnectionTC.GotPatternEventHandler Implements MachinePatternConnectionTC.GotPattern
    Public Event PatternSent As MachinePatternConnectionTC.PatternSentEventHandler Implements MachinePatternConnectionTC.PatternSent
    Public Event PatternTimedOut As MachinePatternConnectionTC.PatternTimedOutEventHandler Implements MachinePatternConnectionTC.PatternTimedOut
    Private mModel As MachineAndModel

    Private mZeros As Boolean = False

    Private Enum CurrentAction
        Reading
        Writing
        None
    End Enum

    ''' <summary>
    ''' Same shape as PLCTC.Write, so AfterWriteDone can call Write through this delegate.
    ''' </summary>
    Public Delegate Sub delWriteDMBlock(ByVal type As PLCTC.MemoryType, ByVal Initial As String, ByVal Lengrh As Integer, ByVal Values() As Integer)

    ''' <summary>
    ''' Private, so every instance is built with a port and a model.
    ''' </summary>
    Private Sub New()
    End Sub

    Public Sub New(ByVal commPort As Integer, ByVal model As MachineAndModel)
        MyBase.New()
        mPLC = New PLCTC(commPort)
        mAction = CurrentAction.None
        mModel = model
    End Sub

    Public Property PLC() As PLCTC Implements MachinePatternConnectionTC.PLC
        Get
            Return mPLC
        End Get
        Set(ByVal value As PLCTC)
            mPLC = value
        End Set
    End Property

    ''' <summary>
    ''' Throws if the port is closed; otherwise it only starts the handshake, and the outcome
    ''' arrives later as PatternSent, GotError or PatternTimedOut.
    ''' </summary>
    Public Sub SendPattern(ByVal slot As Integer, ByVal pattern As Jalmeria.Pattern) Implements MachinePatternConnectionTC.SendPattern
        If Not mPLC.IsPortOpen Then
            Throw New Exception(ml_string(964, "Cannot use port, please use correct COM"))
        End If
        mSlot = slot
        mPattern = pattern
        mAction = CurrentAction.Writing
        mWriteIndex = 0
        mCheckRTravel = False
        ' Each slot owns 60 words of left/right pairs (forward at +0, reverse at +30) and 30 words
        ' each of loads, speeds and footage (forward at +0, reverse at +15); for slot 3, forward
        ' left is 1250 + 120 = 1370 and reverse loads are 1625 + 60 = 1685.
        mSFLeft = 1250 + (mSlot - 1) * 60
        mSFRight = 1251 + (mSlot - 1) * 60
        mSFLoads = 1610 + ((mSlot - 1) * 30)
        mSFSpeed = 1730 + ((mSlot - 1) * 30)
        mSFFootage = 1490 + ((mSlot - 1) * 30)

        mSRLeft = 1280 + (mSlot - 1) * 60
        mSRRight = 1281 + (mSlot - 1) * 60
        mSRLoads = 1625 + ((mSlot - 1) * 30)
        mSRSpeed = 1745 + ((mSlot - 1) * 30)
        mSRFootage = 1505 + ((mSlot - 1) * 30)

        Dim result = 731 + ((mSlot - 1) * 3)
        mInitialSettingsToReadWrite = result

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

        ' First step for both directions; the reply is handled in mPLC_ReadDone and then
        ' mPLC_AfterReadDone.
        mPLC.Read(PLCTC.MemoryType.DM, "0073", 1)

    End Sub

    ''' <summary>
    ''' Same address setup as SendPattern, but it builds a new pattern that is filled reply by reply
    ''' and handed out through GotPattern.
    ''' </summary>
    Public Sub ReadPattern(ByVal slot As Integer) Implements MachinePatternConnectionTC.ReadPattern

        If Not mPLC.IsPortOpen Then
            Throw New Exception(ml_string(964, "Cannot use port, please use correct COM"))
        End If
        mSlot = slot

        ' A fresh pattern, so screens from an earlier upload are not appended to.
        mPattern = New Jalmeria.Pattern(MathType.New_Math)

        ' Stays True for the whole upload and is cleared just before GotPattern is raised.
        mPattern.Loading = True
        mAction = CurrentAction.Reading
        mCheckRTravel = False
        mSFLeft = 1250 + (mSlot - 1) * 60
        mSFRight = 1251 + (mSlot - 1) * 60
        mSFLoads = 1610 + ((mSlot - 1) * 30)
        mSFSpeed = 1730 + ((mSlot - 1) * 30)
        mSFFootage = 1490 + ((mSlot - 1) * 30)

        mSRLeft = 1280 + (mSlot - 1) * 60
        mSRRight = 1281 + (mSlot - 1) * 60
        mSRLoads = 1625 + ((mSlot - 1) * 30)
        mSRSpeed = 1745 + ((mSlot - 1) * 30)
        mSRFootage = 1505 + ((mSlot - 1) * 30)

        Dim result = 731 + ((mSlot - 1) * 3)
        mInitialSettingsToReadWrite = result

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

#Region " Events and Delegates "

    ''' <summary>
    ''' Stores each reply into state, choosing the target by the reply's start address;
    ''' AfterReadDone then issues the next request. The ElseIf order matters, because the settings
    ''' block and the first reverse footage read must be caught before the range tests.
    ''' </summary>
    Private Sub mPLC_ReadDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal stringValue() As String) Handles mPLC.ReadDone

        ' Numeric form of the start address for the range tests, so "0073" becomes 73.
        Dim initialInt As Double = CDbl(Initial)
        If Initial = "0073" Then
            ' The machine check passes only if the trimmed first string is exactly "I".
            If Trim(stringValue(0)) = "I" Then
                mCheckMachine = True
            Else
                mCheckMachine = False
            End If

        ElseIf Initial = "0585" Then


            ' The comparison includes the trailing space, so the reply must match those two
            ' characters exactly; for any other model mPassword ends False.
            If mModel = MachineAndModel.KustodianIONI23 And stringValue(0) = "3 " Then
                mPassword = True
            ElseIf mModel = MachineAndModel.KustodianIONI24 And stringValue(0) = "4 " Then
                mPassword = True
            Else

                mPassword = False
            End If
        ElseIf initialInt = mInitialSettingsToReadWrite Then
            ' FVPB is never read from the machine; it always comes from the application settings.
            Dim someDefaultMicro As Integer = CInt(My.Settings.DefaultMicroliters)


            Select Case mModel
                Case MachineAndModel.KustodianIONI23, MachineAndModel.KustodianIONI24
                    ' Values arrive in block order: start brush, travel, drop brush in reverse.
                    mPattern.StartBrush = values(0)
                    mPattern.Travel = values(1)
                    mPattern.DropBrushInReverse = values(2)
                Case Else

            End Select

            mPattern.FVPB = someDefaultMicro


            mPattern.Notes = ml_string(965, "This Pattern Up Loaded From Slot # ") & mSlot & ml_string(968, " In Lane Machine On ") & Now.ToShortDateString & " " & Now.ToShortTimeString
        ElseIf initialInt = mSRFootageDM And Not mCheckRTravel Then
            ' The machine stores tenths and CInt rounds halves to even, so a reply of 405 gives
            ' 40.5 and then 40.
            mPattern.RTravel = CInt(values(0) / 10)
        ElseIf initialInt >= mSFLeftDM And _
               initialInt <= mSFLeftDM + 14 + 14 Then  'Forwards
            ' Each pair reply opens a new screen, and the loads, speed and footage replies that
            ' follow fill the last screen, so a pair must always be read before those.
            mPattern.Forwards.Add()
            If mPattern.Forwards.Count > 1 Then
                mPattern.Forwards(mPattern.Forwards.Count - 1).PreviousLoadScreen = mPattern.Forwards(mPattern.Forwards.Count - 2)
            End If
            ' The stored start is 2 lower than the pattern's, so a raw value of 8 becomes Start
            ' 10.
            mPattern.Forwards(mPattern.Forwards.Count - 1).Start = values(0) + 2
            mPattern.Forwards(mPattern.Forwards.Count - 1).Stop = values(1)
            mSFLeft += 2  'Step 2 by 2 for forward left then right then left
        ElseIf initialInt >= mSRLeftDM And initialInt <= mSRLeftDM + 14 + 14 Then ' Reverses
            mPattern.Reverses.Add()
            If mPattern.Reverses.Count > 1 Then
                mPattern.Reverses(mPattern.Reverses.Count - 1).PreviousLoadScreen = mPattern.Reverses(mPattern.Reverses.Count - 2)
            End If
            mPattern.Reverses(mPattern.Reverses.Count - 1).Start = values(0) + 2
            mPattern.Reverses(mPattern.Reverses.Count - 1).Stop = values(1)
            mSRLeft += 2 'Step 2 by 2 for forward left then right then left
        ElseIf initialInt >= mSFLoadsDM And initialInt <= mSFLoadsDM + 14 Then
            mPattern.Forwards(mPattern.Forwards.Count - 1).Loads = values(0)
            ' A screen with zero loads gets Start 2 and Stop 38, whatever pair was read for it.
            If mPattern.Forwards(mPattern.Forwards.Count - 1).Loads = 0 Then
                mPattern.Forwards(mPattern.Forwards.Count - 1).Start = 2
                mPattern.Forwards(mPattern.Forwards.Count - 1).Stop = 38
            End If
            mSFLoads += 1
        ElseIf initialInt >= mSRLoadsDM And initialInt <= mSRLoadsDM + 14 Then
            mPattern.Reverses(mPattern.Reverses.Count - 1).Loads = values(0)
            If mPattern.Reverses(mPattern.Reverses.Count - 1).Loads = 0 Then
                mPattern.Reverses(mPattern.Reverses.Count - 1).Start = 2
                mPattern.Reverses(mPattern.Reverses.Count - 1).Stop = 38
            End If
            mSRLoads += 1
        ElseIf initialInt >= mSFSpeedDM And initialInt <= mSFSpeedDM + 14 Then
            mPattern.Forwards(mPattern.Forwards.Count - 1).Speed = values(0)
            mSFSpeed += 1
        ElseIf initialInt >= mSRSpeedDM And initialInt <= mSRSpeedDM + 14 Then
            mPattern.Reverses(mPattern.Reverses.Count - 1).Speed = values(0)
            mSRSpeed += 1
        ElseIf initialInt >= mSFFootageDM And initialInt <= mSFFootageDM + 14 Then
            ' Footage is in tenths, so a reply of 385 becomes 38.5.
            mPattern.Forwards(mPattern.Forwards.Count - 1).EndFootage = CSng(values(0) / 10)
            mSFFootage += 1
        ElseIf initialInt >= mSRFootageDM And initialInt <= mSRFootageDM + 14 Then
            mPattern.Reverses(mPattern.Reverses.Count - 1).EndFootage = CSng(values(0) / 10)
            mSRFootage += 1
        End If

    End Sub

    ''' <summary>
    ''' Runs after ReadDone for the same reply and picks the next request, so each step reads the
    ''' cursor values ReadDone has just advanced.
    ''' </summary>
    Private Sub mPLC_AfterReadDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone
        Dim initialInt As Double = CDbl(Initial)
        'Modified this to read delay No longer used But have to check if there is anything there
        If Not mCheckMachine Then
            RaiseEvent GotError(ml_string(969, "This is not a the correct lane machine"))
        Else
            If Initial = "0073" Then
                ' The machine check passed, so the model check at DM 0585 comes next.
                mPLC.Read(PLCTC.MemoryType.DM, "0585", 1)

            ElseIf Initial = "0585" Then
                If mPassword Then

                    If mAction = CurrentAction.Reading Then
                        ' Upload continues with the 3-word settings block.
                        mPLC.Read(PLCTC.MemoryType.DM, mInitialSettingsToReadWrite.ToString, 3)

                    Else
                        Select Case mModel
                            Case MachineAndModel.KustodianIONI23, MachineAndModel.KustodianIONI24

                                ' Only these three values come from mPattern; the rest of the
                                ' download uses CommonData arrays in AfterWriteDone.
                                Dim writestuff() As Integer = {mPattern.StartBrush, mPattern.Travel, mPattern.DropBrushInReverse}
                                mPLC.Write(PLCTC.MemoryType.DM, mInitialSettingsToReadWrite.ToString, 3, writestuff)
                            Case Else

                        End Select
                    End If
                Else
                    RaiseEvent GotError(ml_string(969, "This is not a the correct lane machine"))

                End If
            Else 'anything after the read of the magnetic card
                If mPassword Then
                    If initialInt = mInitialSettingsToReadWrite Then
                        ' The cursor has not moved yet, so this reads the reverse footage base,
                        ' which ReadDone stores as RTravel.
                        mPLC.Read(PLCTC.MemoryType.DM, CStr(mSRFootage), 1)
                    ElseIf initialInt >= mSRFootageDM And initialInt <= mSRFootageDM + 14 And Not mCheckRTravel Then
                        mPLC.Read(PLCTC.MemoryType.DM, CStr(mSFLeft), 2)
                        ' Set only after ReadDone has handled this reply with the flag still
                        ' False; later replies at that base go to the reverse footage branch.
                        mCheckRTravel = True
                    ElseIf initialInt >= mSFLeftDM And initialInt <= mSFLeftDM + 14 + 14 Then  'Forwards
                        mPLC.Read(PLCTC.MemoryType.DM, CStr(mSFLoads), 1)

                    ElseIf initialInt >= mSRLeftDM And initialInt <= mSRLeftDM + 14 + 14 Then ' Reverses
                        mPLC.Read(PLCTC.MemoryType.DM, CStr(mSRLoads), 1)

                    ElseIf initialInt >= mSFLoadsDM And initialInt <= mSFLoadsDM + 14 Then
                        mPLC.Read(PLCTC.MemoryType.DM, CStr(mSFSpeed), 1)
                    ElseIf initialInt >= mSRLoadsDM And initialInt <= mSRLoadsDM + 14 Then
                        mPLC.Read(PLCTC.MemoryType.DM, CStr(mSRSpeed), 1)

                    ElseIf initialInt >= mSFSpeedDM And initialInt <= mSFSpeedDM + 14 Then
                        mPLC.Read(PLCTC.MemoryType.DM, CStr(mSFFootage), 1)

                    ElseIf initialInt >= mSRSpeedDM And initialInt <= mSRSpeedDM + 14 Then
                        mPLC.Read(PLCTC.MemoryType.DM, CStr(mSRFootage), 1)

                    ElseIf initialInt >= mSFFootageDM And initialInt <= mSFFootageDM + 14 Then
                        ' Forward screens continue until one ends exactly at Travel; with Travel
                        ' 40, a footage reply of 400 becomes 40.0 and reading switches to
                        ' reverses.
                        If mPattern.Forwards(mPattern.Forwards.Count - 1).EndFootage <> mPattern.Travel Then
                            mPLC.Read(PLCTC.MemoryType.DM, CStr(mSFLeft), 2)
                        Else
                            mPLC.Read(PLCTC.MemoryType.DM, CStr(mSRLeft), 2)
                        End If
                    ElseIf initialInt >= mSRFootageDM And initialInt <= mSRFootageDM + 14 Then

                        ' Reverse screens continue until one has zero footage, and that last
                        ' screen is kept in Reverses.
                        If mPattern.Reverses(mPattern.Reverses.Count - 1).EndFootage <> 0 Then
                            mPLC.Read(PLCTC.MemoryType.DM, CStr(mSRLeft), 2)
                        Else
                            ' The name is an unpadded run of year, day of year, hour, minute,
                            ' second and millisecond.
                            mPattern.Pattern = ml_string(967, "New Upload #") & Now.Year.ToString & Now.DayOfYear.ToString & Now.Hour.ToString & _
                                                   Now.Minute.ToString & Now.Second.ToString & Now.Millisecond.ToString
                            mPattern.Loading = False
                            RaiseEvent GotPattern(mPattern)
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Any read failure is reported as a timeout, and no further request is issued, so the chain
    ''' stops.
    ''' </summary>
    Private Sub mPLC_ReadError(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.ReadError
        RaiseEvent PatternTimedOut()
    End Sub

    ''' <summary>
    ''' The start address of each completed write picks the next block. The order is settings, then
    ''' six 10-word blocks from the forward left base covering both forward and reverse pairs, then
    ''' 15-word blocks of loads, speeds and footage, forward before reverse, and finally
    ''' PatternSent. The block values come from CommonData arrays, not from mPattern.
    ''' </summary>
    Private Sub mPLC_AfterWriteDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone

        Dim mWriteDM As delWriteDMBlock = AddressOf mPLC.Write
        Dim writebytes(0) As Integer
        Dim initialInt As Double = CDbl(Initial)
        If mPassword Then

            If initialInt = CDbl(mInitialSettingsToReadWrite.ToString) Then
                Thread.Sleep(5)
                mWriteDM(PLCTC.MemoryType.DM, mSFLeftDM.ToString, 10, CommonData.StartStopCPM2A_1F)
            ElseIf initialInt = mSFLeftDM Then
                ' For slot 1 the second block starts at 1260, right after the first 10 words.
                mWriteDM(PLCTC.MemoryType.DM, (mSFLeftDM + 10).ToString, 10, CommonData.StartStopCPM2A_2F)
            ElseIf initialInt = (mSFLeftDM + 10) Then
                mWriteDM(PLCTC.MemoryType.DM, (mSFLeftDM + 20).ToString, 10, CommonData.StartStopCPM2A_3F)

            ElseIf initialInt = (mSFLeftDM + 20) Then
                mWriteDM(PLCTC.MemoryType.DM, (mSFLeftDM + 30).ToString, 10, CommonData.StartStopCPM2A_1R)
            ElseIf initialInt = (mSFLeftDM + 30) Then
                mWriteDM(PLCTC.MemoryType.DM, (mSFLeftDM + 40).ToString, 10, CommonData.StartStopCPM2A_2R)
            ElseIf initialInt = (mSFLeftDM + 40) Then
                mWriteDM(PLCTC.MemoryType.DM, (mSFLeftDM + 50).ToString, 10, CommonData.StartStopCPM2A_3R)
            ElseIf initialInt = mSFLeftDM + 50 Then
                ' After 60 words the pair area is done, and the per-screen tables follow at their
                ' own bases.
                mWriteDM(PLCTC.MemoryType.DM, CStr(mSFLoadsDM), 15, CommonData.FLoads)

            ElseIf initialInt = CDbl(mSFLoadsDM.ToString) Then
                mWriteDM(PLCTC.MemoryType.DM, CStr(mSRLoadsDM), 15, CommonData.RLoads)
            ElseIf initialInt = CDbl(mSRLoadsDM.ToString) Then
                mWriteDM(PLCTC.MemoryType.DM, CStr(mSFSpeedDM), 15, CommonData.FSpeeds)
            ElseIf initialInt = CDbl(mSFSpeedDM.ToString) Then
                mWriteDM(PLCTC.MemoryType.DM, CStr(mSRSpeedDM), 15, CommonData.RSpeeds)

            ElseIf initialInt = CDbl(mSRSpeedDM.ToString) Then
                mWriteDM(PLCTC.MemoryType.DM, CStr(mSFFootageDM), 15, CommonData.FEndFootage)

            ElseIf initialInt = CDbl(mSFFootageDM.ToString) Then
                mWriteDM(PLCTC.MemoryType.DM, CStr(mSRFootageDM), 15, CommonData.REndFootage)

            ElseIf initialInt = CDbl(mSRFootageDM.ToString) Then
                ' The reverse footage block is the last write, so its completion means the whole
                ' pattern has been sent.
                RaiseEvent PatternSent()

            End If
        End If
    End Sub

#End Region


End Class

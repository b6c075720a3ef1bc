' Reads a pattern from a numbered slot in a PLC, or writes one to it, over a serial port, running
' each transfer as a chain of asynchronous DM reads and writes. SendPattern and ReadPattern work
' out the slot's DM addresses and start with a read of address 0073. mPLC_ReadDone stores what
' each read returned, and mPLC_AfterReadDone picks the next address after checking address 0585
' against the model. Reading then walks the initial settings, forward zones and reverse zones and
' ends by raising GotPattern. Writing sends the settings, and mPLC_AfterWriteDone chains
' fixed-size blocks until PatternSent. All progress is kept in instance fields, which each new
' call resets.
Option Explicit On
Imports System.Threading

Public Class KustPlusPatternCP1L
    Implements CommonData.MachinePatternConnectionTC


    ''' <summary>
    ''' Because this is declared WithEvents, the Handles clauses below bind to whatever PLCTC is
    ''' stored here.
    ''' </summary>
    Private WithEvents mPLC As PLCTC
    ''' <summary>
    ''' Same shape as mPLC.Write, so mPLC_AfterWriteDone can call the write through a delegate with
    ''' Invoke, which runs on the calling thread.
    ''' </summary>
    Delegate Sub delWriteDMBlock(ByVal type As PLCTC.MemoryType, ByVal Initial As String, ByVal Length As Integer, ByVal Values() As Integer)

    ''' <summary>
    ''' Tells mPLC_AfterReadDone whether a passed 0585 check goes on to read the initial settings or
    ''' to write them.
    ''' </summary>
    Private Enum CurrentAction
        Reading
        Writing
        None
    End Enum
    Private mAction As CurrentAction
    Private mCheckMachine As Boolean
    Private mPassword As Boolean
    Private mPattern As Jalmeria.Pattern
    ''' <summary>
    ''' Moving address cursors. The Left, Loads, Speed and Footage values are advanced in
    ''' mPLC_ReadDone as each zone is read, and mPLC_AfterReadDone requests the next word from them.
    ''' </summary>
    Private mSlot, mSFLeft, mSFRight, mSFLoads, mSFSpeed, mSFFootage, mSRLeft, mSRRight, mSRLoads, mSRSpeed, mSRFootage As Integer
    ''' <summary>
    ''' First of three DM words holding StartBrush, Travel and DropBrushInReverse. Slot 1 gives 731
    ''' and slot 3 gives 737.
    ''' </summary>
    Private mInitialSettingsToReadWrite As Integer
    ''' <summary>
    ''' Fixed base addresses for the slot, used only for range tests against the address a reply
    ''' came from. They never move, unlike the cursors.
    ''' </summary>
    Private mSFLeftDM, mSFRightDM, mSFLoadsDM, mSRLoadsDM, mSFSpeedDM, mSRSpeedDM, mSRLeftDM, mSRRightDM, mSRFootageDM, mSFFootageDM As Integer
    Private mCheckRTravel As Boolean, mWriteIndex As Integer
    Private mModel As MachineAndModel
    Public Event GotError(ByVal Message As String) Implements CommonData.MachinePatternConnectionTC.GotError
    Public Event GotPattern(ByVal Pattern As Jalmeria.Pattern) Implements CommonData.MachinePatternConnectionTC.GotPattern
    Public Event PatternSent() Implements CommonData.MachinePatternConnectionTC.PatternSent
    Public Event PatternTimedOut() Implements CommonData.MachinePatternConnectionTC.PatternTimedOut

    Private mZeros As Boolean = False
    ''' <summary>
    ''' Private, so callers must supply a port and a model.
    ''' </summary>
    Private Sub New()

    End Sub
    Sub New(ByVal commPort As Integer, ByVal model As MachineAndModel)
        mPLC = New PLCTC(commPort)
        mAction = CurrentAction.None
        mModel = model
        common.Thoughtware = My.Settings.Thoughtware

    End Sub

    ''' <summary>
    ''' Assigning a new PLCTC here rewires the handlers below to that object's events, because the
    ''' field is WithEvents.
    ''' </summary>
    Public Property PLC() As PLCTC Implements CommonData.MachinePatternConnectionTC.PLC
        Get
            Return mPLC
        End Get
        Set(ByVal value As PLCTC)
            mPLC = value
        End Set
    End Property

    ''' <summary>
    ''' Returns as soon as the first read is queued. The outcome arrives later as PatternSent,
    ''' GotError or PatternTimedOut.
    ''' </summary>
    Public Sub SendPattern(ByVal slot As Integer, ByVal pattern As Jalmeria.Pattern) Implements CommonData.MachinePatternConnectionTC.SendPattern


        If mPLC.IsPortOpen = False Then
            Throw New Exception(MLString.ml_string(964, "Cannot use port, please use correct COM"))
        Else
            If mPLC.IsBusy Then
                Throw New Exception(MLString.ml_string(834, "Cannot use port,it is already in use"))
            Else
                mSlot = slot
                mPattern = pattern

                mAction = CurrentAction.Writing
                mWriteIndex = 0
                mCheckRTravel = False
                ' Each slot takes 60 words for start/stop pairs and 30 for every other table. For
                ' slot 2 this gives SFLeft 1310, SRLeft 1340, SFLoads 1640 and SFFootage 1520.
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
                ' The machine check at 0073 is always the first step. Everything after it is
                ' driven from mPLC_AfterReadDone.
                mPLC.Read(PLCTC.MemoryType.DM, "0073", 1)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fills a fresh pattern through the event chain and raises GotPattern when the reverse zones
    ''' end.
    ''' </summary>
    Public Sub ReadPattern(ByVal slot As Integer) Implements CommonData.MachinePatternConnectionTC.ReadPattern
        If mPLC.IsPortOpen = False Then
            Throw New Exception(MLString.ml_string(964, "Cannot use port, please use correct COM"))
        Else
            If mPLC.IsBusy Then
                Throw New Exception(MLString.ml_string(834, "Cannot use port,it is already in use"))
            Else
                mSlot = slot
                mPattern = New Jalmeria.Pattern(MathType.New_Math)
                ' Loading stays True until the finished pattern is handed out in
                ' mPLC_AfterReadDone.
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
            End If
        End If

    End Sub

    ''' <summary>
    ''' Stores the data from one completed read. The cursors advanced here are the addresses
    ''' mPLC_AfterReadDone uses for its next request, so a repeat read of a table moves on to the
    ''' next zone's word. The branch is chosen by the numeric start address, so "0731" and "731"
    ''' match alike.
    ''' </summary>
    Private Sub mPLC_ReadDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal stringValue() As String) Handles mPLC.ReadDone
        Dim innum As Double
        innum = CDbl(Initial)
        If Initial = "0073" Then
            ' Only the arrival of a reply from 0073 is recorded; the values are not inspected.
            mCheckMachine = True
        ElseIf Initial = "0585" Then
            If mModel = MachineAndModel.KustodianPlusA2 Then
                mPassword = True
            ElseIf mModel = MachineAndModel.KustodianPlusA3 Then
                mPassword = True
            Else
                mPassword = False
            End If


        Else
            If innum = mInitialSettingsToReadWrite Then
                Dim nMicroliters As Integer
                nMicroliters = My.Settings.DefaultMicroliters

                Select Case mModel
                    Case MachineAndModel.KustodianPlusA2, MachineAndModel.KustodianPlusA3
                        ' The three words come back in address order: StartBrush, Travel,
                        ' DropBrushInReverse.
                        mPattern.StartBrush = values(0)
                        mPattern.Travel = values(1)
                        mPattern.DropBrushInReverse = values(2)
                End Select

                ' The microliter figure comes from local settings, not from the machine.
                mPattern.FVPB = nMicroliters
                mPattern.Notes = MLString.ml_string(965, "This Pattern Up Loaded From Slot # ") & mSlot & MLString.ml_string(968, " In Lane Machine On ") & Now.ToShortDateString & " " & Now.ToShortTimeString

            ElseIf innum = CDbl(mSRFootageDM) And Not mCheckRTravel Then
                ' The word is in tenths, and CInt rounds half to even. For example, 425 gives
                ' 42.5, which becomes 42.
                mPattern.RTravel = CInt(values(0) / 10)

            ElseIf innum >= mSFLeftDM And innum <= mSFLeftDM + 28 Then
                mPattern.Forwards.Add()
                If mPattern.Forwards.Count > 1 Then
                    mPattern.Forwards(mPattern.Forwards.Count - 1).PreviousLoadScreen = mPattern.Forwards(mPattern.Forwards.Count - 2)
                End If
                ' The start is stored 2 higher than the machine word. For example, a raw 8 is kept
                ' as 10.
                mPattern.Forwards(mPattern.Forwards.Count - 1).Start = values(0) + 2
                mPattern.Forwards(mPattern.Forwards.Count - 1).Stop = values(1)
                mSFLeft += 2

            ElseIf innum >= mSRLeftDM And innum <= mSRLeftDM + 28 Then
                mPattern.Reverses.Add()
                If mPattern.Reverses.Count > 1 Then
                    mPattern.Reverses(mPattern.Reverses.Count - 1).PreviousLoadScreen = mPattern.Reverses(mPattern.Reverses.Count - 2)
                End If
                mPattern.Reverses(mPattern.Reverses.Count - 1).Start = values(0) + 2
                mPattern.Reverses(mPattern.Reverses.Count - 1).Stop = values(1)
                mSRLeft += 2
            ElseIf innum >= mSFLoadsDM And innum <= mSFLoadsDM + 14 Then
                mPattern.Forwards(mPattern.Forwards.Count - 1).Loads = values(0)
                ' A zone with no loads gets the default span of 2 to 38, whatever start and stop
                ' were read.
                If mPattern.Forwards(mPattern.Forwards.Count - 1).Loads = 0 Then
                    mPattern.Forwards(mPattern.Forwards.Count - 1).Start = 2
                    mPattern.Forwards(mPattern.Forwards.Count - 1).Stop = 38
                End If
                mSFLoads += 1
            ElseIf innum >= mSRLoadsDM And innum <= mSRLoadsDM + 14 Then
                mPattern.Reverses(mPattern.Reverses.Count - 1).Loads = values(0)
                If mPattern.Reverses(mPattern.Reverses.Count - 1).Loads = 0 Then
                    mPattern.Reverses(mPattern.Reverses.Count - 1).Start = 2
                    mPattern.Reverses(mPattern.Reverses.Count - 1).Stop = 38
                End If
                mSRLoads += 1
            ElseIf innum >= mSFSpeedDM And innum <= mSFSpeedDM + 14 Then
                mPattern.Forwards(mPattern.Forwards.Count - 1).Speed = values(0)
                mSFSpeed += 1
            ElseIf innum >= mSRSpeedDM And innum <= mSRSpeedDM + 14 Then
                mPattern.Reverses(mPattern.Reverses.Count - 1).Speed = values(0)
                mSRSpeed += 1
            ElseIf innum >= mSFFootageDM And innum <= mSFFootageDM + 14 Then
                ' End footage is stored in tenths. For example, 385 becomes 38.5.
                mPattern.Forwards(mPattern.Forwards.Count - 1).EndFootage = CSng(values(0) / 10)
                mSFFootage += 1

            ElseIf innum >= mSRFootageDM And innum <= mSRFootageDM + 14 Then
                mPattern.Reverses(mPattern.Reverses.Count - 1).EndFootage = CSng(values(0) / 10)
                mSRFootage += 1
            End If
        End If

    End Sub


    ''' <summary>
    ''' Decides the next read once the previous one has finished, giving the order: settings,
    ''' RTravel word, then per forward zone start/stop, loads, speed and footage, and the same again
    ''' for the reverse zones.
    ''' </summary>
    Private Sub mPLC_AfterReadDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone
        Dim innum As Double
        innum = CDbl(Initial)
        ' Until a 0073 reply has been seen, every completed read ends in this error.
        If Not mCheckMachine Then
            RaiseEvent GotError(MLString.ml_string(969, "This is not a the correct lane machine"))

        Else
            If Initial = "0073" Then
                mPLC.Read(PLCTC.MemoryType.DM, "0585", 1)
            ElseIf Initial = "0585" Then
                If Not mPassword Then
                    RaiseEvent GotError(MLString.ml_string(969, "This is not a the correct lane machine"))

                Else
                    If mAction = CurrentAction.Reading Then
                        mPLC.Read(PLCTC.MemoryType.DM, mInitialSettingsToReadWrite.ToString, 3)
                    Else
                        Dim mWriteBuffersettings() As Integer
                        Select Case mModel
                            Case MachineAndModel.KustodianPlusA2, MachineAndModel.KustodianPlusA3
                                mWriteBuffersettings = New Integer() {mPattern.StartBrush, mPattern.Travel, mPattern.DropBrushInReverse}
                                mPLC.Write(PLCTC.MemoryType.DM, mInitialSettingsToReadWrite.ToString, mWriteBuffersettings.Length, mWriteBuffersettings)
                        End Select
                    End If
                End If
            Else
                If mPassword Then
                    If innum = mInitialSettingsToReadWrite Then
                        ' The settings are followed by the first reverse footage word, which is
                        ' read only to get RTravel.
                        mPLC.Read(PLCTC.MemoryType.DM, mSRFootage, 1)
                    ElseIf innum >= mSRFootageDM And innum <= mSRFootageDM + 14 And Not mCheckRTravel Then
                        mPLC.Read(PLCTC.MemoryType.DM, mSFLeft, 2)
                        ' From now on a reply from the reverse footage base is treated as a
                        ' reverse zone's end footage, not RTravel.
                        mCheckRTravel = True
                    ElseIf innum >= mSFLeftDM And innum <= mSFLeftDM + 28 Then
                        mPLC.Read(PLCTC.MemoryType.DM, mSFLoads, 1)
                    ElseIf innum >= mSRLeftDM And innum <= mSRLeftDM + 28 Then
                        mPLC.Read(PLCTC.MemoryType.DM, mSRLoads, 1)
                    ElseIf innum >= mSFLoadsDM And innum <= mSFLoadsDM + 14 Then

                        mPLC.Read(PLCTC.MemoryType.DM, mSFSpeed, 1)
                    ElseIf innum >= mSRLoadsDM And innum <= mSRLoadsDM + 14 Then
                        mPLC.Read(PLCTC.MemoryType.DM, mSRSpeed, 1)
                    ElseIf innum >= mSFSpeedDM And innum <= mSFSpeedDM + 14 Then
                        mPLC.Read(PLCTC.MemoryType.DM, mSFFootage, 1)
                    ElseIf innum >= mSRSpeedDM And innum <= mSRSpeedDM + 14 Then
                        mPLC.Read(PLCTC.MemoryType.DM, mSRFootage, 1)
                    ElseIf innum >= mSFFootageDM And innum <= mSFFootageDM + 14 Then
                        ' Forward zones are read until one ends exactly at Travel. For example,
                        ' with Travel 60, an EndFootage of 60.0 switches to the reverse zones;
                        ' anything else reads the next forward pair.
                        If mPattern.Forwards(mPattern.Forwards.Count - 1).EndFootage = mPattern.Travel Then
                            mPLC.Read(PLCTC.MemoryType.DM, mSRLeft, 2)
                        Else
                            mPLC.Read(PLCTC.MemoryType.DM, mSFLeft, 2)
                        End If
                    ElseIf innum >= mSRFootageDM And innum <= mSRFootageDM + 14 Then
                        ' EndFootage is tested as a Boolean, so any nonzero end footage reads
                        ' another reverse zone and zero ends the upload.
                        If mPattern.Reverses(mPattern.Reverses.Count - 1).EndFootage Then
                            mPLC.Read(PLCTC.MemoryType.DM, mSRLeft, 2)
                        Else
                            ' The name is the year, day of year, hour, minute, second and
                            ' millisecond joined without padding.
                            mPattern.Pattern = MLString.ml_string(967, "New Upload #") & Now.Year.ToString & Now.DayOfYear.ToString & Now.Hour.ToString & Now.Minute.ToString & Now.Second.ToString & Now.Millisecond.ToString
                            mPattern.Loading = False
                            RaiseEvent GotPattern(mPattern)

                        End If


                    End If

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any failed read is reported as a timeout. No transfer state is reset here.
    ''' </summary>
    Private Sub mPLC_ReadError(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.ReadError
        RaiseEvent PatternTimedOut()

    End Sub
    ''' <summary>
    ''' Continues a send by matching the address of the block just written and writing the next one.
    ''' Each block starts only after the previous write completes.
    ''' </summary>
    Private Sub mPLC_AfterWriteDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone
        Dim mMem As New delWriteDMBlock(AddressOf mPLC.Write)
        Dim WriteBuffer(0) As Integer
        Dim innum As Double
        innum = CDbl(Initial)
        'Starting address of DM table in machine (for the upload).
        If mPassword Then
            If innum = mInitialSettingsToReadWrite Then
                ' Short 5 ms pause after the settings write, before the zone tables are sent.
                Thread.Sleep(5)
                ' The six 10-word blocks cover 60 words from mSFLeftDM: three forward blocks, then
                ' three reverse blocks starting at +30, which equals mSRLeftDM. For slot 1 that is
                ' 1250–1279 and 1280–1309.
                mMem.Invoke(PLCTC.MemoryType.DM, mSFLeftDM.ToString, 10, CommonData.StartStopCPM2A_1F)
            ElseIf innum = mSFLeftDM Then
                mMem.Invoke(PLCTC.MemoryType.DM, (mSFLeftDM + 10).ToString, 10, CommonData.StartStopCPM2A_2F)
            ElseIf innum = mSFLeftDM + 10 Then
                mMem.Invoke(PLCTC.MemoryType.DM, (mSFLeftDM + 20).ToString, 10, CommonData.StartStopCPM2A_3F)
            ElseIf innum = mSFLeftDM + 20 Then
                mMem.Invoke(PLCTC.MemoryType.DM, (mSFLeftDM + 30).ToString, 10, CommonData.StartStopCPM2A_1R)
            ElseIf innum = mSFLeftDM + 30 Then
                mMem.Invoke(PLCTC.MemoryType.DM, (mSFLeftDM + 40).ToString, 10, CommonData.StartStopCPM2A_2R)
            ElseIf innum = mSFLeftDM + 40 Then
                mMem.Invoke(PLCTC.MemoryType.DM, (mSFLeftDM + 50).ToString, 10, CommonData.StartStopCPM2A_3R)
            ElseIf innum = mSFLeftDM + 50 Then
                ' Loads, speeds and end footages go in 15-word blocks, forward then reverse. The
                ' data comes from the CommonData arrays, not from mPattern.
                mMem.Invoke(PLCTC.MemoryType.DM, mSFLoadsDM, 15, CommonData.FLoads)
            ElseIf innum = mSFLoadsDM Then
                mMem.Invoke(PLCTC.MemoryType.DM, mSRLoadsDM, 15, CommonData.RLoads)
            ElseIf innum = mSRLoadsDM Then
                mMem.Invoke(PLCTC.MemoryType.DM, mSFSpeedDM, 15, CommonData.FSpeeds)
            ElseIf innum = mSFSpeedDM Then
                mMem.Invoke(PLCTC.MemoryType.DM, mSRSpeedDM, 15, CommonData.RSpeeds)
            ElseIf innum = mSRSpeedDM Then
                mMem.Invoke(PLCTC.MemoryType.DM, mSFFootageDM, 15, CommonData.FEndFootage)
            ElseIf innum = mSFFootageDM Then
                mMem.Invoke(PLCTC.MemoryType.DM, mSRFootageDM, 15, CommonData.REndFootage)
            ElseIf innum = mSRFootageDM Then
                ' The reverse end-footage block is the last one, so the send is reported complete
                ' here.
                RaiseEvent PatternSent()
            End If
        End If
    End Sub
End Class

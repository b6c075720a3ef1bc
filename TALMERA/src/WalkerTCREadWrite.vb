' Moves a lane pattern between a Jalmeria.Pattern and one numbered slot in the PLC's DM memory, in
' either direction, using a chain of asynchronous PLCTC calls. SendPattern and ReadPattern work
' out the slot-relative DM addresses, set mAction and start with a thoughtware check. That check's
' handler writes or reads the 20-word name area. From then on, each AfterWriteDone or
' AfterReadDone event matches the start address that just finished and issues the next call, while
' ReadDone stores each block's values into mPattern. The chain ends in PatternSent or GotPattern,
' or in PatternTimedOut on any read or write failure. A new transfer is refused while PLCTC
' reports busy, and every handler works from the same set of shared fields.
Imports System.Threading
Imports TALMERA.CommonData
Public Class WalkerTCREadWrite
    Implements MachinePatternConnectionTC
    ''' <summary>
    ''' Every transfer goes through this one object, and its events drive both chains through the
    ''' Handles clauses below.
    ''' </summary>
    Private WithEvents mPLCTC As PLCTC
    ''' <summary>
    ''' The public calls set this to Writing or Reading, and the thoughtware handler uses it to
    ''' choose between writing and reading the name.
    ''' </summary>
    Private mAction As CurrentAction
    Private mCheckMachine As Boolean
    Private mPassword As Boolean
    Private mPattern As Jalmeria.Pattern
    Private mSlot As Integer
    ''' <summary>
    ''' These are read cursors. ReadPattern sets each one to its slot base, and ReadDone advances it
    ''' after each block: start/stop pairs move by 2 words and single values by 1. AfterReadDone can
    ''' then request the next step's address.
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
    ''' Stays False until the first read of the reverse footage base has been taken as RTravel.
    ''' After that, reads of that address count as reverse step footage.
    ''' </summary>
    Private mCheckRTravel As Boolean
    Private mOldMath As Boolean
    Private mWriteIndex As Integer
    Private mModel As MachineAndModel
    Dim mZeros As Boolean = False
    ''' <summary>
    ''' This is the base of the slot's 20-word name area, 15000 + (slot - 1) * 20.
    ''' </summary>
    Dim mInitalDMToReadWrite As Integer
    ''' <summary>
    ''' This is the base of the 20-word settings block that ReadDone maps by position, 1940 + (slot
    ''' - 1) * 20.
    ''' </summary>
    Dim mInitialSettingsToReadWrite As Integer
    ''' <summary>
    ''' These single words lie inside the settings block at offsets 0, 3, 4 and 15. ReadDone reads
    ''' those same indexes as CleanOilBoth, FVPB, Travel and DropBrushInReverse, so what SendPattern
    ''' writes comes back in the same fields.
    ''' </summary>
    Dim mOperationMode As Integer
    Dim mPumpVolume As Integer
    Dim mForwardDistance As Integer
    Dim mLowerBufferBrsuhInReverse As Integer
    ''' <summary>
    ''' These are fixed slot bases for the range tests. Unlike the cursors above, they do not move
    ''' during a read.
    ''' </summary>
    Dim mSFLeftDM As Integer
    Dim mSFRightDM As Integer
    Dim mSFLoadsDM As Integer
    Dim mSRLoadsDM As Integer
    Dim mSFSpeedDM As Integer
    Dim mSRSpeedDM As Integer
    Dim mSRLeftDM As Integer
    Dim mSRRightDM As Integer
    Dim mSRFootageDM As Integer
    Dim mSFFootageDM As Integer
    Dim mDateStampStartDM As Integer
    Dim MonthInt As Integer = Now.Month
    Dim DayInt As Integer = Now.Day
    Dim YearStr As String = Now.Year.ToString.Substring(2, 2)
    ''' <summary>
    ''' Holds month, day and two-digit year, written as three words after the footage block.
    ''' </summary>
    Dim DateVals(2) As Integer
    Dim mSettiingsOnly As Boolean = False
    Dim arrSettings(19) As Integer

    Public Event GotError As MachinePatternConnectionTC.GotErrorEventHandler Implements MachinePatternConnectionTC.GotError
    Public Event GotPattern As MachinePatternConnectionTC.GotPatternEventHandler Implements MachinePatternConnectionTC.GotPattern
    Public Event PatternSent As MachinePatternConnectionTC.PatternSentEventHandler Implements MachinePatternConnectionTC.PatternSent
    Public Event PatternTimedOut As MachinePatternConnectionTC.PatternTimedOutEventHandler Implements MachinePatternConnectionTC.PatternTimedOut

    ''' <summary>
    ''' Kept private so that a connection can only be made with a port and a model.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Creates its own PLCTC on the given port and keeps the model in mModel.
    ''' </summary>
    Public Sub New(ByVal commPort As Integer, ByVal model As MachineAndModel)
        mPLCTC = New PLCTC(commPort)
        mAction = CurrentAction.None
        mModel = model
    End Sub

    ''' <summary>
    ''' The field is WithEvents, so setting a new PLCTC here moves the Handles-clause handlers from
    ''' the old object to the new one.
    ''' </summary>
    Public Property PLC() As PLCTC Implements MachinePatternConnectionTC.PLC
        Get
            Return mPLCTC
        End Get
        Set(ByVal value As PLCTC)
            mPLCTC = value
        End Set
    End Property
    ''' <summary>
    ''' Writes the name as hex words starting at DM. The completed write raises AfterWriteDone with
    ''' this DM as its start, which leads to the settings writes.
    ''' </summary>
    Private Sub WrtitePatternName(ByVal DM As String, ByVal PatternName As String)
        'If we write to PLC with period in the raw string the HEX translation converts it in someway to the empty space, even though
        'in Adobe you can see it. Converting to empty space just in case so dont have to deal with this and can convert with substring less than
        'the actual name anyway...
        PatternName = PatternName.Replace(".", " ")

        ' A longer name is cut to its first 40 characters, so a 45-character name loses its last
        ' 5.
        If PatternName.Length > 40 Then
            While PatternName.Length > 40
                PatternName = PatternName.Remove(PatternName.Length - 1, 1)
            End While
        End If
        ' Pads the name to exactly 40 characters. The Replace that follows turns these pads into
        ' spaces, along with any underscores the name already had.
        While PatternName.Length < 40
            PatternName = PatternName.Insert(PatternName.Length, "_")
        End While
        PatternName = PatternName.Replace("_", " ")
        ' Each 4 hex digits fill one DM word. The hex text is cut to at most 80 digits, so at most
        ' 20 words are written starting at DM.
        Dim newPN As String = common.StringToHex(PatternName)
        While newPN.Length > 80
            newPN = newPN.Remove(newPN.Length - 1, 1)
        End While
        ' An 80-digit hex string gives 20 words, the same count that ReadPattern reads back from
        ' this area.
        Dim wordCount As Integer = newPN.Length / 4
        Dim strPN(wordCount - 1) As String
        Dim count = 0
        For i = 0 To newPN.Length - 1 Step 4
            strPN(count) = newPN.Substring(i, 4)
            count = count + 1
        Next
        mPLCTC.WriteStringInHex(PLCTC.MemoryType.DM, DM, wordCount, strPN)
    End Sub
    ''' <summary>
    ''' The first link of both chains, as the other TC classes' machine check: a machine whose
    ''' thoughtware does not belong to the model in MT gets GotError; otherwise the name is written
    ''' or read.
    ''' </summary>
    Private Sub mPLCTC_ThoughtwareReadDone(ByVal type As TALMERA.PLCTC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal stringValue() As String) Handles mPLCTC.ThoughtwareReadDone
        If Not common.mThoughtwareMatched Then
            RaiseEvent GotError(MLString.ml_string(1487, "Thoughtware in Lane Machine and KOSI must Match"))
        ElseIf mAction = CurrentAction.Writing Then
            WrtitePatternName(mInitalDMToReadWrite.ToString, mPattern.Pattern)
        Else
            ' Reads the 20 name words. ReadDone decodes them, and AfterReadDone then requests the
            ' settings block.
            mPLCTC.Read(PLCTC.MemoryType.DM, mInitalDMToReadWrite.ToString, 20)
        End If
    End Sub

    Public Sub SendPattern(ByVal slot As Integer, ByVal pattern As Jalmeria.Pattern) Implements MachinePatternConnectionTC.SendPattern
        ' Both checks throw before any state changes, so a refused call leaves the previous
        ' transfer's fields as they were.
        If mPLCTC.IsPortOpen = False Then Throw New Exception(MLString.ml_string(964, "Cannot use port, please use correct COM"))
        If mPLCTC.IsBusy Then Throw New Exception(MLString.ml_string(834, "Cannot use port,it is already in use"))
        mSlot = slot
        mPattern = pattern

        mAction = CurrentAction.Writing
        mWriteIndex = 0
        mCheckRTravel = False

        ' Start/stop pairs use 60 words per slot, while loads, speeds and footage use 30. In each
        ' block the reverse steps sit after the forward ones. For slot 3: mSFLeft = 2700 + 2 * 60
        ' = 2820, mSRLeft = 2850, mSFLoads = 5810, mSRLoads = 5825, mSFFootage = 4760.
        mSFLeft = 2700 + (mSlot - 1) * 60
        mSFRight = 2701 + (mSlot - 1) * 60
        mSFLoads = 5750 + ((mSlot - 1) * 30)
        mSFSpeed = 6800 + ((mSlot - 1) * 30)
        mSFFootage = 4700 + ((mSlot - 1) * 30)
        mSRLeft = 2730 + (mSlot - 1) * 60
        mSRRight = 2731 + (mSlot - 1) * 60
        mSRLoads = 5765 + ((mSlot - 1) * 30)
        mSRSpeed = 6815 + ((mSlot - 1) * 30)
        mSRFootage = 4715 + ((mSlot - 1) * 30)

        mSFLeftDM = 2700 + (mSlot - 1) * 60
        mSFRightDM = 2701 + (mSlot - 1) * 60
        mSFLoadsDM = 5750 + ((mSlot - 1) * 30)
        mSFSpeedDM = 6800 + ((mSlot - 1) * 30)
        mSFFootageDM = 4700 + ((mSlot - 1) * 30)
        mSRLeftDM = 2730 + (mSlot - 1) * 60
        mSRRightDM = 2731 + (mSlot - 1) * 60
        mSRLoadsDM = 5765 + ((mSlot - 1) * 30)
        mSRSpeedDM = 6815 + ((mSlot - 1) * 30)
        mSRFootageDM = 4715 + ((mSlot - 1) * 30)

        ' For slot 3 the name area is at 15040, settings at 1980, pump volume at 1983, forward
        ' distance at 1984, the brush word at 1995 and the date stamp at 9476.
        mInitalDMToReadWrite = 15000 + ((mSlot - 1) * 20)
        mInitialSettingsToReadWrite = 1940 + ((mSlot - 1) * 20)
        mOperationMode = 1940 + ((mSlot - 1) * 20)
        mPumpVolume = 1943 + ((mSlot - 1) * 20)
        mForwardDistance = 1944 + (mSlot - 1) * 20
        mLowerBufferBrsuhInReverse = 1955 + (mSlot - 1) * 20
        mDateStampStartDM = 9470 + (mSlot - 1) * 3
        ' MonthInt, DayInt and YearStr are refreshed here, so the stamp carries the date of
        ' sending. The year keeps only its last two digits.
        Dim sendDate As DateTime = Now
        MonthInt = sendDate.Month
        DayInt = sendDate.Day
        YearStr = sendDate.Year.ToString.Substring(2, 2)
        DateVals(0) = MonthInt
        DateVals(1) = DayInt
        DateVals(2) = CInt(YearStr)

        ' Swaps periods for spaces in mPattern itself, so the stored name matches what
        ' WrtitePatternName writes.
        Dim PN As String = mPattern.Pattern
        PN = PN.Replace(".", " ")
        mPattern.Pattern = PN
        ' The thoughtware check starts the chain: its handler writes the name, and
        ' mPLC_AfterWriteDone sends everything else.
        mPLCTC.ReadThoughtware2(PLCTC.MemoryType.DM, "16100", 3)

    End Sub
    Public Sub ReadPattern(ByVal slot As Integer) Implements MachinePatternConnectionTC.ReadPattern
        If mPLCTC.IsPortOpen = False Then Throw New Exception(MLString.ml_string(964, "Cannot use port, please use correct COM"))
        If mPLCTC.IsBusy Then Throw New Exception(MLString.ml_string(834, "Cannot use port,it is already in use"))
        mSlot = slot
        ' A fresh New_Math pattern receives every value read. Loading stays True until the last
        ' reverse step arrives.
        mPattern = New Jalmeria.Pattern(MathType.New_Math)
        mPattern.Loading = True


        mAction = CurrentAction.Reading
        mCheckRTravel = False

        mSFLeft = 2700 + (mSlot - 1) * 60
        mSFRight = 2701 + (mSlot - 1) * 60
        mSFLoads = 5750 + ((mSlot - 1) * 30)
        mSFSpeed = 6800 + ((mSlot - 1) * 30)
        mSFFootage = 4700 + ((mSlot - 1) * 30)
        mSRLeft = 2730 + (mSlot - 1) * 60
        mSRRight = 2731 + (mSlot - 1) * 60
        mSRLoads = 5765 + ((mSlot - 1) * 30)
        mSRSpeed = 6815 + ((mSlot - 1) * 30)
        mSRFootage = 4715 + ((mSlot - 1) * 30)

        mSFLeftDM = 2700 + (mSlot - 1) * 60
        mSFRightDM = 2701 + (mSlot - 1) * 60
        mSFLoadsDM = 5750 + ((mSlot - 1) * 30)
        mSFSpeedDM = 6800 + ((mSlot - 1) * 30)
        mSFFootageDM = 4700 + ((mSlot - 1) * 30)
        mSRLeftDM = 2730 + (mSlot - 1) * 60
        mSRRightDM = 2731 + (mSlot - 1) * 60
        mSRLoadsDM = 5765 + ((mSlot - 1) * 30)
        mSRSpeedDM = 6815 + ((mSlot - 1) * 30)
        mSRFootageDM = 4715 + ((mSlot - 1) * 30)
        ' Only addresses the read chain uses are set here. Write-only words such as mOperationMode
        ' are left untouched.
        mInitalDMToReadWrite = 15000 + ((mSlot - 1) * 20)
        mInitialSettingsToReadWrite = 1940 + ((mSlot - 1) * 20)

        ' The thoughtware check starts the chain: its handler reads the 20-word name area, and
        ' mPLC_AfterReadDone issues every later read.
        mPLCTC.ReadThoughtware2(PLCTC.MemoryType.DM, "16100", 3)

    End Sub
    ''' <summary>
    ''' Maps a pump value to the nearest allowed setting among 30, 35, 40, 45, 50 and 55. A balloon
    ''' warns when the PLC value is not one of them.
    ''' </summary>
    Private Function CorrectPumnpSetting(ByVal Pumpsetting As Integer) As Integer
        Dim arrPumpSettings(5) As Integer
        Dim ArrCount As Integer = 0

        ' Builds the sorted list that BinarySearch needs. A negative result means there is no
        ' exact match.
        For i As Integer = 30 To 55 Step 5
            arrPumpSettings(ArrCount) = i
            ArrCount += 1
        Next

        If Array.BinarySearch(arrPumpSettings, Pumpsetting) <= -1 Then common.doBalloon("Pump Setting in PLC is Invalid. Rounded Value will be stored in KOSI", 4)

        ' Values outside the range are clamped: 20 gives 30 and 60 gives 55.
        If Pumpsetting <= 30 Then
            Return 30
        Else
            If Pumpsetting >= 55 Then
                Return 55
            Else
                ' Rounds on the last digit to a multiple of 5. For example, 41 and 42 give 40, 43
                ' and 44 give 45, 46 and 47 give 45, and 48 and 49 give 50. Values ending in 0 or
                ' 5 are kept.
                Select Case CInt(Pumpsetting.ToString.Substring(Pumpsetting.ToString.Length - 1))
                    Case 1, 6
                        Pumpsetting = Pumpsetting - 1
                    Case 2, 7
                        Pumpsetting = Pumpsetting - 2
                    Case 3, 8
                        Pumpsetting = Pumpsetting + 2
                    Case 4, 9
                        Pumpsetting = Pumpsetting + 1
                End Select
                Return Pumpsetting
            End If
        End If
    End Function
    ''' <summary>
    ''' Stores one finished read into mPattern, choosing the field by the address range the read
    ''' started in.
    ''' </summary>
    Private Sub mPLC_ReadDone(ByVal type As TALMERA.PLCTC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal stringValue() As String) Handles mPLCTC.ReadDone
        ' The start address arrives as hex text. Converting it to decimal lets it be compared with
        ' the integer addresses, and ITL holds it for the range tests.
        Initial = common.HexToInteger(Initial).ToString
        Dim ITL As Double = CDbl(Initial)


        If Initial = mInitalDMToReadWrite.ToString Then
            mCheckMachine = True
            Dim strPN As String = ""
            ' Walks back from the last name word, turning zero words into two spaces until the
            ' first nonzero word. Only trailing empty words are blanked this way.
            For i = 19 To 0 Step -1
                If values(i) > 0 Then Exit For
                If values(i) = 0 Then
                    stringValue(i) = "  "
                End If
            Next

            For i = 0 To 19
                ' Any word holding a double-quote character becomes two spaces before the words
                ' are joined.
                If stringValue(i).Contains(Chr(34)) Then stringValue(i) = "  "
                strPN &= stringValue(i)
            Next
            Dim Size As Integer = strPN.Length
            strPN = strPN.Replace(".", " ")
            ' Pads the name to at least 40 characters, the length that WrtitePatternName writes.
            While strPN.Length < 40
                strPN = strPN.Insert(strPN.Length, " ")
            End While
            mPattern.Pattern = strPN
            Exit Sub
        End If


        ' The 20 settings words are mapped by position, and word 3 is passed through
        ' CorrectPumnpSetting.
        If ITL = mInitialSettingsToReadWrite Then
            mPattern.CleanOilBoth = values(0)
            mPattern.DistanceToEndOfLane = values(1)
            mPattern.NoOilNearFouline = values(2)
            mPattern.FVPB = CorrectPumnpSetting(values(3))
            mPattern.Travel = values(4)
            mPattern.StartOil = values(5)
            mPattern.StartCleaner = values(6)
            mPattern.DropSqueegee = values(7)
            mPattern.DropDuster = values(8)
            mPattern.Open1 = values(9)
            mPattern.LastCleanerSquirt = values(10)
            mPattern.LiftDuster = values(11)
            mPattern.StopDuster = values(12)
            mPattern.CleaningDistance = values(13)
            mPattern.BufferUpStopDelay = values(14)
            mPattern.DropBrushInReverse = values(15)
            mPattern.VacuumOnLocation = 10
            mPattern.BackEndStripSpeedAdjustment = values(17)
            mPattern.Open4 = values(18)
            mPattern.Open5 = values(19)
            mPattern.Notes = MLString.ml_string(965, "This Pattern Up Loaded From Slot # ") & mSlot & MLString.ml_string(968, " In Lane Machine On ") & Now.ToShortDateString & " " & Now.ToShortTimeString
            Exit Sub
        End If
        ' The first read of the reverse footage base is stored, divided by 10, as RTravel.
        ' AfterReadDone sets mCheckRTravel after that read, so later reads of the same word fall
        ' through to the reverse footage case below.
        If ITL = mSRFootageDM And Not mCheckRTravel Then
            mPattern.RTravel = values(0) / 10
            Exit Sub
        End If
        ' Each start/stop pair adds a new step linked to the one before it, and 15 pairs fit
        ' between the base and base + 28. Stop is stored as 40 minus the PLC word, so a word of 5
        ' gives Stop 35.
        If ITL >= mSFLeftDM And ITL <= mSFLeftDM + 28 Then
            mPattern.Forwards.Add()
            If mPattern.Forwards.Count > 1 Then
                mPattern.Forwards(mPattern.Forwards.Count - 1).PreviousLoadScreen = mPattern.Forwards(mPattern.Forwards.Count - 2)
            End If
            mPattern.Forwards(mPattern.Forwards.Count - 1).Start = values(0)
            mPattern.Forwards(mPattern.Forwards.Count - 1).Stop = 40 - values(1)
            mSFLeft += 2
            Exit Sub
        End If
        ' Reverse pairs follow the same rule as the forward pairs.
        If ITL >= mSRLeftDM And ITL <= mSRLeftDM + 28 Then
            mPattern.Reverses.Add()
            If mPattern.Reverses.Count > 1 Then
                mPattern.Reverses(mPattern.Reverses.Count - 1).PreviousLoadScreen = mPattern.Reverses(mPattern.Reverses.Count - 2)
            End If
            mPattern.Reverses(mPattern.Reverses.Count - 1).Start = values(0)
            mPattern.Reverses(mPattern.Reverses.Count - 1).Stop = 40 - values(1)
            mSRLeft += 2
            Exit Sub
        End If
        ' Sets loads on the newest forward step. A step with 0 loads gets Start 2 and Stop 38
        ' whatever pair was read.
        If ITL >= mSFLoadsDM And ITL <= mSFLoadsDM + 14 Then
            mPattern.Forwards(mPattern.Forwards.Count - 1).Loads = values(0)
            If mPattern.Forwards(mPattern.Forwards.Count - 1).Loads = 0 Then
                mPattern.Forwards(mPattern.Forwards.Count - 1).Start = 2
                mPattern.Forwards(mPattern.Forwards.Count - 1).Stop = 38
            End If
            mSFLoads += 1
            Exit Sub
        End If
        If ITL >= mSRLoadsDM And ITL <= mSRLoadsDM + 14 Then
            mPattern.Reverses(mPattern.Reverses.Count - 1).Loads = values(0)
            If mPattern.Reverses(mPattern.Reverses.Count - 1).Loads = 0 Then
                mPattern.Reverses(mPattern.Reverses.Count - 1).Start = 2
                mPattern.Reverses(mPattern.Reverses.Count - 1).Stop = 38
            End If
            mSRLoads += 1
            Exit Sub
        End If
        If ITL >= mSFSpeedDM And ITL <= mSFSpeedDM + 14 Then
            mPattern.Forwards(mPattern.Forwards.Count - 1).Speed = values(0)
            mSFSpeed += 1
            Exit Sub
        End If
        If ITL >= mSRSpeedDM And ITL <= mSRSpeedDM + 14 Then
            mPattern.Reverses(mPattern.Reverses.Count - 1).Speed = values(0)
            mSRSpeed += 1
            Exit Sub
        End If
        ' Footage is held in tenths in the PLC, so a word of 350 becomes 35.
        If ITL >= mSFFootageDM And ITL <= mSFFootageDM + 14 Then
            mPattern.Forwards(mPattern.Forwards.Count - 1).EndFootage = values(0) / 10
            mSFFootage += 1
            Exit Sub
        End If
        If ITL >= mSRFootageDM And ITL <= mSRFootageDM + 14 Then
            mPattern.Reverses(mPattern.Reverses.Count - 1).EndFootage = values(0) / 10
            mSRFootage += 1
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' Drives the read chain. Each finished read decides the next address, using the cursors that
    ''' ReadDone has just advanced.
    ''' </summary>
    Private Sub mPLC_AfterReadDone(ByVal type As TALMERA.PLCTC.MemoryType, ByVal Initial As String) Handles mPLCTC.AfterReadDone
        Initial = common.HexToInteger(Initial).ToString
        Dim ITL As Double = CDbl(Initial)

        If Initial = mInitalDMToReadWrite.ToString Then
            mPLCTC.Read(PLCTC.MemoryType.DM, mInitialSettingsToReadWrite.ToString, 20)
            Exit Sub
        End If
        If ITL = mInitialSettingsToReadWrite Then
            ' After the settings, reads one word at the reverse footage base to get RTravel before
            ' any steps are read.
            mPLCTC.Read(PLCTC.MemoryType.DM, mSRFootage, 1)
            Exit Sub
        End If

        If ITL >= mSRFootageDM And ITL <= mSRFootageDM + 14 And Not mCheckRTravel Then
            mPLCTC.Read(PLCTC.MemoryType.DM, mSFLeft, 2)
            ' From here on, reads in this range follow the reverse footage rule further down.
            mCheckRTravel = True
            Exit Sub
        End If

        If ITL >= mSFLeftDM And ITL <= mSFLeftDM + 28 Then
            mPLCTC.Read(PLCTC.MemoryType.DM, mSFLoads, 1)
            Exit Sub
        End If
        If ITL >= mSFLoadsDM And ITL <= mSFLoadsDM + 14 Then
            mPLCTC.Read(PLCTC.MemoryType.DM, mSFSpeed, 1)
            Exit Sub
        End If
        If ITL >= mSFSpeedDM And ITL <= mSFSpeedDM + 14 Then
            mPLCTC.Read(PLCTC.MemoryType.DM, mSFFootage, 1)
            Exit Sub
        End If
        ' Forward steps continue until a step's end footage equals Travel from settings word 4.
        ' Then the first reverse pair is read.
        If ITL >= mSFFootageDM And ITL <= mSFFootageDM + 14 Then
            If Not mPattern.Forwards(mPattern.Forwards.Count - 1).EndFootage = mPattern.Travel Then
                mPLCTC.Read(PLCTC.MemoryType.DM, mSFLeft, 2)
                Exit Sub
            Else
                mPLCTC.Read(PLCTC.MemoryType.DM, mSRLeft, 2)
                Exit Sub
            End If

        End If

        If ITL >= mSRLeftDM And ITL <= mSRLeftDM + 28 Then
            mPLCTC.Read(PLCTC.MemoryType.DM, mSRLoads, 1)
            Exit Sub
        End If
        If ITL >= mSRLoadsDM And ITL <= mSRLoadsDM + 14 Then
            mPLCTC.Read(PLCTC.MemoryType.DM, mSRSpeed, 1)
            Exit Sub
        End If
        If ITL >= mSRSpeedDM And ITL <= mSRSpeedDM + 14 Then
            mPLCTC.Read(PLCTC.MemoryType.DM, mSRFootage, 1)
            Exit Sub
        End If
        If ITL >= mSRFootageDM And ITL <= mSRFootageDM + 14 Then
            ' Reverse steps continue until one has end footage 0. That step stays in Reverses,
            ' then Loading is cleared and GotPattern hands over the pattern.
            If Not mPattern.Reverses(mPattern.Reverses.Count - 1).EndFootage = 0 Then
                mPLCTC.Read(PLCTC.MemoryType.DM, mSRLeft, 2)
                Exit Sub
            Else
                mPattern.Loading = False
                RaiseEvent GotPattern(mPattern)

            End If

        End If

    End Sub
    ''' <summary>
    ''' A failed read ends the chain with PatternTimedOut, and no further read is requested.
    ''' </summary>
    Private Sub mPLC_ReadError(ByVal type As TALMERA.PLCTC.MemoryType, ByVal Initial As String) Handles mPLCTC.ReadError
        RaiseEvent PatternTimedOut()
    End Sub

    ''' <summary>
    ''' Has the same shape as PLCTC.Write, so Write can be bound to it in the write chain.
    ''' </summary>
    Public Delegate Sub delWriteDMBlock(ByVal type As TALMERA.PLCTC.MemoryType, ByVal Initial As String, ByVal Length As Integer, ByVal Values() As Integer)
    ''' <summary>
    ''' Drives the write chain. Each finished write is recognised by its start address and issues
    ''' the next write.
    ''' </summary>
    Private Sub mPLC_AfterWriteDone(ByVal type As TALMERA.PLCTC.MemoryType, ByVal Initial As String) Handles mPLCTC.AfterWriteDone
        Dim doWriteDM As delWriteDMBlock = AddressOf mPLCTC.Write
        Dim Initialint As Integer = common.HexToInteger(Initial)
        Initial = Initialint.ToString
        Dim ITL As Double = CInt(Initial)
        Dim Values(0) As Integer
        ' Each step waits 100 ms before the next write, blocking the thread that raised the event.
        Thread.Sleep(100)
        ' After the name come four single settings words: operation mode, pump volume, forward
        ' distance, then the brush word. Each one starts when the previous write completes.
        If Initial = mInitalDMToReadWrite.ToString Then
            Values = New Integer(0) {}
            Values(0) = mPattern.CleanOilBoth
            doWriteDM.Invoke(PLCTC.MemoryType.DM, mOperationMode.ToString, 1, Values)
            Exit Sub
        End If

        If Initial = mOperationMode.ToString Then
            Values = New Integer(0) {}
            Values(0) = mPattern.FVPB
            doWriteDM.Invoke(PLCTC.MemoryType.DM, mPumpVolume.ToString, 1, Values)
            Exit Sub
        End If

        If Initial = mPumpVolume.ToString Then
            Values = New Integer(0) {}
            Values(0) = mPattern.Travel
            doWriteDM.Invoke(PLCTC.MemoryType.DM, mForwardDistance.ToString, 1, Values)
            Exit Sub
        End If

        If Initial = mForwardDistance.ToString Then
            Values = New Integer(0) {}
            Values(0) = mPattern.DropBrushInReverse
            doWriteDM.Invoke(PLCTC.MemoryType.DM, mLowerBufferBrsuhInReverse.ToString, 1, Values)
            Exit Sub
        End If


        If Initial = mLowerBufferBrsuhInReverse.ToString Then
            System.Threading.Thread.Sleep(5)
            ' One 60-word block from mSFLeftDM covers the forward pairs and the reverse pairs at
            ' mSFLeftDM + 30. The three 30-word blocks that follow do the same for loads, speeds
            ' and footage. The integer addresses are converted to the delegate's String parameter.
            doWriteDM.Invoke(PLCTC.MemoryType.DM, mSFLeftDM, 60, StartStop)
            Exit Sub
        End If

        If Initial = mSFLeftDM.ToString Then
            doWriteDM.Invoke(PLCTC.MemoryType.DM, mSFLoadsDM, 30, Loads)
            Exit Sub
        End If

        If Initial = mSFLoadsDM.ToString Then
            doWriteDM.Invoke(PLCTC.MemoryType.DM, mSFSpeedDM, 30, Speeds)
            Exit Sub
        End If
        If Initial = mSFSpeedDM.ToString Then
            doWriteDM.Invoke(PLCTC.MemoryType.DM, mSFFootageDM, 30, EndFootage)
            Exit Sub
        End If
        If Initial = mSFFootageDM.ToString Then
            ' Only slots 1 to 12 get the three-word date stamp, for example at 9470 + 11 * 3 =
            ' 9503 for slot 12. For higher slots the footage block is the last write.
            Select Case mSlot
                Case Is <= 12
                    doWriteDM.Invoke(PLCTC.MemoryType.DM, mDateStampStartDM, 3, DateVals)
                    Exit Select
                Case Is > 12
                    RaiseEvent PatternSent()
            End Select
            Exit Sub
        End If
        ' For slots up to 12, completing the date stamp ends the chain.
        If Initial = mDateStampStartDM.ToString Then
            RaiseEvent PatternSent()
        End If

    End Sub

    ''' <summary>
    ''' A failed write also ends the chain with PatternTimedOut.
    ''' </summary>
    Private Sub mPLCTC_WriteError(ByVal type As TALMERA.PLCTC.MemoryType, ByVal Initial As String) Handles mPLCTC.WriteError
        RaiseEvent PatternTimedOut()
    End Sub
    ''' <summary>
    ''' None is the state only from construction. The public calls set Reading or Writing, and no
    ''' handler sets it back.
    ''' </summary>
    Private Enum CurrentAction
        Reading
        Writing
        None
    End Enum

End Class

' Reads and writes a numbered lane-pattern slot in an Omron PLC over a FINS host-link serial
' connection, converting between PLC data-memory words and a PatternMicsPerLoad object. Both
' directions run as event-driven chains. Each asynchronous read reply arrives in
' mOmron_DataReceived, which stores the values and raises AfterReadDone; that handler chooses the
' next address from the one just answered, and GotPattern ends the chain. A write starts with
' WritePatternName, and each AfterWriteDone step writes the next block, ending in PatternSent. The
' chains share mAction, mSlot, mPattern, the per-slot address fields and the advancing read
' cursors, so only one read or write should run at a time.
Imports OmronDriver131.Common
Imports OmronDriver131.Omron

Public Class PatternReadWrite
    ''' <summary>
    ''' Selects how mOmron_DataReceived treats incoming data; only Reading is acted on there.
    ''' </summary>
    Private Enum CurrentAction
        Reading
        Writing
        None
    End Enum
    ''' <summary>
    ''' Loaded from settings here, reloaded at the start of every read and write, and overwritten
    ''' whenever the H26.05 bit is received. When false, mics-per-load values are replaced by the
    ''' pattern's FVPB in both directions.
    ''' </summary>
    Dim IsMicsPerBoardOn As Boolean = My.Settings.UseMicsPerLoad
    Dim mAction As CurrentAction
    Dim mCheckMachine As Boolean
    Dim mPassword As Boolean
    Dim mPattern As PatternMicsPerLoad
    Dim mSlot As Integer
    ''' <summary>
    ''' Read cursors, recomputed per slot before each read or write. The m*Left cursors advance by 2
    ''' and the others by 1 as each step's reply is stored, so the next read in the chain fetches
    ''' the next step.
    ''' </summary>
    Dim mSFLeft As Integer, mSFRight As Integer, mSFLoads As Integer, mSFSpeed As Integer, mSFFootage As Integer
    Dim mSRLeft As Integer, mSRRight As Integer, mSRLoads As Integer, mSRSpeed As Integer, mSRFootage As Integer
    Dim mFMicsPerLoad As Integer
    Dim mRMicsPerLoad As Integer
    Dim mCheckRTravel As Boolean
    Dim mWriteIndex As Integer

    Dim mPatternName As Integer
    Dim mInitialSettingsGrid As Integer
    Dim mOperationMode As Integer
    Dim mPumpVolume As Integer
    Dim mForwardDistance As Integer
    Dim mLowerBufferBrushInReverse As Integer

    ''' <summary>
    ''' Fixed base addresses for the same blocks. They never move during a chain, so incoming
    ''' addresses are matched against ranges that start at them.
    ''' </summary>
    Dim mSFLeftDM As Integer, mSFRightDM As Integer, mSFLoadsDM As Integer, mSRLoadsDM As Integer, mSFSpeedDM As Integer
    Dim mSRSpeedDM As Integer
    Dim mSRLeftDM As Integer, mSRRightDM As Integer, mSRFootageDM As Integer, mSFFootageDM As Integer
    Dim mFMicsPerLoadDM As Integer
    Dim mRMicsPerLoadDM As Integer
    Dim mDateStampStartDM As Integer

    Dim mZeros As Boolean = False
    ''' <summary>
    ''' Captured when the object is built; DateVals holds month, day and the last two digits of a
    ''' four-digit year, in that order.
    ''' </summary>
    Dim MonthInt As Integer = Now.Month
    Dim DayInt As Integer = Now.Day
    Dim YearStr As String = Now.Year.ToString.Substring(2, 2)
    Dim DateVals(2) As Integer
    ''' <summary>
    ''' With AsyncMode set, read results come back through the DataReceived event rather than as
    ''' return values, which is what drives the read chain.
    ''' </summary>
    Private WithEvents mOmron As FINSHostLinkCom
    Dim mForwardCount As Integer = 0
    Dim mReverseCount As Integer = 0
#Region "Public Functions"
    ''' <summary>
    ''' Opens the driver with 115200 baud, 7 data bits, even parity and 2 stop bits on the COM port
    ''' number from settings, e.g. a setting of 3 gives "COM3".
    ''' </summary>
    Public Sub New()
        mOmron = New FINSHostLinkCom
        mOmron.BaudRate = 115200
        mOmron.DataBits = 7
        mOmron.Parity = IO.Ports.Parity.Even
        mOmron.StopBits = IO.Ports.StopBits.Two
        mOmron.PortName = "COM" & My.Settings.Comm
        mOmron.TreatDataAsHex = True
        mOmron.AsyncMode = True
    End Sub
    Public Sub Dispose()
        mOmron.Dispose()
        mOmron = Nothing
    End Sub
    ''' <summary>
    ''' Single-word write passed straight to the driver; it bypasses the write chain and raises no
    ''' completion event.
    ''' </summary>
    Public Sub WriteData(ByVal address As String, ByVal val As Integer)
        mOmron.WriteData(address, val.ToString)
    End Sub
    Public Function ReadAny(ByVal address As String) As String
        Return mOmron.ReadAny(address)
    End Function
    Public Event GotError(ByVal msg As String)
    Public Event GotPattern(ByVal pattern As PatternMicsPerLoad)
    Public Event PatternSent()
    Public Event PatternTimedOut()
#End Region
    ''' <summary>
    ''' Private events used to chain steps: each handler raises the next step itself, so a whole
    ''' read or write proceeds without further calls from outside.
    ''' </summary>
    Private Event ReadDone(ByVal Initial As String)
    Private Event AfterReadDone(ByVal Initial As String)
    Private Event AfterWriteDone(ByVal Initial As String)
    Public Event GotMicsPerBoardStatus(ByVal IsOn As Boolean)
    ''' <summary>
    ''' Writes the name as 40 characters, two per PLC word, starting at DM (e.g. "D15040"). Dots
    ''' become spaces, longer names are cut to 40 characters, and shorter ones are padded with
    ''' spaces.
    ''' </summary>
    Private Sub WritePatternName(ByVal DM As String, ByVal PatternName As String)
        PatternName = PatternName.Replace(".", " ")
        If PatternName.Length > 40 Then
            While PatternName.Length > 40
                PatternName = PatternName.Remove(PatternName.Length - 1, 1)
            End While
        End If
        ' Padding goes through underscores that are then turned into spaces, so any underscores
        ' already in the name also become spaces.
        While PatternName.Length < 40
            PatternName = PatternName.Insert(PatternName.Length, "_")
        End While
        PatternName = PatternName.Replace("_", " ")
        Dim stringVal As String = StringToHex(PatternName)
        ' Only the first 80 hex digits are kept, giving 20 words of 4 digits.
        While stringVal.Length > 80
            stringVal = stringVal.Remove(stringVal.Length - 1, 1)
        End While
        ' One element per 4-hex-digit word; with a 40-character name this yields the 20 words that
        ' fill the slot's name block.
        Dim strtmp((CInt(stringVal.Length / 4) - 1)) As String
        Dim tmpI As Integer = 0
        For i As Integer = 0 To stringVal.Length - 1 Step 4
            strtmp(tmpI) = stringVal.Substring(i, 4)
            tmpI += 1
        Next
        Dim plcAddress As New OmronPlcAddress(DM, strtmp.Length)
        mOmron.WriteData(plcAddress, strtmp)
        ' The leading area letter is stripped so the write chain can compare the address with
        ' mPatternName.ToString and continue with the operation-mode write.
        RaiseEvent AfterWriteDone(DM.Remove(0, 1))
    End Sub
    ''' <summary>
    ''' Starts the read chain for a slot: it sets every address for the slot, creates an empty
    ''' pattern marked Loading and requests the 20-word name block. Everything after that happens in
    ''' mOmron_DataReceived and PatternReadWrite_AfterReadDone.
    ''' </summary>
    Public Sub OmronReadPattern(ByVal slot As Integer)
        IsMicsPerBoardOn = My.Settings.UseMicsPerLoad
        mAction = CurrentAction.Reading
        mSlot = slot
        mPattern = New PatternMicsPerLoad
        mPattern.Loading = True
        mAction = CurrentAction.Reading
        mCheckRTravel = False
        ' Each slot owns 60 start/stop words and 30 words in each other block, forward steps first
        ' and reverse steps 15 words later. Slot 3, for example, gives forward start 2820, reverse
        ' start 2850, forward loads 5810 and reverse loads 5825.
        mSFLeft = 2700 + ((mSlot - 1) * 60)
        mSFRight = 2701 + ((mSlot - 1) * 60)
        mSFLoads = 5750 + ((mSlot - 1) * 30)
        mSFSpeed = 6800 + ((mSlot - 1) * 30)
        mSFFootage = 4700 + ((mSlot - 1) * 30)
        mSRLeft = 2730 + ((mSlot - 1) * 60)
        mSRRight = 2731 + ((mSlot - 1) * 60)
        mSRLoads = 5765 + ((mSlot - 1) * 30)
        mSRSpeed = 6815 + ((mSlot - 1) * 30)
        mSRFootage = 4715 + ((mSlot - 1) * 30)
        ' The mics-per-load bases do not depend on the slot number.
        mFMicsPerLoad = 9320
        mRMicsPerLoad = 9335

        mSFLeftDM = 2700 + ((mSlot - 1) * 60)
        mSFRightDM = 2701 + ((mSlot - 1) * 60)
        mSFLoadsDM = 5750 + ((mSlot - 1) * 30)
        mSFSpeedDM = 6800 + ((mSlot - 1) * 30)
        mSFFootageDM = 4700 + ((mSlot - 1) * 30)
        mSRLeftDM = 2730 + ((mSlot - 1) * 60)
        mSRRightDM = 2731 + ((mSlot - 1) * 60)
        mSRLoadsDM = 5765 + ((mSlot - 1) * 30)
        mSRSpeedDM = 6815 + ((mSlot - 1) * 30)
        mSRFootageDM = 4715 + ((mSlot - 1) * 30)
        mFMicsPerLoadDM = 9320
        mRMicsPerLoadDM = 9335

        ' Name blocks are 20 words apart (slot 3 is at 15040), and the settings grid is 20 words
        ' per slot from 1940.
        mPatternName = 15000 + ((mSlot - 1) * 20)
        mInitialSettingsGrid = 1940 + ((mSlot - 1) * 20)
        Try
            mOmron.ReadAny("D" & mPatternName.ToString, 20)
        Catch ex As Exception
            ' Errors are appended with a timestamp to KosiErrorLog.log, relative to the current
            ' directory. Loading is cleared so the partly built pattern is not treated as still
            ' loading.
            Dim file As System.IO.StreamWriter
            file = New System.IO.StreamWriter("KosiErrorLog.log", True)
            file.WriteLine(Format(DateAndTime.Now(), "MM/dd/yyyy hh:mm:ss") + " " + ex.Message)
            file.Close()
            mPattern.Loading = False
            RaiseEvent GotError(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Starts the write chain for a slot. It computes the same addresses as a read plus the
    ''' individual settings-grid words and the date-stamp location, writes the name and lets
    ''' PatternReadWrite_AfterWriteDone write the remaining blocks in order.
    ''' </summary>
    Public Sub OmronWritePattern(ByVal slot As Integer, ByVal pattern As PatternMicsPerLoad)
        IsMicsPerBoardOn = My.Settings.UseMicsPerLoad
        mSlot = slot
        mAction = CurrentAction.Writing
        mPattern = pattern
        mWriteIndex = 0
        mCheckRTravel = False
        mSFLeft = 2700 + ((mSlot - 1) * 60)
        mSFRight = 2701 + ((mSlot - 1) * 60)
        mSFLoads = 5750 + ((mSlot - 1) * 30)
        mSFSpeed = 6800 + ((mSlot - 1) * 30)
        mSFFootage = 4700 + ((mSlot - 1) * 30)
        mSRLeft = 2730 + ((mSlot - 1) * 60)
        mSRRight = 2731 + ((mSlot - 1) * 60)
        mSRLoads = 5765 + ((mSlot - 1) * 30)
        mSRSpeed = 6815 + ((mSlot - 1) * 30)
        mSRFootage = 4715 + ((mSlot - 1) * 30)
        mFMicsPerLoad = 9320
        mRMicsPerLoad = 9335



        mSFLeftDM = 2700 + ((mSlot - 1) * 60)
        mSFRightDM = 2701 + ((mSlot - 1) * 60)
        mSFLoadsDM = 5750 + ((mSlot - 1) * 30)
        mSFSpeedDM = 6800 + ((mSlot - 1) * 30)
        mSFFootageDM = 4700 + ((mSlot - 1) * 30)
        mSRLeftDM = 2730 + ((mSlot - 1) * 60)
        mSRRightDM = 2731 + ((mSlot - 1) * 60)
        mSRLoadsDM = 5765 + ((mSlot - 1) * 30)
        mSRSpeedDM = 6815 + ((mSlot - 1) * 30)
        mSRFootageDM = 4715 + ((mSlot - 1) * 30)

        mPatternName = 15000 + ((mSlot - 1) * 20)
        mInitialSettingsGrid = 1940 + ((mSlot - 1) * 20)
        ' These are offsets 0, 3, 4 and 15 of the settings grid. The read side takes CleanOilBoth,
        ' FVPB, Travel and AdvanceBufferDrop from the same offsets, so a written pattern reads
        ' back with those values.
        mOperationMode = 1940 + ((mSlot - 1) * 20)
        mPumpVolume = 1943 + ((mSlot - 1) * 20)
        mForwardDistance = 1944 + ((mSlot - 1) * 20)
        mLowerBufferBrushInReverse = 1955 + ((mSlot - 1) * 20)
        ' Three words per slot: slot 2, for example, uses 9473 to 9475 for month, day and year.
        mDateStampStartDM = 9470 + ((mSlot - 1) * 3)
        ' MonthInt, DayInt and YearStr are refreshed here, so the stamp carries the date of
        ' sending.
        Dim sendDate As DateTime = Now
        MonthInt = sendDate.Month
        DayInt = sendDate.Day
        YearStr = sendDate.Year.ToString.Substring(2, 2)
        DateVals(0) = MonthInt
        DateVals(1) = DayInt
        DateVals(2) = CInt(YearStr)

        mFMicsPerLoadDM = 9320
        mRMicsPerLoadDM = 9335
        Try
            ' Dots are also replaced in the pattern object itself, so the caller's pattern ends up
            ' with the same name as the one sent.
            Dim Name As String = mPattern.Pattern
            Name = Name.Replace(".", " ")
            mPattern.Pattern = Name
            WritePatternName("D" & mPatternName.ToString, mPattern.Pattern)
        Catch ex As Exception
            Dim file As System.IO.StreamWriter
            file = New System.IO.StreamWriter("KosiErrorLog.log", True)
            file.WriteLine(Format(DateAndTime.Now(), "MM/dd/yyyy hh:mm:ss") + " " + ex.Message)
            file.Close()
            RaiseEvent GotError(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Forces a pump value read from the PLC onto the 5-step scale 30 to 55. Values off the scale
    ''' produce a notice, and the nearest step is returned, with values outside the range clamped to
    ''' 30 or 55.
    ''' </summary>
    Private Function CorrectPumpSetting(ByVal Pumpsetting As Integer) As Integer
        Dim PumpSettingsArray(5) As Integer
        Dim MultiplierValue As Integer = 30
        Dim ArrayIndex As Integer = 0
        While MultiplierValue <= 55
            PumpSettingsArray(ArrayIndex) = MultiplierValue
            ArrayIndex += 1
            MultiplierValue += 5
        End While
        ' The table is built in ascending order (30, 35, 40, 45, 50, 55), which BinarySearch
        ' needs. A negative result means the value is not on the scale.
        If Array.BinarySearch(PumpSettingsArray, Pumpsetting) <= -1 Then
            doBalloon("Pump Setting in PLC id Invalid. Rounded Value will be stored in KOSI", 4)
        End If
        'find the nearest valid value
        If Pumpsetting <= 30 Then
            Return 30
        ElseIf Pumpsetting >= 55 Then
            Return 55
        Else
            ' Rounds by the last digit to the nearest multiple of 5: 42 becomes 40, 43 becomes 45,
            ' 47 becomes 45 and 49 becomes 50. Digits 0 and 5 leave the value unchanged.
            Select Case (CInt(Pumpsetting.ToString.Substring(Pumpsetting.ToString.Length - 1)))
                Case 1, 6
                    Pumpsetting -= 1
                Case 2, 7
                    Pumpsetting -= 2
                Case 3, 8
                    Pumpsetting += 2
                Case 4, 9
                    Pumpsetting += 1
            End Select
            Return Pumpsetting
        End If

    End Function
    ''' <summary>
    ''' Chooses the next read from the address just answered. Order: name, settings grid, reverse
    ''' travel, then per forward step start/stop, loads, speed, footage and mics. After the forward
    ''' steps the same sequence runs for reverse steps. Branch order matters because the
    ''' reverse-footage range is tested twice.
    ''' </summary>
    Private Sub PatternReadWrite_AfterReadDone(ByVal Initial As String) Handles Me.AfterReadDone
        Try
            Dim InitialDM As Double = CDbl(Initial)
            If InitialDM = mPatternName Then
                mOmron.ReadAny("D" & mInitialSettingsGrid.ToString, 20)
            ElseIf InitialDM = mInitialSettingsGrid Then
                ' The first read of the reverse-footage base word is the reverse travel, stored as
                ' RTravel. The reverse-footage cursor is not advanced, so the first reverse step
                ' later rereads the same word.
                mOmron.ReadAny("D" & mSRFootage, 1)
            ElseIf InitialDM >= mSRFootageDM And InitialDM <= mSRFootageDM + 14 And Not mCheckRTravel Then
                mOmron.ReadAny("D" & mSFLeft, 2)
                mCheckRTravel = True
            ElseIf InitialDM >= mSFLeftDM And InitialDM <= mSFLeftDM + 28 Then
                mOmron.ReadAny("D" & mSFLoads, 1)
            ElseIf InitialDM >= mSFLoadsDM And InitialDM <= mSFLoadsDM + 14 Then
                mOmron.ReadAny("D" & mSFSpeed, 1)
            ElseIf InitialDM >= mSFSpeedDM And InitialDM <= mSFSpeedDM + 14 Then
                mOmron.ReadAny("D" & mSFFootage, 1)
            ElseIf InitialDM >= mSFFootageDM And InitialDM <= mSFFootageDM + 14 Then
                mOmron.ReadAny("D" & mFMicsPerLoad, 1)
            ElseIf InitialDM >= mFMicsPerLoadDM And InitialDM <= mFMicsPerLoadDM + 14 Then
                ' Forward steps continue until the last step's end footage equals Travel. Travel
                ' is stored unscaled while EndFootage is divided by 10, so a forward step ends the
                ' loop when, for example, the raw footage word is 10 times Travel.
                If mPattern.Forwards(mPattern.Forwards.Count - 1).EndFootage <> mPattern.Travel Then
                    mOmron.ReadAny("D" & mSFLeft, 2)
                Else
                    mOmron.ReadAny("D" & mSRLeft, 2)
                End If
            ElseIf InitialDM >= mSRLeftDM And InitialDM <= mSRLeftDM + 28 Then
                mOmron.ReadAny("D" & mSRLoads, 1)
            ElseIf InitialDM >= mSRLoadsDM And InitialDM <= mSRLoadsDM + 14 Then
                mOmron.ReadAny("D" & mSRSpeed, 1)
            ElseIf InitialDM >= mSRSpeedDM And InitialDM <= mSRSpeedDM + 14 Then
                mOmron.ReadAny("D" & mSRFootage, 1)
            ElseIf InitialDM >= mSRFootageDM And InitialDM <= mSRFootageDM + 14 Then
                mOmron.ReadAny("D" & mRMicsPerLoad, 1)
            ElseIf InitialDM >= mRMicsPerLoadDM And InitialDM <= mRMicsPerLoadDM + 14 Then
                ' Reverse steps continue until a step ends at footage 0, then the finished pattern
                ' is delivered.
                If mPattern.Reverses(mPattern.Reverses.Count - 1).EndFootage <> 0 Then
                    mOmron.ReadAny("D" & mSRLeft, 2)
                Else
                    mPattern.Loading = False
                    RaiseEvent GotPattern(mPattern)

                End If

            End If

        Catch ex As Exception
            Dim file As System.IO.StreamWriter
            file = New System.IO.StreamWriter("KosiErrorLog.log", True)
            file.WriteLine(Format(DateAndTime.Now(), "MM/dd/yyyy hh:mm:ss") + " " + ex.Message)
            file.Close()
            mPattern.Loading = False
            RaiseEvent GotError(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Handles every asynchronous reply: the H26.05 status bit is handled in any mode, while data
    ''' words are stored into the pattern only while reading. After storing, AfterReadDone is raised
    ''' with the address minus its area letter.
    ''' </summary>
    Private Sub mOmron_DataReceived(sender As Object, e As PlcComEventArgs) Handles mOmron.DataReceived
        ' Reports and records whether mics-per-load is switched on in the PLC; any non-zero value
        ' counts as on.
        If e.PlcAddress = "H26.05" Then
            If CInt(e.Values(0)) = 0 Then
                RaiseEvent GotMicsPerBoardStatus(False)
                IsMicsPerBoardOn = False
            Else
                RaiseEvent GotMicsPerBoardStatus(True)
                IsMicsPerBoardOn = True
            End If

            Return
        End If
        ' Drops the one-letter area prefix, e.g. "D5810" becomes "5810", for comparison with the
        ' numeric address fields.
        Dim DM As String = e.PlcAddress.Remove(0, 1)
        Dim DMDouble As Double = CDbl(DM)
        Select Case mAction
            Case CurrentAction.Reading
                ' Decodes each of the 20 name words into two characters.
                If DM = mPatternName.ToString Then
                    Dim tmp(19) As String
                    For i As Integer = 0 To 19
                        tmp(i) = HexToString(e.Values(i))
                    Next

                    mCheckMachine = True
                    Dim MyPattern As String = ""
                    ' Scans from the last word back and blanks trailing words that parse as 0. It
                    ' stops at the first word that parses as positive or fails to parse as a
                    ' number.
                    For l As Integer = 19 To 0 Step -1
                        Try
                            If CDbl(e.Values(l)) > 0 Then
                                Exit For
                            ElseIf CDbl(e.Values(l)) = 0 Then
                                tmp(l) = "  "
                            End If

                        Catch ex As Exception
                            Exit For
                        End Try

                    Next
                    ' Remove any double quotes if exist 
                    For L As Integer = 0 To 19
                        ' A word containing a double quote becomes two spaces, then the name is
                        ' padded to at least 40 characters.
                        If tmp(L).Contains(Chr(34)) Then
                            tmp(L) = "  "
                        End If
                        MyPattern += tmp(L)
                    Next
                    MyPattern = MyPattern.Replace(".", " ")
                    Dim tmpL As Integer = MyPattern.Length
                    While (tmpL < 40)
                        MyPattern += " "
                        tmpL = MyPattern.Length
                    End While
                    mPattern.Pattern = MyPattern


                    'Setup those settings that dont have to be recontexted each time
                ElseIf DMDouble = mInitialSettingsGrid Then

                    ' Settings-grid words map by position; word 16 is not read, and
                    ' VacuumOnLocation is always set to 10.
                    mPattern.CleanOilBoth = CInt(e.Values(0))
                    mPattern.DistanceToEndOfLane = CInt(e.Values(1))
                    mPattern.NoOilNearFouline = CInt(e.Values(2))
                    ' Check if pump Setting is a valid value should be between 30 - 55 example 30 , 35 , 40 , 45 , 50 , 55
                    mPattern.FVPB = CorrectPumpSetting(CInt(e.Values(3)))
                    mPattern.Travel = CInt(e.Values(4))
                    mPattern.StartOil = CInt(e.Values(5))
                    mPattern.StartCleaner = CInt(e.Values(6))
                    mPattern.DropSqueegee = CInt(e.Values(7))
                    mPattern.DropDuster = CInt(e.Values(8))
                    mPattern.Open1 = CInt(e.Values(9))
                    mPattern.LastCleanerSquirt = CInt(e.Values(10))
                    mPattern.LiftDuster = CInt(e.Values(11))
                    mPattern.StopDuster = CInt(e.Values(12))
                    mPattern.CleaningDistance = CInt(e.Values(13))
                    mPattern.BufferUpStopDelay = CInt(e.Values(14))
                    mPattern.AdvanceBufferDrop = CInt(e.Values(15))
                    mPattern.VacuumOnLocation = 10
                    mPattern.BackEndStripSpeedAdjustment = CInt(e.Values(17))
                    mPattern.Open4 = CInt(e.Values(18))
                    mPattern.Open5 = CInt(e.Values(19))
                    mPattern.Notes = "This Pattern Up Loaded From Slot # " & mSlot & " In Lane Machine On " & Now.ToShortDateString & " " & Now.ToShortTimeString
                ElseIf DMDouble = mSRFootageDM And Not mCheckRTravel Then
                    mPattern.RTravel = CDbl(e.Values(0)) / 10
                ElseIf DMDouble >= mSFLeftDM And DMDouble <= mSFLeftDM + 28 Then 'Changed to + 28 to get new changed stop
                    ' Each start/stop reply creates a new forward step, linked to the step before
                    ' it, which later loads, speed, footage and mics replies fill in.
                    mPattern.Forwards.Add()
                    If mPattern.Forwards.Count > 1 Then
                        mPattern.Forwards(mPattern.Forwards.Count - 1).PreviousLoadScreen = mPattern.Forwards(mPattern.Forwards.Count - 2)
                    End If
                    mPattern.Forwards(mPattern.Forwards.Count - 1).Start = CInt(e.Values(0))
                    ' The second word is stored as 40 minus its value, e.g. raw 5 gives a Stop of
                    ' 35.
                    mPattern.Forwards(mPattern.Forwards.Count - 1).Stop = 40 - CInt(e.Values(1))
                    mSFLeft += 2
                ElseIf DMDouble >= mSRLeftDM And DMDouble <= mSRLeftDM + 28 Then ' Changed to + 28 to get new changed stop
                    mPattern.Reverses.Add()
                    If mPattern.Reverses.Count > 1 Then
                        mPattern.Reverses(mPattern.Reverses.Count - 1).PreviousLoadScreen = mPattern.Reverses(mPattern.Reverses.Count - 2)
                    End If
                    mPattern.Reverses(mPattern.Reverses.Count - 1).Start = CInt(e.Values(0))
                    mPattern.Reverses(mPattern.Reverses.Count - 1).Stop = 40 - CInt(e.Values(1))
                    mSRLeft += 2
                ElseIf DMDouble >= mSFLoadsDM And DMDouble <= mSFLoadsDM + 14 Then
                    mPattern.Forwards(mPattern.Forwards.Count - 1).Loads = CInt(e.Values(0))
                    ' A step with zero loads is given the full range, start 2 and stop 38.
                    If mPattern.Forwards(mPattern.Forwards.Count - 1).Loads = 0 Then
                        mPattern.Forwards(mPattern.Forwards.Count - 1).Start = 2
                        mPattern.Forwards(mPattern.Forwards.Count - 1).Stop = 38
                    End If
                    mSFLoads += 1
                ElseIf DMDouble >= mSRLoadsDM And DMDouble <= mSRLoadsDM + 14 Then
                    mPattern.Reverses(mPattern.Reverses.Count - 1).Loads = CInt(e.Values(0))
                    If mPattern.Reverses(mPattern.Reverses.Count - 1).Loads = 0 Then
                        mPattern.Reverses(mPattern.Reverses.Count - 1).Start = 2
                        mPattern.Reverses(mPattern.Reverses.Count - 1).Stop = 38
                    End If
                    mSRLoads += 1
                ElseIf DMDouble >= mSFSpeedDM And DMDouble <= mSFSpeedDM + 14 Then
                    mPattern.Forwards(mPattern.Forwards.Count - 1).Speed = CInt(e.Values(0))
                    mSFSpeed += 1
                ElseIf DMDouble >= mSRSpeedDM And DMDouble <= mSRSpeedDM + 14 Then
                    mPattern.Reverses(mPattern.Reverses.Count - 1).Speed = CInt(e.Values(0))
                    mSRSpeed += 1
                ElseIf DMDouble >= mSFFootageDM And DMDouble <= mSFFootageDM + 14 Then
                    mPattern.Forwards(mPattern.Forwards.Count - 1).EndFootage = CDbl(e.Values(0)) / 10
                    mSFFootage += 1
                ElseIf DMDouble >= mSRFootageDM And DMDouble <= mSRFootageDM + 14 Then
                    mPattern.Reverses(mPattern.Reverses.Count - 1).EndFootage = CDbl(e.Values(0)) / 10
                    Console.WriteLine("Reverse " & mPattern.Reverses.Count - 1)
                    mSRFootage += 1
                ElseIf DMDouble >= mFMicsPerLoadDM And DMDouble <= mFMicsPerLoadDM + 14 Then
                    ' With mics-per-load off in settings or the PLC, the PLC word is ignored and
                    ' the pattern's pump value is used instead.
                    If IsMicsPerBoardOn Then
                        mPattern.Forwards(mPattern.Forwards.Count - 1).MicsPerLoad = CInt(e.Values(0))
                    Else
                        mPattern.Forwards(mPattern.Forwards.Count - 1).MicsPerLoad = mPattern.FVPB
                    End If
                    Console.WriteLine("Forward " & mPattern.Forwards.Count - 1 & " Val " & CInt(e.Values(0)))
                    mFMicsPerLoad += 1
                ElseIf DMDouble >= mRMicsPerLoadDM And DMDouble <= mRMicsPerLoadDM + 14 Then
                    If IsMicsPerBoardOn Then
                        mPattern.Reverses(mPattern.Reverses.Count - 1).MicsPerLoad = CInt(e.Values(0))
                    Else
                        mPattern.Reverses(mPattern.Reverses.Count - 1).MicsPerLoad = mPattern.FVPB
                    End If
                    mRMicsPerLoad += 1
                End If
                ' Raised after every data reply in reading mode, including unmatched addresses, so
                ' AfterReadDone always decides what is read next.
                RaiseEvent AfterReadDone(DM)
        End Select
    End Sub
    ''' <summary>
    ''' Writes one value to the same settings-grid offset in every one of the 30 slots, 20 words
    ''' apart. For example, SettingDM 1943 covers 1943, 1963, up to 2523. Failures are logged but
    ''' raise no GotError.
    ''' </summary>
    Public Sub WriteValueToAll30(ByVal SettingDM As Integer, ByVal Val As String)
        Try
            Dim tmp As Integer = 0
            For i As Integer = 1 To 30
                tmp = SettingDM + ((i - 1) * 20)
                mOmron.WriteData("D" & tmp.ToString, Val)
            Next
            doBalloon(Val & " Written To All 30 Patterns", 4)
        Catch ex As Exception
            Dim file As System.IO.StreamWriter
            file = New System.IO.StreamWriter("KosiErrorLog.log", True)
            file.WriteLine(Format(DateAndTime.Now(), "MM/dd/yyyy hh:mm:ss") + " " + ex.Message)
            file.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Runs each write step and then raises itself with the next address, so the whole write
    ''' unwinds as nested calls. The order is name, the four grid words, start/stop, loads, speeds,
    ''' footages, mics and the date stamp, then PatternSent.
    ''' </summary>
    Private Sub PatternReadWrite_AfterWriteDone(ByVal Initial As String) Handles Me.AfterWriteDone
        Try
            Dim valArray(0) As String
            ' Every step blocks the calling thread for 100 ms before writing, so a full write
            ' takes more than a second.
            Threading.Thread.Sleep(100)
            If Initial = mPatternName.ToString Then
                valArray = New String(0) {}
                valArray(0) = mPattern.CleanOilBoth.ToString
                Dim plcAddress As New OmronPlcAddress("D" & mOperationMode.ToString, valArray.Length)
                mOmron.WriteData(plcAddress, valArray)
                RaiseEvent AfterWriteDone(mOperationMode.ToString)
            ElseIf Initial = mOperationMode.ToString Then
                valArray = New String(0) {}
                valArray(0) = mPattern.FVPB.ToString
                Dim plcAddress As New OmronPlcAddress("D" & mPumpVolume.ToString, valArray.Length)
                mOmron.WriteData(plcAddress, valArray)
                RaiseEvent AfterWriteDone(mPumpVolume.ToString)
            ElseIf Initial = mPumpVolume.ToString Then
                valArray = New String(0) {}
                valArray(0) = mPattern.Travel.ToString
                Dim plcAddress As New OmronPlcAddress("D" & mForwardDistance.ToString, valArray.Length)
                mOmron.WriteData(plcAddress, valArray)
                RaiseEvent AfterWriteDone(mForwardDistance.ToString)
            ElseIf Initial = mForwardDistance.ToString Then
                valArray = New String(0) {}
                valArray(0) = mPattern.AdvanceBufferDrop.ToString
                Dim plcAddress As New OmronPlcAddress("D" & mLowerBufferBrushInReverse.ToString, valArray.Length)
                mOmron.WriteData(plcAddress, valArray)
                RaiseEvent AfterWriteDone(mLowerBufferBrushInReverse.ToString)
            ElseIf Initial = mLowerBufferBrushInReverse.ToString Then
                Threading.Thread.Sleep(5)
                ' 60 words covers both the forward and reverse start/stop halves of the slot. The
                ' data comes from CommonData rather than mPattern.
                Dim plcAddress As New OmronPlcAddress("D" & mSFLeftDM, 60)
                valArray = New String(CommonData.StartStop.Length - 1) {}
                For L As Integer = 0 To valArray.Length - 1
                    valArray(L) = CommonData.StartStop(L).ToString
                Next
                mOmron.WriteData(plcAddress, valArray)
                RaiseEvent AfterWriteDone(mSFLeftDM)
            ElseIf Initial = mSFLeftDM.ToString Then
                ' The 30-word blocks likewise cover forward and reverse values together.
                Dim plcAddress As New OmronPlcAddress("D" & mSFLoadsDM, 30)
                valArray = New String(CommonData.Loads.Length - 1) {}
                For L As Integer = 0 To valArray.Length - 1
                    valArray(L) = CommonData.Loads(L).ToString
                Next
                mOmron.WriteData(plcAddress, valArray)
                RaiseEvent AfterWriteDone(mSFLoadsDM)
            ElseIf Initial = mSFLoadsDM.ToString Then
                Dim plcAddress As New OmronPlcAddress("D" & mSFSpeedDM, 30)
                valArray = New String(CommonData.Speeds.Length - 1) {}
                For L As Integer = 0 To valArray.Length - 1
                    valArray(L) = CommonData.Speeds(L).ToString
                Next
                mOmron.WriteData(plcAddress, valArray)
                RaiseEvent AfterWriteDone(mSFSpeedDM)
            ElseIf Initial = mSFSpeedDM.ToString Then
                Dim plcAddress As New OmronPlcAddress("D" & mSFFootageDM, 30)
                valArray = New String(CommonData.EndFootage.Length - 1) {}
                For L As Integer = 0 To valArray.Length - 1
                    valArray(L) = CommonData.EndFootage(L).ToString
                Next
                mOmron.WriteData(plcAddress, valArray)
                RaiseEvent AfterWriteDone(mSFFootageDM)
            ElseIf Initial = mSFFootageDM.ToString Then
                ' When mics-per-load is off, all 30 words get FVPB instead of the CommonData
                ' values.
                Dim plcAddress As New OmronPlcAddress("D" & mFMicsPerLoadDM, 30)
                valArray = New String(CommonData.MicsPerLoad.Length - 1) {}
                If IsMicsPerBoardOn Then
                    For L As Integer = 0 To valArray.Length - 1
                        valArray(L) = CommonData.MicsPerLoad(L).ToString
                    Next
                Else
                    For L As Integer = 0 To valArray.Length - 1
                        valArray(L) = mPattern.FVPB.ToString
                    Next
                End If

                mOmron.WriteData(plcAddress, valArray)
                RaiseEvent AfterWriteDone(mFMicsPerLoadDM)
            ElseIf Initial = mFMicsPerLoadDM.ToString Then
                ' Only slots 1 to 12 get a date stamp; higher slots finish right after the
                ' mics-per-load block.
                Select Case mSlot
                    Case Is <= 12
                        Dim plcAddress As New OmronPlcAddress("D" & mDateStampStartDM, 3)
                        valArray = New String(DateVals.Length - 1) {}
                        For L As Integer = 0 To valArray.Length - 1
                            valArray(L) = DateVals(L).ToString
                        Next
                        mOmron.WriteData(plcAddress, valArray)
                        RaiseEvent AfterWriteDone(mDateStampStartDM)
                    Case Is > 12
                        RaiseEvent PatternSent()

                End Select
            ElseIf Initial = mDateStampStartDM.ToString Then
                RaiseEvent PatternSent()
            End If
        Catch ex As Exception
            Dim file As System.IO.StreamWriter
            file = New System.IO.StreamWriter("KosiErrorLog.log", True)
            file.WriteLine(Format(DateAndTime.Now(), "MM/dd/yyyy hh:mm:ss") + " " + ex.Message)
            file.Close()
            RaiseEvent GotError(ex.Message)
        End Try

    End Sub


End Class

' Moves a lane pattern between the application and one slot of a lane machine's PLC over a serial
' port, as a chain of DM reads and writes driven by the PLC's completion events. SendPattern and
' ReadPattern check the port, compute the slot's DM addresses and start by reading DM 0073. From
' then on, ReadDone stores what each reply holds and AfterReadDone issues the next request, so
' each step starts only after the previous one completes. Both paths confirm the machine at 0073
' and the model code at 0585, then either read the pattern block by block into mPattern or write
' the settings and the CommonData arrays through AfterWriteDone. Results leave through the
' GotPattern, PatternSent, GotError and PatternTimedOut events, and the m-prefixed fields are the
' only state the handlers share, so a transfer started before another ends would overwrite them.
Imports TALMERA.Jalmeria
Imports System.Threading

Public Class KustPatternSR
    Implements CommonData.MachinePatternConnection

    ''' <summary>
    ''' Declared WithEvents so that the Handles clauses below receive ReadDone, AfterReadDone,
    ''' ReadError and AfterWriteDone from whichever PLC object is currently assigned.
    ''' </summary>
    Private WithEvents mPLC As PLC
    Private mAction As CurrentAction
    Private mCheckMachine As Boolean
    Private mPassword As Boolean
    Private mPattern As Jalmeria.Pattern
    Private mSlot As Integer
    ''' <summary>
    ''' Read cursors: each starts at the slot's base address and is advanced by ReadDone after every
    ''' entry it fills, so the next request in AfterReadDone fetches the following entry.
    ''' </summary>
    Private mSFLeft As Int32
    Private mSFRight As Int32
    Private mSFLoads As Int32
    Private mSFSpeed As Int32
    Private mSFFootage As Int32
    Private mSRLeft As Int32
    Private mSRRight As Int32
    Private mSRLoads As Int32
    Private mSRSpeed As Int32
    Private mSRFootage As Int32
    ''' <summary>
    ''' First of three consecutive DM words holding the slot's general settings; slot 1 uses 731 to
    ''' 733, and slot 2 uses 734 to 736.
    ''' </summary>
    Private mInitialSettingsToReadWrite As Integer
    ''' <summary>
    ''' Fixed base addresses of the slot's blocks. Unlike the cursors, they never move during a
    ''' transfer, so the handlers test replies against base plus 28 for start/stop pairs and base
    ''' plus 14 for single-word lists to tell which block a reply belongs to.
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
    ''' False until the first reply at the reverse footage base has been taken as RTravel; after
    ''' that, replies at that address are reverse end footages.
    ''' </summary>
    Private mCheckRTravel As Boolean
    Private mOldMath As Boolean
    Private mWriteIndex As Integer
    Private mModel As MachineAndModel
    Private mZeros As Boolean = False

    Public Event GotError As CommonData.MachinePatternConnection.GotErrorEventHandler Implements CommonData.MachinePatternConnection.GotError
    Public Event GotPattern As CommonData.MachinePatternConnection.GotPatternEventHandler Implements CommonData.MachinePatternConnection.GotPattern
    Public Event PatternSent As CommonData.MachinePatternConnection.PatternSentEventHandler Implements CommonData.MachinePatternConnection.PatternSent
    Public Event PatternTimedOut As CommonData.MachinePatternConnection.PatternTimedOutEventHandler Implements CommonData.MachinePatternConnection.PatternTimedOut

    ''' <summary>
    ''' Hidden so that a connection can only be built with a port and a machine model.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Opens the PLC link on the given port and records the model, which both the 0585 check and
    ''' the settings layout depend on; no transfer starts until SendPattern or ReadPattern is
    ''' called.
    ''' </summary>
    Public Sub New(ByVal commPort As Integer, ByVal model As MachineAndModel, ByVal mThoughtware As String)
        mPLC = New PLC(commPort, 4000) ' 2/18/19 1000 - 4000
        mAction = CurrentAction.None
        mModel = model
        common.Thoughtware = My.Settings.Thoughtware
    End Sub

    ''' <summary>
    ''' Assigning a new PLC moves the Handles subscriptions to it because the backing field is
    ''' WithEvents, so events from a transfer still running on the old object no longer reach this
    ''' class.
    ''' </summary>
    Public Property PLC() As PLC Implements CommonData.MachinePatternConnection.PLC
        Get
            Return mPLC
        End Get
        Set(ByVal value As PLC)
            mPLC = value
        End Set
    End Property

    Private Enum CurrentAction
        Reading
        Writing
        None
    End Enum

    ''' <summary>
    ''' Starts writing the pattern's three settings words into the slot. The start/stop, loads,
    ''' speeds and footage blocks written afterwards in AfterWriteDone come from the CommonData
    ''' arrays, not from pattern.
    ''' </summary>
    Public Sub SendPattern(ByVal slot As Integer, ByVal pattern As Jalmeria.Pattern, ByVal oldMath As Boolean) Implements CommonData.MachinePatternConnection.SendPattern
        '1-3-16 this should cover for them hooking the serial cable to the printer
        If mPLC.IsPortOpen = False Then
            Throw New System.Exception(MLString.ml_string(964, "Cannot use port, please use correct COM"))
        End If

        If mPLC.IsBusy Then
            Throw New System.Exception(MLString.ml_string(834, "Cannot use port,it is already in use"))
        End If
        mSlot = slot
        mOldMath = oldMath
        mPattern = pattern
        mAction = CurrentAction.Writing
        mWriteIndex = 0

        mCheckRTravel = False

        ' Each slot takes 60 words of start/stop pairs (30 forward, then 30 reverse) and 30 words
        ' of each single-word list (15 forward, then 15 reverse); for slot 2, mSFLeft is 1250 + 60
        ' = 1310 and mSRLoads is 1625 + 30 = 1655.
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
        ' These equal the cursors at this point, but they stay fixed while the cursors advance.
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

        mPLC.Read(PLC.MemoryType.DM, "0073", 1) 'the password: first read factor number
        'after this, mPLC_AfterRead goes to check factor number. If it is correct
        'it reads the password from memory. On Read Done checks if the password is right
        'if it is it continues reading or Writing the pattern. Once it is done it goes
        'to the proper function Read or Write
    End Sub

    ''' <summary>
    ''' Downloads the pattern stored in the slot into a fresh Pattern whose math type follows
    ''' oldMath. The result arrives through GotPattern, and failures arrive through GotError or
    ''' PatternTimedOut.
    ''' </summary>
    Public Sub ReadPattern(ByVal slot As Integer, ByVal oldMath As Boolean) Implements CommonData.MachinePatternConnection.ReadPattern
        '1-3-16 this should cover for them hooking the serial cable to the printer
        If mPLC.IsPortOpen = False Then
            Throw New System.Exception(MLString.ml_string(964, "Cannot use port, please use correct COM"))
        End If

        If mPLC.IsBusy Then
            Throw New System.Exception(MLString.ml_string(834, "Cannot use port,it is already in use"))
        End If
        mSlot = slot
        mOldMath = oldMath
        If mOldMath Then
            mPattern = New Pattern(MathType.Old_Math)
        Else
            mPattern = New Pattern(MathType.New_Math)
        End If
        mPattern.Loading = True 'let machine know not to adj.consec travel per material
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

        ' This is the same identity read SendPattern makes; mAction tells AfterReadDone which way
        ' to branch after 0585.
        mPLC.Read(PLC.MemoryType.DM, "0073", 1)
    End Sub

    Public Delegate Sub delWriteDMBlock(ByVal type As PLC.MemoryType, ByVal Initial As String, ByVal Values() As Integer)

    'We are doubling up the pattern because if it is not it will not go up to the lane machine
    Private Sub mPLC_ReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal valuesBCD() As Integer, ByVal stringValue As String) Handles mPLC.ReadDone
        ' Replies are classified by their start address, and the order of the branches matters:
        ' the settings address and the first reverse footage read must be tested before the block
        ' ranges, since that first footage read falls inside the reverse footage range.
        Dim InitialAsDouble As Double = CDbl(Initial)

        If Initial = "0073" Then
            ' Only the text form of DM 0073 is tested; any other identity leaves mCheckMachine
            ' False, and AfterReadDone reports that as the wrong lane machine.
            If (stringValue = "KU" Or stringValue = "ST" Or stringValue = " K") Then  'both Kosi and Kosi-CT read "ST" from DM0073 
                mCheckMachine = True
            Else
                mCheckMachine = False
            End If

        ElseIf Initial = "0585" Then
            ' The two characters at DM 0585 must match the configured model, so a Kustodian9D only
            ' passes on "9D"; a model not listed here always fails.
            If (mModel = MachineAndModel.Kustodian7P And stringValue = "7P") _
            Or (mModel = MachineAndModel.Kustodian7R And stringValue = "7R") _
            Or (mModel = MachineAndModel.Kustodian8K And stringValue = "8K") _
            Or (mModel = MachineAndModel.Kustodian8L And stringValue = "8L") _
            Or (mModel = MachineAndModel.Kustodian8R And stringValue = "8R") _
            Or (mModel = MachineAndModel.Kustodian9A And stringValue = "9A") _
            Or (mModel = MachineAndModel.Kustodian9D And stringValue = "9D") _
            Or (mModel = MachineAndModel.Kustodian9E And stringValue = "9E") _
            Or (mModel = MachineAndModel.Kustodian9F And stringValue = "9F") _
            Or (mModel = MachineAndModel.Kustodian9G And stringValue = "9G") _
            Or (mModel = MachineAndModel.Kustodian9H And stringValue = "9H") Then
                mPassword = True

            Else
                mPassword = False
            End If

        ElseIf InitialAsDouble = mInitialSettingsToReadWrite Then

            ' FVPB is not read from the machine; it always comes from the DefaultMicroliters
            ' setting.
            Dim ret As Integer = CInt(My.Settings.DefaultMicroliters)

            ' The meaning of the three settings words depends on the model group. AfterReadDone
            ' writes them in the same layouts, so the two Select blocks must stay in step.
            Select Case mModel
                Case MachineAndModel.Kustodian9E, MachineAndModel.Kustodian9F, MachineAndModel.Kustodian9G, MachineAndModel.Kustodian9H
                    mPattern.StartBrush = values(0)
                    mPattern.Travel = values(1)
                    mPattern.DropBrushInReverse = values(2)


                Case MachineAndModel.Kustodian7P, MachineAndModel.Kustodian8L, MachineAndModel.Kustodian8K, MachineAndModel.Kustodian7R, MachineAndModel.Kustodian8R, MachineAndModel.Kustodian9A
                    mPattern.StartCleaning = values(0)
                    mPattern.OilOnlyDust = values(1)
                    mPattern.Travel = values(2)

                Case MachineAndModel.Kustodian9D
                    mPattern.StartBrush = values(0)
                    mPattern.OilOnlyDust = values(1)
                    mPattern.Travel = values(2)

            End Select

            mPattern.FVPB = ret
            mPattern.Notes = MLString.ml_string(965, "This Pattern Up Loaded From Slot # ") & mSlot & " In Lane Machine On " & Now.ToShortDateString & " " & Now.ToShortTimeString

        ElseIf InitialAsDouble = mSRFootageDM And mCheckRTravel = False Then
            ' The first read at the reverse footage base, made before any load is read, supplies
            ' RTravel. New math stores tenths, so a raw 385 gives 38.5, which CInt rounds to the
            ' even value 38.
            If Not mOldMath Then
                mPattern.RTravel = CInt(values(0) / 10)

            Else
                mPattern.RTravel = values(0)
            End If

        ElseIf (InitialAsDouble >= mSFLeftDM And InitialAsDouble <= mSFLeftDM + 28) Then
            'for some reason these are reversed, although this should not make a differnce
            mPattern.Forwards.Add()
            ' Each load is linked to the one before it through PreviousLoadScreen.
            If mPattern.Forwards.Count > 1 Then
                mPattern.Forwards(mPattern.Forwards.Count - 1).PreviousLoadScreen = mPattern.Forwards(mPattern.Forwards.Count - 2)

            End If
            ' The stored start is two more than the raw word (a raw 0 becomes 2), while the stop
            ' is kept as read.
            mPattern.Forwards(mPattern.Forwards.Count - 1).Start = values(0) + 2
            mPattern.Forwards(mPattern.Forwards.Count - 1).Stop = values(1)

            ' Moving the cursor one pair ahead makes the next forward start/stop request fetch the
            ' following load: 1250, then 1252 for slot 1.
            mSFLeft += 2

        ElseIf (InitialAsDouble >= mSRLeftDM And InitialAsDouble <= mSRLeftDM + 28) Then
            mPattern.Reverses.Add()
            If mPattern.Reverses.Count > 1 Then
                mPattern.Reverses(mPattern.Reverses.Count - 1).PreviousLoadScreen = mPattern.Reverses(mPattern.Reverses.Count - 2)

            End If
            mPattern.Reverses(mPattern.Reverses.Count - 1).Start = values(0) + 2
            mPattern.Reverses(mPattern.Reverses.Count - 1).Stop = values(1)
            mSRLeft += 2

        ElseIf InitialAsDouble >= mSFLoadsDM And InitialAsDouble <= mSFLoadsDM + 14 Then
            ' Loads, speeds and footages go onto the last load added by the preceding start/stop
            ' read, so these replies must arrive after that read.
            mPattern.Forwards(mPattern.Forwards.Count - 1).Loads = values(0)
            ' A load count of 0 resets that load to the fixed span from 2 to 38.
            If mPattern.Forwards(mPattern.Forwards.Count - 1).Loads = 0 Then
                mPattern.Forwards(mPattern.Forwards.Count - 1).Start = 2
                mPattern.Forwards(mPattern.Forwards.Count - 1).Stop = 19 * 2
            End If

            mSFLoads += 1

        ElseIf InitialAsDouble >= mSRLoadsDM And InitialAsDouble <= mSRLoadsDM + 14 Then
            mPattern.Reverses(mPattern.Reverses.Count - 1).Loads = values(0)
            If mPattern.Reverses(mPattern.Reverses.Count - 1).Loads = 0 Then
                mPattern.Reverses(mPattern.Reverses.Count - 1).Start = 2
                mPattern.Reverses(mPattern.Reverses.Count - 1).Stop = 19 * 2
            End If
            mSRLoads += 1

        ElseIf InitialAsDouble >= mSFSpeedDM And InitialAsDouble <= mSFSpeedDM + 14 Then
            mPattern.Forwards(mPattern.Forwards.Count - 1).Speed = values(0)
            mSFSpeed += 1

        ElseIf InitialAsDouble >= mSRSpeedDM And InitialAsDouble <= mSRSpeedDM + 14 Then
            mPattern.Reverses(mPattern.Reverses.Count - 1).Speed = values(0)
            mSRSpeed += 1

        ElseIf InitialAsDouble >= mSFFootageDM And InitialAsDouble <= mSFFootageDM + 14 Then
            If Not mOldMath Then
                ' New math stores footage in tenths, so a raw 385 gives 38.5; old math keeps the
                ' raw value.
                mPattern.Forwards(mPattern.Forwards.Count - 1).EndFootage = CSng(values(0) / 10)
            Else
                mPattern.Forwards(mPattern.Forwards.Count - 1).EndFootage = values(0)
            End If
            mSFFootage += 1

        ElseIf InitialAsDouble >= mSRFootageDM And InitialAsDouble <= mSRFootageDM + 14 Then
            If Not mOldMath Then

                mPattern.Reverses(mPattern.Reverses.Count - 1).EndFootage = CSng(values(0) / 10)


            Else

                mPattern.Reverses(mPattern.Reverses.Count - 1).EndFootage = values(0)
            End If

            ' The RTravel read did not advance this cursor, so the first reverse load reads the
            ' base address again.
            mSRFootage += 1

        End If
    End Sub

    Private Sub mPLC_AfterReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone
        ' Chooses the next request once a reply has been stored. The download runs as 0073, 0585,
        ' settings and RTravel, then start/stop, loads, speed and footage for each forward load,
        ' then the same four reads for each reverse load.
        Dim InitialAsDouble As Double = CDbl(Initial)

        'if the machine is not in the right spot we return
        If Not mCheckMachine Then
            ' mCheckMachine is tested after every read, not only after 0073, and no further
            ' request is issued after an error event.
            RaiseEvent GotError(MLString.ml_string(966, "This is not the correct lane machine"))
            Exit Sub
        End If

        'if the password read, or something
        If Initial = "0073" Then
            mPLC.Read(PLC.MemoryType.DM, "0585", 1)

            'this is the password read
        ElseIf Initial = "0585" Then
            'if the password is not correct return the error
            If Not mPassword Then
                RaiseEvent GotError(MLString.ml_string(966, "This is not the correct lane machine"))
                Exit Sub
            End If

            If mAction = CurrentAction.Reading Then

                ' Reading fetches all three settings words in one request at the slot's settings
                ' address.
                mPLC.Read(PLC.MemoryType.DM, mInitialSettingsToReadWrite.ToString, 3)

            Else

                ' Writing sends the three settings words first, and AfterWriteDone continues the
                ' chain from there.
                Select Case mModel
                    Case MachineAndModel.Kustodian9D
                        Dim values() As Integer = {mPattern.StartBrush, mPattern.OilOnlyDust, mPattern.Travel}
                        mPLC.Write(PLC.MemoryType.DM, mInitialSettingsToReadWrite.ToString, values)

                    Case MachineAndModel.Kustodian9E, MachineAndModel.Kustodian9F, MachineAndModel.Kustodian9G, MachineAndModel.Kustodian9H
                        Dim values() As Integer = {mPattern.StartBrush, mPattern.Travel, mPattern.DropBrushInReverse}
                        mPLC.Write(PLC.MemoryType.DM, mInitialSettingsToReadWrite.ToString, values)

                    Case Else
                        Dim values() As Integer = {mPattern.StartCleaning, mPattern.OilOnlyDust, mPattern.Travel}
                        mPLC.Write(PLC.MemoryType.DM, mInitialSettingsToReadWrite.ToString, values)
                End Select
            End If

            'if this is not true we have read some blocks we do not want right now
        ElseIf mPassword Then

            'if the establishmene X are done reading
            If InitialAsDouble = mInitialSettingsToReadWrite Then
                ' mCheckRTravel is still False at this point, so ReadDone stores this reply as
                ' RTravel rather than as a reverse end footage.
                mPLC.Read(PLC.MemoryType.DM, mSRFootage, 1)

                'Please notice we are getting SR footage at the beginning and then RTRAvel


            ElseIf (InitialAsDouble >= mSRFootageDM And InitialAsDouble <= mSRFootageDM + 14 And mCheckRTravel = False) Then
                ' Setting mCheckRTravel after this request makes later replies at this address
                ' count as reverse end footages.
                mPLC.Read(PLC.MemoryType.DM, mSFLeft, 2)

                'Prepare next reads by queuing from SF to SR
                mCheckRTravel = True

                'if the forward loads are finished reading
            ElseIf (InitialAsDouble >= mSFLeftDM And InitialAsDouble <= mSFLeftDM + 28) Then
                mPLC.Read(PLC.MemoryType.DM, mSFLoads, 1)

                'if the reverse loads are finished reading
            ElseIf (InitialAsDouble >= mSRLeftDM And InitialAsDouble <= mSRLeftDM + 28) Then
                mPLC.Read(PLC.MemoryType.DM, mSRLoads, 1)

                'if the forward speeds are finished reading
            ElseIf (InitialAsDouble >= mSFLoadsDM And InitialAsDouble <= mSFLoadsDM + 14) Then
                mPLC.Read(PLC.MemoryType.DM, mSFSpeed, 1)

                'if the reverse speeds are finished reading
            ElseIf (InitialAsDouble >= mSRLoadsDM And InitialAsDouble <= mSRLoadsDM + 14) Then
                mPLC.Read(PLC.MemoryType.DM, mSRSpeed, 1)

                'if the forward footages are returned
            ElseIf (InitialAsDouble >= mSFSpeedDM And InitialAsDouble <= mSFSpeedDM + 14) Then
                mPLC.Read(PLC.MemoryType.DM, mSFFootage, 1)

                'if the reverse footages are returned
            ElseIf (InitialAsDouble >= mSRSpeedDM And InitialAsDouble <= mSRSpeedDM + 14) Then
                mPLC.Read(PLC.MemoryType.DM, mSRFootage, 1)

                'if the ending forward footage was returned
            ElseIf (InitialAsDouble >= mSFFootageDM And InitialAsDouble <= mSFFootageDM + 14) Then
                ' Forward loads continue until one ends at the pattern's Travel: with Travel 60
                ' and footages of 10, 30 and 60, three forward loads are read before the reverse
                ' ones start at mSRLeft.
                If mPattern.Forwards(mPattern.Forwards.Count - 1).EndFootage <> mPattern.Travel Then
                    mPLC.Read(PLC.MemoryType.DM, mSFLeft, 2)

                Else
                    mPLC.Read(PLC.MemoryType.DM, mSRLeft, 2)
                End If

                'if the enfing reverse footage was returned
            ElseIf (InitialAsDouble >= mSRFootageDM And InitialAsDouble <= mSRFootageDM + 14) Then
                ' Reverse loads continue until one has an end footage of 0, which marks the end of
                ' the pattern.
                If mPattern.Reverses(mPattern.Reverses.Count - 1).EndFootage <> 0 Then
                    mPLC.Read(PLC.MemoryType.DM, mSRLeft, 2)

                Else
                    'we are done reading the pattern
                    mPattern.Notes = MLString.ml_string(967, "New Upload #") & Now.Year.ToString & Now.DayOfYear.ToString & Now.Hour.ToString & Now.Minute.ToString & Now.Second.ToString & Now.Millisecond.ToString
                    mPattern.Loading = False 'do not adj.consec travel per material
                    RaiseEvent GotPattern(mPattern)


                End If
            End If
        End If
    End Sub

    Private Sub mPLC_ReadError(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.ReadError
        ' Any failed read ends the transfer with PatternTimedOut, and nothing here resumes the
        ' chain.
        RaiseEvent PatternTimedOut()
    End Sub

    Private Sub mPLC_AfterWriteDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone
        ' Writes go through a delegate bound to mPLC.Write. Its Initial parameter is a String, so
        ' the Integer addresses passed below are converted implicitly.
        Dim writeDMBlock As delWriteDMBlock = New delWriteDMBlock(AddressOf mPLC.Write)
        Dim nullValues(0) As Integer
        Dim InitialAsDouble As Double = CDbl(Initial)

        ' As with the reads, each write is started by the completion of the previous one, which is
        ' recognised by its start address.
        If mPassword Then 'Then If the direction of these writes could be changed to start with MONTH and go to FEED..It would be nice as that how they are entered
            'bug in hyper terminal
            'unplug cable from pattern card(works here)
            'Write to RS-232
            'Plug cable back to PC(will not write) need to restart hyper terminal which drops the connection
            If InitialAsDouble = mInitialSettingsToReadWrite Then
                Thread.Sleep(5)
                ' Start/stop data goes in six ten-word blocks from the forward base, at 1250,
                ' 1260, 1270, 1280, 1290 and 1300 for slot 1; the three R blocks therefore begin
                ' at mSRLeftDM, because the reverse pairs sit 30 words after the forward ones.
                writeDMBlock.Invoke(PLC.MemoryType.DM, mSFLeftDM.ToString, CommonData.StartStopCPM2A_1F)
            ElseIf InitialAsDouble = mSFLeftDM Then
                writeDMBlock.Invoke(PLC.MemoryType.DM, (mSFLeftDM + 10).ToString, CommonData.StartStopCPM2A_2F)
            ElseIf InitialAsDouble = (mSFLeftDM + 10) Then 'c/6/11/18/12 following files cover only first 3 loads for REVERSE, need to have switches for 4-6
                writeDMBlock.Invoke(PLC.MemoryType.DM, (mSFLeftDM + 20).ToString, CommonData.StartStopCPM2A_3F)
            ElseIf InitialAsDouble = (mSFLeftDM + 20) Then ' c/6/11/18/12 these won't write first time because of trailing zeros files..but all since, are OK
                writeDMBlock.Invoke(PLC.MemoryType.DM, (mSFLeftDM + 30).ToString, CommonData.StartStopCPM2A_1R)
            ElseIf InitialAsDouble = (mSFLeftDM + 30) Then
                writeDMBlock.Invoke(PLC.MemoryType.DM, (mSFLeftDM + 40).ToString, CommonData.StartStopCPM2A_2R)
            ElseIf InitialAsDouble = (mSFLeftDM + 40) Then
                writeDMBlock.Invoke(PLC.MemoryType.DM, (mSFLeftDM + 50).ToString, CommonData.StartStopCPM2A_3R)
            ElseIf InitialAsDouble = (mSFLeftDM + 50) Then

                ' Loads, speeds and end footages are then written as whole lists at the fixed
                ' bases, with each forward list before its reverse list.
                writeDMBlock.Invoke(PLC.MemoryType.DM, mSFLoadsDM, CommonData.FLoads)
            ElseIf InitialAsDouble = mSFLoadsDM Then

                writeDMBlock.Invoke(PLC.MemoryType.DM, mSRLoadsDM, CommonData.RLoads)
            ElseIf InitialAsDouble = mSRLoadsDM Then

                writeDMBlock.Invoke(PLC.MemoryType.DM, mSFSpeedDM, CommonData.FSpeeds)
            ElseIf InitialAsDouble = mSFSpeedDM Then
                writeDMBlock.Invoke(PLC.MemoryType.DM, mSRSpeedDM, CommonData.RSpeeds)
            ElseIf InitialAsDouble = mSRSpeedDM Then
                writeDMBlock.Invoke(PLC.MemoryType.DM, mSFFootageDM, CommonData.FEndFootage)
            ElseIf InitialAsDouble = mSFFootageDM Then
                writeDMBlock.Invoke(PLC.MemoryType.DM, mSRFootageDM, CommonData.REndFootage)
            ElseIf InitialAsDouble = mSRFootageDM Then
                ' PatternSent is raised only after the reverse end footage list, the last write in
                ' the chain.
                RaiseEvent PatternSent()

            End If
        End If
    End Sub
End Class

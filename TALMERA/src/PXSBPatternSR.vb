' Moves a lane pattern between a Jalmeria.Pattern and one numbered slot in the PLC's DM memory as
' a chain of requests, each started from a PLC completion event. SendPattern and ReadPattern check
' the port, work out the slot's DM addresses and send a one-word read of DM 1019. From then on,
' AfterReadDone and AfterWriteDone pick the next request from the address that just finished,
' while ReadDone copies each reply into the pattern. Both directions must pass the 1019 machine
' check and the 1013 (or 1029) model check before any slot data is read or written. All progress
' is kept in the m-prefixed fields, so starting a new transfer on the same instance overwrites the
' progress of the one in flight.
Option Strict Off
Option Explicit On
Imports System.Threading
Public Class PXSBPatternSR
    Implements CommonData.MachinePatternConnection
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below receive this PLC's ReadDone, AfterReadDone,
    ''' ReadError and AfterWriteDone events.
    ''' </summary>
    Private WithEvents mPLC As PLC
    Private mAction As CurrentAction
    ''' <summary>
    ''' Set from the 1019 reply. Every AfterReadDone checks it first, so a rejected reply stops any
    ''' further step with GotError.
    ''' </summary>
    Private mCheckMachine As Boolean
    ''' <summary>
    ''' True only when the 1013 text matches the model given to the constructor. It gates every
    ''' slot-data read and every chained write.
    ''' </summary>
    Private mPassword As Boolean
    Private mPattern As Jalmeria.Pattern
    Private mSlot As Integer
    'DM INformation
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
    ''' Start of the slot's 8-word settings block, 175 + 8*(slot-1): slot 1 gives 175, slot 3 gives
    ''' 191.
    ''' </summary>
    Private mInitialSettingsToReadWrite As Integer

    'DM Numbers for the INformation INside the Pattern
    '(Easyer for Setting sum dm adresses) Every pattern is Different lock at
    Private mSFLeftDM As Integer
    ''' <summary>
    ''' Fixed per-slot bases used only in range tests and write targets. The reverse bases sit just
    ''' past the forward ones: SRLeft = SFLeft+30, and SRLoads/SRSpeed/SRFootage = their forward
    ''' base +15.
    ''' </summary>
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
    ''' False until the first reply at mSRFootageDM has been stored as RTravel. AfterReadDone sets
    ''' it to true, so later replies from that range count as reverse end footage.
    ''' </summary>
    Private mCheckRTravel As Boolean
    Private mOldMath As Boolean
    Private mWriteIndex As Integer
    Private mSprayOn As Integer
    Private mSprayOff As Integer
    Private mLastSpray As Integer
    Private mModel As MachineAndModel
    Private mZeros As Boolean = False
    ''' <summary>
    ''' Hidden so the object can't be built without a port and model.
    ''' </summary>
    Private Sub New()

    End Sub
    ''' <summary>
    ''' Set when a transfer starts. The 1013 and 1029 steps use it to choose between reading the
    ''' settings block and writing it.
    ''' </summary>
    Private Enum CurrentAction
        Reading = 0
        Writing = 1
        None = 2
    End Enum
    ''' <summary>
    ''' SendPattern and ReadPattern return nothing; every outcome of a transfer reaches callers only
    ''' through these events.
    ''' </summary>
    Public Event GotError(ByVal [Error] As String) Implements CommonData.MachinePatternConnection.GotError
    Public Event GotPattern(ByVal New_Pattern As Jalmeria.Pattern) Implements CommonData.MachinePatternConnection.GotPattern
    Public Event PatternSent() Implements CommonData.MachinePatternConnection.PatternSent
    Public Event PatternTimedOut() Implements CommonData.MachinePatternConnection.PatternTimedOut
    ''' <summary>
    ''' Builds the PLC from the given port number and the second argument 4000. The model is kept
    ''' for the 1013 text check, and Thoughtware is copied from saved settings.
    ''' </summary>
    Public Sub New(ByVal commPort As Integer, ByVal model As MachineAndModel)
        mPLC = New PLC(commPort, 4000)
        mAction = CurrentAction.None
        mModel = model
        Thoughtware = My.Settings.Thoughtware
    End Sub

    Public Property PLC() As PLC Implements CommonData.MachinePatternConnection.PLC
        Get
            PLC = mPLC
        End Get
        Set(ByVal value As PLC)
            ' Because mPLC is WithEvents, assigning a new PLC moves the Handles bindings to the
            ' new object.
            mPLC = value
        End Set
    End Property

    ''' <summary>
    ''' Throws a localized exception if the port is closed or busy. The pattern is stored as given,
    ''' and its settings are only read later, at the 1013/1029 step.
    ''' </summary>
    Public Sub SendPattern(ByVal slot As Integer, ByVal pattern As Jalmeria.Pattern, ByVal oldMath As Boolean) Implements CommonData.MachinePatternConnection.SendPattern
        If mPLC.IsPortOpen = False Then
            Throw New Exception(MLString.ml_string(964, "Cannot use port, please use correct COM"))
        End If
        If mPLC.IsBusy Then
            Throw New Exception(MLString.ml_string(834, "Cannot use port,it is already in use"))
        End If
        mSlot = slot
        mOldMath = oldMath
        mPattern = pattern
        mAction = CurrentAction.Writing
        mWriteIndex = 0
        mCheckRTravel = False
        ' Left/right addresses step 60 per slot and the others step 30. For slot 2: SFLeft 299,
        ' SRLeft 329, SFLoads 3550, SRLoads 3565, SFSpeed 3790, SRSpeed 3805, SFFootage 3310,
        ' SRFootage 3325, settings 183.
        mSFLeft = 239 + (mSlot - 1) * 60
        mSFRight = 240 + (mSlot - 1) * 60
        mSFLoads = 3520 + (mSlot - 1) * 30
        mSFSpeed = 3760 + (mSlot - 1) * 30
        mSFFootage = 3280 + (mSlot - 1) * 30
        mSRLeft = 269 + (mSlot - 1) * 60
        mSRRight = 270 + (mSlot - 1) * 60
        mSRLoads = 3535 + (mSlot - 1) * 30
        mSRSpeed = 3775 + (mSlot - 1) * 30
        mSRFootage = 3295 + (mSlot - 1) * 30
        mInitialSettingsToReadWrite = 175 + (mSlot - 1) * 8
        mSFLeftDM = 239 + (mSlot - 1) * 60
        mSFRightDM = 240 + (mSlot - 1) * 60
        mSFLoadsDM = 3520 + (mSlot - 1) * 30
        mSFSpeedDM = 3760 + (mSlot - 1) * 30
        mSFFootageDM = 3280 + (mSlot - 1) * 30
        mSRLeftDM = 269 + (mSlot - 1) * 60
        mSRRightDM = 270 + (mSlot - 1) * 60
        mSRLoadsDM = 3535 + (mSlot - 1) * 30
        mSRSpeedDM = 3775 + (mSlot - 1) * 30
        mSRFootageDM = 3295 + (mSlot - 1) * 30

        ' Nothing is written here; the write chain starts only after the 1019 and 1013 checks
        ' succeed in AfterReadDone.
        mPLC.Read(PLC.MemoryType.DM, "1019", 1)

    End Sub

    ''' <summary>
    ''' Same checks and address setup as SendPattern, but starts an empty pattern of the requested
    ''' math type to be filled by ReadDone.
    ''' </summary>
    Public Sub ReadPattern(ByVal slot As Integer, ByVal oldMath As Boolean) Implements CommonData.MachinePatternConnection.ReadPattern
        If mPLC.IsPortOpen = False Then
            Throw New Exception(MLString.ml_string(964, "Cannot use port, please use correct COM"))
        End If
        If mPLC.IsBusy Then
            Throw New Exception(MLString.ml_string(834, "Cannot use port,it is already in use"))
        End If
        mSlot = slot
        mOldMath = oldMath
        If mOldMath Then
            mPattern = New Jalmeria.Pattern(MathType.Old_Math)
        Else
            mPattern = New Jalmeria.Pattern(MathType.New_Math)
        End If
        ' Stays true for the whole upload and is cleared just before GotPattern is raised.
        mPattern.Loading = True

        mAction = CurrentAction.Reading
        mCheckRTravel = False
        mSFLeft = 239 + (mSlot - 1) * 60
        mSFRight = 240 + (mSlot - 1) * 60
        mSFLoads = 3520 + (mSlot - 1) * 30
        mSFSpeed = 3760 + (mSlot - 1) * 30
        mSFFootage = 3280 + (mSlot - 1) * 30
        mSRLeft = 269 + (mSlot - 1) * 60
        mSRRight = 270 + (mSlot - 1) * 60
        mSRLoads = 3535 + (mSlot - 1) * 30
        mSRSpeed = 3775 + (mSlot - 1) * 30
        mSRFootage = 3295 + (mSlot - 1) * 30
        mInitialSettingsToReadWrite = 175 + (mSlot - 1) * 8

        mSFLeftDM = 239 + (mSlot - 1) * 60
        mSFRightDM = 240 + (mSlot - 1) * 60
        mSFLoadsDM = 3520 + (mSlot - 1) * 30
        mSFSpeedDM = 3760 + (mSlot - 1) * 30
        mSFFootageDM = 3280 + (mSlot - 1) * 30
        mSRLeftDM = 269 + (mSlot - 1) * 60
        mSRRightDM = 270 + (mSlot - 1) * 60
        mSRLoadsDM = 3535 + (mSlot - 1) * 30
        mSRSpeedDM = 3775 + (mSlot - 1) * 30
        mSRFootageDM = 3295 + (mSlot - 1) * 30

        mPLC.Read(PLC.MemoryType.DM, "1019", 1)
    End Sub
    ''' <summary>
    ''' Only stores data; the next request is chosen in AfterReadDone. The branches are tested in
    ''' order and the first match wins. Left/right ranges cover +0..+28 (15 two-word pairs) and the
    ''' other ranges cover +0..+14 (15 words), so within one slot the ranges do not overlap.
    ''' </summary>
    Private Sub mPLC_ReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal valuesBCD() As Integer, ByVal stringValue As String) Handles mPLC.ReadDone
        Dim mInitial As Double
        Dim st As String
        ' Converted so the numeric range tests below can compare the reply address with the
        ' computed DM addresses.
        mInitial = CDbl(Initial)

        If Initial = "1019" Then
            st = Trim(stringValue)
            ' Any other trimmed text sets mCheckMachine to false, and AfterReadDone then raises
            ' GotError.
            Select Case st
                Case "DA"
                    mCheckMachine = True
                Case "FI"
                    mCheckMachine = True
                Case "ST"
                    mCheckMachine = True
                Case "NG"
                    mCheckMachine = True
                Case Else
                    mCheckMachine = False
            End Select
            Exit Sub
        End If
        If Initial = "1013" Then
            ' For 2000 to 2007 the whole trimmed text must match. For 991 to 993 only the first
            ' five characters are compared, so anything after that is accepted. Text that is valid
            ' for a different model still sets mPassword to false.
            If (Trim(stringValue) = "ST2003" And mModel = MachineAndModel.PhoenixSModelB2003) Or
                            (Trim(stringValue) = "ST2004" And mModel = MachineAndModel.PhoenixSModelB2004) Or
                            (Trim(stringValue) = "ST2005" And mModel = MachineAndModel.PhoenixSModelB2005) Or
                            (Trim(stringValue) = "ST2006" And mModel = MachineAndModel.PhoenixSModelB2006) Or
                            (Trim(stringValue) = "ST2007" And mModel = MachineAndModel.PhoenixSModelB2007) Or
                            (Trim(stringValue) = "ST2000" And mModel = MachineAndModel.PhoenixSModelB2000) Or
                            (Trim(stringValue) = "ST2001" And mModel = MachineAndModel.PhoenixSModelB2001) Or
                            (Trim(stringValue) = "ST2002" And mModel = MachineAndModel.PhoenixSModelB2002) Or
                            (Mid(Trim(stringValue), 1, 5) = "ST991" And mModel = MachineAndModel.PhoenixSModelB991) Or
                            (Mid(Trim(stringValue), 1, 5) = "ST992" And mModel = MachineAndModel.PhoenixSModelB992) Or
                            (Mid(Trim(stringValue), 1, 5) = "ST993" And mModel = MachineAndModel.PhoenixSModelB993) Then
                mPassword = True
            Else
                mPassword = False
            End If
            Exit Sub
        End If

        ' The eight settings words map in order onto the pattern. FVPB comes from the local
        ' DefaultMicroliters setting, not from the machine, and Notes records the slot with the
        ' current date and time.
        If mInitial = mInitialSettingsToReadWrite Then

            Dim DefaultMicroliters As Integer = My.Settings.DefaultMicroliters
            mPattern.CleanOilBoth = values(0)
            mPattern.SimultaneousSeparate = values(1)
            mPattern.StartCleaning = values(2)
            mPattern.EndCleaning = values(3)
            mPattern.SprayOn = values(4)
            mPattern.SprayOff = values(5)
            mPattern.LastSpray = values(6)
            mPattern.Travel = values(7)
            mPattern.FVPB = DefaultMicroliters
            mPattern.Notes = MLString.ml_string(965, "This Pattern Up Loaded From Slot # ") & CStr(mSlot) & MLString.ml_string(968, " In Lane Machine On ") & Now.ToShortDateString & " " & Now.ToShortTimeString

        ElseIf mInitial = mSRFootageDM And mCheckRTravel = False Then
            If mOldMath = False Then
                mPattern.RTravel = values(0) / 10
            Else
                mPattern.RTravel = values(0)
            End If
        ElseIf mInitial >= mSFLeftDM And mInitial <= mSFLeftDM + 28 Then
            mPattern.Forwards.Add()            ' Add a new Forward object to ForwardsClass

            If mPattern.Forwards.Count > 1 Then
                mPattern.Forwards.Item(mPattern.Forwards.Count - 1).PreviousLoadScreen = mPattern.Forwards.Item(mPattern.Forwards.Count - 2)
            End If
            mPattern.Forwards.Item(mPattern.Forwards.Count - 1).Start = values(0) + 2
            mPattern.Forwards.Item(mPattern.Forwards.Count - 1).Stop = values(1)
            mSFLeft += 2
        ElseIf mInitial >= mSRLeftDM And mInitial <= mSRLeftDM + 28 Then
            mPattern.Reverses.Add()
            If mPattern.Reverses.Count > 1 Then
                mPattern.Reverses.Item(mPattern.Reverses.Count - 1).PreviousLoadScreen = mPattern.Reverses.Item(mPattern.Reverses.Count - 2)
            End If
            mPattern.Reverses.Item(mPattern.Reverses.Count - 1).Start = values(0) + 2
            mPattern.Reverses.Item(mPattern.Reverses.Count - 1).Stop = values(1)
            mSRLeft += 2
        ElseIf mInitial >= mSFLoadsDM And mInitial <= mSFLoadsDM + 14 Then
            mPattern.Forwards.Item(mPattern.Forwards.Count - 1).Loads = values(0)
            ' Zero loads replace the Start/Stop just read with 2 and 38.
            If mPattern.Forwards.Item(mPattern.Forwards.Count - 1).Loads = 0 Then
                mPattern.Forwards.Item(mPattern.Forwards.Count - 1).Start = 2
                mPattern.Forwards.Item(mPattern.Forwards.Count - 1).Stop = 38
            End If
            mSFLoads += 1

        ElseIf mInitial >= mSRLoadsDM And mInitial <= mSRLoadsDM + 14 Then
            ' Reverse loads follow the same rule as forward loads.
            mPattern.Reverses.Item(mPattern.Reverses.Count - 1).Loads = values(0)
            If mPattern.Reverses.Item(mPattern.Reverses.Count - 1).Loads = 0 Then
                mPattern.Reverses.Item(mPattern.Reverses.Count - 1).Start = 2
                mPattern.Reverses.Item(mPattern.Reverses.Count - 1).Stop = 38
            End If
            mSRLoads += 1

        ElseIf mInitial >= mSFSpeedDM And mInitial <= mSFSpeedDM + 14 Then
            mPattern.Forwards.Item(mPattern.Forwards.Count - 1).Speed = values(0)
            mSFSpeed += 1
        ElseIf mInitial >= mSRSpeedDM And mInitial <= mSRSpeedDM + 14 Then
            mPattern.Reverses.Item(mPattern.Reverses.Count - 1).Speed = values(0)
            mSRSpeed += 1
        ElseIf mInitial >= mSFFootageDM And mInitial <= mSFFootageDM + 14 Then
            ' Uses the same tenths scaling as RTravel. AfterReadDone compares this value with
            ' Travel to decide whether more forwards follow.
            If mOldMath = False Then
                mPattern.Forwards.Item(mPattern.Forwards.Count - 1).EndFootage = values(0) / 10
            Else
                mPattern.Forwards.Item(mPattern.Forwards.Count - 1).EndFootage = values(0)
            End If
            mSFFootage += 1
        ElseIf mInitial >= mSRFootageDM And mInitial <= mSRFootageDM + 14 Then
            If mOldMath = False Then
                mPattern.Reverses.Item(mPattern.Reverses.Count - 1).EndFootage = values(0) / 10
            Else
                mPattern.Reverses.Item(mPattern.Reverses.Count - 1).EndFootage = values(0)
            End If
            mSRFootage += 1
        End If
    End Sub

    ''' <summary>
    ''' Drives the sequence: 1019, then 1013 (and 1029 if needed), then either the settings read
    ''' followed by the forward and reverse walks, or the settings write.
    ''' </summary>
    Private Sub mPLC_AfterReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone
        Dim mInitial As Double
        mInitial = CDbl(Initial)
        If mCheckMachine = False Then
            RaiseEvent GotError(MLString.ml_string(969, "This is not a the correct lane machine"))
            Exit Sub
        End If
        If Initial = "1019" Then
            ' Reads three words from 1013; ReadDone compares their text with the model.
            mPLC.Read(PLC.MemoryType.DM, "1013", 3)
            Exit Sub
        End If

        If Initial = "1013" Then

            ' When reading, this fetches the 8 settings words. When writing, it writes 8 settings
            ' words, and the chain continues in AfterWriteDone.
            If mPassword = True Then
                If mAction = CurrentAction.Reading Then
                    mPLC.Read(PLC.MemoryType.DM, CStr(mInitialSettingsToReadWrite), 8)
                    Exit Sub
                End If
                ' Layout for this path: words 4 to 7 are SprayOn, SprayOff, LastSpray and Travel.
                Dim mValuesToWrite(7) As Integer
                mValuesToWrite(0) = CInt(mPattern.CleanOilBoth)
                mValuesToWrite(1) = CInt(mPattern.SimultaneousSeparate)
                mValuesToWrite(2) = CInt(mPattern.StartCleaning)
                mValuesToWrite(3) = CInt(mPattern.EndCleaning)
                mValuesToWrite(4) = CInt(mPattern.SprayOn)
                mValuesToWrite(5) = CInt(mPattern.SprayOff)
                mValuesToWrite(6) = CInt(mPattern.LastSpray)
                mValuesToWrite(7) = CInt(mPattern.Travel)
                mPLC.Write(PLC.MemoryType.DM, 175 + (mSlot - 1) * 8, mValuesToWrite)
            Else
                ' The 1013 text did not match, so the next step reads the other identification
                ' block at 1029.
                mPLC.Read(PLC.MemoryType.DM, "1029", 3)
            End If
        ElseIf Initial = "1029" Then
            ' If mPassword is still false at this point, the chain stops with GotError.
            If mPassword = False Then
                RaiseEvent GotError(MLString.ml_string(970, "You are not connected to the correct lane machine or the thoughtware is incorrect"))
                Exit Sub
            End If
            If mAction = CurrentAction.Reading Then
                mPLC.Read(PLC.MemoryType.DM, CStr(mInitialSettingsToReadWrite), 8)
                Exit Sub
            End If

            ' This write layout differs from the 1013 path: words 4 to 7 are OilOnlyDust, Travel,
            ' BuffMed and BuffSlow.
            Dim mValuesToWrite(7) As Integer
            mValuesToWrite(0) = CInt(mPattern.CleanOilBoth)
            mValuesToWrite(1) = CInt(mPattern.SimultaneousSeparate)
            mValuesToWrite(2) = CInt(mPattern.StartCleaning)
            mValuesToWrite(3) = CInt(mPattern.EndCleaning)
            mValuesToWrite(4) = CInt(mPattern.OilOnlyDust)
            mValuesToWrite(5) = CInt(mPattern.Travel)
            mValuesToWrite(6) = CInt(mPattern.BuffMed)
            mValuesToWrite(7) = CInt(mPattern.BuffSlow)

            mPLC.Write(PLC.MemoryType.DM, 175 + (mSlot - 1) * 8, mValuesToWrite)
        Else
            If mPassword = True Then

                ' After the settings block, reads one word at the slot's SRFootage base, 3295 +
                ' 30*(slot-1): 175 maps to 3295 and 183 to 3325. Only settings addresses 175 to
                ' 223 (slots 1 to 7) have a case, so other slots issue no read here.
                If mInitial = mInitialSettingsToReadWrite Then
                    'if the INitial is the dm address of the first dm adrress of eage load screen
                    'then look to see what address we are hooking at
                    Select Case CInt(mInitial)

                        Case 175
                            mPLC.Read(PLC.MemoryType.DM, "3295", 1)

                        Case 183
                            mPLC.Read(PLC.MemoryType.DM, "3325", 1)

                        Case 191
                            mPLC.Read(PLC.MemoryType.DM, "3355", 1)

                        Case 199
                            mPLC.Read(PLC.MemoryType.DM, "3385", 1)

                        Case 207
                            mPLC.Read(PLC.MemoryType.DM, "3415", 1)

                        Case 215
                            mPLC.Read(PLC.MemoryType.DM, "3445", 1)

                        Case 223
                            mPLC.Read(PLC.MemoryType.DM, "3475", 1)
                    End Select

                ElseIf mInitial >= mSRFootageDM And mInitial <= mSRFootageDM + 14 And mCheckRTravel = False Then
                    ' RTravel is stored, so the forward walk begins at mSFLeft. The flag is set
                    ' after the read is sent, so later replies from this range go to the
                    ' reverse-footage branch.
                    mPLC.Read(PLC.MemoryType.DM, CStr(mSFLeft), 2)
                    mCheckRTravel = True
                    'output begining of the first output
                ElseIf mInitial >= mSFLeftDM And mInitial <= mSFLeftDM + 28 Then
                    ' Each entry is read in the order left/right pair, loads, speed, end footage.
                    mPLC.Read(PLC.MemoryType.DM, CStr(mSFLoads), 1)

                ElseIf mInitial >= mSRLeftDM And mInitial <= mSRLeftDM + 28 Then
                    mPLC.Read(PLC.MemoryType.DM, CStr(mSRLoads), 1)

                    'getting the second output

                ElseIf mInitial >= mSFLoadsDM And mInitial <= mSFLoadsDM + 14 Then

                    mPLC.Read(PLC.MemoryType.DM, CStr(mSFSpeed), 1)

                ElseIf mInitial >= mSRLoadsDM And mInitial <= mSRLoadsDM + 14 Then
                    mPLC.Read(PLC.MemoryType.DM, CStr(mSRSpeed), 1)

                    'third output getting Speed

                ElseIf mInitial >= mSFSpeedDM And mInitial <= mSFSpeedDM + 14 Then
                    mPLC.Read(PLC.MemoryType.DM, CStr(mSFFootage), 1)

                ElseIf mInitial >= mSRSpeedDM And mInitial <= mSRSpeedDM + 14 Then
                    mPLC.Read(PLC.MemoryType.DM, CStr(mSRFootage), 1)

                ElseIf mInitial >= mSFFootageDM And mInitial <= mSFFootageDM + 14 Then
                    ' The forward walk ends when the latest end footage equals Travel (for
                    ' example, both 60). Reading then moves to the reverse left/right pairs.
                    If mPattern.Forwards.Item(mPattern.Forwards.Count - 1).EndFootage <> mPattern.Travel Then
                        mPLC.Read(PLC.MemoryType.DM, CStr(mSFLeft), 2)
                    Else
                        mPLC.Read(PLC.MemoryType.DM, CStr(mSRLeft), 2)
                    End If
                ElseIf mInitial >= mSRFootageDM And mInitial <= mSRFootageDM + 14 Then
                    ' The reverse walk ends at the first zero end footage. The pattern is then
                    ' named from unpadded year, day-of-year, hour, minute, second and millisecond,
                    ' Loading is cleared, and GotPattern is raised.
                    If mPattern.Reverses.Item(mPattern.Reverses.Count - 1).EndFootage <> 0 Then
                        mPLC.Read(PLC.MemoryType.DM, CStr(mSRLeft), 2)
                    Else
                        mPattern.Pattern = MLString.ml_string(967, "New Upload #") & Now.Year.ToString & Now.DayOfYear.ToString & Now.Hour.ToString & Now.Minute.ToString & Now.Second.ToString & Now.Millisecond.ToString
                        mPattern.Loading = False
                        RaiseEvent GotPattern(mPattern)
                    End If

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any failed read raises PatternTimedOut; no field is reset, so mAction and the flags keep
    ''' their values.
    ''' </summary>
    Private Sub mPLC_ReadError(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.ReadError
        RaiseEvent PatternTimedOut()
    End Sub
    ''' <summary>
    ''' Matches mPLC.Write with a string address so the chained writes can go through a delegate.
    ''' </summary>
    Public Delegate Sub delWriteDMBlock(ByVal type As PLC.MemoryType, ByVal Initial As String, ByVal Values() As Integer)

    ''' <summary>
    ''' Each completed write starts the next block. After the settings block come start/stop blocks
    ''' at SFLeftDM +0, +10 and +20 (forward) and +30, +40 and +50 (reverse; +30 equals SRLeftDM),
    ''' then loads, speeds and end footages. These values come from CommonData members, not from the
    ''' pattern passed to SendPattern.
    ''' </summary>
    Private Sub mPLC_AfterWriteDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone
        Dim mInitial As Double
        Dim mWriteDMBlock As New delWriteDMBlock(AddressOf mPLC.Write)

        mInitial = CDbl(Initial)
        ' When mPassword is false, a completed write starts nothing and raises no event.
        If mPassword = True Then
            If mInitial = mInitialSettingsToReadWrite Then
                Thread.Sleep(5)
                mWriteDMBlock(PLC.MemoryType.DM, CStr(mSFLeftDM), CommonData.StartStopCPM2A_1F)

            ElseIf mInitial = mSFLeftDM Then
                mWriteDMBlock(PLC.MemoryType.DM, CStr(mSFLeftDM + 10), CommonData.StartStopCPM2A_2F)

            ElseIf mInitial = mSFLeftDM + 10 Then
                mWriteDMBlock(PLC.MemoryType.DM, CStr(mSFLeftDM + 20), CommonData.StartStopCPM2A_3F)

            ElseIf mInitial = mSFLeftDM + 20 Then
                mWriteDMBlock(PLC.MemoryType.DM, CStr(mSFLeftDM + 30), CommonData.StartStopCPM2A_1R)

            ElseIf mInitial = mSFLeftDM + 30 Then
                mWriteDMBlock(PLC.MemoryType.DM, CStr(mSFLeftDM + 40), CommonData.StartStopCPM2A_2R)

            ElseIf mInitial = mSFLeftDM + 40 Then
                mWriteDMBlock(PLC.MemoryType.DM, CStr(mSFLeftDM + 50), CommonData.StartStopCPM2A_3R)

            ElseIf mInitial = mSFLeftDM + 50 Then
                mWriteDMBlock(PLC.MemoryType.DM, CStr(mSFLoadsDM), CommonData.FLoads)

            ElseIf mInitial = mSFLoadsDM Then
                mWriteDMBlock(PLC.MemoryType.DM, CStr(mSRLoadsDM), CommonData.RLoads)

            ElseIf mInitial = mSRLoadsDM Then
                mWriteDMBlock(PLC.MemoryType.DM, CStr(mSFSpeedDM), CommonData.FSpeeds)

            ElseIf mInitial = mSFSpeedDM Then
                mWriteDMBlock(PLC.MemoryType.DM, CStr(mSRSpeedDM), CommonData.RSpeeds)

            ElseIf mInitial = mSRSpeedDM Then
                mWriteDMBlock(PLC.MemoryType.DM, CStr(mSFFootageDM), CommonData.FEndFootage)

            ElseIf mInitial = mSFFootageDM Then
                mWriteDMBlock(PLC.MemoryType.DM, CStr(mSRFootageDM), CommonData.REndFootage)

            ElseIf mInitial = mSRFootageDM Then

                ' Raised only after the last block, the reverse end footages at mSRFootageDM, has
                ' been written.
                RaiseEvent PatternSent()
            End If
        End If
    End Sub

End Class

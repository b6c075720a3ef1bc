Imports System.Threading
''' <summary>
''' Transfers one slot's pattern to or from the controller as a chain of single requests. Each reply
''' triggers the next request.
''' </summary>
Public Class PXSCPatternSR
    Implements CommonData.MachinePatternConnection
    Private WithEvents mPLC As PLC
    Private mAction As CurrentAction
    Private mCheckMachine As Boolean
    Private mPassword As Boolean
    Private mPattern As Jalmeria.Pattern
    Private mSlot As Integer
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
    Private mCheckRTravel As Boolean
    Private mOldMath As Boolean
    Private mWriteIndex As Integer
    Private mModel As MachineAndModel ' model of this machine pattern

    Private Enum CurrentAction
        Reading
        Writing
        None
    End Enum

    Public Delegate Sub delWriteDMBlock(ByVal type As PLC.MemoryType, ByVal Initial As String, ByVal Values() As Integer)

    Public Event GotError(ByVal message As String) Implements CommonData.MachinePatternConnection.GotError
    Public Event GotPattern(ByVal Pattern As Jalmeria.Pattern) Implements CommonData.MachinePatternConnection.GotPattern
    Public Event PatternSent() Implements CommonData.MachinePatternConnection.PatternSent
    Public Event PatternTimedOut() Implements CommonData.MachinePatternConnection.PatternTimedOut

    ''' <summary>
    ''' A connection cannot be created without a port and a model.
    ''' </summary>
    Private Sub New()
    End Sub
    Public Sub New(ByVal commPort As Integer, ByVal model As MachineAndModel)
        mPLC = New PLC(commPort, 4000)
        mAction = CurrentAction.None
        mModel = model
    End Sub
    Private mZeros As Boolean = False

#Region " PLC Operations"
    ''' <summary>
    ''' Assigning a new PLC to the WithEvents field moves the Handles wiring to the new object.
    ''' </summary>
    Public Property PLC() As PLC Implements CommonData.MachinePatternConnection.PLC
        Get
            Return mPLC

        End Get
        Set(ByVal value As PLC)
            mPLC = value
        End Set
    End Property
    Public Sub SendPattern(ByVal slot As Integer, ByVal pattern As Jalmeria.Pattern, ByVal oldMath As Boolean) Implements CommonData.MachinePatternConnection.SendPattern 'start the write process

        ' The open-port check throws before any field is changed.
        If Not mPLC.IsPortOpen Then Throw New Exception(MLString.ml_string(964, "Cannot use port, please use correct COM"))

        If mPLC.IsBusy Then
            Throw New Exception(MLString.ml_string(834, "Cannot use port,it is already in use")) 'otherwise,throw and exception
        End If

        mSlot = slot 'set instance variables
        mOldMath = oldMath
        mPattern = pattern

        mAction = CurrentAction.Writing
        mWriteIndex = 0
        mCheckRTravel = False
        ' Slot is 1-based. Each slot owns 60 start/stop words (30 forward, then 30 reverse) and 30
        ' words each of loads, speeds and footages (15 forward, then 15 reverse). Example for slot
        ' 3: forward start/stop 359, reverse start/stop 389, forward loads 3580, reverse loads
        ' 3595, settings 191.
        mSFLeft = 239 + ((mSlot - 1) * 60)
        mSFRight = 240 + ((mSlot - 1) * 60)
        mSFLoads = 3520 + ((mSlot - 1) * 30)
        mSFSpeed = 3760 + ((mSlot - 1) * 30)
        mSFFootage = 3280 + ((mSlot - 1) * 30)
        mSRLeft = 269 + ((mSlot - 1) * 60)
        mSRRight = 270 + ((mSlot - 1) * 60)
        mSRLoads = 3535 + ((mSlot - 1) * 30)
        mSRSpeed = 3775 + ((mSlot - 1) * 30)
        mSRFootage = 3295 + ((mSlot - 1) * 30)
        mInitialSettingsToReadWrite = 175 + ((mSlot - 1) * 8)
        ' The DM fields keep the slot's base addresses for the range tests and never move. The
        ' unsuffixed fields are cursors that the read handler advances after each reply.
        mSFLeftDM = 239 + ((mSlot - 1) * 60)
        mSFRightDM = 240 + ((mSlot - 1) * 60)
        mSFLoadsDM = 3520 + ((mSlot - 1) * 30)
        mSFSpeedDM = 3760 + ((mSlot - 1) * 30)
        mSFFootageDM = 3280 + ((mSlot - 1) * 30)
        mSRLeftDM = 269 + ((mSlot - 1) * 60)
        mSRRightDM = 270 + ((mSlot - 1) * 60)
        mSRLoadsDM = 3535 + ((mSlot - 1) * 30)
        mSRSpeedDM = 3775 + ((mSlot - 1) * 30)
        mSRFootageDM = 3295 + ((mSlot - 1) * 30)

        ' Every transfer starts by identifying the machine. The rest runs from the PLC event
        ' handlers.
        mPLC.Read(PLC.MemoryType.DM, "1019", 1)  'begin write sequence
    End Sub
    Public Sub ReadPattern(ByVal slot As Integer, ByVal oldMath As Boolean) Implements CommonData.MachinePatternConnection.ReadPattern 'start the read process

        If Not mPLC.IsPortOpen Then Throw New Exception(MLString.ml_string(964, "Cannot use port, please use correct COM"))

        If mPLC.IsBusy Then
            Throw New Exception(MLString.ml_string(834, "Cannot use port,it is already in use")) 'otherwise throw and exception
        End If

        mSlot = slot 'set instance variables'

        mOldMath = oldMath
        ' The math type also decides whether footages are divided by 10 during the read.
        If mOldMath Then
            mPattern = New Jalmeria.Pattern(MathType.Old_Math)
        Else
            mPattern = New Jalmeria.Pattern(MathType.New_Math)
        End If

        ' Loading stays True until the reverse passes end and GotPattern is raised.
        mPattern.Loading = True 'set Loading equal to true
        mAction = CurrentAction.Reading
        ' This is reset on each transfer so the first reverse-footage reply is taken as RTravel.
        mCheckRTravel = False
        mSFLeft = 239 + ((mSlot - 1) * 60)
        mSFRight = 240 + ((mSlot - 1) * 60)
        mSFLoads = 3520 + ((mSlot - 1) * 30)
        mSFSpeed = 3760 + ((mSlot - 1) * 30)
        mSFFootage = 3280 + ((mSlot - 1) * 30)
        mSRLeft = 269 + ((mSlot - 1) * 60)
        mSRRight = 270 + ((mSlot - 1) * 60)
        mSRLoads = 3535 + ((mSlot - 1) * 30)
        mSRSpeed = 3775 + ((mSlot - 1) * 30)
        mSRFootage = 3295 + ((mSlot - 1) * 30)
        mInitialSettingsToReadWrite = 175 + ((mSlot - 1) * 8)
        mSFLeftDM = 239 + ((mSlot - 1) * 60)
        mSFRightDM = 240 + ((mSlot - 1) * 60)
        mSFLoadsDM = 3520 + ((mSlot - 1) * 30)
        mSFSpeedDM = 3760 + ((mSlot - 1) * 30)
        mSFFootageDM = 3280 + ((mSlot - 1) * 30)
        mSRLeftDM = 269 + ((mSlot - 1) * 60)
        mSRRightDM = 270 + ((mSlot - 1) * 60)
        mSRLoadsDM = 3535 + ((mSlot - 1) * 30)
        mSRSpeedDM = 3775 + ((mSlot - 1) * 30)
        mSRFootageDM = 3295 + ((mSlot - 1) * 30)
        mPLC.Read(PLC.MemoryType.DM, "1019", 1)

    End Sub
    ''' <summary>
    ''' This handler only stores each reply. mPLC_AfterReadDone uses the flags and pass data set
    ''' here to choose the next request.
    ''' </summary>
    Private Sub mPLC_ReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal valuesBCD() As Integer, ByVal stringValue As String) Handles mPLC.ReadDone
        Dim initialDouble As Double 'used to compare initial to constant
        ' Initial arrives as text and is converted to Double for the numeric address tests. A
        ' non-numeric Initial makes this conversion throw.
        initialDouble = Initial
        If Initial = "1019" Then 'check that you connected to the right machine
            ' Only DA, FI and ST identify a supported machine. Any other reply clears
            ' mCheckMachine, and AfterReadDone then stops the transfer with GotError.
            Select Case Trim(stringValue)
                Case "DA" 'series of numbers to compare to the stringValue to make sure correct machine
                    mCheckMachine = True
                Case "FI"
                    mCheckMachine = True
                Case "ST"
                    mCheckMachine = True
                Case Else
                    mCheckMachine = False
            End Select

        ElseIf Initial = "1013" Then

            'open sesame password for programming the lanes
            If (Trim(stringValue) = "S3001" And mModel = MachineAndModel.PhoenixSModelC3001) Or (Trim(stringValue) = "S3002" And mModel = MachineAndModel.PhoenixSModelC3002) Or (Trim(stringValue) = "S3003" And mModel = MachineAndModel.PhoenixSModelC3003) Or (Trim(stringValue) = "S3004" And mModel = MachineAndModel.PhoenixSModelC3004) Or (Trim(stringValue) = "S3005" And mModel = MachineAndModel.PhoenixSModelC3005) Or (Trim(stringValue) = "S3006" And mModel = MachineAndModel.PhoenixSModelC3006) Or (Trim(stringValue) = "S3007" And mModel = MachineAndModel.PhoenixSModelC3007) Or (Trim(stringValue) = "ST2008" And mModel = MachineAndModel.PhoenixSModelB2008) Or (Trim(stringValue) = "ST2009" And mModel = MachineAndModel.PhoenixSModelB2009) Or (Trim(stringValue) = "S3008" And mModel = MachineAndModel.PhoenixSModelC3008) Then
                mPassword = True 'if stringValue is equal to password check for that model and machine

            Else
                mPassword = False 'if not equal set equal to false
            End If
        ElseIf Initial = "1029" Then
            'do nothing
        ElseIf initialDouble = mInitialSettingsToReadWrite Then 'read the feed times,feed speeds,measure travel times

            Dim microliters As Integer = My.Settings.DefaultMicroliters

            mPattern.CleanOilBoth = values(0) 'set the clean oil both to both values
            mPattern.SimultaneousSeparate = values(1) 'if returns zero then it is off if one then only the simultaneous action is on'
            mPattern.StartCleaning = values(2)
            mPattern.EndCleaning = values(3)

            ' Words 4 and 5 differ by model: the listed models hold Travel then
            ' DropBrushInReverse, while others hold OilOnlyDust then Travel. The write arrays must
            ' keep the same order.
            Select Case mModel
                Case MachineAndModel.PhoenixClassicModelB2008, _
                     MachineAndModel.PhoenixSModelB2008, _
                     MachineAndModel.PhoenixSModelB2009
                    mPattern.Travel = values(4) 'measure travel time
                    mPattern.DropBrushInReverse = values(5) 'drop brush in reverse
                Case Else
                    mPattern.OilOnlyDust = values(4)
                    mPattern.Travel = values(5) 'measure travel time
            End Select

            mPattern.BuffMed = values(6) 'medium speed buffing travel time
            mPattern.BuffSlow = values(7) 'slow speed buffing travel time

            ' FVPB is not read from the controller. It always comes from the application setting.
            mPattern.FVPB = microliters
            mPattern.Notes = MLString.ml_string(965, "This Pattern Up Loaded From Slot # ") & mSlot & MLString.ml_string(968, " In Lane Machine On ") & Now.ToShortDateString & " " & Now.ToShortTimeString

        ElseIf initialDouble = mSRFootageDM And Not mCheckRTravel Then
            If Not mOldMath Then
                ' Under new math the word holds tenths, so 410 becomes 41.
                mPattern.RTravel = values(0) / 10
            Else
                mPattern.RTravel = values(0)
            End If
        ElseIf initialDouble >= mSFLeftDM And initialDouble <= (mSFLeftDM + 28) Then 'check that the start and stop for the forwards is read
            mPattern.Forwards.Add() 'if they are set then add a new member to the forwards collection
            If mPattern.Forwards.Count > 1 Then
                mPattern.Forwards(mPattern.Forwards.Count - 1).PreviousLoadScreen = mPattern.Forwards(mPattern.Forwards.Count - 2) 'set the previous load screen to the last one 
            End If
            ' Start is kept as the controller word plus 2.
            mPattern.Forwards(mPattern.Forwards.Count - 1).Start = values(0) + 2
            mPattern.Forwards(mPattern.Forwards.Count - 1).Stop = values(1)
            ' The cursor moves by a whole pair so the next forward read gets the next pass. The
            ' range test uses the fixed base.
            mSFLeft += 2 'increment is 2 to account for the start and the end of the forward 

        ElseIf initialDouble >= mSRLeftDM And initialDouble <= (mSRLeftDM + 28) Then 'check if the start and stop for the reverses are read'
            mPattern.Reverses.Add() 'if so then add a new member to the reverses collection'
            If mPattern.Reverses.Count > 1 Then
                mPattern.Reverses(mPattern.Reverses.Count - 1).PreviousLoadScreen = mPattern.Reverses(mPattern.Reverses.Count - 2) 'set the previous load screen to the last one 
            End If
            mPattern.Reverses(mPattern.Reverses.Count - 1).Start = values(0) + 2
            mPattern.Reverses(mPattern.Reverses.Count - 1).Stop = values(1)
            mSRLeft += 2

        ElseIf initialDouble >= mSFLoadsDM And initialDouble <= (mSFLoadsDM + 14) Then 'if the number forwards comes up'
            mPattern.Forwards(mPattern.Forwards.Count - 1).Loads = values(0)
            If mPattern.Forwards(mPattern.Forwards.Count - 1).Loads = 0 Then 'if 0 it is not needed so set start to two and stop to 38
                mPattern.Forwards(mPattern.Forwards.Count - 1).Start = 2
                mPattern.Forwards(mPattern.Forwards.Count - 1).Stop = 38
            End If

            mSFLoads += 1
        ElseIf initialDouble >= mSRLoadsDM And initialDouble <= (mSRLoadsDM + 14) Then
            mPattern.Reverses(mPattern.Reverses.Count - 1).Loads = values(0) 'set the reverse loads and if zero also set start to two and stop to 38'
            If mPattern.Reverses(mPattern.Reverses.Count - 1).Loads = 0 Then
                mPattern.Reverses(mPattern.Reverses.Count - 1).Start = 2
                mPattern.Reverses(mPattern.Reverses.Count - 1).Stop = 38
            End If
            mSRLoads += 1
        ElseIf initialDouble >= mSFSpeedDM And initialDouble <= (mSFSpeedDM + 14) Then
            mPattern.Forwards(mPattern.Forwards.Count - 1).Speed = values(0) 'set the forwards speed
            mSFSpeed += 1
        ElseIf initialDouble >= mSRSpeedDM And initialDouble <= (mSRSpeedDM + 14) Then
            mPattern.Reverses(mPattern.Reverses.Count - 1).Speed = values(0) 'set the reverses speed'
            mSRSpeed += 1
        ElseIf initialDouble >= mSFFootageDM And initialDouble <= (mSFFootageDM + 14) Then
            If Not mOldMath Then
                mPattern.Forwards(mPattern.Forwards.Count - 1).EndFootage = values(0) / 10 'set the forwards end footage
            Else
                mPattern.Forwards(mPattern.Forwards.Count - 1).EndFootage = values(0)
            End If
            mSFFootage += 1
        ElseIf initialDouble >= mSRFootageDM And initialDouble <= (mSRFootageDM + 14) Then
            If Not mOldMath Then
                mPattern.Reverses(mPattern.Reverses.Count - 1).EndFootage = values(0) / 10 'set the reverses end footage
            Else
                mPattern.Reverses(mPattern.Reverses.Count - 1).EndFootage = values(0)
            End If
            mSRFootage += 1
        End If
    End Sub

    ''' <summary>
    ''' This drives the read sequence: identity at 1019, password at 1013 (falling back to 1029),
    ''' the 8 settings words, reverse travel, then the forward and reverse passes word by word.
    ''' </summary>
    Private Sub mPLC_AfterReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone 'after read done
        Dim initialDouble As Double
        initialDouble = Initial

        ' mCheckMachine is set only by the 1019 reply but is tested on every reply. A failed
        ' identity check therefore stops whatever step comes next.
        If Not mCheckMachine Then 'if mCheckMachine is False than you are not connecting to the correct machine
            RaiseEvent GotError(MLString.ml_string(969, "This is not a the correct lane machine"))
        Else
            If Initial = "1019" Then 'initial of 1019 is lane
                mPLC.Read(PLC.MemoryType.DM, "1013", 3) 'the next memory is 1013 that must be read and 3 to follow

            ElseIf Initial = "1013" Then 'initial of 1013 is software and 1029 is hardware setting
                ' A failed 1013 check falls back to reading 1029. The 1029 reply leaves mPassword
                ' as the 1013 check set it.
                If Not mPassword Then

                    mPLC.Read(PLC.MemoryType.DM, "1029", 3) 'then check the password and then if the password is correct
                Else
                    If mAction = CurrentAction.Reading Then 'start reading and you will go to the first post
                        ' The Integer address is passed as the Initial text, so the reply comes
                        ' back with the same number that mInitialSettingsToReadWrite holds.
                        mPLC.Read(PLC.MemoryType.DM, 175 + ((mSlot - 1) * 8), 8)
                    Else
                        Select Case mModel
                            Case MachineAndModel.PhoenixClassicModelB2008, _
                                 MachineAndModel.PhoenixClassicModelB2009, _
                                 MachineAndModel.PhoenixSModelB2008, _
                                 MachineAndModel.PhoenixSModelB2009

                                ' The order must match the layout read back in mPLC_ReadDone,
                                ' because words are matched by position.
                                Dim settings() As Integer = {mPattern.CleanOilBoth, mPattern.SimultaneousSeparate, mPattern.StartCleaning, _
                                                             mPattern.EndCleaning, mPattern.Travel, mPattern.DropBrushInReverse, _
                                                             mPattern.BuffMed, mPattern.BuffSlow} 'list of patterns that needs to be written
                                mPLC.Write(PLC.MemoryType.DM, 175 + ((mSlot - 1) * 8), settings)
                            Case Else
                                Dim settings() As Integer = {mPattern.CleanOilBoth, mPattern.SimultaneousSeparate, mPattern.StartCleaning, _
                                                             mPattern.EndCleaning, mPattern.OilOnlyDust, mPattern.Travel, _
                                                             mPattern.BuffMed, mPattern.BuffSlow} 'list of patterns that needs to be written
                                mPLC.Write(PLC.MemoryType.DM, 175 + ((mSlot - 1) * 8), settings)
                        End Select
                    End If
                End If
            ElseIf Initial = "1029" Then 'initial of 1029 means that it wants hardware or thoughtware 
                If Not mPassword Then 'if password does not equal hardware and thoughtware then error
                    RaiseEvent GotError(MLString.ml_string(970, "You are not connected to the correct lane machine or the thoughtware is incorrect"))
                Else
                    If mAction = CurrentAction.Reading Then 'if thoughtware equals hardware and thoughtware and start reading from initial 175+ 
                        mPLC.Read(PLC.MemoryType.DM, 175 + ((mSlot - 1) * 8), 8)
                    Else
                        Select Case mModel
                            Case MachineAndModel.PhoenixClassicModelB2008, _
                                 MachineAndModel.PhoenixSModelB2008, _
                                 MachineAndModel.PhoenixSModelB2009

                                Dim settings() As Integer = {mPattern.CleanOilBoth, mPattern.SimultaneousSeparate, mPattern.StartCleaning, _
                                                             mPattern.EndCleaning, mPattern.Travel, mPattern.DropBrushInReverse, _
                                                             mPattern.BuffMed, mPattern.BuffSlow} 'list of patterns that needs to be written
                                mPLC.Write(PLC.MemoryType.DM, 175 + ((mSlot - 1) * 8), settings)
                            Case Else
                                Dim settings() As Integer = {mPattern.CleanOilBoth, mPattern.SimultaneousSeparate, mPattern.StartCleaning, _
                                                             mPattern.EndCleaning, mPattern.OilOnlyDust, mPattern.Travel, _
                                                             mPattern.BuffMed, mPattern.BuffSlow} 'list of patterns that needs to be written
                                mPLC.Write(PLC.MemoryType.DM, 175 + ((mSlot - 1) * 8), settings)
                        End Select
                    End If
                End If
            ElseIf mPassword Then 'make sure that mPassword is still equal to hardware or thoughware
                If initialDouble = mInitialSettingsToReadWrite Then
                    ' Each case address is the slot's first reverse-footage word, 3295 + 30 *
                    ' (slot - 1). Only slots 1 to 7 have a case; for any other slot no further
                    ' read is issued here.
                    Select Case CInt(initialDouble) 'depending on the slot, read its reverse end footage
                        Case 175 'first
                            mPLC.Read(PLC.MemoryType.DM, "3295", 1)
                        Case 183 'second
                            mPLC.Read(PLC.MemoryType.DM, "3325", 1)
                        Case 191 'third
                            mPLC.Read(PLC.MemoryType.DM, "3355", 1)
                        Case 199 'fourth
                            mPLC.Read(PLC.MemoryType.DM, "3385", 1)
                        Case 207 'fifth
                            mPLC.Read(PLC.MemoryType.DM, "3415", 1)
                        Case 215 'sixth
                            mPLC.Read(PLC.MemoryType.DM, "3445", 1)
                        Case 223 'seventh
                            mPLC.Read(PLC.MemoryType.DM, "3475", 1)
                    End Select
                ElseIf initialDouble >= mSRFootageDM And initialDouble <= (mSRFootageDM + 14) And Not mCheckRTravel Then
                    ' After RTravel, this starts the first forward pass at the unmoved mSFLeft.
                    ' Setting mCheckRTravel makes later replies from the reverse-footage words
                    ' count as reverse passes.
                    mPLC.Read(PLC.MemoryType.DM, mSFLeft, 2)
                    mCheckRTravel = True
                ElseIf initialDouble >= mSFLeftDM And initialDouble <= (mSFLeftDM + 28) Then 'if does not equal the initial setting to read write then
                    mPLC.Read(PLC.MemoryType.DM, mSFLoads, 1) 'check one by one and read the forwards start and stop
                ElseIf initialDouble >= mSRLeftDM And initialDouble <= (mSRLeftDM + 28) Then
                    mPLC.Read(PLC.MemoryType.DM, mSRLoads, 1) 'read all of the busher positions and speeds and footages
                ElseIf initialDouble >= mSFLoadsDM And initialDouble <= (mSFLoadsDM + 14) Then
                    mPLC.Read(PLC.MemoryType.DM, mSFSpeed, 1)
                ElseIf initialDouble >= mSRLoadsDM And initialDouble <= (mSRLoadsDM + 14) Then
                    mPLC.Read(PLC.MemoryType.DM, mSRSpeed, 1)
                ElseIf initialDouble >= mSFSpeedDM And initialDouble <= (mSFSpeedDM + 14) Then
                    mPLC.Read(PLC.MemoryType.DM, mSFFootage, 1)
                ElseIf initialDouble >= mSRSpeedDM And initialDouble <= (mSRSpeedDM + 14) Then
                    mPLC.Read(PLC.MemoryType.DM, mSRFootage, 1)
                ElseIf initialDouble >= mSFFootageDM And initialDouble <= (mSFFootageDM + 14) Then
                    ' A forward pass whose end footage equals Travel is the last forward. The
                    ' reads then move on to the reverse start/stop pairs. Each pass is read as
                    ' start/stop, then loads, then speed, then footage.
                    If mPattern.Forwards(mPattern.Forwards.Count - 1).EndFootage <> mPattern.Travel Then
                        mPLC.Read(PLC.MemoryType.DM, mSFLeft, 2)
                    Else
                        mPLC.Read(PLC.MemoryType.DM, mSRLeft, 2)
                    End If
                ElseIf initialDouble >= mSRFootageDM And initialDouble <= (mSRFootageDM + 14) Then
                    ' A reverse pass with end footage 0 ends the read. That pass has already been
                    ' added to Reverses and stays there.
                    If mPattern.Reverses(mPattern.Reverses.Count - 1).EndFootage <> 0 Then
                        mPLC.Read(PLC.MemoryType.DM, mSRLeft, 2)
                    Else
                        ' The Cv text is built from the current time so each upload gets its own
                        ' name.
                        mPattern.Pattern = MLString.ml_string(967, "New Upload #") & Now.Year.ToString & Now.DayOfYear.ToString & Now.Hour.ToString & Now.Minute.ToString & Now.Second.ToString & Now.Millisecond.ToString
                        mPattern.Loading = False 'loading equals false
                        RaiseEvent GotPattern(mPattern) 'it is done reading the pattern
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Every read error is reported as a timeout, and no further request is issued after it.
    ''' </summary>
    Private Sub mPLC_ReadError(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.ReadError
        RaiseEvent PatternTimedOut()
    End Sub

    Private Sub mPLC_AfterWriteDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone

        ' The pass data comes from the CommonData arrays as they stand, not from mPattern. Only
        ' the eight settings words come from mPattern. Invoke calls mPLC.Write directly on this
        ' thread.
        Dim dlg As New delWriteDMBlock(AddressOf mPLC.Write) 'set it equal to the source of the write DM block
        Dim empty(0) As Integer
        Dim initialDouble As Double
        initialDouble = Initial 'store Initial as a double
        If mPassword Then
            If initialDouble = mInitialSettingsToReadWrite Then 'check if it left the initial where it belongs
                Thread.Sleep(5)
                ' The start/stop data goes out as six 10-word blocks from mSFLeftDM: three
                ' forward, then three reverse starting at mSFLeftDM + 30, which equals mSRLeftDM.
                ' Each step is keyed by the Initial of the write just finished, so a block is sent
                ' only after the previous one completes.
                dlg.Invoke(PLC.MemoryType.DM, mSFLeftDM.ToString, CommonData.StartStopCPM2A_1F)   'write the busher start stops for the first forward 
            ElseIf initialDouble = mSFLeftDM Then 'then check that the first write did not have an error by comparing initial to first initial
                dlg.Invoke(PLC.MemoryType.DM, (mSFLeftDM + 10).ToString, CommonData.StartStopCPM2A_2F) 'initial is = through 10 Dm's'
            ElseIf initialDouble = (mSFLeftDM + 10) Then 'write the next in the series after checking the error
                dlg.Invoke(PLC.MemoryType.DM, (mSFLeftDM + 20).ToString, CommonData.StartStopCPM2A_3F)
            ElseIf initialDouble = (mSFLeftDM + 20) Then  'write the next in the series after checking the error
                dlg.Invoke(PLC.MemoryType.DM, (mSFLeftDM + 30).ToString, CommonData.StartStopCPM2A_1R)
            ElseIf initialDouble = (mSFLeftDM + 30) Then  'write the next in the series after checking the error
                dlg.Invoke(PLC.MemoryType.DM, (mSFLeftDM + 40).ToString, CommonData.StartStopCPM2A_2R)
            ElseIf initialDouble = (mSFLeftDM + 40) Then 'write the next in the series after checking the error
                dlg.Invoke(PLC.MemoryType.DM, (mSFLeftDM + 50).ToString, CommonData.StartStopCPM2A_3R)
            ElseIf initialDouble = (mSFLeftDM + 50) Then  'write the next in the series after checking the error
                ' From here the Integer address becomes the Initial text. The next test compares
                ' it numerically with the field's text.
                dlg.Invoke(PLC.MemoryType.DM, mSFLoadsDM, CommonData.FLoads)
            ElseIf initialDouble = mSFLoadsDM Then  'write the next in the series after checking the error
                dlg.Invoke(PLC.MemoryType.DM, mSRLoadsDM, CommonData.RLoads)
            ElseIf initialDouble = mSRLoadsDM Then  'write the next in the series after checking the error
                dlg.Invoke(PLC.MemoryType.DM, mSFSpeedDM, CommonData.FSpeeds)
            ElseIf initialDouble = mSFSpeedDM Then  'write the next in the series after checking the error
                dlg.Invoke(PLC.MemoryType.DM, mSRSpeedDM, CommonData.RSpeeds)
            ElseIf initialDouble = mSRSpeedDM Then  'write the next in the series after checking the error
                dlg.Invoke(PLC.MemoryType.DM, mSFFootageDM, CommonData.FEndFootage)
            ElseIf initialDouble = mSFFootageDM Then  'write the next in the series after checking the error
                dlg.Invoke(PLC.MemoryType.DM, mSRFootageDM, CommonData.REndFootage)
            ElseIf initialDouble = mSRFootageDM Then  'write the next in the series after checking the error
                ' PatternSent is raised only after the reverse-footage block is written. When
                ' mPassword is False, no step of this chain runs.
                RaiseEvent PatternSent()
            End If
        End If

    End Sub
#End Region

End Class

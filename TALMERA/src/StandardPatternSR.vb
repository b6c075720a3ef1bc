' Transfers a lane-machine pattern between a Jalmeria.Pattern and one numbered slot of a PLC's DM
' memory over a serial port, as a chain of asynchronous reads and writes driven by the PLC's
' completion events. ReadPattern and SendPattern each compute the slot's DM addresses and start
' the same identification read of DM 1019. AfterReadDone then checks the model code at 1013 or,
' failing that, at 1029, and either reads the settings block or writes it. On reading, each
' ReadDone stores words into the pattern and advances a per-section cursor, and AfterReadDone
' picks the next address until a reverse screen ends at footage zero and GotPattern is raised. On
' writing, each AfterWriteDone issues the next block write until the reverse footage block
' completes and PatternSent is raised.
Imports TALMERA.PLC

''' <summary>
''' All progress of a transfer lives in instance fields, so one instance runs one transfer at a
''' time; the public methods refuse to start while mPLC reports busy.
''' </summary>
Public Class StandardPatternSR
    Implements CommonData.MachinePatternConnection
    ''' <summary>
    ''' WithEvents ties the Handles clauses below to whatever PLC instance is assigned here,
    ''' including through the PLC property.
    ''' </summary>
    Private WithEvents mPLC As PLC
    ''' <summary>
    ''' Decides, once the model is identified, whether the settings block is read into mPattern or
    ''' written from it.
    ''' </summary>
    Private mAction As CurrentAction
    ''' <summary>
    ''' Set from the reply to DM 1019; while False, every completed read raises GotError and no
    ''' further read is issued.
    ''' </summary>
    Private mCheckMachine As Boolean
    ''' <summary>
    ''' True once the model code read from 1013 or 1029 matches mModel; it gates the data reads, the
    ''' settings write and the whole of AfterWriteDone.
    ''' </summary>
    Private mPassword As Boolean
    ''' <summary>
    ''' Pattern being filled during a read, or supplying the eight settings words during a write.
    ''' </summary>
    Private mPattern As Jalmeria.Pattern
    ''' <summary>
    ''' Per-section cursors: each starts at the slot's base address and is advanced as words are
    ''' read, so it points at the next unread word or pair of its section.
    ''' </summary>
    Private mSlot, mSFLeft, mSFRight, mSFLoads, mSFSpeed, mSFFootage As Integer
    Private mSRLeft, mSRRight, mSRLoads, mSRSpeed, mSRFootage As Integer
    ''' <summary>
    ''' First word of the slot's eight-word settings block, 175 + (slot-1)*8, e.g. 183 for slot 2.
    ''' </summary>
    Private mInitialSettingsToReadWrite As Integer
    ''' <summary>
    ''' Fixed base addresses of each section for the slot, used to recognise which section a
    ''' completed read or write belongs to while the cursor fields move on.
    ''' </summary>
    Private mSFLeftDM, mSFRightDM, mSFLoadsDM, mSRLoadsDM, mSFSpeedDM, mSRSpeedDM, mSRLeftDM, mSRRightDM, mSRFootageDM, mSFFootageDM As Integer
    ''' <summary>
    ''' mCheckRTravel marks that the single RTravel word has been read, so the same address is
    ''' afterwards treated as the first reverse footage; mOldMath False means footage words are
    ''' divided by 10 when read.
    ''' </summary>
    Private mCheckRTravel, mOldMath As Boolean
    Private mWriteIndex As Integer
    ''' <summary>
    ''' Compared with the code read from the machine, and used to choose the order of settings words
    ''' 4 and 5.
    ''' </summary>
    Dim mModel As MachineAndModel
    Private mZeros As Boolean = False

    Public Event GotError As CommonData.MachinePatternConnection.GotErrorEventHandler Implements CommonData.MachinePatternConnection.GotError
    Public Event GotPattern As CommonData.MachinePatternConnection.GotPatternEventHandler Implements CommonData.MachinePatternConnection.GotPattern
    Public Event PatternSent As CommonData.MachinePatternConnection.PatternSentEventHandler Implements CommonData.MachinePatternConnection.PatternSent
    Public Event PatternTimedOut As CommonData.MachinePatternConnection.PatternTimedOutEventHandler Implements CommonData.MachinePatternConnection.PatternTimedOut

    Private Enum CurrentAction
        Reading
        Writing
        None
    End Enum

#Region "Constructors"
    ''' <summary>
    ''' Hidden so that every instance is built with a port and a model.
    ''' </summary>
    Private Sub New()
    End Sub
    ''' <summary>
    ''' The model given here must match the code string the machine reports at DM 1013 or 1029, or
    ''' every transfer ends with GotError.
    ''' </summary>
    Public Sub New(commPort As Integer, model As MachineAndModel)
        mPLC = New PLC(commPort, 4000)
        mAction = CurrentAction.None
        mModel = model
    End Sub
#End Region


#Region "MethodsAndFunctions"
    ''' <summary>
    ''' Matches the signature of mPLC.Write so AfterWriteDone can call it through a delegate.
    ''' </summary>
    Public Delegate Sub delWriteDMBlock(type As MemoryType, Initial As String, Values() As Integer)
#End Region

    ''' <summary>
    ''' Because mPLC is WithEvents, assigning a new PLC here moves this class's ReadDone,
    ''' AfterReadDone, ReadError and AfterWriteDone handlers to the new instance.
    ''' </summary>
    Public Property PLC As PLC Implements CommonData.MachinePatternConnection.PLC
        Get
            Return mPLC
        End Get
        Set(value As PLC)
            mPLC = value
        End Set
    End Property

    ''' <summary>
    ''' Only stores the pattern and addresses and starts the identification read; the settings block
    ''' is written later from AfterReadDone and the rest from AfterWriteDone, so the call returns
    ''' before anything is sent.
    ''' </summary>
    Public Sub SendPattern(slot As Integer, pattern As Jalmeria.Pattern, oldMath As Boolean) Implements CommonData.MachinePatternConnection.SendPattern
        ' Both checks throw before any field changes, so a refused call leaves the previous
        ' transfer's state untouched.
        If Not mPLC.IsPortOpen Then Throw New Exception(MLString.ml_string(964, "Cannot use port, please use correct COM"))
        If mPLC.IsBusy Then Throw New Exception(MLString.ml_string(834, "Cannot use port,it is already in use"))
        mSlot = slot
        mOldMath = oldMath
        mPattern = pattern
        mAction = CurrentAction.Writing
        mWriteIndex = 0
        mCheckRTravel = False
        ' Slot stride is 60 words for the start/stop area and 30 for loads, speeds and footages;
        ' e.g. slot 2 gives SFLeft 299, SRLeft 329, SFLoads 3550, SRLoads 3565, SFFootage 3310,
        ' SRFootage 3325.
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
        mInitialSettingsToReadWrite = 175 + ((mSlot - 1) * 8)
        ' Same values as the cursors above, but these stay fixed for the range tests while the
        ' cursors advance.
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
        ' Every transfer begins with the machine check at DM 1019; its completion events drive all
        ' later steps.
        mPLC.Read(MemoryType.DM, "1019", 1)
    End Sub

    ''' <summary>
    ''' Builds an empty pattern for the chosen math type and starts the same identification chain as
    ''' SendPattern; the filled pattern arrives later through GotPattern, unless GotError or
    ''' PatternTimedOut ends the chain first.
    ''' </summary>
    Public Sub ReadPattern(slot As Integer, oldMath As Boolean) Implements CommonData.MachinePatternConnection.ReadPattern
        If Not mPLC.IsPortOpen Then Throw New Exception(MLString.ml_string(964, "Cannot use port, please use correct COM"))
        If mPLC.IsBusy Then Throw New Exception(MLString.ml_string(834, "Cannot use port,it is already in use"))
        mSlot = slot
        mOldMath = oldMath
        If mOldMath Then
            mPattern = New Jalmeria.Pattern(MathType.Old_Math)
        Else
            mPattern = New Jalmeria.Pattern(MathType.New_Math)
        End If
        ' Loading stays True until the last reverse screen is read, when AfterReadDone clears it
        ' just before raising GotPattern.
        mPattern.Loading = True
        mAction = CurrentAction.Reading
        ' Reset so that the first read at the slot's reverse footage address is taken as RTravel.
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
        mInitialSettingsToReadWrite = 175 + ((mSlot - 1) * 8)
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
        mPLC.Read(MemoryType.DM, "1019", 1)
    End Sub

#Region "mPLC Methods"
    ''' <summary>
    ''' Stores the data of each completed read; it only updates the pattern and the cursors, and
    ''' AfterReadDone relies on seeing those updates when it picks the next address for the same
    ''' read.
    ''' </summary>
    Private Sub mPLC_ReadDone(type As MemoryType, Initial As String, message As String, values() As Integer, valuesBCD() As Integer, stringValue As String) Handles mPLC.ReadDone
        ' Initial is the start address as text; converting it lets the numeric section ranges
        ' below be tested.
        Dim mInitial As Double = CType(Initial, Double)
        If Initial = "1019" Then
            ' Any of the three two-letter replies passes the machine check; anything else makes
            ' AfterReadDone raise GotError.
            Select Case Trim(stringValue)
                Case "DA" : mCheckMachine = True
                Case "FI" : mCheckMachine = True
                Case "ST" : mCheckMachine = True
                Case Else : mCheckMachine = False
            End Select
            Exit Sub
        End If

        If Initial = "1013" Then
            ' The trimmed code must equal the code of the configured model exactly; a machine
            ' reporting a different model gives False, which sends the chain on to DM 1029.
            If (Trim(stringValue) = "S3002" And (mModel = MachineAndModel.StandardS3002)) _
                Or (Trim(stringValue) = "S3003" And (mModel = MachineAndModel.StandardS3003)) _
                Or (Trim(stringValue) = "S3004" And (mModel = MachineAndModel.StandardS3004)) _
                Or (Trim(stringValue) = "S3005" And (mModel = MachineAndModel.StandardS3005)) _
                Or (Trim(stringValue) = "S3006" And (mModel = MachineAndModel.StandardS3006)) _
                Or (Trim(stringValue) = "S3007" And (mModel = MachineAndModel.StandardS3007)) _
                Or (Trim(stringValue) = "S3008" And (mModel = MachineAndModel.StandardS3008)) _
                Or (Trim(stringValue) = "VB803" And (mModel = MachineAndModel.StandardVB803)) _
                Or (Trim(stringValue) = "VB804" And (mModel = MachineAndModel.StandardVB804)) _
                Or (Trim(stringValue) = "VB805" And (mModel = MachineAndModel.StandardVB805)) _
                Or (Trim(stringValue) = "VB806" And (mModel = MachineAndModel.StandardVB806)) _
                Or (Trim(stringValue) = "VB807" And (mModel = MachineAndModel.StandardVB807)) _
                Or (Trim(stringValue) = "VB808" And (mModel = MachineAndModel.StandardVB808)) _
                Or (Trim(stringValue) = "VB818" And (mModel = MachineAndModel.StandardVB818)) Then

                mPassword = True
            Else
                mPassword = False
            End If
            Exit Sub
        End If


        If Initial = "1029" Then
            ' Second code area, for the E and SE models; False here ends the chain with GotError
            ' in AfterReadDone.
            If (Trim(stringValue) = "E1001" And mModel = MachineAndModel.StandardE1001) _
                Or (Trim(stringValue) = "E1002" And (mModel = MachineAndModel.StandardE1002)) _
                Or (Trim(stringValue) = "E1003" And (mModel = MachineAndModel.StandardE1003)) _
                Or (Trim(stringValue) = "E1004" And (mModel = MachineAndModel.StandardE1004)) _
                Or (Trim(stringValue) = "E1005" And (mModel = MachineAndModel.StandardE1005)) _
                Or (Trim(stringValue) = "E1007" And (mModel = MachineAndModel.StandardE1007)) _
                Or (Trim(stringValue) = "E1008" And (mModel = MachineAndModel.StandardE1008)) _
                Or (Trim(stringValue) = "E1009" And (mModel = MachineAndModel.StandardE1009)) _
                Or (Trim(stringValue) = "E1010" And (mModel = MachineAndModel.StandardE1010)) _
                Or (Trim(stringValue) = "E1105" And (mModel = MachineAndModel.StandardE1105)) _
                Or (Trim(stringValue) = "E1106" And (mModel = MachineAndModel.StandardE1106)) _
                Or (Trim(stringValue) = "E1107" And (mModel = MachineAndModel.StandardE1107)) _
                Or (Trim(stringValue) = "E1108" And (mModel = MachineAndModel.StandardE1108)) _
                Or (Trim(stringValue) = "E1109" And (mModel = MachineAndModel.StandardE1109)) _
                Or (Trim(stringValue) = "E1110" And (mModel = MachineAndModel.StandardE1110)) _
                Or (Trim(stringValue) = "E1111" And (mModel = MachineAndModel.StandardE1111)) _
                Or (Trim(stringValue) = "SE903" And (mModel = MachineAndModel.StandardSE903)) _
                Or (Trim(stringValue) = "SE904" And (mModel = MachineAndModel.StandardSE904)) _
                Or (Trim(stringValue) = "SE905" And (mModel = MachineAndModel.StandardSE905)) _
                Or (Trim(stringValue) = "SE907" And (mModel = MachineAndModel.StandardSE907)) _
                Or (Trim(stringValue) = "SE908" And (mModel = MachineAndModel.StandardSE908)) _
                Or (Trim(stringValue) = "SE909" And (mModel = MachineAndModel.StandardSE909)) _
                Or (Trim(stringValue) = "SE918" And (mModel = MachineAndModel.StandardSE918)) _
                Or (Trim(stringValue) = "SE919" And (mModel = MachineAndModel.StandardSE919)) Then
                mPassword = True
            Else
                mPassword = False
            End If
            Exit Sub
        End If





        ' Eight settings words in fixed order; words 4 and 5 hold different fields by model group,
        ' mirrored by the settings write in AfterReadDone.
        If mInitial = mInitialSettingsToReadWrite Then
            Dim mDefaultMicroliters As Integer = My.Settings.DefaultMicroliters
            mPattern.CleanOilBoth = values(0)
            mPattern.SimultaneousSeparate = values(1)
            mPattern.StartCleaning = values(2)
            mPattern.EndCleaning = values(3)
            Select Case mModel
                ' For these eight models word 4 is Travel and word 5 DropBrushInReverse; all other
                ' models keep OilOnlyDust at 4 and Travel at 5.
                Case MachineAndModel.StandardE1105, MachineAndModel.StandardE1107, MachineAndModel.StandardE1109, MachineAndModel.StandardE1110, MachineAndModel.StandardSE903, MachineAndModel.StandardSE904, MachineAndModel.StandardSE905, MachineAndModel.StandardSE907
                    mPattern.Travel = values(4)
                    mPattern.DropBrushInReverse = values(5)
                Case Else
                    mPattern.OilOnlyDust = values(4)
                    mPattern.Travel = values(5)
            End Select
            mPattern.BuffMed = values(6)
            mPattern.BuffSlow = values(7)
            ' Not read from the machine; taken from the application setting.
            mPattern.FVPB = mDefaultMicroliters
            mPattern.Notes = MLString.ml_string(965, "This Pattern Up Loaded From Slot # ") & mSlot & MLString.ml_string(968, " In Lane Machine On ") & Now.ToShortDateString() + " " + Now.ToShortTimeString()

        ElseIf mInitial = mSRFootageDM And mCheckRTravel = False Then

            ' The first read of the reverse footage base, before mCheckRTravel is set, is the
            ' pattern's RTravel; new math divides by 10, e.g. a word of 450 gives 45.
            If mOldMath = False Then
                mPattern.RTravel = values(0) / 10
            Else
                mPattern.RTravel = values(0)
            End If

        ElseIf mInitial >= mSFLeftDM And mInitial <= mSFLeftDM + 28 Then
            ' Each two-word read in the forward start/stop area opens a new forward screen; the
            ' +28 range allows up to fifteen pairs.
            mPattern.Forwards.Add()
            ' Links each screen to the one before it; the first screen has no predecessor.
            If mPattern.Forwards.Count > 1 Then mPattern.Forwards(mPattern.Forwards.Count - 1).PreviousLoadScreen = mPattern.Forwards(mPattern.Forwards.Count - 2)
            ' Start is held on the machine 2 lower than in the pattern, e.g. a word of 5 gives
            ' Start 7; Stop is taken as is.
            mPattern.Forwards(mPattern.Forwards.Count - 1).Start = values(0) + 2
            mPattern.Forwards(mPattern.Forwards.Count - 1).Stop = values(1)
            ' Moves the cursor to the next pair so the following read of this section gets the
            ' next screen.
            mSFLeft += 2
        ElseIf mInitial >= mSRLeftDM And mInitial <= mSRLeftDM + 28 Then
            ' Same as the forward case, for reverse screens.
            mPattern.Reverses.Add()
            If mPattern.Reverses.Count > 1 Then mPattern.Reverses(mPattern.Reverses.Count - 1).PreviousLoadScreen = mPattern.Reverses(mPattern.Reverses.Count - 2)
            mPattern.Reverses(mPattern.Reverses.Count - 1).Start = values(0) + 2
            mPattern.Reverses(mPattern.Reverses.Count - 1).Stop = values(1)
            mSRLeft += 2

        ElseIf mInitial >= mSFLoadsDM And mInitial <= mSFLoadsDM + 14 Then
            ' Loads, speeds and footages apply to the screen most recently added, so they rely on
            ' its start/stop pair having been read first.
            mPattern.Forwards(mPattern.Forwards.Count - 1).Loads = values(0)
            ' A screen with no loads gets Start 2 and Stop 38 whatever pair was read.
            If mPattern.Forwards(mPattern.Forwards.Count - 1).Loads = 0 Then
                mPattern.Forwards(mPattern.Forwards.Count - 1).Start = 2
                mPattern.Forwards(mPattern.Forwards.Count - 1).Stop = 38
            End If
            mSFLoads += 1
        ElseIf mInitial >= mSRLoadsDM And mInitial <= mSRLoadsDM + 14 Then
            mPattern.Reverses(mPattern.Reverses.Count - 1).Loads = values(0)
            If mPattern.Reverses(mPattern.Reverses.Count - 1).Loads = 0 Then
                mPattern.Reverses(mPattern.Reverses.Count - 1).Start = 2
                mPattern.Reverses(mPattern.Reverses.Count - 1).Stop = 38
            End If
            mSRLoads += 1
        ElseIf mInitial >= mSFSpeedDM And mInitial <= mSFSpeedDM + 14 Then
            mPattern.Forwards(mPattern.Forwards.Count - 1).Speed = values(0)
            mSFSpeed += 1
        ElseIf mInitial >= mSRSpeedDM And mInitial <= mSRSpeedDM + 14 Then
            mPattern.Reverses(mPattern.Reverses.Count - 1).Speed = values(0)
            mSRSpeed += 1
        ElseIf mInitial >= mSFFootageDM And mInitial <= mSFFootageDM + 14 Then
            ' New math divides by 10, e.g. a word of 120 gives 12; AfterReadDone compares this
            ' EndFootage with Travel to decide when forward screens end.
            If mOldMath = False Then
                mPattern.Forwards(mPattern.Forwards.Count - 1).EndFootage = values(0) / 10
            Else
                mPattern.Forwards(mPattern.Forwards.Count - 1).EndFootage = values(0)

            End If

            mSFFootage += 1
        ElseIf mInitial >= mSRFootageDM And mInitial <= mSRFootageDM + 14 Then
            ' A reverse EndFootage of zero here ends the read chain in AfterReadDone.
            If mOldMath = False Then
                mPattern.Reverses(mPattern.Reverses.Count - 1).EndFootage = values(0) / 10
            Else
                mPattern.Reverses(mPattern.Reverses.Count - 1).EndFootage = values(0)
            End If
            mSRFootage += 1
        End If
    End Sub

    ''' <summary>
    ''' Picks the next address after each completed read, keyed by the address just read:
    ''' identification, settings, RTravel, then for each forward screen its pair, loads, speed and
    ''' footage, and the same for reverse screens.
    ''' </summary>
    Private Sub mPLC_AfterReadDone(type As MemoryType, Initial As String) Handles mPLC.AfterReadDone
        Dim mInitial As Double = CType(Initial, Double)
        ' Checked on every completion, so a failed 1019 check raises GotError and no further read
        ' follows.
        If mCheckMachine = False Then
            RaiseEvent GotError(MLString.ml_string(969, "This is not a the correct lane machine"))
        Else
            If Initial = "1019" Then
                ' Reads three words of model code, which ReadDone compares with mModel.
                mPLC.Read(MemoryType.DM, "1013", 3)
            ElseIf Initial = "1013" Then
                ' No match at 1013 tries the second code area before giving up.
                If mPassword = False Then
                    mPLC.Read(MemoryType.DM, "1029", 3)
                Else
                    If mAction = CurrentAction.Reading Then
                        ' Reading continues with the eight settings words; writing instead sends
                        ' them from mPattern, and AfterWriteDone takes over.
                        mPLC.Read(MemoryType.DM, mInitialSettingsToReadWrite.ToString, 8)
                    Else
                        Select Case mModel
                            ' Word order must match what ReadDone expects for the same model
                            ' group, or Travel and its neighbouring field would swap places on the
                            ' next read.
                            Case MachineAndModel.StandardE1105, MachineAndModel.StandardE1107, MachineAndModel.StandardE1109, MachineAndModel.StandardE1110, MachineAndModel.StandardSE903, MachineAndModel.StandardSE904, MachineAndModel.StandardSE905, MachineAndModel.StandardSE907
                                Dim mDMValues() As Integer = {mPattern.CleanOilBoth, mPattern.SimultaneousSeparate, mPattern.StartCleaning, mPattern.EndCleaning, mPattern.Travel, mPattern.DropBrushInReverse, mPattern.BuffMed, mPattern.BuffSlow}
                                mPLC.Write(MemoryType.DM, mInitialSettingsToReadWrite.ToString, mDMValues)
                            Case Else
                                Dim mDMValues() As Integer = {mPattern.CleanOilBoth, mPattern.SimultaneousSeparate, mPattern.StartCleaning, mPattern.EndCleaning, mPattern.OilOnlyDust, mPattern.Travel, mPattern.BuffMed, mPattern.BuffSlow}
                                mPLC.Write(MemoryType.DM, mInitialSettingsToReadWrite.ToString, mDMValues)
                        End Select
                    End If
                End If
            ElseIf Initial = "1029" Then
                If mPassword = False Then
                    RaiseEvent GotError(MLString.ml_string(970, "You are not connected to the correct lane machine or the thoughtware is incorrect"))
                Else
                    If mAction = CurrentAction.Reading Then
                        ' Same address as mInitialSettingsToReadWrite.
                        mPLC.Read(MemoryType.DM, CStr(175 + ((mSlot - 1) * 8)), 8)
                    Else
                        Select Case mModel
                            Case MachineAndModel.StandardE1105, MachineAndModel.StandardE1107, MachineAndModel.StandardE1109, MachineAndModel.StandardE1110, MachineAndModel.StandardSE903, MachineAndModel.StandardSE904, MachineAndModel.StandardSE905, MachineAndModel.StandardSE907
                                Dim mDMValues() As Integer = {mPattern.CleanOilBoth, mPattern.SimultaneousSeparate, mPattern.StartCleaning, mPattern.EndCleaning, mPattern.Travel, mPattern.DropBrushInReverse, mPattern.BuffMed, mPattern.BuffSlow}
                                mPLC.Write(MemoryType.DM, mInitialSettingsToReadWrite.ToString, mDMValues)
                            Case Else
                                Dim mDMValues() As Integer = {mPattern.CleanOilBoth, mPattern.SimultaneousSeparate, mPattern.StartCleaning, mPattern.EndCleaning, mPattern.OilOnlyDust, mPattern.Travel, mPattern.BuffMed, mPattern.BuffSlow}
                                mPLC.Write(MemoryType.DM, mInitialSettingsToReadWrite.ToString, mDMValues)
                        End Select
                    End If
                End If

            ElseIf mPassword = True Then
                If mInitial = mInitialSettingsToReadWrite Then
                    ' Maps the settings block of slots 1 to 7 to that slot's reverse footage base,
                    ' 3295 + (slot-1)*30, e.g. 191 for slot 3 leads to 3355; the word read there
                    ' becomes RTravel.
                    Select Case CInt(mInitial)
                        Case 175 : mPLC.Read(MemoryType.DM, "3295", 1)
                        Case 183 : mPLC.Read(MemoryType.DM, "3325", 1)
                        Case 191 : mPLC.Read(MemoryType.DM, "3355", 1)
                        Case 199 : mPLC.Read(MemoryType.DM, "3385", 1)
                        Case 207 : mPLC.Read(MemoryType.DM, "3415", 1)
                        Case 215 : mPLC.Read(MemoryType.DM, "3445", 1)
                        Case 223 : mPLC.Read(MemoryType.DM, "3475", 1)
                    End Select
                ElseIf mInitial >= mSRFootageDM And mInitial <= mSRFootageDM + 14 And mCheckRTravel = False Then
                    ' RTravel is done; setting the flag makes later reads of this address count as
                    ' reverse footage, and reading moves to the first forward pair.
                    mPLC.Read(MemoryType.DM, mSFLeft, 2)
                    mCheckRTravel = True
                ElseIf mInitial >= mSFLeftDM And mInitial <= mSFLeftDM + 28 Then
                    ' Within one screen each section leads to the next: pair, loads, speed,
                    ' footage.
                    mPLC.Read(MemoryType.DM, mSFLoads, 1)
                ElseIf mInitial >= mSRLeftDM And mInitial <= mSRLeftDM + 28 Then
                    mPLC.Read(MemoryType.DM, mSRLoads, 1)
                ElseIf mInitial >= mSFLoadsDM And mInitial <= mSFLoadsDM + 14 Then
                    mPLC.Read(MemoryType.DM, mSFSpeed, 1)
                ElseIf mInitial >= mSRLoadsDM And mInitial <= mSRLoadsDM + 14 Then
                    mPLC.Read(MemoryType.DM, mSRSpeed, 1)
                ElseIf mInitial >= mSFSpeedDM And mInitial <= mSFSpeedDM + 14 Then
                    mPLC.Read(MemoryType.DM, mSFFootage, 1)
                ElseIf mInitial >= mSRSpeedDM And mInitial <= mSRSpeedDM + 14 Then
                    mPLC.Read(MemoryType.DM, mSRFootage, 1)
                ElseIf mInitial >= mSFFootageDM And mInitial <= mSFFootageDM + 14 Then
                    ' Forward screens continue until one ends at the pattern's Travel; then
                    ' reading switches to the first reverse pair.
                    If mPattern.Forwards(mPattern.Forwards.Count - 1).EndFootage <> mPattern.Travel Then
                        mPLC.Read(MemoryType.DM, mSFLeft, 2)
                    Else
                        mPLC.Read(MemoryType.DM, mSRLeft, 2)

                    End If
                ElseIf mInitial >= mSRFootageDM And mInitial <= mSRFootageDM + 14 Then
                    ' Reverse screens continue until one ends at footage 0, which completes the
                    ' pattern.
                    If mPattern.Reverses(mPattern.Reverses.Count - 1).EndFootage <> 0 Then
                        mPLC.Read(MemoryType.DM, mSRLeft, 2)
                    Else
                        ' The name joins the current year, day of year and time parts without
                        ' separators or padding, so each upload gets a different name.
                        mPattern.Pattern = MLString.ml_string(967, "New Upload #") & Now.Year.ToString & Now.DayOfYear.ToString & Now.Hour.ToString & Now.Minute.ToString & Now.Second.ToString & Now.Millisecond.ToString
                        mPattern.Loading = False
                        RaiseEvent GotPattern(mPattern)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A failed read at any step ends the transfer by raising PatternTimedOut; no retry is made
    ''' here.
    ''' </summary>
    Private Sub mPLC_ReadError(type As MemoryType, Initial As String) Handles mPLC.ReadError
        RaiseEvent PatternTimedOut()
    End Sub

    ''' <summary>
    ''' Drives the write chain: each completed block write selects the next one by its start
    ''' address, until the reverse footage block is written and PatternSent is raised.
    ''' </summary>
    Private Sub mPLC_AfterWriteDone(type As MemoryType, Initial As String) Handles mPLC.AfterWriteDone
        Dim delWrite As New delWriteDMBlock(AddressOf mPLC.Write)
        Dim mArray(0) As Integer
        Dim mInitial As Double = CType(Initial, Double)
        ' Completions are ignored unless the model code matched.
        If mPassword = True Then
            If mInitial = mInitialSettingsToReadWrite Then
                ' Pauses 5 ms after the settings block before the first start/stop block.
                Threading.Thread.Sleep(5)
                ' Start/stop data is taken from CommonData arrays, not from mPattern, in six
                ' blocks starting 10 words apart: three forward at +0, +10, +20 and three reverse
                ' at +30, +40, +50, where +30 equals mSRLeftDM.
                delWrite.Invoke(MemoryType.DM, mSFLeftDM.ToString, CommonData.StartStopCPM2A_1F)
            ElseIf mInitial = mSFLeftDM Then
                delWrite.Invoke(MemoryType.DM, (mSFLeftDM + 10).ToString, CommonData.StartStopCPM2A_2F)
            ElseIf mInitial = (mSFLeftDM + 10) Then
                delWrite.Invoke(MemoryType.DM, (mSFLeftDM + 20).ToString, CommonData.StartStopCPM2A_3F)
            ElseIf mInitial = (mSFLeftDM + 20) Then
                delWrite.Invoke(MemoryType.DM, (mSFLeftDM + 30).ToString, CommonData.StartStopCPM2A_1R)
            ElseIf mInitial = (mSFLeftDM + 30) Then
                delWrite.Invoke(MemoryType.DM, (mSFLeftDM + 40).ToString, CommonData.StartStopCPM2A_2R)
            ElseIf mInitial = (mSFLeftDM + 40) Then
                delWrite.Invoke(MemoryType.DM, (mSFLeftDM + 50).ToString, CommonData.StartStopCPM2A_3R)
            ElseIf mInitial = (mSFLeftDM + 50) Then
                ' Loads, speeds and footages follow as whole arrays, forward before reverse for
                ' each section.
                delWrite.Invoke(MemoryType.DM, mSFLoadsDM, CommonData.FLoads)
            ElseIf mInitial = mSFLoadsDM Then
                delWrite.Invoke(MemoryType.DM, mSRLoadsDM, CommonData.RLoads)
            ElseIf mInitial = mSRLoadsDM Then
                delWrite.Invoke(MemoryType.DM, mSFSpeedDM, CommonData.FSpeeds)
            ElseIf mInitial = mSFSpeedDM Then
                delWrite.Invoke(MemoryType.DM, mSRSpeedDM, CommonData.RSpeeds)
            ElseIf mInitial = mSRSpeedDM Then
                delWrite.Invoke(MemoryType.DM, mSFFootageDM, CommonData.FEndFootage)
            ElseIf mInitial = mSFFootageDM Then
                delWrite.Invoke(MemoryType.DM, mSRFootageDM, CommonData.REndFootage)
            ElseIf mInitial = mSRFootageDM Then
                ' The reverse footage block is the last one, so the pattern is now fully on the
                ' machine.
                RaiseEvent PatternSent()
            End If
        End If
    End Sub
#End Region

End Class

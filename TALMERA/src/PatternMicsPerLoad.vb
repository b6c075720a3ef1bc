' Holds one pattern in memory: scalar settings, eleven point values, and two
' PatternLoadScreensMicsPerLoad collections of load lines, one forward and one reverse.
' OpenPatternFromFile fills all of this through PatternValsFromFileMicsPerLoad and corrects
' out-of-range values. It then raises PatternSettings, one PatternOpenLines per line and
' PatternOpened so a listener can rebuild its view; Reload replays the same sequence from memory.
' SaveAs and SaveAsTC write the state back as fixed-position text lines, SaveAsTC with extra
' slots. While lines are rebuilt, the mOpening flag silences the relayed FieldChanged and
' ItemRemoved events.
Imports TALMERA.Jalmeria

Public Class PatternMicsPerLoad

#Region "Events"

    ''' <summary>
    ''' Raised whenever either line collection raises LoadError, whether or not a load is in
    ''' progress.
    ''' </summary>
    Public Event LoadError(ByVal description As String, ByVal index As Integer, ByVal code As Integer)
    ''' <summary>
    ''' Relays a child collection's FieldChanged with the direction added; suppressed while mOpening
    ''' is True.
    ''' </summary>
    Public Event FieldChanged(ByVal direction As Direction, ByVal index As Integer, ByVal errors As String, ByVal lockStop As Boolean, ByVal lockLoads As Boolean, ByVal lockSpeeds As Boolean, ByVal lockFootage As Boolean, ByVal NextLine As Boolean)
    Public Event ItemRemoved(ByVal direction As Direction, ByVal index As Integer)
    Public Event PatternSettings()
    ''' <summary>
    ''' Raised once per stored line, forward lines first and then reverse, after PatternSettings and
    ''' before PatternOpened.
    ''' </summary>
    Public Event PatternOpenLines(ByVal direction As Direction, ByVal index As Integer, ByVal startBoard As String, ByVal stopBoard As String, ByVal loads As String, ByVal speed As String, ByVal MicsPerLoad As String)
    Public Event PatternOpened()

#End Region

#Region "Private Class used to save the settings"
    ''' <summary>
    ''' Serializable holder that pairs a path with a math type; each non-empty constructor fills
    ''' only one of the two fields.
    ''' </summary>
    <Serializable()> _
    Private Class Criteria
        Public Path As String
        Public MathType As MathType

        Public Sub New()

        End Sub
        Public Sub New(ByVal mathType As MathType)
            Me.MathType = mathType
        End Sub

        Public Sub New(ByVal path As String)
            Me.Path = path
        End Sub
    End Class
#End Region

#Region "Private and Public Variables"
    Private mMachine As Machine
    Private mModel As MachineAndModel
    Private WithEvents mReverse As PatternLoadScreensMicsPerLoad
    Private WithEvents mForward As PatternLoadScreensMicsPerLoad
    Private mId As Long
    Private mIsBase As Boolean
    Private mBase As String
    Private mPattern As String
    Private mNotes As String

    '***************************************************************************
    '********************** PATTERN VALUES BEGIN *******************************
    '***************************************************************************

    Private mCleanOilBoth As Integer = 0
    ''' <summary>
    ''' These defaults apply only until OpenPatternFromFile overwrites them with the file's values;
    ''' the constructor leaves them alone.
    ''' </summary>
    Private mDistanceToEndOfLane As Integer = 727
    Private mNoOilNearFouline As Integer = 20

    Private mStartOil As Integer = 135
    Private mStartCleaner As Integer = 200
    Private mDropSqueegee As Integer = 195
    Private mDropDuster As Integer = 190


    Private mLastCleanerSquirt As Integer = 50

    Private mLiftDuster As Integer = 0

    Private mStopDuster As Integer = 12
    Private mBufferUpStopDelay As Integer = 6
    Private mAdvanceBufferDrop As Integer = 11
    Private mVacuumOnLocation As Integer = 550

    ''' <summary>
    ''' The fields from here to mLastSpray start at zero unless the constructor or a file load sets
    ''' them.
    ''' </summary>
    Private mOpen1 As Integer
    Private mCleaningDistance As Integer
    Private mBackEndStripSpeedAdjustment As Integer
    Private mOpen4 As Integer
    Private mOpen5 As Integer
    Private mSimultaneousSeparate As Integer
    Private mStartCleaning As Integer
    Private mStartBrush As Integer
    Private mDropBrushInReverse As Integer
    Private mEndCleaning As Integer
    Private mOilOnlyDust As Integer
    Private mBuffMed As Integer
    Private mBuffSlow As Integer
    Private mSprayOff As Integer
    Private mSprayOn As Integer
    Private mLastSpray As Integer

    '****************************************************************************
    '****************************************************************************
    '****************************************************************************

    Private mFVPB As Integer
    ''' <summary>
    ''' Set to -1 by the constructor, so a new pattern reports AllowForward as False until FVPB and
    ''' Travel are both given positive values.
    ''' </summary>
    Private mRVPB As Integer
    Private mTravel As Integer
    Private mRTravel As Integer
    Private mMathType As MathType
    Private mFilePath As String
    Private mLoading As Boolean
    Private mLaneMachine As MachineAndModel

    Private mFLastIndex As Integer
    Private mRLastIndex As Integer

    Public Sub New()
        ' -1 marks a pattern that has no stored ID yet; SaveAs writes it as-is into slot 0.
        mId = -1
        mCreated = Date.Now
        mUpdated = Date.Now
        Pattern = ""
        mNotes = ""
        ' Goes through the property rather than the field; both setters are plain assignments, so
        ' the effect is the same.
        CleanOilBoth = 3
        mSimultaneousSeparate = 1
        StartCleaning = 0
        mEndCleaning = 720
        OilOnlyDust = 1
        mBuffMed = 56
        mBuffSlow = 57
        mLastSpray = 45
        mSprayOn = 4
        mSprayOff = 30
        FVPB = -1
        mRVPB = -1
        mTravel = -1
        mRTravel = -1
        mCRatio = ""
        mCSurface = ""
        mCMachine = ""
        mCConditioner = ""
        mCDistance = ""

        ' Each collection receives this pattern as its owner, and because the fields are
        ' WithEvents, assigning them here wires up the FieldChanged, ItemRemoved and LoadError
        ' handlers at the bottom of the class.
        mForward = New PatternLoadScreensMicsPerLoad(Direction.Forward, Me, common.Lang)
        mReverse = New PatternLoadScreensMicsPerLoad(Direction.Reverse, Me, common.Lang)
        ' As Jalmeria.Pattern: machine, model and math type come from the MT setting.
        mMachine = Machines.GetMachine(CInt(My.Settings.MT))
        mModel = CType(My.Settings.MT, MachineAndModel)
        mMathType = Machines.GetMathType(CInt(My.Settings.MT))
    End Sub

#End Region

#Region "Properties"

    Public Property Open1() As Integer
        Get
            Return mOpen1
        End Get
        Set(ByVal value As Integer)
            mOpen1 = value
        End Set
    End Property

    Public Property CleaningDistance() As Integer
        Get
            Return mCleaningDistance
        End Get
        Set(ByVal value As Integer)
            mCleaningDistance = value
        End Set
    End Property

    Public Property BackEndStripSpeedAdjustment() As Integer
        Get
            Return mBackEndStripSpeedAdjustment
        End Get
        Set(ByVal value As Integer)
            mBackEndStripSpeedAdjustment = value
        End Set
    End Property

    Public Property Open4() As Integer
        Get
            Return mOpen4
        End Get
        Set(ByVal value As Integer)
            mOpen4 = value
        End Set
    End Property

    Public Property Open5() As Integer
        Get
            Return mOpen5
        End Get
        Set(ByVal value As Integer)
            mOpen5 = value
        End Set
    End Property

    Public Property DistanceToEndOfLane() As Integer
        Get
            Return mDistanceToEndOfLane
        End Get
        Set(ByVal value As Integer)
            mDistanceToEndOfLane = value
        End Set
    End Property

    Public Property NoOilNearFouline() As Integer
        Get
            Return mNoOilNearFouline
        End Get
        Set(ByVal value As Integer)
            mNoOilNearFouline = value
        End Set
    End Property

    Public Property StartOil() As Integer
        Get
            Return mStartOil
        End Get
        Set(ByVal value As Integer)
            mStartOil = value
        End Set
    End Property

    Public Property StartCleaner() As Integer
        Get
            Return mStartCleaner
        End Get
        Set(ByVal value As Integer)
            mStartCleaner = value
        End Set
    End Property

    Public Property DropSqueegee() As Integer
        Get
            Return mDropSqueegee
        End Get
        Set(ByVal value As Integer)
            mDropSqueegee = value
        End Set
    End Property

    Public Property DropDuster() As Integer
        Get
            Return mDropDuster
        End Get
        Set(ByVal value As Integer)
            mDropDuster = value
        End Set
    End Property

    Public Property LastCleanerSquirt() As Integer
        Get
            Return mLastCleanerSquirt
        End Get
        Set(ByVal value As Integer)
            mLastCleanerSquirt = value
        End Set
    End Property

    Public Property LiftDuster() As Integer
        Get
            Return mLiftDuster
        End Get
        Set(ByVal value As Integer)
            mLiftDuster = value
        End Set
    End Property

    Public Property StopDuster() As Integer
        Get
            Return mStopDuster
        End Get
        Set(ByVal value As Integer)
            mStopDuster = value
        End Set
    End Property

    Public Property BufferUpStopDelay() As Integer
        Get
            Return mBufferUpStopDelay
        End Get
        Set(ByVal value As Integer)
            mBufferUpStopDelay = value
        End Set
    End Property

    Public Property AdvanceBufferDrop() As Integer
        Get
            Return mAdvanceBufferDrop
        End Get
        Set(ByVal value As Integer)
            mAdvanceBufferDrop = value
        End Set
    End Property

    Public Property VacuumOnLocation() As Integer
        Get
            Return mVacuumOnLocation
        End Get
        Set(ByVal value As Integer)
            mVacuumOnLocation = value
        End Set
    End Property

    ''' <summary>
    ''' Eleven values (indexes 0 to 10), exposed as the default indexer; SaveAs writes them to slots
    ''' 227 to 237, and OpenPatternFromFile reads them back by index. Any index outside 0 to 10
    ''' raises the array's range exception.
    ''' </summary>
    Private mPoints(0 To 10) As Decimal
    Default Public Property Points(ByVal index As Integer) As Decimal
        Get
            Return mPoints(index)
        End Get
        Set(ByVal value As Decimal)
            mPoints(index) = value
        End Set
    End Property

    Public Property CustomerId() As Long
        Get
            Return mCustomerId
        End Get
        Set(ByVal value As Long)
            mCustomerId = value
        End Set
    End Property

    Private mCRatio As String
    Public Property CRatio() As String
        Get
            Return mCRatio
        End Get
        Set(value As String)
            mCRatio = value
        End Set
    End Property


    Private mCreated As Date = Nothing
    Public ReadOnly Property Created() As Date
        Get
            Return mCreated
        End Get
    End Property

    Private mUpdated As Date = Nothing
    Public ReadOnly Property Updated() As Date
        Get
            Return mUpdated
        End Get
    End Property

    Private mCSurface As String
    Public Property CSurface() As String
        Get
            Return mCSurface
        End Get
        Set(value As String)
            mCSurface = value
        End Set
    End Property

    Private mCMachine As String
    Public Property CMachine() As String
        Get
            Return mCMachine
        End Get
        Set(value As String)
            mCMachine = value
        End Set
    End Property

    Private mCConditioner As String
    Public Property CConditioner() As String
        Get
            Return mCConditioner
        End Get
        Set(value As String)
            mCConditioner = value
        End Set
    End Property

    Private mCDistance As String
    Public Property CDistance() As String
        Get
            Return mCDistance
        End Get
        Set(value As String)
            mCDistance = value
        End Set
    End Property


    Public Property IsBase() As Boolean
        Get
            Return mIsBase
        End Get
        Set(ByVal value As Boolean)
            mIsBase = value
        End Set
    End Property

    Public ReadOnly Property MathType() As MathType
        Get
            Return mMathType
        End Get
    End Property

    Public Property LaneMachine As MachineAndModel
        Get
            Return mLaneMachine
        End Get
        Set(ByVal value As MachineAndModel)
            mLaneMachine = value
        End Set
    End Property

    Public Property Loading() As Boolean
        Get
            Return mLoading
        End Get
        Set(ByVal value As Boolean)
            mLoading = value
        End Set
    End Property

    Public Property ID() As Long
        Get
            Return mId
        End Get
        Set(ByVal value As Long)
            mId = value
        End Set
    End Property

    Public Property Pattern() As String
        Get
            Return mPattern
        End Get
        Set(ByVal value As String)
            mPattern = value
        End Set
    End Property

    Public Property Notes() As String
        Get
            Return mNotes
        End Get
        Set(ByVal value As String)
            mNotes = value
        End Set
    End Property

    Public Property CleanOilBoth() As Integer
        Get
            Return mCleanOilBoth
        End Get
        Set(ByVal value As Integer)
            mCleanOilBoth = value
        End Set
    End Property


    Public Property SimultaneousSeparate() As Integer
        Get
            Return mSimultaneousSeparate
        End Get
        Set(ByVal value As Integer)
            mSimultaneousSeparate = value
        End Set
    End Property

    Public Property StartBrush() As Integer
        Get
            Return mStartBrush
        End Get
        Set(ByVal value As Integer)
            mStartBrush = value
        End Set
    End Property

    Public Property DropBrushInReverse() As Integer
        Get
            Return mDropBrushInReverse
        End Get
        Set(ByVal value As Integer)
            mDropBrushInReverse = value
        End Set
    End Property

    Public Property StartCleaning() As Integer
        Get
            Return mStartCleaning
        End Get
        Set(ByVal value As Integer)
            mStartCleaning = value
        End Set
    End Property

    Public Property EndCleaning() As Integer
        Get
            Return mEndCleaning
        End Get
        Set(ByVal value As Integer)
            mEndCleaning = value
        End Set
    End Property

    Public Property OilOnlyDust() As Integer
        Get
            Return mOilOnlyDust
        End Get
        Set(ByVal value As Integer)
            mOilOnlyDust = value
        End Set
    End Property

    Public Property BuffMed() As Integer
        Get
            Return mBuffMed
        End Get
        Set(ByVal value As Integer)
            mBuffMed = value
        End Set
    End Property

    Public Property BuffSlow() As Integer
        Get
            Return mBuffSlow
        End Get
        Set(ByVal value As Integer)
            mBuffSlow = value
        End Set
    End Property

    Public Property SprayOn() As Integer
        Get
            Return mSprayOn
        End Get
        Set(ByVal value As Integer)
            mSprayOn = value
        End Set
    End Property

    Public Property SprayOff() As Integer
        Get
            Return mSprayOff
        End Get
        Set(ByVal value As Integer)
            mSprayOff = value
        End Set
    End Property

    Public Property LastSpray() As Integer
        Get
            Return mLastSpray
        End Get
        Set(ByVal value As Integer)
            mLastSpray = value
        End Set
    End Property

    Public Property FVPB() As Integer
        Get
            Return mFVPB
        End Get
        Set(ByVal value As Integer)
            mFVPB = value
        End Set
    End Property

    Public Property RVPB() As Integer
        Get
            Return mRVPB
        End Get
        Set(ByVal value As Integer)
            mRVPB = value
        End Set
    End Property

    ''' <summary>
    ''' Changing Travel immediately trims forward lines that run past the new value and cuts back
    ''' the reverse list. RTravel, by contrast, has no such side effect.
    ''' </summary>
    Public Property Travel() As Integer
        Get
            Return mTravel
        End Get
        Set(ByVal value As Integer)
            mTravel = value
            CheckForwardsAndReverse()
        End Set
    End Property

    Public Property RTravel() As Integer
        Get
            Return mRTravel
        End Get
        Set(ByVal value As Integer)
            mRTravel = value
        End Set
    End Property

    Public Property Forwards() As PatternLoadScreensMicsPerLoad
        Get
            Return mForward
        End Get
        Set(ByVal value As PatternLoadScreensMicsPerLoad)
            ' Replacing the collection rewires the WithEvents handlers to the new object, so only
            ' the new collection's events are relayed from then on.
            mForward = value
        End Set
    End Property

    Public ReadOnly Property Reverses() As PatternLoadScreensMicsPerLoad
        Get
            Return mReverse
        End Get
    End Property

    ''' <summary>
    ''' Sums each line's per-board microliter total for one direction and divides by 1000. Any
    ''' direction other than Forward reads the reverse list, and an empty list returns 0.
    ''' </summary>
    Public ReadOnly Property TotalOilMicsPerBoard(ByVal direction As Direction) As Single
        Get
            Dim total As Single
            Dim lp As Integer

            Dim d As PatternLoadScreensMicsPerLoad

            If direction = direction.Forward Then
                d = mForward
            Else
                d = mReverse
            End If

            For lp = 0 To d.Count - 1
                total = total + d(lp).TotalOilMicsPerBoard
            Next lp

            Return total / 1000
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as TotalOilMicsPerBoard: the per-line TotalOil values for the chosen direction,
    ''' summed and divided by 1000.
    ''' </summary>
    Public ReadOnly Property TotalOil(ByVal direction As Direction) As Single
        Get
            Dim total As Single
            Dim lp As Integer

            Dim d As PatternLoadScreensMicsPerLoad

            If direction = direction.Forward Then
                d = mForward
            Else
                d = mReverse
            End If

            For lp = 0 To d.Count - 1
                total = total + d(lp).TotalOil
            Next lp

            Return total / 1000
        End Get
    End Property

    ''' <summary>
    ''' Unlike the two oil totals, the per-line Crossed values are summed without any scaling.
    ''' </summary>
    Public ReadOnly Property TotalCrossed(ByVal direction As Direction) As Single
        Get
            Dim total As Single
            Dim lp As Integer

            Dim d As PatternLoadScreensMicsPerLoad

            If direction = direction.Forward Then
                d = mForward
            Else
                d = mReverse
            End If

            For lp = 0 To d.Count - 1
                total = total + d(lp).Crossed
            Next lp

            Return total
        End Get
    End Property

    Public ReadOnly Property AllowForward() As Boolean
        Get
            ' Uses the non-short-circuit And, so both comparisons are always evaluated; the result
            ' is True only when Travel and FVPB are both above zero.
            Return mTravel > 0 And FVPB > 0
        End Get
    End Property

    Public ReadOnly Property Path() As String
        Get
            Return mFilePath
        End Get
    End Property

    ''' <summary>
    ''' Writes 238 lines in a fixed slot layout: slots 0–13 hold header values, then parallel blocks
    ''' of 15 slots per line field, then the points in 227–237. Unused slots are written as empty
    ''' lines, so positions never shift. Each block holds at most 15 lines per direction, matching
    ''' the 0 To 14 read loops in OpenPatternFromFile.
    ''' </summary>
    Public Sub SaveAs(ByVal path As String, ByVal Machine As String)
        Dim lines(237) As String
        Try
            Dim lp As Integer

            For lp = 0 To 237
                lines(lp) = ""
            Next lp

            ' For a base pattern, the stored name is rebuilt from the five description fields
            ' before writing, which also replaces mPattern in memory.
            If mIsBase = True Then
                mPattern = mCRatio & mCSurface & mCMachine & mCConditioner & mCDistance
            End If

            lines(0) = mId.ToString
            lines(1) = mPattern
            lines(2) = mNotes
            lines(3) = mCleanOilBoth.ToString
            lines(4) = mSimultaneousSeparate.ToString
            lines(5) = mStartBrush.ToString
            lines(6) = mEndCleaning.ToString
            ' For this one machine string, slots 7–9 carry the spray values (last spray, on, off).
            ' For every other machine they carry OilOnlyDust, BuffMed and BuffSlow, so the meaning
            ' of those slots depends on the Machine argument.
            If Machine = "PhoenixSModelB" Then
                lines(7) = mLastSpray.ToString
                lines(8) = mSprayOn.ToString
                lines(9) = mSprayOff.ToString
            Else
                lines(7) = mOilOnlyDust.ToString
                lines(8) = mBuffMed.ToString
                lines(9) = mBuffSlow.ToString
            End If
            lines(10) = mFVPB.ToString
            lines(11) = mRVPB.ToString
            lines(12) = mTravel.ToString
            lines(13) = mRTravel.ToString

            For lp = 0 To mForward.Count - 1
                lines(14 + lp) = mForward(lp).Start.ToString
                lines(29 + lp) = mForward(lp).Stop.ToString
                lines(44 + lp) = mForward(lp).Loads.ToString
                lines(59 + lp) = mForward(lp).Speed.ToString
                lines(136 + lp) = mForward(lp).EndFootage.ToString
                lines(151 + lp) = mForward(lp).StartText.ToString
                lines(166 + lp) = mForward(lp).StopText.ToString
            Next lp

            ' Reverse blocks begin at 75, 90, 105 and 120, with EndFootage at 211 and the text
            ' fields at 181 and 196. Slots 74, 135 and 226 are never assigned and stay blank.
            For lp = 0 To mReverse.Count - 1
                lines(75 + lp) = mReverse(lp).Start.ToString
                lines(90 + lp) = mReverse(lp).Stop.ToString
                lines(105 + lp) = mReverse(lp).Loads.ToString
                lines(120 + lp) = mReverse(lp).Speed.ToString
                lines(211 + lp) = mReverse(lp).EndFootage.ToString
                lines(181 + lp) = mReverse(lp).StartText.ToString
                lines(196 + lp) = mReverse(lp).StopText.ToString
            Next lp

            For lp = 227 To 237
                lines(lp) = CStr(mPoints(lp - 227))
            Next

            ' The path is recorded before the file is opened, so Path reports the new location
            ' even if the write then fails.
            mFilePath = path
            ' Passing False overwrites any existing file instead of appending to it.
            Dim writer As New IO.StreamWriter(mFilePath, False)

            For lp = 0 To 237
                writer.WriteLine(lines(lp))
            Next
            writer.Close()

        Catch exp As Exception
            ' Shows the error to the user and then rethrows it, so callers still see the failure.
            MsgBox(exp.Message)
            Throw exp
        End Try

    End Sub
    ''' <summary>
    ''' Called from the Travel setter to drop lines that no longer fit. Forward lines are removed
    ''' from the end backwards while their start or end footage exceeds Travel, stopping at the
    ''' first one that fits. For example, with Travel 40 and forward lines ending at 20, 38 and 45,
    ''' only the line ending at 45 is removed.
    ''' </summary>
    Public Sub CheckForwardsAndReverse()

        ' Remove the Forwards That are beyond the Travel

        If Not IsNothing(mForward) Then

            For lp As Integer = mForward.Count - 1 To 0 Step -1
                If mForward(lp).EndFootage > mTravel Or mForward(lp).StartFootage > mTravel Then
                    mForward.RemoveAt(lp)
                Else
                    Exit For
                End If
            Next

            ' In the reverse list, the first line whose StartFootage is 0 is found, and that line
            ' and every line after it are removed.
            If Not IsNothing(mReverse) Then
                Dim index As Integer = -1

                For lp As Integer = 0 To mReverse.Count - 1
                    If mReverse(lp).StartFootage = 0 Then
                        index = lp
                        Exit For
                    End If
                Next

                ' Remove the line
                If index <> -1 Then
                    ' Removal runs from the end down to the found index, so the earlier indexes
                    ' stay valid while lines are removed.
                    For lp As Integer = mReverse.Count - 1 To index Step -1
                        mReverse.RemoveAt(lp)
                    Next
                End If

                If mReverse.Count > 0 Then
                    ' Afterwards, if the new last reverse line ends at footage 0 but still carries
                    ' loads, that one line is removed as well.
                    If mReverse(mReverse.Count - 1).EndFootage = 0 And mReverse(mReverse.Count - 1).Loads <> 0 Then
                        mReverse.RemoveAt(mReverse.Count - 1)
                    End If
                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' Extended layout of 286 lines. Slots 0–237 match SaveAs, except that slots 7–9 always hold
    ''' OilOnlyDust, BuffMed and BuffSlow whatever the Machine argument. Slots 238–255 hold the
    ''' single values, and per-line MicsPerLoad goes in 256–270 for forward lines and 271–285 for
    ''' reverse lines.
    ''' </summary>
    Public Sub SaveAsTC(ByVal path As String, ByVal Machine As String)
        Dim lines(285) As String
        Try
            Dim lp As Integer

            For lp = 0 To 285
                lines(lp) = ""
            Next lp

            If mIsBase = True Then
                mPattern = mCRatio & mCSurface & mCMachine & mCConditioner & mCDistance
            End If

            lines(0) = mId.ToString
            lines(1) = mPattern
            lines(2) = mNotes
            lines(3) = mCleanOilBoth.ToString
            lines(4) = mSimultaneousSeparate.ToString
            lines(5) = mStartBrush.ToString
            lines(6) = mEndCleaning.ToString
            lines(7) = mOilOnlyDust.ToString
            lines(8) = mBuffMed.ToString
            lines(9) = mBuffSlow.ToString
            lines(10) = mFVPB.ToString
            lines(11) = mRVPB.ToString
            lines(12) = mTravel.ToString
            lines(13) = mRTravel.ToString

            For lp = 0 To mForward.Count - 1
                lines(14 + lp) = mForward(lp).Start.ToString
                lines(29 + lp) = mForward(lp).Stop.ToString
                lines(44 + lp) = mForward(lp).Loads.ToString
                lines(59 + lp) = mForward(lp).Speed.ToString
                lines(136 + lp) = mForward(lp).EndFootage.ToString
                lines(151 + lp) = mForward(lp).StartText.ToString
                lines(166 + lp) = mForward(lp).StopText.ToString
                lines(256 + lp) = mForward(lp).MicsPerLoad.ToString
            Next lp

            For lp = 0 To mReverse.Count - 1
                lines(75 + lp) = mReverse(lp).Start.ToString
                lines(90 + lp) = mReverse(lp).Stop.ToString
                lines(105 + lp) = mReverse(lp).Loads.ToString
                lines(120 + lp) = mReverse(lp).Speed.ToString
                lines(211 + lp) = mReverse(lp).EndFootage.ToString
                lines(181 + lp) = mReverse(lp).StartText.ToString
                lines(196 + lp) = mReverse(lp).StopText.ToString
                lines(271 + lp) = mReverse(lp).MicsPerLoad.ToString
            Next lp

            For lp = 227 To 237
                lines(lp) = CStr(mPoints(lp - 227))
            Next

            ' Time Control Line 3 

            lines(238) = mDistanceToEndOfLane.ToString
            ' These single values use fixed slots in declaration order, ending with
            ' DropBrushInReverse in slot 255 just before the MicsPerLoad blocks.
            lines(239) = mNoOilNearFouline.ToString
            lines(240) = mStartOil.ToString
            lines(241) = mStartCleaner.ToString
            lines(242) = mDropSqueegee.ToString
            lines(243) = mDropDuster.ToString
            lines(244) = mOpen1.ToString
            lines(245) = mLastCleanerSquirt.ToString
            lines(246) = mLiftDuster.ToString
            lines(247) = mStopDuster.ToString
            lines(248) = mCleaningDistance.ToString
            lines(249) = mBufferUpStopDelay.ToString
            lines(250) = mAdvanceBufferDrop.ToString
            lines(251) = mVacuumOnLocation.ToString
            lines(252) = mBackEndStripSpeedAdjustment.ToString
            lines(253) = mOpen4.ToString
            lines(254) = mOpen5.ToString
            lines(255) = mDropBrushInReverse.ToString

            mFilePath = path
            Dim writer As New IO.StreamWriter(mFilePath, False)

            For lp = 0 To 285
                writer.WriteLine(lines(lp))
            Next
            writer.Close()

        Catch exp As Exception
            MsgBox(exp.Message)
            Throw exp
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the whole pattern from a file, correcting values the file may hold out of range. It
    ''' then announces the result to listeners and, when showFeatures is True, may show a message
    ''' listing the advanced features the file uses.
    ''' </summary>
    Public Sub OpenPatternFromFile(ByVal path As String, Optional ByVal showFeatures As Boolean = False)
        Dim values As New PatternValsFromFileMicsPerLoad(path, mMachine, mModel)
        Dim message As String
        Dim pattern As Global.PelreLia.PatternUtils

        ' While True, child FieldChanged and ItemRemoved events are not relayed, so adding the
        ' loaded lines does not look like user edits.
        mOpening = True

        ' Fresh collections replace the old ones before any values are read. If an exception
        ' occurs later, these new and possibly partly filled collections remain in place.
        mForward = New Jalmeria.PatternLoadScreensMicsPerLoad(Direction.Forward, Me, common.Lang)
        mReverse = New Jalmeria.PatternLoadScreensMicsPerLoad(Direction.Reverse, Me, common.Lang)

        Try
            mId = values.ID
            mPattern = values.Pattern
            mNotes = values.Notes
            mCleanOilBoth = values.CleanOilBoth
            mSimultaneousSeparate = values.SimultaneousSeparate
            mStartBrush = values.StartBrush

            ' An EndCleaning outside 118–750 is replaced by 720. For example, a stored 100 loads
            ' as 720, while a stored 500 is kept.
            If values.EndCleaning < 118 Or values.EndCleaning > 750 Then
                mEndCleaning = 720
            Else
                mEndCleaning = values.EndCleaning
            End If

            ' Process new tank values saved as negative numbers so they 
            ' don't break older versions of Kegelcoat CI, CT, TC.  0 and 1 remain the
            ' same but 2 and 3 change to the new values for the tank button and tracking.

            If values.OilOnlyDust < 2 Then
                mOilOnlyDust = values.OilOnlyDust
                mBuffMed = values.BuffMed
                mBuffSlow = values.BuffSlow

                ' BuffMed below 1 and BuffSlow below 2 fall back to the constructor's defaults.
                If mBuffMed < 1 Then mBuffMed = 56
                If mBuffSlow < 2 Then mBuffSlow = 57
                mLastSpray = 45
                mSprayOn = 4
                mSprayOff = 30
            Else
                mLastSpray = values.LastSpray
                mSprayOn = values.SprayOn
                mSprayOff = values.SprayOff

                mOilOnlyDust = 1
                mBuffMed = 56
                mBuffSlow = 57
            End If

            ' Check that mics, ons, and offs were set to an appropriate, average setting
            If mLastSpray < 20 Or mLastSpray > 57 Then mLastSpray = 45
            If mSprayOn < 3 Or mSprayOn > 15 Then mSprayOn = 7
            If mSprayOff < 20 Or mSprayOff > 45 Then mSprayOff = 25


            mFVPB = values.FVPB
            mRVPB = values.RVPB
            mTravel = values.Travel
            mRTravel = values.RTravel

            Dim startBoard As Integer
            Dim stopBoard As Integer
            Dim loads As Integer
            Dim micsperload As Integer
            Dim speed As Integer
            Dim endFootage As Single

            ' Reads up to 15 forward lines and stops at the first line whose speed is blank, so
            ' any lines after a gap are ignored.
            For lp As Integer = 0 To 14

                If values.ForwardSpeed(lp) = "" Then Exit For

                ' A blank start board defaults to 2. A blank stop board defaults to 38, and so
                ' does the stop board whenever the start board is blank.
                If values.ForwardStartBoard(lp) = "" Then
                    startBoard = 2
                Else
                    startBoard = CInt(values.ForwardStartBoard(lp))
                End If

                If values.ForwardStartBoard(lp) = "" Or values.ForwardStopBoard(lp) = "" Then
                    stopBoard = 38
                Else
                    stopBoard = CInt(values.ForwardStopBoard(lp))
                End If

                If values.ForwardLoads(lp) = "" Then
                    loads = 0
                Else
                    loads = CInt(values.ForwardLoads(lp))
                End If

                ' Only the exact text "0" switches to the DefaultMicroliters setting; any other
                ' text is converted directly with CInt.
                If values.ForwardMicsPerLoad(lp) = "0" Then
                    micsperload = CInt(My.Settings.DefaultMicroliters)
                Else
                    micsperload = CInt(values.ForwardMicsPerLoad(lp))
                End If

                speed = CInt(values.ForwardSpeed(lp))
                ' End footage is normally rounded to one decimal place. Under Old_Math, any value
                ' with a fractional part is rounded to a whole number instead, so 12.46 becomes
                ' 12.5 normally and 12 under Old_Math.
                endFootage = CSng(Math.Round(CDec(values.ForwardEndfootage(lp)), 1))

                If CDec(values.ForwardEndfootage(lp)) - Math.Truncate(CDec(values.ForwardEndfootage(lp))) > 0 And Me.mMathType = TALMERA.MathType.Old_Math Then
                    endFootage = CSng(Math.Round(CDec(values.ForwardEndfootage(lp)), 0))
                End If

                mForward.Add(startBoard, stopBoard, loads, speed, endFootage, micsperload)

            Next

            ' Mirrors the forward loop for reverse lines, with the same blank-field defaults, the
            ' same microliter fallback and the same footage rounding.
            For lp As Integer = 0 To 14
                If values.ReverseSpeed(lp) = "" Then Exit For
                Dim reverseStart As Integer
                Dim reverseStop As Integer
                Dim reverseLoads As Integer
                Dim reverseMicsPerLoad As Integer
                Dim reverseSpeed As Integer
                Dim reverseEndFootage As Single

                If values.ReverseStartBoard(lp) = "" Then
                    reverseStart = 2
                Else
                    reverseStart = CInt(values.ReverseStartBoard(lp))
                End If

                If values.ReverseStartBoard(lp) = "" Or values.ReverseStopBoard(lp) = "" Then
                    reverseStop = 38
                Else
                    reverseStop = CInt(values.ReverseStopBoard(lp))
                End If

                If values.ReverseLoads(lp) = "" Then
                    reverseLoads = 0
                Else
                    reverseLoads = CInt(values.ReverseLoads(lp))
                End If

                If values.ReverseMicsPerLoad(lp) = "0" Then
                    reverseMicsPerLoad = CInt(My.Settings.DefaultMicroliters)
                Else
                    reverseMicsPerLoad = CInt(values.ReverseMicsPerLoad(lp))
                End If

                reverseSpeed = CInt(values.ReverseSpeed(lp))
                reverseEndFootage = CSng(Math.Round(CDec(values.ReverseEndfootage(lp)), 1))

                If CDec(values.ReverseEndfootage(lp)) - Math.Truncate(CDec(values.ReverseEndfootage(lp))) > 0 And Me.mMathType = TALMERA.MathType.Old_Math Then
                    reverseEndFootage = CSng(Math.Round(CDec(values.ReverseEndfootage(lp)), 0))
                End If

                mReverse.Add(reverseStart, reverseStop, reverseLoads, reverseSpeed, reverseEndFootage, reverseMicsPerLoad)

            Next


            ' Copies the eleven point values through the default indexer of the file values
            ' object.
            For lp As Integer = 0 To 10
                mPoints(lp) = values(lp)
            Next

            mDistanceToEndOfLane = values.DistanceToEndOfLane
            mNoOilNearFouline = values.NoOilNearFouline

            mStartOil = values.StartOil
            mStartCleaner = values.StartCleaner
            mDropSqueegee = values.DropSqueegee
            mDropDuster = values.DropDuster

            mOpen1 = values.Open1
            mLastCleanerSquirt = values.LastCleanerSquirt
            mLiftDuster = values.LiftDuster
            mStopDuster = values.StopDuster
            mCleaningDistance = values.CleaningDistance
            mBufferUpStopDelay = values.BufferUpStopDelay
            mAdvanceBufferDrop = values.AdvanceBufferDrop
            mVacuumOnLocation = values.VacuumOnLocation
            mBackEndStripSpeedAdjustment = values.BackEndStripSpeedAdjustment
            mOpen4 = values.Open4
            mOpen5 = values.Open5
            mDropBrushInReverse = values.DropBrushInReverse
        Catch exp As Exception

            ' Any failure during reading shows the original message, clears mOpening and throws a
            ' generic exception. In that case the file path is not recorded and none of the
            ' opening events is raised.
            MsgBox(exp.Message)

            mOpening = False

            Throw New Exception("Error Loading Pattern")
        End Try


        mFilePath = path
        mOpening = False
        ' Listeners receive events in a fixed order: settings first, then each forward line and
        ' each reverse line, then PatternOpened. This order lets a listener refresh its fields
        ' before it adds rows.
        RaiseEvent PatternSettings()

        For lp As Integer = 0 To mForward.Count - 1

            RaiseEvent PatternOpenLines(Direction.Forward, lp, mForward(lp).StartText, mForward(lp).StopText, mForward(lp).Loads, mForward(lp).Speed, mForward(lp).MicsPerLoad)

        Next

        For lp As Integer = 0 To mReverse.Count - 1

            RaiseEvent PatternOpenLines(Direction.Reverse, lp, mReverse(lp).StartText, mReverse(lp).StopText, mReverse(lp).Loads, mReverse(lp).Speed, mReverse(lp).MicsPerLoad)

        Next

        ' The file is read a second time by PatternUtils, only to detect feature flags for the
        ' optional message.
        pattern = New Global.PelreLia.PatternUtils()
        pattern.LoadPattern(path)

        ' The message appears only when showFeatures is True and at least one of the four features
        ' is present. It lists one bullet per feature present, followed by a closing note.
        If (pattern.IsDualTank Or pattern.IsMultiMics Or _
            pattern.IsReverseDropBrush Or pattern.IsVariableBuff) And showFeatures Then
            message = message & pattern.PatternName & " utilizes:" & vbCrLf & vbCrLf

            If pattern.IsMultiMics Then
                message = message & " -" & "Variable microliter streams." & vbCrLf

            End If

            If pattern.IsVariableBuff Then
                message = message & " -" & "Variable buffer speeds." & vbCrLf

            End If

            If pattern.IsDualTank Then
                message = message & " -" & "Dual conditioning tanks." & vbCrLf

            End If

            If pattern.IsReverseDropBrush Then
                message = message & " -" & "Reverse drop brush." & vbCrLf

            End If

            message = message & vbCrLf
            message = message & "Pattern adjustments may be required."
            MsgBox(message)

        End If

        ' Raised whether or not the feature message was shown.
        RaiseEvent PatternOpened()

    End Sub
    ''' <summary>
    ''' Shared between the load and reload methods and the four relay handlers below; while it is
    ''' True, FieldChanged and ItemRemoved are not forwarded.
    ''' </summary>
    Private mOpening As Boolean
    Private mCustomerId As Long
    Private mIsDesign As Boolean
    Private mMicsPerLoad As Integer

    ''' <summary>
    ''' Replays the same event sequence as a file load, using the lines already in memory, without
    ''' reading or changing any values.
    ''' </summary>
    Public Sub Reload()
        mOpening = True

        RaiseEvent PatternSettings()

        For lp As Integer = 0 To mForward.Count - 1
            RaiseEvent PatternOpenLines(Direction.Forward, lp, mForward(lp).StartText, mForward(lp).StopText, mForward(lp).Loads, mForward(lp).Speed, mForward(lp).MicsPerLoad)
        Next
        For lp As Integer = 0 To mReverse.Count - 1
            RaiseEvent PatternOpenLines(Direction.Reverse, lp, mReverse(lp).StartText, mReverse(lp).StopText, mReverse(lp).Loads, mReverse(lp).Speed, mReverse(lp).MicsPerLoad)
        Next

        mOpening = False
        RaiseEvent PatternOpened()

    End Sub


    ''' <summary>
    ''' Each board 1–38 accumulates FVPB × Loads from every line covering it, in both directions,
    ''' and both directions are weighted by FVPB. The ratio is the board-20 total divided by the
    ''' board-2 total, rounded to two decimals; if the board-38 ratio is larger, that value is used
    ''' instead. For example, with FVPB 10, one line over boards 2–38 with 5 loads and another over
    ''' boards 10–30 with 3 loads, board 20 gets 80, boards 2 and 38 get 50, and the result is 1.6.
    ''' </summary>
    Public Function GetRatio() As Single
        Dim forwards(39) As Single
        Dim reverses(39) As Single
        Dim spaces(39) As Single
        Dim tempStrings(39) As String
        Dim ret As Single

        For lp As Integer = 1 To 39
            spaces(lp) = lp
        Next
        Dim item As LoadScreen
        For Each item In Me.Forwards
            If item.Loads <> 0 Then
                For lp As Integer = item.Start To item.Stop
                    forwards(lp) += FVPB * item.Loads
                Next
            End If
        Next
        For Each item In Me.Reverses
            If item.Loads <> 0 Then
                For lp As Integer = item.Start To item.Stop
                    reverses(lp) += FVPB * item.Loads
                Next
            End If
        Next

        Dim aveForward As Single = forwards(20) + reverses(20)

        ret = FormatNumber((aveForward / (forwards(2) + reverses(2))), 2)

        If CDbl(FormatNumber((aveForward / (forwards(38) + reverses(38))), 2)) > ret Then
            ret = FormatNumber((aveForward / (forwards(38) + reverses(38))), 2)
        End If
        Return ret

    End Function
    ''' <summary>
    ''' Returns a 2×n array with one column per forward line that has loads and covers the board.
    ''' Row 0 holds EndFootage and row 1 holds the absolute FeetTravel. When no line matches, the
    ''' result is still a single column of zeros.
    ''' </summary>
    Public Function GetForwardArea(ByVal board As Integer) As Single(,)
        Dim ret(1, 0) As Single
        Dim lp As Integer
        Dim idx As Integer

        For lp = 0 To mForward.Count - 1
            If Forwards(lp).Loads <> 0 And board >= Forwards(lp).Start And board <= Forwards(lp).Stop Then
                ReDim Preserve ret(1, idx)
                ret(0, idx) = Forwards(lp).EndFootage
                ret(1, idx) = Math.Abs(Forwards(lp).FeetTravel)
                idx = idx + 1
            End If
        Next

        Return ret

    End Function
    ''' <summary>
    ''' Same shape as GetForwardArea, but row 0 holds the reverse line's StartFootage.
    ''' </summary>
    Public Function GetReverseArea(ByVal board As Integer) As Single(,)
        Dim ret(1, 0) As Single
        Dim lp As Integer
        Dim idx As Integer

        For lp = 0 To mReverse.Count - 1
            If Reverses(lp).Loads <> 0 And board >= Reverses(lp).Start And board <= Reverses(lp).Stop Then
                ReDim Preserve ret(1, idx)
                ret(0, idx) = Reverses(lp).StartFootage
                ret(1, idx) = Math.Abs(Reverses(lp).FeetTravel)
                idx = idx + 1
            End If
        Next

        Return ret
    End Function
    ''' <summary>
    ''' Treats each column as a span from its row-0 footage down by its row-1 length, and adds one
    ''' column for every overlapping forward/reverse pair. The new column starts at the lower of the
    ''' two tops and runs down to the higher of the two bottoms. For example, forward (30, 20) spans
    ''' 30→10 and reverse (25, 10) spans 25→15, giving (25, 10). With no overlaps, the single zero
    ''' column is returned.
    ''' </summary>
    Public Function GetCombinedArea(ByVal board As Integer) As Single(,)
        Dim forwards(,) As Single = GetForwardArea(board)
        Dim reverses(,) As Single = GetReverseArea(board)
        Dim ret(1, 0) As Single
        Dim fS As Single
        Dim fE As Single
        Dim rS As Single
        Dim rE As Single
        Dim lp As Integer
        Dim idx As Integer

        ' Loop through the Forwards
        For lp = 0 To forwards.GetUpperBound(1)
            fS = forwards(0, lp)
            fE = forwards(0, lp) - forwards(1, lp)
            ' Tried the Reverses against the Forwards.  For any overlap, add the 
            ' Reverse.

            For rlp As Integer = 0 To reverses.GetUpperBound(1)
                rS = reverses(0, rlp)
                rE = reverses(0, rlp) - reverses(1, rlp)

                ' Check for any overlap
                If Not ((fS > rS And fE > rS) Or (rS > fS And rE > fS)) Then
                    ' Add the Reverse
                    If fS >= rS Then
                        ReDim Preserve ret(1, idx)
                        ret(0, idx) = rS
                        If fE <= rE Then
                            ret(1, idx) = rS - rE
                        Else
                            ret(1, idx) = rS - fE
                        End If
                        idx = idx + 1
                    Else
                        ReDim Preserve ret(1, idx)
                        ret(0, idx) = fS
                        If fE <= rE Then
                            ret(1, idx) = fS - rE
                        Else
                            ret(1, idx) = fS - fE
                        End If
                        idx = idx + 1
                    End If
                End If

            Next
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Adds 1 when a loaded forward line covers this board and the position feet satisfies
    ''' StartFootage ≤ feet &lt; rounded-up EndFootage. It adds 2 when a loaded reverse line covers
    ''' this board and its rounded StartFootage is at least feet. For example, a point under both a
    ''' forward and a reverse line returns 3.
    ''' </summary>
    Public Function GetGraph(ByVal board As Integer, ByVal feet As Integer) As Integer
        ' 0 None, 1 Forward, 2 Reverse, 3 Combined
        Dim ret As Integer
        Dim lp As Integer

        For lp = 0 To mForward.Count - 1
            If Forwards(lp).Loads <> 0 And Forwards(lp).StartFootage <= feet And _
                common.RoundUp(Forwards(lp).EndFootage) > feet Then
                If board >= Forwards(lp).Start And board <= Forwards(lp).Stop Then
                    ret += 1
                    Exit For
                Else
                    ' When the footage matches but the board does not, Continue skips the
                    ' early-exit check below and moves straight to the next line.
                    Continue For
                End If
            End If
            ' The forward scan stops at the first line that starts beyond feet, so later lines are
            ' never checked.
            If Forwards(lp).StartFootage > feet Then Exit For
        Next

        ' Check Reverses
        For lp = 0 To mReverse.Count - 1
            If Reverses(lp).Loads <> 0 And Math.Round(Reverses(lp).StartFootage) >= feet Then
                If board >= Reverses(lp).Start And board <= Reverses(lp).Stop Then
                    ret += 2
                    Exit For
                Else
                    Continue For
                End If
            End If
            ' The reverse scan stops at the first line whose rounded EndFootage is below feet.
            If Math.Round(Reverses(lp).EndFootage) < feet Then Exit For
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Only forwards the event outside a load or reload, adding Forward as the direction.
    ''' </summary>
    Private Sub mForward_FieldChanged(ByVal index As Integer, ByVal errors As String, ByVal lockStop As Boolean, ByVal lockLoads As Boolean, ByVal lockSpeeds As Boolean, ByVal lockFootage As Boolean, ByVal NextLine As Boolean) Handles mForward.FieldChanged
        If mOpening = False Then
            RaiseEvent FieldChanged(Direction.Forward, index, errors, lockStop, lockLoads, lockSpeeds, lockFootage, NextLine)
        End If
    End Sub

    Private Sub mForward_ItemRemoved(ByVal index As Integer) Handles mForward.ItemRemoved
        If mOpening = False Then
            RaiseEvent ItemRemoved(Direction.Forward, index)
        End If
    End Sub

    Private Sub mReverse_FieldChanged(ByVal index As Integer, ByVal errors As String, ByVal lockStop As Boolean, ByVal lockLoads As Boolean, ByVal lockSpeeds As Boolean, ByVal lockFootage As Boolean, ByVal NextLine As Boolean) Handles mReverse.FieldChanged
        If mOpening = False Then
            RaiseEvent FieldChanged(Direction.Reverse, index, errors, lockStop, lockLoads, lockSpeeds, lockFootage, NextLine)
        End If
    End Sub

    Private Sub mReverse_ItemRemoved(ByVal index As Integer) Handles mReverse.ItemRemoved
        If mOpening = False Then
            RaiseEvent ItemRemoved(Direction.Reverse, index)
        End If
    End Sub

    ''' <summary>
    ''' Returns every problem found, joined with line feeds; an empty string means none were found.
    ''' The last forward line must end exactly at Travel and the last reverse line must end at 0.
    ''' When either list is empty, only the combined "incomplete" message is added.
    ''' </summary>
    Public Function Validate() As String
        Dim ret As String = ""

        If mPattern = "" Then
            ret = ret & "Pattern must have a name"
        End If
        If mForward.Count = 0 Or mReverse.Count = 0 Then
            If ret <> "" Then ret = ret & ControlChars.Lf
            ret = ret & "Loads are incomplete"
        Else
            If mForward(mForward.Count - 1).EndFootage <> mTravel Then
                If ret <> "" Then ret = ret & ControlChars.Lf
                ret = ret & "Forward loads are incomplete"
            End If

            If mReverse(mReverse.Count - 1).EndFootage <> 0 Then
                If ret <> "" Then ret = ret & ControlChars.Lf
                ret = ret & "Reverse loads are incomplete"
            End If
        End If

        ' A base pattern also needs all five description fields, since SaveAs builds the pattern
        ' name from them.
        If mIsBase And (mCRatio = "" Or mCSurface = "" Or mCMachine = "" Or _
                        mCConditioner = "" Or mCDistance = "") Then
            If ret <> "" Then ret = ret & ControlChars.Lf
            ret = ret & "Base pattern description incomplete"
        End If
        Return ret
    End Function

    ''' <summary>
    ''' LoadError is relayed even during loading, unlike FieldChanged and ItemRemoved, and it
    ''' carries no direction.
    ''' </summary>
    Private Sub mForward_LoadError(description As String, index As Integer, code As Integer) Handles mForward.LoadError
        RaiseEvent LoadError(description, index, code)
    End Sub

    Private Sub mReverse_LoadError(description As String, index As Integer, code As Integer) Handles mReverse.LoadError
        RaiseEvent LoadError(description, index, code)
    End Sub

#End Region

End Class

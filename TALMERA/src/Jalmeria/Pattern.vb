' Keeps one pattern's settings: many integer machine settings, two PatternLoadScreens collections
' for the forward and reverse passes, and an eleven-element Points array. It moves them to and
' from text files that hold one value per line at fixed slot positions. SaveAs writes 238 lines
' and SaveAsTC writes 256. OpenPattern parses 256 lines itself, while OpenPatternFromFile takes
' its values from a PatternValsFromFile object. Both open paths set mOpening while rebuilding the
' collections, so collection change events are not passed on, then raise PatternSettings, one
' PatternOpenLines per row and PatternOpened; Reload replays that sequence. The remaining
' functions read the two collections to give totals, a ratio, per-board footage ranges, a graph
' code and a validation message.
Imports TALMERA.Jalmeria
Imports System.IO
Imports PelreLia
Imports System.Linq

Namespace Jalmeria
Public Class Pattern
    ''' <summary>
    ''' Carries either a file path or a MathType, depending on which constructor built it; the
    ''' parameterless constructor leaves both at their defaults.
    ''' </summary>
    <Serializable()> Private Class Criteria
        Public Path As String
        Public MathType As MathType

        Public Sub New()
        End Sub

        Public Sub New(ByVal math As MathType)
            Me.MathType = math
        End Sub

        Public Sub New(ByVal filePath As String)
            Me.Path = filePath
        End Sub
    End Class
    ''' <summary>
    ''' Taken from My.Settings.MT in the public constructor; together with mModel it decides which
    ''' file slot holds StartCleaning, StartBrush or DropBrushInReverse when saving and opening.
    ''' </summary>
    Private mMachine As Machine
    Private mModel As MachineAndModel
    ''' <summary>
    ''' Declared WithEvents so the handlers at the end of the class follow whichever collection is
    ''' assigned; assigning a new collection rewires them automatically.
    ''' </summary>
    Private WithEvents mReverse As PatternLoadScreens
    Private WithEvents mForward As PatternLoadScreens
    Private mId As Long
    Private mIsBase As Boolean
    Private mBase As String
    Private mPattern As String
    Private mNotes As String
    Private mCleanOilBoth As Integer = 0
    ''' <summary>
    ''' These initializers apply to a new pattern. OpenPattern substitutes its own defaults for
    ''' blank or zero slots, and some differ from these: 716 instead of 727 here, 30 instead of 20,
    ''' 190 instead of 195 for DropSqueegee, and 50 instead of 550 for VacuumOnLocation.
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
    ''' mOpen1, mOpen4 and mOpen5 are written to slots 244, 253 and 254 by SaveAsTC and read back
    ''' from there; unlike most settings, a zero there is kept rather than replaced by a default.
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
    Private mFVPB As Integer
    Private mRVPB As Integer
    Private mTravel As Integer
    Private mRTravel As Integer
    Private mMathType As MathType

    Private mFilePath As String
    Private mLoading As Boolean
    Private mLaneMachine As MachineAndModel
    Private mFLastIndex As Integer
    Private mRLastIndex As Integer

    ''' <summary>
    ''' Stored in file slot 244; OpenPattern keeps a blank slot as 0.
    ''' </summary>
    Public Property Open1 As Integer
        Get
            Return mOpen1
        End Get
        Set(value As Integer)
            mOpen1 = value
        End Set
    End Property

    ''' <summary>
    ''' Stored in slot 248; a blank or zero slot opens as 716.
    ''' </summary>
    Public Property CleaningDistance As Integer
        Get
            Return mCleaningDistance
        End Get
        Set(value As Integer)
            mCleaningDistance = value
        End Set
    End Property

    ''' <summary>
    ''' Stored in slot 252; a blank or zero slot opens as 4552.
    ''' </summary>
    Public Property BackEndStripSpeedAdjustment As Integer
        Get
            Return mBackEndStripSpeedAdjustment
        End Get
        Set(value As Integer)
            mBackEndStripSpeedAdjustment = value
        End Set
    End Property

    Public Property Open4 As Integer
        Get
            Return mOpen4
        End Get
        Set(value As Integer)
            mOpen4 = value
        End Set
    End Property

    Public Property Open5 As Integer
        Get
            Return mOpen5
        End Get
        Set(value As Integer)
            mOpen5 = value
        End Set
    End Property

    ''' <summary>
    ''' Stored in slot 238 by SaveAsTC only; SaveAs files have no such slot, so OpenPattern gives
    ''' them 716.
    ''' </summary>
    Public Property DistanceToEndOfLane As Integer
        Get
            Return mDistanceToEndOfLane
        End Get
        Set(value As Integer)
            mDistanceToEndOfLane = value
        End Set
    End Property

    Public Property NoOilNearFouline As Integer
        Get
            Return mNoOilNearFouline
        End Get
        Set(value As Integer)
            mNoOilNearFouline = value
        End Set
    End Property

    Public Property StartOil As Integer
        Get
            Return mStartOil
        End Get
        Set(value As Integer)
            mStartOil = value
        End Set
    End Property

    Public Property StartCleaner As Integer
        Get
            Return mStartCleaner
        End Get
        Set(value As Integer)
            mStartCleaner = value
        End Set
    End Property

    Public Property DropSqueegee As Integer
        Get
            Return mDropSqueegee
        End Get
        Set(value As Integer)
            mDropSqueegee = value
        End Set
    End Property

    Public Property DropDuster As Integer
        Get
            Return mDropDuster
        End Get
        Set(value As Integer)
            mDropDuster = value
        End Set
    End Property

    Public Property LastCleanerSquirt As Integer
        Get
            Return mLastCleanerSquirt
        End Get
        Set(value As Integer)
            mLastCleanerSquirt = value
        End Set
    End Property

    Public Property LiftDuster As Integer
        Get
            Return mLiftDuster
        End Get
        Set(value As Integer)
            mLiftDuster = value
        End Set
    End Property

    Public Property StopDuster As Integer
        Get
            Return mStopDuster
        End Get
        Set(value As Integer)
            mStopDuster = value
        End Set
    End Property

    Public Property BufferUpStopDelay As Integer
        Get
            Return mBufferUpStopDelay
        End Get
        Set(value As Integer)
            mBufferUpStopDelay = value
        End Set
    End Property

    Public Property AdvanceBufferDrop As Integer
        Get
            Return mAdvanceBufferDrop
        End Get
        Set(value As Integer)
            mAdvanceBufferDrop = value
        End Set
    End Property

    ''' <summary>
    ''' Stored in slot 251; a blank or zero slot opens as 50, not the 550 initializer.
    ''' </summary>
    Public Property VacuumOnLocation As Integer
        Get
            Return mVacuumOnLocation
        End Get
        Set(value As Integer)
            mVacuumOnLocation = value
        End Set
    End Property

    ''' <summary>
    ''' Eleven values, indices 0 to 10, saved in slots 227 to 237; the default Points property
    ''' indexes it directly, so any other index throws IndexOutOfRangeException.
    ''' </summary>
    Private mPoints(10) As Decimal
    Default Public Property Points(ByVal index As Integer) As Decimal
        Get
            Return mPoints(index)
        End Get
        Set(ByVal value As Decimal)
            mPoints(index) = value
        End Set
    End Property

    Private mCustomerId As Long
    Public Property CustomerId() As Long
        Get
            Return mCustomerId
        End Get
        Set(ByVal value As Long)
            mCustomerId = value
        End Set
    End Property

    ''' <summary>
    ''' When IsBase is True, CRatio, CSurface, CMachine, CConditioner and CDistance are concatenated
    ''' in that order to replace the pattern name on save, and Validate requires all five to be
    ''' non-empty.
    ''' </summary>
    Private mCRatio As String
    Public Property CRatio() As String
        Get
            Return mCRatio
        End Get
        Set(ByVal value As String)
            mCRatio = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing for a Date is its minimum value; only the MathType constructor sets Created and
    ''' Updated, and neither open method changes them.
    ''' </summary>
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
        Set(ByVal value As String)
            mCSurface = value
        End Set
    End Property

    Private mCMachine As String
    Public Property CMachine() As String
        Get
            Return mCMachine
        End Get
        Set(ByVal value As String)
            mCMachine = value
        End Set
    End Property

    Private mCConditioner As String
    Public Property CConditioner() As String
        Get
            Return mCConditioner
        End Get
        Set(ByVal value As String)
            mCConditioner = value
        End Set
    End Property

    Private mCDistance As String
    Public Property CDistance() As String
        Get
            Return mCDistance
        End Get
        Set(ByVal value As String)
            mCDistance = value
        End Set
    End Property

    ''' <summary>
    ''' True while a file is being loaded or Reload is replaying rows; the collection event handlers
    ''' check it and do not pass FieldChanged or ItemRemoved on while it is set.
    ''' </summary>
    Private mOpening As Boolean
    Public Event LoadError(ByVal description As String, ByVal index As Integer, ByVal code As Integer)
    ''' <summary>
    ''' Forwarded from either collection with the Direction added, so one handler can serve both
    ''' passes.
    ''' </summary>
    Public Event FieldChanged(ByVal direction As Direction, ByVal index As Integer, ByVal errors As String, ByVal lockStop As Boolean _
                              , ByVal lockLoads As Boolean, ByVal lockSpeeds As Boolean, _
                              ByVal lockFootage As Boolean, ByVal NextLine As Boolean)

    Public Event ItemRemoved(ByVal direction As Direction, ByVal index As Integer)
    Public Event PatternSettings()
    ''' <summary>
    ''' Raised once per row after a load or Reload; loads and speed are passed as strings through
    ''' implicit conversion.
    ''' </summary>
    Public Event PatternOpenLines(ByVal direction As Direction, ByVal index As Integer, ByVal startBoard As String, ByVal stopBoard As String, ByVal loads As String, ByVal speed As String)
    Public Event PatternOpened()

    ''' <summary>The tab of GraphsC that a designer's graph menu opens.</summary>
    Public Enum GraphType
        LoadDistribution = 2
    End Enum

    Public Property IsBase() As Boolean
        Get
            Return mIsBase
        End Get
        Set(ByVal value As Boolean)
            mIsBase = value
        End Set
    End Property

    ''' <summary>
    ''' Fixed at construction; the open methods use it to decide whether fractional end footage is
    ''' rounded to one decimal or to a whole number.
    ''' </summary>
    Public ReadOnly Property MathType() As MathType
        Get
            Return mMathType
        End Get
    End Property

    Public Property LaneMachine() As MachineAndModel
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

    ''' <summary>
    ''' The getter clamps the stored value to mTravel; for example a stored 800 with Travel 700
    ''' returns 700. On a new pattern Travel is -1, so a stored 0 returns -1. The raw field, not
    ''' this clamped value, is what SaveAsTC writes to slot 255.
    ''' </summary>
    Public Property DropBrushInReverse() As Integer
        Get
            Dim result As Integer
            If mDropBrushInReverse > mTravel Then
                result = mTravel
            Else
                result = mDropBrushInReverse
            End If
            Return result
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
    ''' Unlike every other setter, this one trims the load rows at once through
    ''' CheckForwardsAndReverse, so lowering Travel can delete forward and reverse rows.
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

    ''' <summary>
    ''' Assigning a new collection here rebinds the WithEvents handlers to it; Reverses has no
    ''' setter and is replaced only by the open methods.
    ''' </summary>
    Public Property Forwards() As PatternLoadScreens
        Get
            Return mForward
        End Get
        Set(ByVal value As PatternLoadScreens)
            mForward = value
        End Set
    End Property

    Public ReadOnly Property Reverses() As PatternLoadScreens
        Get
            Return mReverse
        End Get
    End Property

    ''' <summary>
    ''' Adds each row's TotalOil for the chosen pass and divides by 1000; for example rows of 1200
    ''' and 800 give 2.0. Any direction other than Forward reads the reverse collection.
    ''' </summary>
    Public ReadOnly Property TotalOil(ByVal direction As Direction) As Single
        Get
            Dim screens As PatternLoadScreens
            If direction = Direction.Forward Then
                screens = mForward
            Else
                screens = mReverse
            End If
            Dim total As Single
            For i As Integer = 0 To screens.Count - 1
                total += screens(i).TotalOil
            Next
            Return total / 1000
        End Get
    End Property

    ''' <summary>
    ''' Same pass selection as TotalOil, but the sum of Crossed is returned without scaling.
    ''' </summary>
    Public ReadOnly Property TotalCrossed(ByVal direction As Direction) As Single
        Get
            Dim screens As PatternLoadScreens
            If direction = Direction.Forward Then
                screens = mForward
            Else
                screens = mReverse
            End If
            Dim total As Single
            For i As Integer = 0 To screens.Count - 1
                total += screens(i).Crossed
            Next
            Return total
        End Get
    End Property

    Private mPatternNotes As New PatternNotes
    Public ReadOnly Property PatterNotes() As PatternNotes
        Get
            Return mPatternNotes
        End Get
    End Property

    Private mIsDesign As Boolean

    ''' <summary>
    ''' Both values must be positive; a new pattern has -1 for each, so it returns False until they
    ''' are set.
    ''' </summary>
    Public ReadOnly Property AllowForward() As Boolean
        Get
            Return mTravel > 0 And FVPB > 0
        End Get
    End Property

    Public ReadOnly Property Path() As String
        Get
            Return mFilePath
        End Get
    End Property

    ''' <summary>
    ''' Writes a 238-line file. The layout is: 0 ID, 1 name, 2 notes, 3 CleanOilBoth, 4
    ''' SimultaneousSeparate, 5 a machine-dependent start value, 6 EndCleaning, 7-9 either the spray
    ''' or the buffer triplet, 10-13 FVPB, RVPB, Travel and RTravel. Forward rows use 14, 29, 44,
    ''' 59, 136, 151 and 166 as the bases for start, stop, loads, speed, end footage, start text and
    ''' stop text; reverse rows use 75, 90, 105, 120, 211, 181 and 196. Slots 227-237 hold Points.
    ''' </summary>
    Public Sub SaveAs(ByVal path As String, ByVal Machine As String)
        ' Every slot starts as an empty string, so unused row slots and slots 74, 135 and 226 are
        ' written as blank lines, which the open loops treat as the end of the rows.
        Dim items(237) As String
        Try
            For i As Integer = 0 To 237
                items(i) = ""
            Next
            ' The name is rebuilt here before slot 1 is filled, so a base pattern's stored name
            ' always reflects its five description strings after a save.
            If mIsBase = True Then
                mPattern = mCRatio & mCSurface & mCMachine & mCConditioner & mCDistance
            End If
            items(0) = mId.ToString
            items(1) = mPattern
            items(2) = mNotes
            items(3) = mCleanOilBoth.ToString
            items(4) = mSimultaneousSeparate.ToString
            ' The Case ranges match on the numeric order of the Machine and MachineAndModel enum
            ' values, so reordering those enums changes which models match. In the first machine
            ' case, a model outside both listed cases leaves slot 5 blank.
            Select Case mMachine
                Case TALMERA.Machine.Kustodian
                    Select Case mModel
                        Case MachineAndModel.Kustodian9DM To MachineAndModel.Walker
                            items(5) = mStartCleaning.ToString
                        Case MachineAndModel.Kustodian9D
                            items(5) = mStartBrush.ToString
                    End Select
                Case TALMERA.Machine.Phoenix To TALMERA.Machine.Phoenix_SModelB
                    items(5) = mStartCleaning.ToString
                Case Else
                    items(5) = mStartBrush.ToString
            End Select
            items(6) = mEndCleaning.ToString
            ' The Machine argument decides this, not mMachine. OpenPattern tells the two layouts
            ' apart by value: a slot 7 below 2 is read as the buffer triplet. For example,
            ' OilOnlyDust 1 reads back as buffer settings, while LastSpray 45 reads back as spray
            ' settings.
            If Machine = "PhoenixSModelB" Then
                items(7) = mLastSpray.ToString
                items(8) = mSprayOn.ToString
                items(9) = mSprayOff.ToString
            Else
                items(7) = mOilOnlyDust.ToString
                items(8) = mBuffMed.ToString
                items(9) = mBuffSlow.ToString
            End If
            items(10) = mFVPB.ToString
            items(11) = mRVPB.ToString
            items(12) = mTravel.ToString
            items(13) = mRTravel.ToString

            ' Each block has room for 15 rows per pass, matching the 15-row loops in the open
            ' methods.
            For i As Integer = 0 To mForward.Count - 1
                items(14 + i) = mForward(i).Start.ToString
                items(29 + i) = mForward(i).Stop.ToString
                items(44 + i) = mForward(i).Loads.ToString
                items(59 + i) = mForward(i).Speed.ToString
                items(136 + i) = mForward(i).EndFootage.ToString
                items(151 + i) = mForward(i).StartText
                items(166 + i) = mForward(i).StopText
            Next

            For i As Integer = 0 To mReverse.Count - 1
                items(75 + i) = mReverse(i).Start.ToString
                items(90 + i) = mReverse(i).Stop.ToString
                items(105 + i) = mReverse(i).Loads.ToString
                items(120 + i) = mReverse(i).Speed.ToString
                items(211 + i) = mReverse(i).EndFootage.ToString
                items(181 + i) = mReverse(i).StartText
                items(196 + i) = mReverse(i).StopText
            Next
            For i As Integer = 227 To 237
                items(i) = mPoints(i - 227)
            Next

            ' The path is recorded before writing, so Path already reports the new file even if
            ' the write below fails.
            mFilePath = path
            ' Open file for writing.
            Dim s As New StreamWriter(mFilePath, False)
            For i As Integer = 0 To 237
                ' Write a line to the file.
                s.WriteLine(items(i))
            Next
            s.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' For the forward rows, it walks back from the last row and removes each row whose start or
    ''' end footage is beyond mTravel, stopping at the first row that fits. For example, with Travel
    ''' 600, rows ending at 300, 500 and 650 lose only the 650 row. For the reverse rows, it removes
    ''' the first row starting at footage 0 and every row after it. Then, if the new last row ends
    ''' at 0 but still has loads, that row is removed too. Reverse trimming does not use mTravel and
    ''' runs only when mForward exists.
    ''' </summary>
    Public Sub CheckForwardsAndReverse()
        If Not IsNothing(mForward) Then
            For i As Integer = mForward.Count - 1 To 0 Step -1
                If mForward(i).EndFootage > mTravel Or mForward(i).StartFootage > mTravel Then
                    mForward.RemoveAt(i)
                Else
                    Exit For
                End If
            Next
            If Not IsNothing(mReverse) Then
                Dim item As Integer = -1
                For i As Integer = 0 To mReverse.Count - 1
                    If mReverse(i).StartFootage = 0 Then
                        item = i
                        Exit For
                    End If
                Next
                If item <> -1 Then
                    For i As Integer = mReverse.Count - 1 To item Step -1
                        mReverse.RemoveAt(i)
                    Next
                End If
                If mReverse.Count > 0 Then
                    If mReverse(mReverse.Count - 1).EndFootage = 0 And mReverse(mReverse.Count - 1).Loads <> 0 Then
                        mReverse.RemoveAt(mReverse.Count - 1)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the same first 238 slots as SaveAs, then 18 more settings in slots 238-255, for 256
    ''' lines in total, which is the count OpenPattern reads.
    ''' </summary>
    Public Sub SaveAsTC(ByVal path As String, ByVal Machine As String)
        Dim items(255) As String
        Try
            For i As Integer = 0 To 255
                items(i) = ""
            Next
            If mIsBase = True Then
                mPattern = mCRatio & mCSurface & mCMachine & mCConditioner & mCDistance
            End If
            items(0) = mId.ToString
            items(1) = mPattern
            items(2) = mNotes
            items(3) = mCleanOilBoth.ToString
            items(4) = mSimultaneousSeparate.ToString
            Select Case mMachine
                Case TALMERA.Machine.Kustodian
                    Select Case mModel
                        Case MachineAndModel.Kustodian9DM To MachineAndModel.Walker
                            items(5) = mStartCleaning.ToString
                        Case MachineAndModel.Kustodian9D
                            items(5) = mStartBrush.ToString
                    End Select
                Case TALMERA.Machine.Phoenix To TALMERA.Machine.Phoenix_SModelB
                    ' For the listed model ranges in this machine case, slot 5 stays blank and
                    ' DropBrushInReverse goes to slot 255, which matches where OpenPattern reads
                    ' it for those models.
                    Select Case mModel
                        Case MachineAndModel.HawkII To MachineAndModel.HawkIILT, MachineAndModel.HawkPR To MachineAndModel.Challenger, MachineAndModel.Diamond To MachineAndModel.KustomerSelectiveBuffing
                            items(255) = mDropBrushInReverse.ToString
                        Case Else
                            items(5) = mStartCleaning.ToString
                    End Select
                Case Else
                    items(5) = mStartBrush.ToString
            End Select
            items(6) = mEndCleaning.ToString
            If Machine = "PhoenixSModelB" Then
                items(7) = mLastSpray.ToString
                items(8) = mSprayOn.ToString
                items(9) = mSprayOff.ToString
            Else
                items(7) = mOilOnlyDust.ToString
                items(8) = mBuffMed.ToString
                items(9) = mBuffSlow.ToString
            End If
            items(10) = mFVPB.ToString
            items(11) = mRVPB.ToString
            items(12) = mTravel.ToString
            items(13) = mRTravel.ToString

            For i As Integer = 0 To mForward.Count - 1
                items(14 + i) = mForward(i).Start.ToString
                items(29 + i) = mForward(i).Stop.ToString
                items(44 + i) = mForward(i).Loads.ToString
                items(59 + i) = mForward(i).Speed.ToString
                items(136 + i) = mForward(i).EndFootage.ToString
                items(151 + i) = mForward(i).StartText
                items(166 + i) = mForward(i).StopText
            Next

            For i As Integer = 0 To mReverse.Count - 1
                items(75 + i) = mReverse(i).Start.ToString
                items(90 + i) = mReverse(i).Stop.ToString
                items(105 + i) = mReverse(i).Loads.ToString
                items(120 + i) = mReverse(i).Speed.ToString
                items(211 + i) = mReverse(i).EndFootage.ToString
                items(181 + i) = mReverse(i).StartText
                items(196 + i) = mReverse(i).StopText
            Next
            For i As Integer = 227 To 237
                items(i) = mPoints(i - 227)
            Next
            ' Slots 238-255 are the settings that OpenPattern replaces with defaults when blank or
            ' zero.
            items(238) = mDistanceToEndOfLane.ToString
            items(239) = mNoOilNearFouline.ToString
            items(240) = mStartOil.ToString
            items(241) = mStartCleaner.ToString
            items(242) = mDropSqueegee.ToString
            items(243) = mDropDuster.ToString
            items(244) = mOpen1.ToString
            items(245) = mLastCleanerSquirt.ToString
            items(246) = mLiftDuster.ToString
            items(247) = mStopDuster.ToString
            items(248) = mCleaningDistance.ToString
            items(249) = mBufferUpStopDelay.ToString
            items(250) = mAdvanceBufferDrop.ToString
            items(251) = mVacuumOnLocation.ToString
            items(252) = mBackEndStripSpeedAdjustment.ToString
            items(253) = mOpen4.ToString
            items(254) = mOpen5.ToString
            ' The raw field is written here, not the DropBrushInReverse getter, so a value larger
            ' than Travel is saved unclamped.
            items(255) = mDropBrushInReverse.ToString
            mFilePath = path
            ' Open file for writing.
            Dim s As New StreamWriter(mFilePath, False)
            For i As Integer = 0 To 255
                ' Write a line to the file.
                s.WriteLine(items(i))
            Next
            s.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Leaves the collections, mMachine and mModel unset; it can only be called from inside the
    ''' class.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Sets a new pattern's defaults. ID is -1, and FVPB, RVPB, Travel and RTravel are -1, so
    ''' AllowForward is False. Both load collections are created with this instance as their owner.
    ''' </summary>
    Public Sub New(ByVal math As MathType)
        mMathType = math
        mId = -1
        mCreated = Date.Now
        mUpdated = Date.Now
        Pattern = ""
        mNotes = ""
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

        mForward = New PatternLoadScreens(Direction.Forward, Me, common.Lang)
        mReverse = New PatternLoadScreens(Direction.Reverse, Me, common.Lang)
        ' mMachine and mModel both come from the same setting value read once here, so a later
        ' change to the setting does not affect an existing instance.
        mMachine = Machines.GetMachine(CInt(My.Settings.MT))
        mModel = CType(My.Settings.MT, MachineAndModel)
    End Sub

    ''' <summary>
    ''' Removes the file name returned by Dir from the executing assembly's location, leaving its
    ''' folder with a trailing separator; for example "...\bin\App.exe" gives "...\bin\".
    ''' OpenPattern appends an XML file name to this.
    ''' </summary>
    Private Function AppPath() As String
        Dim temp As String = System.Reflection.Assembly.GetExecutingAssembly.Location
        Dim FileName As String = Dir(temp, FileAttribute.Normal)
        Return System.IO.Path.GetFullPath(Left(temp, Len(temp) - Len(FileName)))
    End Function

    ''' <summary>
    ''' Reads exactly 256 lines, applies range checks and defaults, rebuilds both load collections,
    ''' may override settings from an XML file for two models, and then raises the loading events. A
    ''' file that fails to parse leaves the new, partly filled collections in place.
    ''' </summary>
    Public Sub OpenPattern(ByVal path As String)
        Dim mStuff(255) As String

        ' Set before the collections are replaced, so the events that Add raises while rows are
        ' loaded are not forwarded.
        mOpening = True
        mForward = New PatternLoadScreens(Direction.Forward, Me, common.Lang)
        mReverse = New PatternLoadScreens(Direction.Reverse, Me, common.Lang)

        For i As Integer = 0 To 255
            mStuff(i) = ""
        Next
        ' Opening and reading the file happen outside the Try below, so errors here reach the
        ' caller without the message box.
        Dim sr As New StreamReader(path)
        If sr Is Nothing = False Then
            Dim i As Integer = 0
            Do
                mStuff(i) = sr.ReadLine
                ' And binds tighter than Or. As a result, a blank line in slots 3-13 becomes "0",
                ' and every slot past the end of the file, where ReadLine returns Nothing, becomes
                ' "0". Other blank lines stay "", and the row loops rely on that to stop. A
                ' 238-line SaveAs file therefore gets "0" in slots 238-255.
                If mStuff(i) = "" And i < 14 And i > 2 Or IsNothing(mStuff(i)) = True Then
                    mStuff(i) = "0"
                End If
                i += 1
            Loop Until i = 256
            sr.Close()
        End If

        Try
            Me.mId = CInt(mStuff(0))
            Me.mPattern = mStuff(1)
            Me.mNotes = mStuff(2)

            ' String-to-Integer assignments like this rely on implicit conversion, so non-numeric
            ' text throws and is reported through the Catch below.
            mCleanOilBoth = mStuff(3)
            mSimultaneousSeparate = mStuff(4)
            Select Case mMachine
                Case Machine.Kustodian
                    Select Case mModel
                        Case MachineAndModel.Kustodian9DM To MachineAndModel.Walker
                            mStartCleaning = mStuff(5)
                        Case MachineAndModel.Kustodian9D
                            mStartBrush = mStuff(5)
                    End Select
                Case Machine.Phoenix To Machine.Phoenix_SModelB
                    Select Case mModel
                        Case MachineAndModel.HawkII To MachineAndModel.HawkIILT, MachineAndModel.HawkPR To MachineAndModel.Challenger, MachineAndModel.Diamond To MachineAndModel.KustomerSelectiveBuffing
                            ' For these models, a blank or zero slot 255 falls back to the Travel
                            ' slot 12; for example, a "0" in slot 255 with "700" in slot 12 gives
                            ' 700.
                            If mStuff(255) = "" Or mStuff(255) = "0" Then mStuff(255) = CStr(CInt(mStuff(12)))
                            mDropBrushInReverse = mStuff(255)
                        Case Else
                            mStartCleaning = mStuff(5)
                    End Select
                Case Else
                    mStartBrush = mStuff(5)
            End Select

            ' The string is compared numerically; a value outside 118 to 750 becomes 720. For
            ' example, "100" gives 720 and "730" is kept, and a blank slot, already turned to "0",
            ' gives 720.
            If mStuff(6) < 118 Or mStuff(6) > 750 Then mEndCleaning = 720 Else mEndCleaning = mStuff(6)
            ' A slot 7 value below 2 means the buffer triplet was saved. The buffer speeds are
            ' floored to 56 and 57 if below 1 and 2, and the spray values are reset. Otherwise
            ' slots 7-9 are taken as spray settings and the buffer values are reset.
            If CInt(mStuff(7)) < 2 Then
                mOilOnlyDust = mStuff(7)
                mBuffMed = mStuff(8)
                mBuffSlow = mStuff(9)
                If mBuffMed < 1 Then mBuffMed = 56
                If mBuffSlow < 2 Then mBuffSlow = 57
                mLastSpray = 45
                mSprayOn = 4
                mSprayOff = 30
            Else
                mLastSpray = mStuff(7)
                mSprayOn = mStuff(8)
                mSprayOff = mStuff(9)
                mOilOnlyDust = 1
                mBuffMed = 56
                mBuffSlow = 57
            End If
            ' Spray values are forced into range after either branch: LastSpray 20-57 else 45,
            ' SprayOn 3-15 else 7, SprayOff 20-45 else 25. The buffer branch's SprayOn of 4 is
            ' already in range and stays.
            If mLastSpray < 20 Or mLastSpray > 57 Then mLastSpray = 45
            If mSprayOn < 3 Or mSprayOn > 15 Then mSprayOn = 7
            If mSprayOff < 20 Or mSprayOff > 45 Then mSprayOff = 25
            mFVPB = mStuff(10)
            mRVPB = mStuff(11)
            mTravel = mStuff(12)
            mRTravel = mStuff(13)
            ' Slot i is a forward start; i+15 is its stop, i+30 its loads, i+45 its speed and
            ' i+122 its end footage, so row 0 reads slots 14, 29, 44, 59 and 136. The first blank
            ' speed slot ends the rows, and later rows are ignored.
            For i As Integer = 14 To 28
                Dim startBoard As Integer
                Dim stopBoard As Integer
                Dim loads As Integer
                Dim speed As Integer
                Dim footage As Single
                If mStuff(i + 45) = "" Then
                    Exit For
                End If

                ' A blank start gives boards 2 to 38 whatever the stop slot holds, and blank loads
                ' give 0.
                If mStuff(i) = "" Then startBoard = 2 Else startBoard = CInt(mStuff(i))
                ' When the start field is blank, boards default to 2 and 38; a blank stop field
                ' also gives 38.
                If mStuff(i) = "" Or mStuff(i + 15) = "" Then stopBoard = 38 Else stopBoard = CInt(mStuff(i + 15))
                If mStuff(i + 30) = "" Then loads = 0 Else loads = CInt(mStuff(i + 30))
                speed = CInt(mStuff(i + 45))
                ' End footage is rounded to one decimal, or to a whole number under Old_Math when
                ' it has any fractional part. For example, 123.46 gives 123.5, or 123 under
                ' Old_Math.
                footage = CSng(Decimal.Round(CDec(mStuff(i + 122)), 1))
                If CDec(mStuff(i + 122)) - Decimal.Truncate(CDec(mStuff(i + 122))) > 0 And mMathType = MathType.Old_Math Then footage = CSng(Decimal.Round(CDec(mStuff(i + 122)), 0))
                mForward.Add(startBoard, stopBoard, loads, speed, footage)
            Next
            ' Reverse rows use the same offsets, except that end footage is at i+136, so row 0
            ' reads slots 75, 90, 105, 120 and 211.
            For i As Integer = 75 To 89
                Dim startBoard As Integer
                Dim stopBoard As Integer
                Dim loads As Integer
                Dim speed As Integer
                Dim footage As Single
                If mStuff(i + 45) = "" Then
                    Exit For
                End If

                If mStuff(i) = "" Then startBoard = 2 Else startBoard = CInt(mStuff(i))
                If mStuff(i) = "" Or mStuff(i + 15) = "" Then stopBoard = 38 Else stopBoard = CInt(mStuff(i + 15))
                If mStuff(i + 30) = "" Then loads = 0 Else loads = CInt(mStuff(i + 30))
                speed = CInt(mStuff(i + 45))
                footage = CSng(Decimal.Round(CDec(mStuff(i + 136)), 1))
                If CDec(mStuff(i + 136)) - Decimal.Truncate(CDec(mStuff(i + 136))) > 0 And mMathType = MathType.Old_Math Then footage = CSng(Decimal.Round(CDec(mStuff(i + 136)), 0))
                mReverse.Add(startBoard, stopBoard, loads, speed, footage)
            Next
            ' A non-numeric point slot becomes 0 instead of failing the load.
            For i As Integer = 227 To 237
                If IsNumeric(mStuff(i)) Then
                    mPoints(i - 227) = mStuff(i)
                Else
                    mPoints(i - 227) = 0
                End If
            Next
            ' Each of slots 238-255 gets a default when blank, and another when it parses to zero.
            ' Because missing lines were already set to "0", files from SaveAs take the zero
            ' branch; for example slot 238 becomes 716.
            If mStuff(238) = "" Then mStuff(238) = 716
            If CInt(mStuff(238)) = 0 Then mDistanceToEndOfLane = 716 Else mDistanceToEndOfLane = mStuff(238)
            If mStuff(239) = "" Then mStuff(239) = 30
            If CInt(mStuff(239)) = 0 Then mNoOilNearFouline = 30 Else mNoOilNearFouline = mStuff(239)
            If mStuff(240) = "" Then mStuff(240) = 135
            If CInt(mStuff(240)) = 0 Then mStartOil = 135 Else mStartOil = mStuff(240)
            If mStuff(241) = "" Then mStuff(241) = 200
            If CInt(mStuff(241)) = 0 Then mStartCleaner = 200 Else mStartCleaner = mStuff(241)
            If mStuff(242) = "" Then mStuff(242) = 190
            If CInt(mStuff(242)) = 0 Then mDropSqueegee = 190 Else mDropSqueegee = mStuff(242)
            If mStuff(243) = "" Then mStuff(243) = 190
            If CInt(mStuff(243)) = 0 Then mDropDuster = 190 Else mDropDuster = mStuff(243)
            If mStuff(244) = "" Then mStuff(244) = 0
            mOpen1 = mStuff(244)
            If mStuff(245) = "" Then mStuff(245) = 50
            If CInt(mStuff(245)) = 0 Then mLastCleanerSquirt = 50 Else mLastCleanerSquirt = mStuff(245)
            If mStuff(246) = "" Then mStuff(246) = 0
            If CInt(mStuff(246)) = 0 Then mLiftDuster = 0 Else mLiftDuster = mStuff(246)
            If mStuff(247) = "" Then mStuff(247) = 12
            If CInt(mStuff(247)) = 0 Then mStopDuster = 12 Else mStopDuster = mStuff(247)
            If mStuff(248) = "" Then mStuff(248) = 716
            If CInt(mStuff(248)) = 0 Then mCleaningDistance = 716 Else mCleaningDistance = mStuff(248)
            If mStuff(249) = "" Then mStuff(249) = 0
            If CInt(mStuff(249)) = 0 Then mBufferUpStopDelay = 0 Else mBufferUpStopDelay = mStuff(249)
            ' The default for AdvanceBufferDrop is the Travel value just read from slot 12, not a
            ' fixed number.
            If mStuff(250) = "" Then mStuff(250) = mTravel
            If CInt(mStuff(250)) = 0 Then mAdvanceBufferDrop = mTravel Else mAdvanceBufferDrop = mStuff(250)
            If mStuff(251) = "" Then mStuff(251) = 50
            If CInt(mStuff(251)) = 0 Then mVacuumOnLocation = 50 Else mVacuumOnLocation = mStuff(251)
            If mStuff(252) = "" Then mStuff(252) = 4552
            If CInt(mStuff(252)) = 0 Then mBackEndStripSpeedAdjustment = 4552 Else mBackEndStripSpeedAdjustment = mStuff(252)
            If mStuff(253) = "" Then mStuff(253) = 0
            mOpen4 = mStuff(253)
            If mStuff(254) = "" Then mStuff(254) = 0
            mOpen5 = mStuff(254)
            ' A blank or zero slot 255 falls back to Travel, so DropBrushInReverse is never left
            ' at 0 when Travel is non-zero.
            If mStuff(255) = "" Or mStuff(255) = "0" Then mStuff(255) = CStr(mTravel)
            mDropBrushInReverse = mStuff(255)
            ' For these two models, settings are replaced by column 3 of rows 3-15, 17 and 18 in
            ' the first table of an XML file in the application folder. Row 16 is not read, so
            ' AdvanceBufferDrop keeps the file value. A missing file or too few rows throws into
            ' the Catch.
            Select Case mModel
                Case MachineAndModel.Walker, MachineAndModel.Kustodian9DM
                    Dim ds As New DataSet
                    ds.ReadXml(AppPath() & "InitialNewWalkerPatternSettingsDMs.xml")
                    mCleanOilBoth = CInt(ds.Tables(0).Rows(3).Item(3))
                    mDistanceToEndOfLane = CInt(ds.Tables(0).Rows(4).Item(3))
                    mNoOilNearFouline = CInt(ds.Tables(0).Rows(5).Item(3))
                    mStartOil = CInt(ds.Tables(0).Rows(6).Item(3))
                    mStartCleaner = CInt(ds.Tables(0).Rows(7).Item(3))
                    mDropSqueegee = CInt(ds.Tables(0).Rows(8).Item(3))
                    mDropDuster = CInt(ds.Tables(0).Rows(9).Item(3))
                    mOpen1 = CInt(ds.Tables(0).Rows(10).Item(3))
                    mLastCleanerSquirt = CInt(ds.Tables(0).Rows(11).Item(3))
                    mLiftDuster = CInt(ds.Tables(0).Rows(12).Item(3))
                    mStopDuster = CInt(ds.Tables(0).Rows(13).Item(3))
                    mCleaningDistance = CInt(ds.Tables(0).Rows(14).Item(3))
                    mBufferUpStopDelay = CInt(ds.Tables(0).Rows(15).Item(3))
                    mVacuumOnLocation = CInt(ds.Tables(0).Rows(17).Item(3))
                    mBackEndStripSpeedAdjustment = CInt(ds.Tables(0).Rows(18).Item(3))
            End Select
        Catch ex As Exception
            MsgBox(ex.Message)
            mOpening = False
            Throw New Exception(ml_string(990, "Error Loading Pattern"))
        End Try
        ' mOpening is cleared before the events, so edits that handlers make while receiving the
        ' rows are forwarded normally.
        mFilePath = path
        mOpening = False
        RaiseEvent PatternSettings()
        For i As Integer = 0 To mForward.Count - 1
            RaiseEvent PatternOpenLines(Direction.Forward, i, mForward.Item(i).StartText, mForward.Item(i).StopText, mForward.Item(i).Loads, mForward.Item(i).Speed)
        Next
        For i As Integer = 0 To mReverse.Count - 1
            RaiseEvent PatternOpenLines(Direction.Reverse, i, mReverse.Item(i).StartText, mReverse.Item(i).StopText, mReverse.Item(i).Loads, mReverse.Item(i).Speed)
        Next
        RaiseEvent PatternOpened()
    End Sub

    ''' <summary>
    ''' Follows the same steps as OpenPattern, but takes already-read values from
    ''' PatternValsFromFile, built for the current machine and model. The slot defaults and the XML
    ''' override of OpenPattern are not applied here. The settings in slots 238-255 are copied as
    ''' given.
    ''' </summary>
    Public Sub OpenPatternFromFile(ByVal path As String, Optional ByVal showFeatures As Boolean = False)
        Dim features As String
        ' Built before mOpening is set and outside the Try, so a failure here reaches the caller
        ' directly.
        Dim fileValues As New PatternValsFromFile(path, mMachine, mModel)
        mOpening = True
        mForward = New PatternLoadScreens(Direction.Forward, Me, common.Lang)
        mReverse = New PatternLoadScreens(Direction.Reverse, Me, common.Lang)

        Try
            mId = fileValues.ID
            mPattern = fileValues.Pattern
            mNotes = fileValues.Notes

            mCleanOilBoth = fileValues.CleanOilBoth
            mSimultaneousSeparate = fileValues.SimultaneousSeparate
            Select Case mMachine
                Case Machine.Kustodian
                    Select Case mModel
                        Case MachineAndModel.Kustodian9DM To MachineAndModel.Walker
                            mStartCleaning = fileValues.StartCleaning
                        Case MachineAndModel.Kustodian9D
                            mStartBrush = fileValues.StartBrush
                    End Select
                Case Machine.Phoenix To Machine.Phoenix_SModelB
                    Select Case mModel
                        Case MachineAndModel.HawkII To MachineAndModel.HawkIILT, MachineAndModel.HawkPR To MachineAndModel.Challenger, MachineAndModel.Diamond To MachineAndModel.KustomerSelectiveBuffing
                            mDropBrushInReverse = fileValues.DropBrushInReverse
                        Case Else
                            mStartCleaning = fileValues.StartCleaning
                    End Select
                Case Else
                    mStartBrush = fileValues.StartBrush
            End Select

            ' Uses the same EndCleaning range and buffer/spray selection rules as OpenPattern, so
            ' files opened either way normalize identically.
            If fileValues.EndCleaning < 118 Or fileValues.EndCleaning > 750 Then mEndCleaning = 720 Else mEndCleaning = fileValues.EndCleaning
            If fileValues.OilOnlyDust < 2 Then
                mOilOnlyDust = fileValues.OilOnlyDust
                mBuffMed = fileValues.BuffMed
                mBuffSlow = fileValues.BuffSlow
                If mBuffMed < 1 Then mBuffMed = 56
                If mBuffSlow < 2 Then mBuffSlow = 57
                mLastSpray = 45
                mSprayOn = 4
                mSprayOff = 30
            Else
                mLastSpray = fileValues.LastSpray
                mSprayOn = fileValues.SprayOn
                mSprayOff = fileValues.SprayOff
                mOilOnlyDust = 1
                mBuffMed = 56
                mBuffSlow = 57
            End If
            If mLastSpray < 20 Or mLastSpray > 57 Then mLastSpray = 45
            If mSprayOn < 3 Or mSprayOn > 15 Then mSprayOn = 7
            If mSprayOff < 20 Or mSprayOff > 45 Then mSprayOff = 25
            mFVPB = fileValues.FVPB
            mRVPB = fileValues.RVPB
            mTravel = fileValues.Travel
            mRTravel = fileValues.RTravel
            For i As Integer = 0 To 14
                Dim startBoard As Integer
                Dim stopBoard As Integer
                Dim loads As Integer
                Dim speed As Integer
                Dim footage As Single

                ' Up to 15 rows per pass are read; the first blank speed ends the rows.
                If fileValues.ForwardSpeed(i) = "" Then
                    Exit For
                End If
                If fileValues.ForwardStartBoard(i) = "" Then startBoard = 2 Else startBoard = CInt(fileValues.ForwardStartBoard(i))
                If fileValues.ForwardStartBoard(i) = "" Or fileValues.ForwardStopBoard(i) = "" Then stopBoard = 38 Else stopBoard = CInt(fileValues.ForwardStopBoard(i))
                If fileValues.ForwardLoads(i) = "" Then loads = 0 Else loads = CInt(fileValues.ForwardLoads(i))
                speed = fileValues.ForwardSpeed(i)
                footage = CSng(Decimal.Round(CDec(fileValues.ForwardEndfootage(i)), 1))
                If CDec(fileValues.ForwardEndfootage(i)) - Decimal.Truncate(CDec(fileValues.ForwardEndfootage(i))) > 0 And mMathType = MathType.Old_Math Then footage = CSng(Decimal.Round(CDec(fileValues.ForwardEndfootage(i)), 0))
                mForward.Add(startBoard, stopBoard, loads, speed, footage)
            Next
            For i As Integer = 0 To 14
                Dim startBoard As Integer
                Dim stopBoard As Integer
                Dim loads As Integer
                Dim speed As Integer
                Dim footage As Single

                If fileValues.ReverseSpeed(i) = "" Then
                    Exit For
                End If
                If fileValues.ReverseStartBoard(i) = "" Then startBoard = 2 Else startBoard = CInt(fileValues.ReverseStartBoard(i))
                If fileValues.ReverseStartBoard(i) = "" Or fileValues.ReverseStopBoard(i) = "" Then stopBoard = 38 Else stopBoard = CInt(fileValues.ReverseStopBoard(i))
                If fileValues.ReverseLoads(i) = "" Then loads = 0 Else loads = CInt(fileValues.ReverseLoads(i))
                speed = fileValues.ReverseSpeed(i)
                footage = CSng(Decimal.Round(CDec(fileValues.ReverseEndfootage(i)), 1))
                If CDec(fileValues.ReverseEndfootage(i)) - Decimal.Truncate(CDec(fileValues.ReverseEndfootage(i))) > 0 And mMathType = MathType.Old_Math Then footage = CSng(Decimal.Round(CDec(fileValues.ReverseEndfootage(i)), 0))
                mReverse.Add(startBoard, stopBoard, loads, speed, footage)
            Next

            For i As Integer = 0 To mForward.Count - 1
                Console.WriteLine(mForward(i).Start)
            Next

            ' Uses the default indexer of fileValues for the eleven points.
            For i As Integer = 0 To 10
                mPoints(i) = fileValues(i)
            Next
            mDistanceToEndOfLane = fileValues.DistanceToEndOfLane
            mNoOilNearFouline = fileValues.NoOilNearFouline
            mStartOil = fileValues.StartOil
            mStartCleaner = fileValues.StartCleaner
            mDropSqueegee = fileValues.DropSqueegee
            mDropDuster = fileValues.DropDuster
            mOpen1 = fileValues.Open1
            mLastCleanerSquirt = fileValues.LastCleanerSquirt
            mLiftDuster = fileValues.LiftDuster
            mStopDuster = fileValues.StopDuster
            mCleaningDistance = fileValues.CleaningDistance
            mBufferUpStopDelay = fileValues.BufferUpStopDelay
            mAdvanceBufferDrop = fileValues.AdvanceBufferDrop
            mVacuumOnLocation = fileValues.VacuumOnLocation
            mBackEndStripSpeedAdjustment = fileValues.BackEndStripSpeedAdjustment
            mOpen4 = fileValues.Open4
            mOpen5 = fileValues.Open5
            mDropBrushInReverse = fileValues.DropBrushInReverse
        Catch ex As Exception
            MsgBox(ex.Message)
            mOpening = False
            Throw New Exception(ml_string(990, "Error Loading Pattern"))
        End Try
        mFilePath = path
        mOpening = False
        RaiseEvent PatternSettings()
        For i As Integer = 0 To mForward.Count - 1
            RaiseEvent PatternOpenLines(Direction.Forward, i, mForward.Item(i).StartText, mForward.Item(i).StopText, mForward.Item(i).Loads, mForward.Item(i).Speed)
        Next
        For i As Integer = 0 To mReverse.Count - 1
            RaiseEvent PatternOpenLines(Direction.Reverse, i, mReverse.Item(i).StartText, mReverse.Item(i).StopText, mReverse.Item(i).Loads, mReverse.Item(i).Speed)
        Next

        ' The file is loaded again by PatternUtils whether or not showFeatures is set. Only when
        ' showFeatures is True and at least one of the four flags is set is text built, naming the
        ' pattern and each flagged feature.
        Dim pu As New PatternUtils
        pu.LoadPattern(path)
        If (pu.IsDualTank Or pu.IsMultiMics Or pu.IsReverseDropBrush Or pu.IsVariableBuff) And showFeatures Then
            features += pu.PatternName + " utilizes:" & vbCrLf & vbCrLf
            If (pu.IsMultiMics) Then
                features += " -Variable microliter streams." & vbCrLf
            End If
            If (pu.IsVariableBuff) Then
                features += " -Variable buffer speeds." & vbCrLf
            End If
            If (pu.IsDualTank) Then
                features += " -Dual conditioning tanks." & vbCrLf
            End If
            If (pu.IsReverseDropBrush) Then
                features += " -Reverse drop brush." & vbCrLf
            End If
            features += vbCrLf
            features += "Pattern adjustments may be required."
        End If
        RaiseEvent PatternOpened()
    End Sub

    ''' <summary>
    ''' Replays the load events for the current rows without reading a file. Unlike the open
    ''' methods, mOpening stays True while PatternSettings and the row events are raised, so
    ''' collection changes made by handlers during the replay are not forwarded.
    ''' </summary>
    Public Sub Reload()
        mOpening = True
        RaiseEvent PatternSettings()
        For i As Integer = 0 To mForward.Count - 1
            RaiseEvent PatternOpenLines(Direction.Forward, i, mForward.Item(i).StartText, mForward.Item(i).StopText, mForward.Item(i).Loads, mForward.Item(i).Speed)
        Next
        For i As Integer = 0 To mReverse.Count - 1
            RaiseEvent PatternOpenLines(Direction.Reverse, i, mReverse.Item(i).StartText, mReverse.Item(i).StopText, mReverse.Item(i).Loads, mReverse.Item(i).Speed)
        Next
        mOpening = False
        RaiseEvent PatternOpened()
    End Sub

    ''' <summary>
    ''' For every row with non-zero loads, FVPB times loads is added to each board from Start to
    ''' Stop, in per-board arrays for boards 0 to 39. The result is the board 20 total divided by
    ''' the board 2 total, or by the board 38 total if that quotient is larger, rounded to two
    ''' decimals. For example, totals of 300, 100 and 150 give 3.00 against 2.00, so 3. A board
    ''' outside 0 to 39 throws.
    ''' </summary>
    Public Function GetRatio() As Single
        Dim combined(39) As Single
        Dim forwardTotals(39) As Single
        Dim reverseTotals(39) As Single
        Dim loads(39) As String
        Dim ret As Single
        For i As Integer = 1 To 39
            combined(i) = i
        Next

        For Each l As LoadScreen In Forwards
            If l.Loads <> 0 Then
                For i As Integer = l.Start To l.Stop
                    forwardTotals(i) += FVPB * l.Loads
                Next
            End If
        Next

        For Each l As LoadScreen In Reverses
            If l.Loads <> 0 Then
                For i As Integer = l.Start To l.Stop
                    reverseTotals(i) += FVPB * l.Loads
                Next
            End If
        Next
        Dim temp As Single = (forwardTotals(20) + reverseTotals(20))
        ret = FormatNumber(temp / (forwardTotals(2) + reverseTotals(2)), 2)
        If CDbl(FormatNumber(temp / (forwardTotals(38) + reverseTotals(38)), 2)) > ret Then ret = FormatNumber(temp / (forwardTotals(38) + reverseTotals(38)), 2)
        Return ret
    End Function

    ''' <summary>
    ''' Returns a 2-by-n array. Row 0 holds the rounded start footage and row 1 the rounded end
    ''' footage of each loaded forward row whose boards include the given board; for example, 0 to
    ''' 12.6 becomes (0, 13). When no row matches, a single column of zeros is returned.
    ''' </summary>
    Public Function GetForwardArea(ByVal board As Integer) As Single(,)
        Dim arr(1, 0) As Single
        Dim cntr As Integer = 0
        For i As Integer = 0 To mForward.Count - 1
            If Forwards(i).Loads <> 0 And board >= Forwards(i).Start And board <= Forwards(i).Stop Then
                ReDim Preserve arr(1, cntr)
                arr(0, cntr) = Math.Round(Forwards(i).StartFootage)
                arr(1, cntr) = Math.Round(Forwards(i).EndFootage)
                cntr += 1
            End If
        Next
        Return arr
    End Function

    ''' <summary>
    ''' Same as GetForwardArea for reverse rows, except that the absolute value of the end footage
    ''' is stored, so negative end footage is returned as positive.
    ''' </summary>
    Public Function GetReverseArea(ByVal board As Integer) As Single(,)
        Dim arr(1, 0) As Single
        Dim cntr As Integer = 0
        For i As Integer = 0 To mReverse.Count - 1
            If Reverses(i).Loads <> 0 And board >= Reverses(i).Start And board <= Reverses(i).Stop Then
                ReDim Preserve arr(1, cntr)
                arr(0, cntr) = Math.Round(Reverses(i).StartFootage)
                arr(1, cntr) = Math.Round(Math.Abs(Reverses(i).EndFootage))
                cntr += 1
            End If
        Next
        Return arr
    End Function

    ''' <summary>
    ''' Compares every forward range with every reverse range for the board, using a as the forward
    ''' start, b as start minus end, c as the reverse start and d as the same difference. For
    ''' example, forward (400, 700) and reverse (500, 100) give a=400, b=-300, c=500, d=400. Neither
    ''' skip test holds and a&lt;c, so (400, 400) is added. Empty inputs arrive as zero columns, so
    ''' the loops still run once.
    ''' </summary>
    Public Function GetCombinedArea(ByVal board As Integer) As Single(,)
        Dim forwArr(1, 0) As Single
        Dim revsArr(1, 0) As Single
        forwArr = GetForwardArea(board)
        revsArr = GetReverseArea(board)
        Dim newArr(1, 0) As Single
        Dim cntr As Integer = 0
        Dim a, c, b, d As Single
        For i As Integer = 0 To forwArr.GetUpperBound(1)
            a = forwArr(0, i)
            b = forwArr(0, i) - forwArr(1, i)
            For j As Integer = 0 To revsArr.GetUpperBound(1)
                c = revsArr(0, j)
                d = revsArr(0, j) - revsArr(1, j)

                ' And binds tighter than Or, so a pair is skipped when both a and b exceed c, or
                ' when both c and d exceed a.
                If a > c And b > c Or c > a And d > a Then
                    Continue For
                Else
                    If a >= c Then
                        ReDim Preserve newArr(1, cntr)
                        newArr(0, cntr) = c
                        If b <= d Then
                            newArr(1, cntr) = c - d
                        Else
                            newArr(1, cntr) = c - b
                        End If
                        cntr += 1
                    Else
                        ReDim Preserve newArr(1, cntr)
                        newArr(0, cntr) = a
                        If b <= d Then
                            newArr(1, cntr) = d
                        Else
                            newArr(1, cntr) = b
                        End If
                        cntr += 1
                    End If
                End If
            Next
        Next
        Return newArr
    End Function

    ''' <summary>
    ''' Returns 0 to 3: 1 is added when a loaded forward row covers the board at this footage and 2
    ''' when a loaded reverse row does. For example, at feet 100, a forward row from 0 to 150 over
    ''' boards 2-38 and a reverse row starting at 700 over boards 5-35 give 3 for board 10. Each
    ''' scan stops early on footage, so rows are assumed ordered along their pass.
    ''' </summary>
    Public Function GetGraph(ByVal board As Integer, ByVal feet As Integer) As Integer
        Dim load As Integer
        For i As Integer = 0 To mForward.Count - 1
            ' A forward row counts when it starts at or before feet and its rounded-up end is past
            ' feet; the first such row whose boards include the board ends the scan.
            If Forwards(i).Loads <> 0 And Forwards(i).StartFootage <= feet And
        common.RoundUp(Forwards(i).EndFootage) > feet Then
                If board >= Forwards(i).Start And board <= Forwards(i).Stop Then
                    load += 1
                    Exit For
                Else
                    Continue For
                End If
            Else
                If Forwards(i).StartFootage > feet Then
                    Exit For
                End If
            End If
        Next

        For i As Integer = 0 To mReverse.Count - 1
            ' A reverse row counts when its rounded start is at or beyond feet; the scan stops at
            ' the first unmatched row whose rounded end is below feet.
            If Reverses(i).Loads <> 0 And System.Math.Round(Reverses(i).StartFootage) >= feet Then
                If board >= Reverses(i).Start And board <= Reverses(i).Stop Then
                    load += 2
                    Exit For
                Else
                    Continue For
                End If
            Else
                If System.Math.Round(Reverses(i).EndFootage) < feet Then
                    Exit For
                End If
            End If
        Next

        Return load
    End Function

    ''' <summary>
    ''' Passes the forward collection's FieldChanged on with Direction.Forward added, except while a
    ''' load or Reload has mOpening set.
    ''' </summary>
    Private Sub mForward_FieldChanged(ByVal index As Integer, ByVal errors As String, ByVal lockStop As Boolean _
                                      , ByVal lockLoads As Boolean, ByVal lockSpeeds As Boolean, _
                                      ByVal lockFootage As Boolean, ByVal NextLine As Boolean) Handles mForward.FieldChanged
        If mOpening = False Then RaiseEvent FieldChanged(Direction.Forward, index, errors, lockStop, lockLoads, lockSpeeds, lockFootage, NextLine)
    End Sub

    Private Sub mForward_ItemRemoved(ByVal index As Integer) Handles mForward.ItemRemoved
        If mOpening = False Then RaiseEvent ItemRemoved(Direction.Forward, index)
    End Sub

    Private Sub mReverse_FieldChanged(ByVal index As Integer, ByVal errors As String, ByVal lockStop As Boolean _
                                      , ByVal lockLoads As Boolean, ByVal lockSpeeds As Boolean, _
                                      ByVal lockFootage As Boolean, ByVal NextLine As Boolean) Handles mReverse.FieldChanged
        If mOpening = False Then RaiseEvent FieldChanged(Direction.Reverse, index, errors, lockStop, lockLoads, lockSpeeds, lockFootage, NextLine)
    End Sub

    Private Sub mReverse_ItemRemoved(ByVal index As Integer) Handles mReverse.ItemRemoved
        If mOpening = False Then RaiseEvent ItemRemoved(Direction.Reverse, index)
    End Sub

    ''' <summary>
    ''' Returns an empty string when valid, otherwise the ml_string messages joined by line feeds.
    ''' The last forward row must end exactly at Travel and the last reverse row exactly at 0; for
    ''' example, Travel 700 with a last forward end of 690 adds message 993. Base patterns also need
    ''' all five description strings.
    ''' </summary>
    Public Function Validate() As String
        Dim mMessage As String = ""
        If mPattern = "" Then
            mMessage += ml_string(991, "Pattern must have a name")
        End If
        ' When either collection is empty, only the general message is added and the end-footage
        ' checks are skipped, which also avoids indexing an empty collection.
        If mForward.Count = 0 Or mReverse.Count = 0 Then
            If mMessage <> "" Then
                mMessage += vbLf
            End If
            mMessage += ml_string(992, "Loads are incomplete")
        Else
            If mForward(mForward.Count - 1).EndFootage <> mTravel Then
                If mMessage <> "" Then
                    mMessage += vbLf
                End If
                mMessage += ml_string(993, "Forward loads are incomplete")
            End If
            If mReverse(mReverse.Count - 1).EndFootage <> 0 Then
                If mMessage <> "" Then
                    mMessage += vbLf
                End If
                mMessage += ml_string(994, "Reverse loads are incomplete")
            End If
        End If

        If mIsBase = True And (mCRatio = "" Or mCSurface = "" Or _
            mCMachine = "" Or mCConditioner = "" Or _
            mCDistance = "") Then
            If mMessage <> "" Then
                mMessage += vbLf
            End If
            mMessage += ml_string(1449, "Base pattern description incomplete")
        End If
        Return mMessage
    End Function

    ''' <summary>
    ''' Unlike the other collection events, load errors are forwarded even while mOpening is set,
    ''' and without a direction.
    ''' </summary>
    Private Sub mForward_LoadError(ByVal description As String, ByVal index As Integer, ByVal code As Integer) Handles mForward.LoadError
        RaiseEvent LoadError(description, index, code)
    End Sub

    Private Sub mReverse_LoadError(ByVal description As String, ByVal index As Integer, ByVal code As Integer) Handles mReverse.LoadError
        RaiseEvent LoadError(description, index, code)
    End Sub
End Class
End Namespace

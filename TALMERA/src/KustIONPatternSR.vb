' Uploads or downloads a lane-machine oil pattern for one slot over a PLC link, as a chain of
' asynchronous DM reads or writes. SendPattern and ReadPattern store the slot, work out every DM
' address for it and start with a one-word read of DM 0073. From then on, each PLC completion
' event decides the next request. ReadDone stores what came back, AfterReadDone and AfterWriteDone
' pick the next address from the Initial address just finished, and the chain ends by raising
' GotPattern or PatternSent. mAction, the address fields and the check flags are shared by all
' handlers, so only one transfer can run at a time.
#Region " Imports "

Imports TALMERA.CommonData ' To be able to see pattern ...
Imports TALMERA.Jalmeria
Imports System.Threading

#End Region ' Imports

Public Class KustIONPatternSR
	Implements MachinePatternConnection

	''' <summary>
	''' WithEvents wires the ReadDone, AfterReadDone, ReadError and AfterWriteDone handlers below to
	''' whatever PLC this field holds, including one assigned through the PLC property.
	''' </summary>
	Private WithEvents mPLC As PLC

#Region " Declarations "

	''' <summary>
	''' Once both machine checks pass, AfterReadDone uses this to decide whether to continue with
	''' the read chain or start the write chain.
	''' </summary>
	Private Enum CurrentAction
		Reading
		Writing
		None
	End Enum

	Private mAction As CurrentAction

	''' <summary>
	''' Set from the DM 0073 reply; while it is False, AfterReadDone raises GotError on every
	''' completed read.
	''' </summary>
	Private mCheckMachine As Boolean
	''' <summary>
	''' Set from the DM 0585 reply when the model digit matches; the read chain and the write chain
	''' in AfterWriteDone only continue while it is True.
	''' </summary>
	Private mPassword As Boolean

	Public Event GotError As MachinePatternConnection.GotErrorEventHandler Implements MachinePatternConnection.GotError
	Public Event GotPattern As MachinePatternConnection.GotPatternEventHandler Implements MachinePatternConnection.GotPattern
	Public Event PatternSent As MachinePatternConnection.PatternSentEventHandler Implements MachinePatternConnection.PatternSent
	Public Event PatternTimedOut As MachinePatternConnection.PatternTimedOutEventHandler Implements MachinePatternConnection.PatternTimedOut

#End Region ' Declarations

#Region " Properites "
	Private mPattern As Pattern

	''' <summary>
	''' The slot is 1-based: every address formula uses slot - 1, so slot 1 gets the base addresses.
	''' </summary>
	Dim mSlot As Integer

	''' <summary>
	''' Read cursors: each starts equal to its DM base, and after each reply the Left ones advance
	''' by 2 and the others by 1, so the next Read continues where the last one stopped.
	''' </summary>
	Dim mSFLeft As Integer
	Dim mSFRight As Integer
	Dim mSFLoads As Integer
	Dim mSFSpeed As Integer
	Dim mSFFootage As Integer


	Dim mSRLeft As Integer
	Dim mSRRight As Integer
	Dim mSRLoads As Integer
	Dim mSRSpeed As Integer
	Dim mSRFootage As Integer

	''' <summary>
	''' First of three per-slot settings words: 731 for slot 1, 734 for slot 2.
	''' </summary>
	Dim mInitialSettingsToReadWrite As Integer

	''' <summary>
	''' Fixed slot bases that are never advanced; they classify a completed address by range and
	''' serve as write targets.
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

	''' <summary>
	''' Stays False until the first read of the reverse footage area is handled, because that first
	''' read holds RTravel rather than a step's end footage.
	''' </summary>
	Dim mCheckRTravel As Boolean

	Dim mOldMath As Boolean

	Dim mWriteIndex As Integer

	Private mModel As MachineAndModel
#End Region ' Properites

#Region " Properites "

	Dim mZeros As Boolean = False

	Public Property PLC As PLC Implements MachinePatternConnection.PLC
		Get
			Return mPLC
		End Get
		Set(ByVal value As PLC)
			mPLC = value
		End Set
	End Property
#End Region ' Properites

#Region " Constructors "

	''' <summary>
	''' Private, so the class can only be built with a port and a model.
	''' </summary>
	Private Sub New()
	End Sub

	''' <summary>
	''' The model chooses the digit expected at DM 0585 and the layout of the three settings words.
	''' </summary>
	Public Sub New(ByVal commPort As Integer, ByVal model As MachineAndModel)
		mPLC = New PLC(commPort, 4000)
		mAction = CurrentAction.None
		mModel = model
	End Sub

#End Region

#Region " Methods "

	''' <summary>
	''' Matches PLC.Write so AfterWriteDone can call it through a delegate; calling a delegate
	''' directly runs on the calling thread.
	''' </summary>
	Delegate Sub delWriteDMBlock(ByVal type As PLC.MemoryType, ByVal Initial As String, ByVal Values() As Integer)

	''' <summary>
	''' Throws before changing any state if the port is closed or busy. The pattern is only written
	''' after the 0073 and 0585 checks pass, when AfterReadDone starts the write chain.
	''' </summary>
	Public Sub SendPattern(ByVal slot As Integer, ByVal pattern As Jalmeria.Pattern, ByVal oldMath As Boolean) Implements MachinePatternConnection.SendPattern
		If Not mPLC.IsPortOpen Then Throw New Exception(ml_string(964, "Cannot use port, please use correct COM"))
		If mPLC.IsBusy Then Throw New Exception(ml_string(834, "Cannot use port,it is already in use"))
		mSlot = slot
		mOldMath = oldMath
		mPattern = pattern

		mAction = CurrentAction.Writing

		mWriteIndex = 0 ' Start at zero to do a little math
		mCheckRTravel = False

		' Each slot owns 60 words of start/stop pairs and 30 words each of loads, speeds and
		' footages, with the reverse half 30 or 15 words after the forward half; slot 2 gives
		' forward left 1310, reverse left 1340, forward loads 1640 and reverse loads 1655.
		mSFLeft = 1250 + (mSlot - 1) * 60
		mSFRight = 1251 + (mSlot - 1) * 60
		mSFLoads = 1610 + (mSlot - 1) * 30
		mSFSpeed = 1730 + (mSlot - 1) * 30
		mSFFootage = 1490 + (mSlot - 1) * 30

		' Breaks and such ...

		mSRLeft = 1280 + (mSlot - 1) * 60
		mSRRight = 1281 + (mSlot - 1) * 60
		mSRLoads = 1625 + (mSlot - 1) * 30
		mSRSpeed = 1745 + (mSlot - 1) * 30
		mSRFootage = 1505 + (mSlot - 1) * 30

		mInitialSettingsToReadWrite = 731 + (mSlot - 1) * 3

		mSFLeftDM = 1250 + (mSlot - 1) * 60
		mSFRightDM = 1251 + (mSlot - 1) * 60
		mSFLoadsDM = 1610 + (mSlot - 1) * 30
		mSFSpeedDM = 1730 + (mSlot - 1) * 30
		mSFFootageDM = 1490 + (mSlot - 1) * 30

		' Breaks and such ...

		mSRLeftDM = 1280 + (mSlot - 1) * 60
		mSRRightDM = 1281 + (mSlot - 1) * 60
		mSRLoadsDM = 1625 + (mSlot - 1) * 30
		mSRSpeedDM = 1745 + (mSlot - 1) * 30
		mSRFootageDM = 1505 + (mSlot - 1) * 30

		' The reply goes to mPLC_ReadDone, then to mPLC_AfterReadDone, which moves on to the DM
		' 0585 check.
		mPLC.Read(PLC.MemoryType.DM, "0073", 1)

	End Sub

	''' <summary>
	''' Builds an empty pattern of the chosen math type and fills it as replies arrive; Loading
	''' stays True until the last reverse step has been read.
	''' </summary>
	Public Sub ReadPattern(ByVal slot As Integer, ByVal oldMath As Boolean) Implements MachinePatternConnection.ReadPattern
		If Not mPLC.IsPortOpen Then Throw New Exception(ml_string(964, "Cannot use port, please use correct COM"))
		If mPLC.IsBusy Then Throw New Exception(ml_string(834, "Cannot use port,it is already in use"))
		mSlot = slot
		mOldMath = oldMath
		If mOldMath Then
			mPattern = New Pattern(MathType.Old_Math)
		Else
			mPattern = New Pattern(MathType.New_Math)
		End If

		mPattern.Loading = True

		If Not mPLC.IsBusy Then
			mAction = CurrentAction.Reading

			mCheckRTravel = False

			mSFLeft = 1250 + (mSlot - 1) * 60
			mSFRight = 1251 + (mSlot - 1) * 60
			mSFLoads = 1610 + (mSlot - 1) * 30
			mSFSpeed = 1730 + (mSlot - 1) * 30
			mSFFootage = 1490 + (mSlot - 1) * 30

			' Breaks and such ...

			mSRLeft = 1280 + (mSlot - 1) * 60
			mSRRight = 1281 + (mSlot - 1) * 60
			mSRLoads = 1625 + (mSlot - 1) * 30
			mSRSpeed = 1745 + (mSlot - 1) * 30
			mSRFootage = 1505 + (mSlot - 1) * 30

			mInitialSettingsToReadWrite = 731 + (mSlot - 1) * 3

			mSFLeftDM = 1250 + (mSlot - 1) * 60
			mSFRightDM = 1251 + (mSlot - 1) * 60
			mSFLoadsDM = 1610 + (mSlot - 1) * 30
			mSFSpeedDM = 1730 + (mSlot - 1) * 30
			mSFFootageDM = 1490 + (mSlot - 1) * 30

			' Breaks and such ...

			mSRLeftDM = 1280 + (mSlot - 1) * 60
			mSRRightDM = 1281 + (mSlot - 1) * 60
			mSRLoadsDM = 1625 + (mSlot - 1) * 30
			mSRSpeedDM = 1745 + (mSlot - 1) * 30
			mSRFootageDM = 1505 + (mSlot - 1) * 30

			mPLC.Read(PLC.MemoryType.DM, "0073", 1)
		Else
			Throw New Exception(ml_string(834, "Cannot use port,it is already in use"))
		End If
	End Sub

#End Region ' Methods

#Region " Events "

	''' <summary>
	''' Stores the data from one completed read. Branch order matters: the 0073 and 0585 texts are
	''' tested first, then the settings address, then the first reverse-footage read as RTravel, and
	''' only then the ranges, because the RTravel address also lies in the reverse footage range.
	''' </summary>
	Private Sub mPLC_ReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal valuesBCD() As Integer, ByVal stringValue As String) Handles mPLC.ReadDone
		' Initial arrives as text such as 731 or 1250, and its numeric value is compared with the
		' address fields.
		Dim ITemp As Double = CDbl(Initial)

		If Initial = "0073" Then
			If Trim(stringValue) = "I" Then
				mCheckMachine = True
			Else
				mCheckMachine = False
			End If
		ElseIf Initial = "0585" Then
			' The reply must be the model's last digit followed by a space (I20 expects 0 and a
			' space); any other model or reply clears mPassword.
			If (mModel = MachineAndModel.KustodianIONI16 And (stringValue = "6 ")) _
				Or (mModel = MachineAndModel.KustodianIONI17 And (stringValue = "7 ")) _
				Or (mModel = MachineAndModel.KustodianIONI18 And (stringValue = "8 ")) _
				Or (mModel = MachineAndModel.KustodianIONI19 And (stringValue = "9 ")) _
				Or (mModel = MachineAndModel.KustodianIONI20 And (stringValue = "0 ")) _
				Or (mModel = MachineAndModel.KustodianIONI21 And (stringValue = "1 ")) _
				Or (mModel = MachineAndModel.KustodianIONI22 And (stringValue = "2 ")) _
				Then
				mPassword = True
			Else
				mPassword = False
			End If
		ElseIf ITemp = mInitialSettingsToReadWrite Then
			Dim LDefMicros As Integer
			LDefMicros = My.Settings.DefaultMicroliters
			Select Case mModel
				' Models I16 to I19 hold StartBrush, OilOnlyDust, Travel, and I20 to I22 hold
				' StartBrush, Travel, DropBrushInReverse; AfterReadDone writes them back in the
				' same order.
				Case MachineAndModel.KustodianIONI16, MachineAndModel.KustodianIONI17, MachineAndModel.KustodianIONI18, MachineAndModel.KustodianIONI19
					mPattern.StartBrush = values(0)
					mPattern.OilOnlyDust = values(1)
					mPattern.Travel = values(2)
				Case MachineAndModel.KustodianIONI20, MachineAndModel.KustodianIONI21, MachineAndModel.KustodianIONI22
					mPattern.StartBrush = values(0)
					mPattern.Travel = values(1)
					mPattern.DropBrushInReverse = values(2)
			End Select

			' The dose is not read from the machine; the saved default microliters value is used
			' instead.
			mPattern.FVPB = LDefMicros
			mPattern.Notes = ml_string(965, "This Pattern Up Loaded From Slot # ") & mSlot & ml_string(968, " In Lane Machine On ") & Now.ToShortDateString & " " & Now.ToShortTimeString

		ElseIf ITemp = mSRFootageDM And Not mCheckRTravel Then
			If Not mOldMath Then
				' With new math, footage is stored in tenths, so a raw 375 becomes 37.5; old math
				' keeps the raw value, and the step end footages below follow the same rule.
				mPattern.RTravel = values(0) / 10
			Else
				mPattern.RTravel = values(0)
			End If
			'
		ElseIf ITemp >= mSFLeftDM And ITemp <= mSFLeftDM + 28 Then

			' Each two-word reply from the left area is one forward step, which is appended and
			' linked to the step before it.
			mPattern.Forwards.Add()

			If mPattern.Forwards.Count > 1 Then
				mPattern.Forwards(mPattern.Forwards.Count - 1).PreviousLoadScreen = mPattern.Forwards(mPattern.Forwards.Count - 2)
			End If

			' Start is the first word plus 2 (a raw 8 gives 10), and Stop is the second word as
			' read.
			mPattern.Forwards(mPattern.Forwards.Count - 1).Start = values(0) + 2
			mPattern.Forwards(mPattern.Forwards.Count - 1).Stop = values(1)

			mSFLeft += 2
			'
		ElseIf ITemp >= mSRLeftDM And ITemp <= mSRLeftDM + 28 Then

			mPattern.Reverses.Add()
			If mPattern.Reverses.Count > 1 Then
				mPattern.Reverses(mPattern.Reverses.Count - 1).PreviousLoadScreen = mPattern.Reverses(mPattern.Reverses.Count - 2)
			End If

			mPattern.Reverses(mPattern.Reverses.Count - 1).Start = values(0) + 2
			mPattern.Reverses(mPattern.Reverses.Count - 1).Stop = values(1)

			mSRLeft += 2
			'
		Else

			' Loads, speed and footage replies are applied to the most recently added step, so a
			' step's left pair must always be read before these.
			If ITemp >= mSFLoadsDM And ITemp <= mSFLoadsDM + 14 Then
				mPattern.Forwards(mPattern.Forwards.Count - 1).Loads = values(0)
				' A step with no loads gets the full range 2 to 38 in place of the start and stop
				' that were read.
				If mPattern.Forwards(mPattern.Forwards.Count - 1).Loads = 0 Then
					mPattern.Forwards(mPattern.Forwards.Count - 1).Start = 2
					mPattern.Forwards(mPattern.Forwards.Count - 1).Stop = 38
				End If
				mSFLoads += 1
				'
			ElseIf ITemp >= mSRLoadsDM And ITemp <= mSRLoadsDM + 14 Then
				mPattern.Reverses(mPattern.Reverses.Count - 1).Loads = values(0)
				If mPattern.Reverses(mPattern.Reverses.Count - 1).Loads = 0 Then
					mPattern.Reverses(mPattern.Reverses.Count - 1).Start = 2
					mPattern.Reverses(mPattern.Reverses.Count - 1).Stop = 38
				End If
				mSRLoads += 1
				'
			ElseIf ITemp >= mSFSpeedDM And ITemp <= mSFSpeedDM + 14 Then
				mPattern.Forwards(mPattern.Forwards.Count - 1).Speed = values(0)
				mSFSpeed += 1
				'
			ElseIf ITemp >= mSRSpeedDM And ITemp <= mSRSpeedDM + 14 Then
				mPattern.Reverses(mPattern.Reverses.Count - 1).Speed = values(0)
				mSRSpeed += 1
				'
			ElseIf ITemp >= mSFFootageDM And ITemp <= mSFFootageDM + 14 Then
				If Not mOldMath Then
					mPattern.Forwards(mPattern.Forwards.Count - 1).EndFootage = CSng(values(0) / 10)
				Else
					mPattern.Forwards(mPattern.Forwards.Count - 1).EndFootage = values(0)
				End If
				mSFFootage += 1
				'
			ElseIf ITemp >= mSRFootageDM And ITemp <= mSRFootageDM + 14 Then
				If Not mOldMath Then
					mPattern.Reverses(mPattern.Reverses.Count - 1).EndFootage = CSng(values(0) / 10)
				Else
					mPattern.Reverses(mPattern.Reverses.Count - 1).EndFootage = values(0)
				End If
				mSRFootage += 1
			End If
		End If
	End Sub

	''' <summary>
	''' Chooses the next request from the address that just finished. Within each step the order is
	''' left pair, loads, speed, end footage. Forward steps repeat until one ends at Travel, then
	''' reverse steps repeat until one ends at 0, which completes the pattern.
	''' </summary>
	Private Sub mPLC_AfterReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone
		Dim ITemp As Double = CDbl(Initial)

		If Not mCheckMachine Then
			RaiseEvent GotError(ml_string(969, "This is not a the correct lane machine"))

		Else
			If Initial = "0073" Then
				mPLC.Read(PLC.MemoryType.DM, "0585", 1) ' Tests To see if the correct series of machines are being used ...
			ElseIf Initial = "0585" Then
				If Not mPassword Then
					RaiseEvent GotError(ml_string(969, "This is not a the correct lane machine"))
				ElseIf mAction = CurrentAction.Reading Then
					' Reading: fetch the three settings words.
					mPLC.Read(PLC.MemoryType.DM, mInitialSettingsToReadWrite.ToString, 3)
				Else
					' Writing: the settings are sent first, and AfterWriteDone carries on from
					' their address.
					Select Case mModel
						Case MachineAndModel.KustodianIONI16, MachineAndModel.KustodianIONI17, MachineAndModel.KustodianIONI18, MachineAndModel.KustodianIONI19
							Dim Values() As Integer = {mPattern.StartBrush, mPattern.OilOnlyDust, mPattern.Travel}
							mPLC.Write(PLC.MemoryType.DM, mInitialSettingsToReadWrite.ToString, Values)
						Case MachineAndModel.KustodianIONI20, MachineAndModel.KustodianIONI21, MachineAndModel.KustodianIONI22
							Dim Values() As Integer = {mPattern.StartBrush, mPattern.Travel, mPattern.DropBrushInReverse}
							mPLC.Write(PLC.MemoryType.DM, mInitialSettingsToReadWrite.ToString, Values)
					End Select


				End If

			ElseIf mPassword Then
				If ITemp = mInitialSettingsToReadWrite Then ' Read RTRAVEL ...
					' The Integer cursor is converted to address text. This first read of the
					' reverse footage area gives RTravel.
					mPLC.Read(PLC.MemoryType.DM, mSRFootage, 1)

				ElseIf ITemp >= mSRFootageDM And ITemp <= mSRFootageDM + 14 And Not mCheckRTravel Then ' Read First Footage ...
					mPLC.Read(PLC.MemoryType.DM, mSFLeft, 2)
					' The flag is set only after ReadDone has used the reply, so every later reply
					' from this area counts as a reverse end footage.
					mCheckRTravel = True
					'
				ElseIf ITemp >= mSFLeftDM And ITemp <= mSFLeftDM + 28 Then ' Read First Loads ...
					mPLC.Read(PLC.MemoryType.DM, mSFLoads, 1)
					'
				ElseIf ITemp >= mSRLeftDM And ITemp <= mSRLeftDM + 28 Then ' Read Second Loads ...
					mPLC.Read(PLC.MemoryType.DM, mSRLoads, 1)
					'

				ElseIf ITemp >= mSFLoadsDM And ITemp <= mSFLoadsDM + 14 Then ' Read First Speeds ...
					mPLC.Read(PLC.MemoryType.DM, mSFSpeed, 1)
					'
				ElseIf ITemp >= mSRLoadsDM And ITemp <= mSRLoadsDM + 14 Then ' Read Second Speeds ...
					mPLC.Read(PLC.MemoryType.DM, mSRSpeed, 1)
					'
				ElseIf ITemp >= mSFSpeedDM And ITemp <= mSFSpeedDM + 14 Then ' Read First Footage ...
					mPLC.Read(PLC.MemoryType.DM, mSFFootage, 1)
					'
				ElseIf ITemp >= mSRSpeedDM And ITemp <= mSRSpeedDM + 14 Then ' Read Second Footage ...
					mPLC.Read(PLC.MemoryType.DM, mSRFootage, 1)
					' End of loop ...
				ElseIf ITemp >= mSFFootageDM And ITemp <= mSFFootageDM + 14 Then ' Read Second Loop Check
					' A forward step ending exactly at Travel ends the forward list; with Travel
					' 40, end footages 10, 25 and 40 give three forward steps.
					If Not mPattern.Forwards(mPattern.Forwards.Count - 1).EndFootage = mPattern.Travel Then
						mPLC.Read(PLC.MemoryType.DM, mSFLeft, 2)

					Else
						mPLC.Read(PLC.MemoryType.DM, mSRLeft, 2)

					End If
				ElseIf ITemp >= mSRFootageDM And ITemp <= mSRFootageDM + 14 Then ' End of loop ...
					' A reverse end footage of 0 ends the reverse list and the upload.
					If Not mPattern.Reverses(mPattern.Reverses.Count - 1).EndFootage = 0 Then
						mPLC.Read(PLC.MemoryType.DM, mSRLeft, 2)

					Else
						' The time parts are joined without padding, so the digits run together.
						mPattern.Pattern = ml_string(967, "New Upload #") & Now.Year.ToString _
							& "" & Now.DayOfYear.ToString _
							& "" & Now.Hour.ToString _
							& "" & Now.Minute.ToString _
							& "" & Now.Second.ToString _
							& "" & Now.Millisecond.ToString 'Identifies an uploaded pattern so the user can add a description if they want to
						' Loading is cleared before the finished pattern is handed over.
						mPattern.Loading = False
						RaiseEvent GotPattern(mPattern)

					End If

				End If
			End If
		End If

	End Sub

	''' <summary>
	''' Any read failure ends the chain and is reported as a time-out; the request is not retried.
	''' </summary>
	Private Sub mPLC_ReadError(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.ReadError
		RaiseEvent PatternTimedOut()
	End Sub

	''' <summary>
	''' Runs the write chain: each completed write starts the next block, keyed on the address just
	''' written, until the reverse footages finish. Six start/stop blocks go 10 words apart from
	''' mSFLeftDM, so the fourth lands on the reverse left base (1280 for slot 1); loads, speeds and
	''' footages follow, forward before reverse.
	''' </summary>
	Private Sub mPLC_AfterWriteDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone
		Dim ThreadWrite As delWriteDMBlock = AddressOf mPLC.Write

		Dim mValues(0) As Integer

		Dim ITemp As Double = CDbl(Initial)

		If mPassword Then
			If ITemp = mInitialSettingsToReadWrite.ToString() Then
				System.Threading.Thread.Sleep(5)
				ThreadWrite(PLC.MemoryType.DM, mSFLeftDM.ToString, StartStopCPM2A_1F)
			ElseIf ITemp = mSFLeftDM Then
				ThreadWrite(PLC.MemoryType.DM, (mSFLeftDM + 10).ToString, StartStopCPM2A_2F)
			ElseIf ITemp = mSFLeftDM + 10 Then
				ThreadWrite(PLC.MemoryType.DM, (mSFLeftDM + 20).ToString, StartStopCPM2A_3F)
			ElseIf ITemp = mSFLeftDM + 20 Then
				ThreadWrite(PLC.MemoryType.DM, (mSFLeftDM + 30).ToString, StartStopCPM2A_1R)
			ElseIf ITemp = mSFLeftDM + 30 Then
				ThreadWrite(PLC.MemoryType.DM, (mSFLeftDM + 40).ToString, StartStopCPM2A_2R)
			ElseIf ITemp = mSFLeftDM + 40 Then
				ThreadWrite(PLC.MemoryType.DM, (mSFLeftDM + 50).ToString, StartStopCPM2A_3R)
			ElseIf ITemp = mSFLeftDM + 50 Then
				' The Integer addresses are converted to text for Initial.
				ThreadWrite(PLC.MemoryType.DM, mSFLoadsDM, FLoads)
			ElseIf ITemp = mSFLoadsDM Then
				ThreadWrite(PLC.MemoryType.DM, mSRLoadsDM, RLoads)
			ElseIf ITemp = mSRLoadsDM Then
				ThreadWrite(PLC.MemoryType.DM, mSFSpeedDM, FSpeeds)
			ElseIf ITemp = mSFSpeedDM Then
				ThreadWrite(PLC.MemoryType.DM, mSRSpeedDM, RSpeeds)
			ElseIf ITemp = mSRSpeedDM Then
				ThreadWrite(PLC.MemoryType.DM, mSFFootageDM, FEndFootage)
			ElseIf ITemp = mSFFootageDM Then
				ThreadWrite(PLC.MemoryType.DM, mSRFootageDM, REndFootage)
			ElseIf ITemp = mSRFootageDM Then
				' Reached only when the reverse footage write completes, the last block of the
				' chain.
				RaiseEvent PatternSent()
			End If

		End If


	End Sub

#End Region ' Events

End Class

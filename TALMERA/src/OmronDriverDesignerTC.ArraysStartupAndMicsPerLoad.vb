' Builds the flat value arrays a pattern is written with, and sets up the designer form. Builder
' functions copy each forward and reverse screen of mPattern into fixed 15-screen arrays (30 slots
' for start/stop pairs) and pad unused screens with fixed fill values. The Add routines then join
' the forward and reverse halves into combined arrays, and PopulatePatternArrays runs the whole
' sequence in the order it needs. On load the form reads settings, binds the settings grid from an
' XML file, hides grid rows for the machine model and reopens the last pattern. The
' micro-liters-per-load radio buttons update the saved setting and the grid and sheet columns, and
' write a flag through mSender.
Imports system.ComponentModel
Imports TALMERA.Jalmeria

Imports System.Threading

Partial Public Class OmronDriverDesignerTC
    Inherits System.Windows.Forms.Form

    Dim EditDropBrush As Boolean = False
    Dim ShowToolTips As Boolean = False

    Dim lbl As New ArrayList
    ''' <summary>
    ''' Each holds up to 1500 entries and is passed to ListPatterns together with cboPatternsFolder
    ''' or cboPatternArchive when the form loads.
    ''' </summary>
    Private Patterns(1499) As String
    Private PatternArchive(1499) As String
    Private index As Integer = 0

    Dim mi As New MethodInvoker(AddressOf ReloadPattern)

	''' <summary>
	''' Set to True when the machine-specific setup in Designer_Load throws.
	''' </summary>
	Private mDisableReadSendMenu As Boolean = False
    Private mThoughtware As String = ""
    Private mPatternPath As String = ""
	Private msg As String = ""
	Private OpenNextPattern As Boolean = False
    Private oExcel As New SkySof.Excel()
	Private WhatLoadScreen As Integer = -1
	Private gr As New MethodInvoker(AddressOf EnableDisableGridSettings)
	''' <summary>
	''' Writes two slots per reverse screen, Start and then 40 minus Stop, for screens 0 to 14 in
	''' order. Once the number of screens written equals ScreensUsed, every later slot is set to 2
	''' and slot 29 is returned. Example: one screen with Start 5 and Stop 12 gives slots 0 and 1
	''' the values 5 and 28, sets slots 2 to 29 to 2, and returns 2. Any exception, such as reading
	''' a screen that Reverses lacks, is swallowed and 0 is returned, and the slots already written
	''' are kept.
	''' </summary>
	Private Function ReverseStartStopDMValueArray(ByVal ScreensUsed As Integer) As Integer

        Dim counter As Integer = 0
		' Clears all 30 slots first, so an early exception leaves no value from an earlier pattern
		' behind.
		Array.Clear(RStartStop, 0, 30)
		Try
			RStartStop(0) = mPattern.Reverses(0).Start
			RStartStop(1) = 40 - mPattern.Reverses(0).Stop
            counter += 1
			If counter = ScreensUsed Then
				For i As Integer = 2 To 29
                    RStartStop(i) = 2
				Next
				Return RStartStop(29)
			End If
			RStartStop(2) = mPattern.Reverses(1).Start
			RStartStop(3) = 40 - mPattern.Reverses(1).Stop
            counter += 1
			If counter = ScreensUsed Then
				For i As Integer = 4 To 29
                    RStartStop(i) = 2
				Next
				Return RStartStop(29)
			End If
			RStartStop(4) = mPattern.Reverses(2).Start
			RStartStop(5) = 40 - mPattern.Reverses(2).Stop
            counter += 1
			If counter = ScreensUsed Then
				For i As Integer = 6 To 29
                    RStartStop(i) = 2
				Next
				Return RStartStop(29)
			End If
			RStartStop(6) = mPattern.Reverses(3).Start
			RStartStop(7) = 40 - mPattern.Reverses(3).Stop
            counter += 1
			If counter = ScreensUsed Then
				For i As Integer = 8 To 29
                    RStartStop(i) = 2
				Next
				Return RStartStop(29)
			End If
			RStartStop(8) = mPattern.Reverses(4).Start
			RStartStop(9) = 40 - mPattern.Reverses(4).Stop
            counter += 1
			If counter = ScreensUsed Then
				For i As Integer = 10 To 29
                    RStartStop(i) = 2
				Next
				Return RStartStop(29)
			End If
			RStartStop(10) = mPattern.Reverses(5).Start
			RStartStop(11) = 40 - mPattern.Reverses(5).Stop
            counter += 1
			If counter = ScreensUsed Then
				For i As Integer = 12 To 29
                    RStartStop(i) = 2
				Next
				Return RStartStop(29)
			End If
			RStartStop(12) = mPattern.Reverses(6).Start
			RStartStop(13) = 40 - mPattern.Reverses(6).Stop
            counter += 1
			If counter = ScreensUsed Then
				For i As Integer = 14 To 29
                    RStartStop(i) = 2
				Next
				Return RStartStop(29)
			End If
			RStartStop(14) = mPattern.Reverses(7).Start
			RStartStop(15) = 40 - mPattern.Reverses(7).Stop
            counter += 1
			If counter = ScreensUsed Then
				For i As Integer = 16 To 29
                    RStartStop(i) = 2
				Next
				Return RStartStop(29)
			End If
			RStartStop(16) = mPattern.Reverses(8).Start
			RStartStop(17) = 40 - mPattern.Reverses(8).Stop
            counter += 1
			If counter = ScreensUsed Then
				For i As Integer = 18 To 29
                    RStartStop(i) = 2
				Next
				Return RStartStop(29)
			End If
			RStartStop(18) = mPattern.Reverses(9).Start
			RStartStop(19) = 40 - mPattern.Reverses(9).Stop
            counter += 1
			If counter = ScreensUsed Then
				For i As Integer = 20 To 29
                    RStartStop(i) = 2
				Next
				Return RStartStop(29)
			End If
			RStartStop(20) = mPattern.Reverses(10).Start
			RStartStop(21) = 40 - mPattern.Reverses(10).Stop
            counter += 1
			If counter = ScreensUsed Then
				For i As Integer = 22 To 29
                    RStartStop(i) = 2
				Next
				Return RStartStop(29)
			End If
			RStartStop(22) = mPattern.Reverses(11).Start
			RStartStop(23) = 40 - mPattern.Reverses(11).Stop
            counter += 1
			If counter = ScreensUsed Then
				For i As Integer = 24 To 29
                    RStartStop(i) = 2
				Next
				Return RStartStop(29)
			End If
			RStartStop(24) = mPattern.Reverses(12).Start
			RStartStop(25) = 40 - mPattern.Reverses(12).Stop
            counter += 1
			If counter = ScreensUsed Then
				For i As Integer = 26 To 29
                    RStartStop(i) = 2
				Next
				Return RStartStop(29)
			End If
			RStartStop(26) = mPattern.Reverses(13).Start
			RStartStop(27) = 40 - mPattern.Reverses(13).Stop
            counter += 1
			If counter = ScreensUsed Then
				For i As Integer = 28 To 29
                    RStartStop(i) = 2
				Next
				Return RStartStop(29)
			End If
			RStartStop(28) = mPattern.Reverses(14).Start
			RStartStop(29) = 40 - mPattern.Reverses(14).Stop
            counter += 1
			' After the fifteenth screen every slot is filled, so no padding remains.
			If counter = ScreensUsed Then
				Return RStartStop(29)
			End If
		Catch ex As Exception
		End Try
		Return 0 'Do this out here or an error will occur; 'Just in case
	End Function
	''' <summary>
	''' Copies Loads of forward screens 0 to ScreensUsed-1 into FLoads, sets the rest of the 15
	''' slots to 0 and returns slot 14. If ScreensUsed exceeds the number of forward screens, the
	''' exception is swallowed and 0 is returned, keeping the slots already copied. The builders
	''' below work the same way with other source fields and fill values.
	''' </summary>
	Private Function ForwardLoadDMValueArray(ByVal ScreensUsed As Integer) As Integer
        Dim counter As Integer = 0
		Array.Clear(FLoads, 0, 15)
		Try
            While counter <> ScreensUsed
                FLoads(counter) = mPattern.Forwards(counter).Loads
                counter += 1
            End While
			' Padding starts where copying stopped, so a pattern with 15 screens gets no padding.
			For i As Integer = counter To 14
				FLoads(i) = 0
			Next
			Return FLoads(14)
		Catch ex As Exception
		End Try
		Return 0 'Do this out here or an error will occur; 'Just in case
	End Function
	Private Function ReverseLoadDMValueArray(ByVal ScreensUsed As Integer) As Integer
        Dim counter As Integer = 0
		Array.Clear(RLoads, 0, 15)
		Try
            While counter <> ScreensUsed
                RLoads(counter) = mPattern.Reverses(counter).Loads
                counter += 1
            End While
			For i As Integer = counter To 14
				RLoads(i) = 0
			Next
			Return RLoads(14)
		Catch ex As Exception
		End Try
		Return 0 'Do this out here or an error will occur; 'Just in case
	End Function

	''' <summary>
	''' Unused screens get 0 here, and AddMicsPerLoadArrays later turns every 0 into 40.
	''' </summary>
	Private Function ForwardMicsPerLoadDMValueArray(ByVal ScreensUsed As Integer) As Integer
		Dim counter As Integer = 0
        Array.Clear(FMicsPerLoad, 0, 15)
		Try
			While counter <> ScreensUsed
                FMicsPerLoad(counter) = mPattern.Forwards(counter).MicsPerLoad
				counter += 1
			End While
			For i As Integer = counter To 14
                FMicsPerLoad(i) = 0
			Next
            Return FMicsPerLoad(14)
		Catch ex As Exception
		End Try
		Return 0 'Do this out here or an error will occur; 'Just in case
	End Function
	Private Function ReverseMicsPerLoadDMValueArray(ByVal ScreensUsed As Integer) As Integer
		Dim counter As Integer = 0
        Array.Clear(RMicsPerLoad, 0, 15)
		Try
			While counter <> ScreensUsed
                RMicsPerLoad(counter) = mPattern.Reverses(counter).MicsPerLoad
				counter += 1
			End While
			For i As Integer = counter To 14
                RMicsPerLoad(i) = 0
			Next
            Return RMicsPerLoad(14)
		Catch ex As Exception
		End Try
		Return 0 'Do this out here or an error will occur; 'Just in case
	End Function
	''' <summary>
	''' Unused forward screens are filled with 10 rather than 0.
	''' </summary>
	Private Function ForwardSpeedDMValueArray(ByVal ScreensUsed As Integer) As Integer
		Dim counter As Integer = 0
		Array.Clear(FSpeeds, 0, 15)
		Try
			While counter <> ScreensUsed
				FSpeeds(counter) = mPattern.Forwards(counter).Speed
				counter += 1
			End While
			For i As Integer = counter To 14
                FSpeeds(i) = 10
			Next
			Return FSpeeds(14)
		Catch ex As Exception
		End Try
        Return 0 'Do this out here or an error will occur; 'Just in case
	End Function
	Private Function ReverseSpeedDMValueArray(ByVal ScreensUsed As Integer) As Integer
		Dim counter As Integer = 0
		Array.Clear(RSpeeds, 0, 15)
		Try
			While counter <> ScreensUsed
				RSpeeds(counter) = mPattern.Reverses(counter).Speed
				counter += 1
			End While
			For i As Integer = counter To 14
                RSpeeds(i) = 10
			Next
			Return RSpeeds(14)
		Catch ex As Exception
		End Try
		Return 0 'Do this out here or an error will occur; 'Just in case
	End Function
	''' <summary>
	''' Footage is multiplied by 10 before it is stored, so an EndFootage of 12 becomes 120. Unused
	''' forward screens take the pattern's Travel times 10, so a Travel of 40 fills them with 400.
	''' </summary>
	Private Function ForwardEndFootageDMValueArray(ByVal ScreensUsed As Integer) As Integer
		Dim counter As Integer = 0
        Array.Clear(FEndFootage, 0, 15)
		Try
			While counter <> ScreensUsed
                FEndFootage(counter) = mPattern.Forwards(counter).EndFootage * 10
				counter += 1
			End While
			For i As Integer = counter To 14
                FEndFootage(i) = (mPattern.Travel * 10)
			Next
            Return FEndFootage(14)
		Catch ex As Exception
		End Try
		Return 0 'Do this out here or an error will occur; 'Just in case
	End Function
    ''' <summary>
    ''' Uses the same scaling by 10 as the forward version, but unused reverse screens are left at
    ''' 0.
    ''' </summary>
    Private Function ReverseEndFootageDMValueArray(ByVal ScreensUsed As Integer) As Integer
		Dim counter As Integer = 0
        Array.Clear(REndFootage, 0, 15)
		Try
			While counter <> ScreensUsed
                REndFootage(counter) = mPattern.Reverses(counter).EndFootage * 10
				counter += 1
			End While
			For i As Integer = counter To 14
                REndFootage(i) = 0
			Next
            Return REndFootage(14)
		Catch ex As Exception
		End Try
		Return 0 'Do this out here or an error will occur; 'Just in case
	End Function
    ''' <summary>
    ''' Forward screens go to Loads 0-14 and reverse screen n goes to Loads 15+n. It only reads
    ''' FLoads and RLoads, so both load builders must run first.
    ''' </summary>
    Private Sub AddLoadArrays()
		For i As Integer = 0 To 29
			If i <= 14 Then
				Loads(i) = FLoads(i)
			Else
				Loads(i) = RLoads(i - 15)
			End If
		Next
	End Sub

	''' <summary>
	''' Merges the same way as AddLoadArrays, then replaces every 0 with 40, padding included. With
	''' two forward screens, FMicsPerLoad slots 2-14 hold 0 and become 40 in MicsPerLoad.
	''' </summary>
	Private Sub AddMicsPerLoadArrays()
        For i As Integer = 0 To 29
            If i <= 14 Then
                MicsPerLoad(i) = FMicsPerLoad(i)
            Else
                MicsPerLoad(i) = RMicsPerLoad(i - 15)
            End If
        Next

		For i As Integer = 0 To 29
            If MicsPerLoad(i) = 0 Then
                MicsPerLoad(i) = 40 'Default OK Value
            End If
        Next
	End Sub

    ''' <summary>
    ''' Forward speeds go to slots 0-14 and reverse speeds to 15-29, including the padding value of
    ''' 10.
    ''' </summary>
    Private Sub AddSpeedArrays()
		For i As Integer = 0 To 29
			If i <= 14 Then
				Speeds(i) = FSpeeds(i)
			Else
				Speeds(i) = RSpeeds(i - 15)
			End If
		Next
	End Sub
    ''' <summary>
    ''' Forward footage goes to slots 0-14 and reverse footage to 15-29, already scaled by 10.
    ''' </summary>
    Private Sub AddEndFootageArrays()
		For i As Integer = 0 To 29
			If i <= 14 Then
                EndFootage(i) = FEndFootage(i)
			Else
                EndFootage(i) = REndFootage(i - 15)
			End If
		Next
	End Sub
	''' <summary>
	''' Start/stop uses two slots per screen, so each half is 30 long: FStartStop fills 0-29 and
	''' RStartStop fills 30-59.
	''' </summary>
	Private Sub AddStartStopArrays()
		For i As Integer = 0 To 59
			If i <= 29 Then
                StartStop(i) = FStartStop(i)
			Else
                StartStop(i) = RStartStop(i - 30)
			End If
		Next
	End Sub
	''' <summary>
	''' Runs every per-direction builder with the screen counts of mPattern before any merge,
	''' because the merges only copy the per-direction arrays and would otherwise copy old values.
	''' The builders' return values are discarded; only the arrays they fill matter.
	''' </summary>
	Private Sub PopulatePatternArrays()
		Dim ForwardScreensUsed As Integer = mPattern.Forwards.Count
		Dim ReverseScreensUsed As Integer = mPattern.Reverses.Count

		ForwardStartStopDMValueArray(ForwardScreensUsed)
		ReverseStartStopDMValueArray(ReverseScreensUsed)
		ForwardLoadDMValueArray(ForwardScreensUsed)
		ReverseLoadDMValueArray(ReverseScreensUsed)
		ForwardSpeedDMValueArray(ForwardScreensUsed)
		ReverseSpeedDMValueArray(ReverseScreensUsed)
		ForwardEndFootageDMValueArray(ForwardScreensUsed)
		ReverseEndFootageDMValueArray(ReverseScreensUsed)
        ForwardMicsPerLoadDMValueArray(ForwardScreensUsed)
        ReverseMicsPerLoadDMValueArray(ReverseScreensUsed)
		AddStartStopArrays()
		AddLoadArrays()
		AddSpeedArrays()
		AddEndFootageArrays()
		AddMicsPerLoadArrays()
	End Sub

    ''' <summary>
    ''' Rebuilds RLoads from the current pattern and prints each slot to the console, numbered from
    ''' 1, so slot 0 prints as "1" followed by its value.
    ''' </summary>
    Private Sub Button1_Click_1(sender As System.Object, e As System.EventArgs)
        ReverseLoadDMValueArray(mPattern.Reverses.Count)

        For x As Integer = 0 To RLoads.Length - 1
            Console.WriteLine(CStr(x + 1) & "  " & RLoads(x))
        Next
    End Sub

    ''' <summary>
    ''' Sets the wait message and starts DoWait on its own thread, so it runs while
    ''' InitializeComponent builds the controls. The thread is aborted once the form is built.
    ''' </summary>
    Sub New()
        mMessage = MLString.ml_string(1874, "Advanced Classic Designer")
        mWait = New Thread(New ThreadStart(AddressOf DoWait))
        mWait.Start()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        mWait.Abort()
    End Sub

    ''' <summary>
    ''' Chains to the default constructor first, so the controls exist before the path is stored.
    ''' </summary>
    Public Sub New(ByVal Path As String)
        Me.New
        mPatternPath = Path
    End Sub
    ''' <summary>
    ''' Sets the hovered label's tooltip to that label's own text.
    ''' </summary>
    Private Sub lbl_MouseOver(sender As Object, e As EventArgs)
        Dim senderLabel As Label = CType(sender, Label)
        Me.ToolTip1.SetToolTip(senderLabel, senderLabel.Text)
    End Sub
	Private Sub Designer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
		Dim rData As String

        lblMicsPerLoadInfo.Text = "Kosi will synchronize with the Lane Machine, the Micro Liters Per Load Screen setting with what you have selected, when reading or writing patterns to the Lane machine." & Chr(13) & Chr(13) & _
                              "Make sure what you have selected, is really what you want in your Lane Machine, for Pattern 30." & Chr(13) & Chr(13) & _
                              "Turning the  Micro Liters Per Load Screen OFF will set ALL Micro Liters Per Load Screen values to the Oil Pump Volume "

		TabLoadScreens.SelectedIndex = 0

		' Offers micro-liter values 20 through 60 in steps of 1 for both directions, and both
		' dropdowns start at the saved default.
		For i As Integer = 20 To 60 Step 1
			drpFMicsPerLoad.Items.Add(i)
			drpRMicsPerLoad.Items.Add(i)
		Next
		drpFMicsPerLoad.Text = My.Settings.DefaultMicroliters
		drpRMicsPerLoad.Text = My.Settings.DefaultMicroliters
        If My.Settings.UseMicsPerLoad Then
            rdON.Checked = True
            rdOFF.Checked = False
			drpFMicsPerLoad.Enabled = True
			drpRMicsPerLoad.Enabled = True
        Else
            rdON.Checked = False
            rdOFF.Checked = True
			drpFMicsPerLoad.Enabled = False
			drpRMicsPerLoad.Enabled = False
		End If

		' mIsLoading stays True from here until the empty pattern is created below.
		mIsLoading = True
		SetgrdTCSettings()
		OpenPatternsDataset()
		Dim tt As TransferTypeNum = My.Settings.TransferType
		mMath = Machines.GetMathType(My.Settings.MT)

		lblGridtext.Text = MLString.ml_string(341, "Select row and right click row to see menu.")
		lblGridtextR.Text = MLString.ml_string(341, "Select row and right click row to see menu.")

		' If reading the Thoughtware setting throws, the form shows a balloon and closes without
		' finishing setup.
		Try
			mThoughtware = My.Settings.Thoughtware
		Catch ex As Exception
			doBalloon(MLString.ml_string(1478, "Please go to Center information and RE-Apply Machine Type and Thoughtware"), 3)
			Me.Close()
			Exit Sub
		End Try
		' mSender is created only for WalkerTC and IONTC. For any other model it stays Nothing,
		' yet rdON_Click and rdOFF_Click call it.
		mMachine = Machines.GetMachine(My.Settings.MT)
		mModel = My.Settings.MT
		' WalkerTC hides grid row 14, and IONTC hides rows 6-9 and 13. An exception here disables
		' the read/send menu instead of closing the form.
		Try
			Select Case mMachine
				Case Machine.WalkerTC
					CurrentMachine = Machine.WalkerTC.ToString
					mSender = New PatternReadWrite
					mSlots = 1
                    ' Hidden rows get the localized text "Open", zero height and Visible False.
                    grdTCSettings(0, 14).Value = MLString.ml_string(1806, "Open")
                    grdTCSettings.Rows(14).Height = 0
					grdTCSettings.Rows(14).Visible = False
				Case Machine.IONTC
					CurrentMachine = Machine.IONTC.ToString
					mSender = New PatternReadWrite
					mSlots = 1
                    For i As Integer = 6 To 9
                        grdTCSettings(0, i).Value = MLString.ml_string(1806, "Open")
                        grdTCSettings.Rows(i).Height = 0
                        grdTCSettings.Rows(i).Visible = False
                    Next

                    grdTCSettings(0, 13).Value = MLString.ml_string(1806, "Open")
                    grdTCSettings.Rows(13).Height = 0
					grdTCSettings.Rows(13).Visible = False

			End Select
			Thread.Sleep(200)
		Catch ex As Exception
			doBalloon(MLString.ml_string(1479, "Error connecting to communication port, be sure you are using the right COM number"), 3)
			mDisableReadSendMenu = True
		End Try
		SetLoadScreenCombos(Direction.Both)
		LoadProgramSlotMenus()

		' Starts with an empty pattern; a saved one may be opened at the end of this handler.
		mPattern = New PatternMicsPerLoad
		mIsLoading = False
		ListPatterns("Patterns", cboPatternsFolder, Patterns)
		ListPatterns("PatternArchive", cboPatternArchive, PatternArchive)
        Opacity = 100

		Application.DoEvents()
		Thread.Sleep(250)

		' With help enabled, Timer1 and the tooltips are switched on; otherwise the four push
		' controls are hidden.
		If My.Settings.EnableHelpQMarks = True Then
			mnuHelpQ.Text = "Disable Help"
			Timer1.Enabled = True
			ShowToolTips = True
		Else
			PushCmdFAdd.Visible = False
			PushInitialSettings.Visible = False
			PushPatternDropDown.Visible = False
			PushPatternName.Visible = False
			mnuHelpQ.Text = "Enable Help"
			Timer1.Enabled = False
			ShowToolTips = False
		End If

		' The value "None" means nothing is reopened; any other value is passed to
		' OpenPatternFromDropDown.
		rData = My.Settings.LastPatternOpened

        If rData <> "None" Then
            OpenPatternFromDropDown(rData)
        End If
    End Sub

    ''' <summary>
    ''' Disposes the read/write object only if one was created, clears the field, then pauses 250 ms
    ''' before the form closes.
    ''' </summary>
    Private Sub Designer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If mSender IsNot Nothing Then
            mSender.Dispose()
            mSender = Nothing
        End If
        Thread.Sleep(250)
    End Sub

    ''' <summary>
    ''' Appends an XOR checksum: all character codes of Data are XORed together, written as two hex
    ''' digits, then followed by "*" and a carriage return. Example: "AB" gives 41h Xor 42h = 3,
    ''' padded to "03", so the result is "AB03*" plus vbCr. Empty Data gives "00*". If the hex has
    ''' more than two digits or anything throws, the result is an empty string.
    ''' </summary>
    Private Function CheckSum(ByVal Data As String) As String
        Dim CSum As String
        Dim chksum As String = ""
        Dim total As Integer
        Dim count As Integer

        total = 0

        Try

            For count = 1 To Len(Data)
                total = total Xor Asc(Mid$(Data, count, 1))
            Next

            CSum = Hex(total)

            Select Case Len(CSum)
                Case 1
                    chksum = Data & "0" & CSum & "*" & vbCr

                Case 2
                    chksum = Data & CSum & "*" & vbCr

            End Select

            Return chksum

        Catch
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Binds grdTCSettings to the first table of the XML settings file, sizing columns 0 and 3 and
    ''' hiding columns 1 and 2. Column 2 holds a resource id: when it is empty the row's name is
    ''' kept, otherwise column 0 is replaced by the localized resource text. Afterwards only rows 0,
    ''' 1, 2, 3 and 16 stay visible. The micro-liters switch is then applied from settings, which
    ''' saves that setting again.
    ''' </summary>
    Private Sub SetgrdTCSettings()
		Dim myData As New DataSet
		myData.ReadXml(AppPath() & "InitialNewWalkerPatternSettingsDMs.xml")
		grdTCSettings.DataSource = Nothing
		grdTCSettings.DataSource = myData.Tables(0)

		grdTCSettings.Columns(0).Width = 160
        grdTCSettings.Columns(1).Visible = False
        grdTCSettings.Columns(2).Visible = False
        grdTCSettings.Columns(3).Width = 50

        Try
            For i As Integer = 0 To myData.Tables(0).Rows.Count - 1
                If myData.Tables(0).Rows(i)(2).Equals("") = True Then
                    myData.Tables(0).Rows(i)(0) = myData.Tables(0).Rows(i)(0).ToString
                Else
                    myData.Tables(0).Rows(i)(0) = MLString.ml_resource(CInt(myData.Tables(0).Rows(i)(2)))

                End If
            Next
            For i As Integer = 0 To myData.Tables(0).Rows.Count - 1
                If i <> 0 AndAlso i <> 1 AndAlso i <> 2 AndAlso i <> 3 AndAlso i <> 16 Then
                    grdTCSettings.Rows(i).Height = 0
                    grdTCSettings.Rows(i).Visible = False
                End If
            Next
            If My.Settings.UseMicsPerLoad = True Then
                SetMicsPerBoardUI(True)
                rdON.Checked = True
            Else
                SetMicsPerBoardUI(False)
                rdOFF.Checked = True
            End If
		Catch ex As Exception
			' Only errors raised after the grid is bound reach this message box; a failure in
			' ReadXml propagates to Designer_Load.
			MsgBox(ex.Message)
		End Try
	End Sub
	''' <summary>
	''' Applies the ON layout and saves the setting, then writes 1 to H26.05 through mSender.
	''' </summary>
	Private Sub rdON_Click(sender As Object, e As EventArgs) Handles rdON.Click
		SetMicsPerBoardUI(True)
		mSender.WriteData("H26.05", 1)
	End Sub
	''' <summary>
	''' Applies the OFF layout and saves the setting, then writes 0 to H26.05 through mSender.
	''' </summary>
	Private Sub rdOFF_Click(sender As Object, e As EventArgs) Handles rdOFF.Click
		SetMicsPerBoardUI(False)
		mSender.WriteData("H26.05", 0)
	End Sub
	''' <summary>
	''' Saves UseMicsPerLoad at once, then switches the layout. ON sets grid row 0 to zero height,
	''' shows column 3 of the forward and reverse sheets, enables both micro-liter dropdowns and
	''' highlights rdON in yellow. OFF reverses each of these. Row 0 is only resized and its Visible
	''' flag is never changed. Control changes go through Me.Invoke, which runs them on the form's
	''' UI thread and needs the window handle to exist.
	''' </summary>
	Private Sub SetMicsPerBoardUI(ByVal IsOn As Boolean)
		If IsOn Then
            My.Settings.UseMicsPerLoad = True
            My.Settings.Save()
			Me.Invoke(Sub()
						  grdTCSettings.Rows(0).Height = 0
					  End Sub)

            FpForward.Sheets(0).Columns(3).Visible = True
            FpReverse.Sheets(0).Columns(3).Visible = True

            Me.Invoke(Sub()
						  drpFMicsPerLoad.Enabled = True
					  End Sub)
            Me.Invoke(Sub()
						  drpRMicsPerLoad.Enabled = True
					  End Sub)
			Me.Invoke(Sub()
						  rdON.BackColor = Color.Yellow
					  End Sub)
			Me.Invoke(Sub()
						  rdOFF.BackColor = Color.Gainsboro
					  End Sub)
		Else
            My.Settings.UseMicsPerLoad = False
            My.Settings.Save()
			Me.Invoke(Sub()
						  grdTCSettings.Rows(0).Height = 20
					  End Sub)

			FpForward.Sheets(0).Columns(3).Visible = False
			FpReverse.Sheets(0).Columns(3).Visible = False

			Me.Invoke(Sub()
						  drpFMicsPerLoad.Enabled = False
					  End Sub)
			Me.Invoke(Sub()
						  drpRMicsPerLoad.Enabled = False
					  End Sub)
			Me.Invoke(Sub()
						  rdON.BackColor = Color.Gainsboro
					  End Sub)
			Me.Invoke(Sub()
						  rdOFF.BackColor = Color.Yellow
					  End Sub)
		End If
	End Sub
End Class

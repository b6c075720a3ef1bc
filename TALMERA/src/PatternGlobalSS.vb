' Lets an operator view and change per-pattern distance and timing settings held in PLC data
' memory, one pattern slot at a time, and copy one setting to all 30 slots. Every read or write
' goes through mPLC, and the next step runs in the ReadDone, AfterReadDone and AfterWriteDone
' handlers, which recognise a reply by comparing its converted address with the address last
' requested. On load the current slot is read from DM 0708; that reply triggers the 20-word
' pattern-name read, whose completion triggers a travel read at 1944. Each setting lives at a base
' address plus (slot - 1) * 20, so the same offsets repeat for slots 1 to 30. Control updates made
' from the PLC handlers go through Invoke-based setters.
Imports EventLogs
Imports BRADATIXComm
Imports TALMERA.Jalmeria

Public Class PatternGlobalSS

#Region "Variable Definitions"

    ''' <summary>
    ''' Start address of the 20-word name block of the current slot, 15000 + (slot - 1) * 20.
    ''' ReadDone and AfterReadDone compare reply addresses with it, so it must be set before the
    ''' read is issued.
    ''' </summary>
    Private mInitalDMToReadWrite As Integer
    ''' <summary>
    ''' Slot-adjusted address of the last single setting read or written. ReadDone raises
    ''' GotSystemSetting only for a reply at this address. During a copy-to-all it holds -1, which
    ''' no read address matches.
    ''' </summary>
    Private mInitialSettingsToReadWrite As Integer
    ''' <summary>
    ''' mTravel is the upper bound for setting 1955; m30 is the address of the latest copy-to-all
    ''' write, or -1 once the copy has finished.
    ''' </summary>
    Private mTravel, m30 As Integer
    ''' <summary>
    ''' One-word buffer reused for every copy-to-all write; its value also appears in the completion
    ''' balloon.
    ''' </summary>
    Private v30(0) As Integer
    Private Event GotPatternName()
    ''' <summary>
    ''' Raised by ReadDone with a single read value and its decimal address. The handler in this
    ''' class routes it by that address.
    ''' </summary>
    Public Event GotSystemSetting(val As Integer, Initial As String)
    ''' <summary>
    ''' Slot number whose copy-to-all write is in flight, counting from 1 to 30; reaching 31 ends
    ''' the chain.
    ''' </summary>
    Private cnt30 As Integer = 1
    Private Event cnnError()
    Private GridVals(15) As String
    Private DMVals(15) As String
    ''' <summary>
    ''' Slot-1 base address of the setting being copied to all slots, kept so that each
    ''' AfterWriteDone can compute the next slot's address.
    ''' </summary>
    Private SettingDM30 As Integer
    Private ReturnedSystemVal As Integer
    ''' <summary>
    ''' Slot-1 base address of the setting that the value buttons, the On/Off button and btnSend30
    ''' act on. The slot offset is added at write time.
    ''' </summary>
    Private SelectedDM As Integer
    ''' <summary>
    ''' Machine model read from settings. It selects which menu, help text and row-to-address table
    ''' are used.
    ''' </summary>
    Private mMachine As Machine

    Private DMIndex As Integer = 0
    Dim mDM As String = ""
    Dim mDMTowrite As Integer = 0
    ''' <summary>
    ''' Current pattern slot, 1 to 30. The pattern buttons change it locally, but the value read
    ''' back from DM 0708 replaces it.
    ''' </summary>
    Private mSlot As Integer = 0
    Dim WriteTimes As Integer = 0
    Dim mPatternName As String
    Dim WriteVal1(1) As Integer
    Dim WriteVal2(9) As Integer
    Dim VaccuumOnLocation(0) As Integer

    ''' <summary>
    ''' WithEvents binds the Handles clauses below to this field, so when LoadPLC assigns a new
    ''' instance the handlers follow it.
    ''' </summary>
    Private WithEvents mPLC As PLCTC
    ''' <summary>
    ''' Delegates passed to Control.Invoke by the Set... wrappers, so control properties are changed
    ''' on the thread that owns the control.
    ''' </summary>
    Dim SetLabelText As New delLabelText(AddressOf UpdateLabelText)
    Dim SetNumberText As New delNumberText(AddressOf UpdateNumberText)
    Dim SetValueToEditText As New delNumberText(AddressOf UpdateValueToEditText)
    Dim SetMinMaxValueToEditText As New delMinMaxValueToEdit(AddressOf UpdateMinMaxValueToEditText)
    Dim SetbtnOnOff As New delbtnOnOff(AddressOf UpdatebtnOnOff)

    ''' <summary>
    ''' Read from My.Settings.Comm in Load; it must be set before LoadPLC builds the PLCTC.
    ''' </summary>
    Dim PortNumber As Integer

    ''' <summary>
    ''' Upper bounds 10 and 6 give 11 and 7 menu rows. The grid row counts set in Load must match
    ''' these.
    ''' </summary>
    Private mWalkerTCMenus(10) As String
    Private mIONTCMenus(6) As String

    ''' <summary>
    ''' Signatures of the Invoke targets. Invoke passes the elements of the args array to these
    ''' parameters in order.
    ''' </summary>
    Private Delegate Sub delLabelText(ByVal msg As String)
    Private Delegate Sub delNumberText(ByVal msg As String)
    Private Delegate Sub delValueToEdit(ByVal msg As String)
    Private Delegate Sub delMinMaxValueToEdit(ByVal MinOrMax As String, ByVal msg As String)
    Private Delegate Sub delbtnOnOff(ByVal msg As String)

#End Region

#Region "Update display Messages"
    Private Sub UpdateLabelText(ByVal msg As String)
        lblPatternName.Text = msg
    End Sub

    ''' <summary>
    ''' Wraps the message in a one-element array for Invoke, so ReadDone can set the name label.
    ''' Control.Invoke waits until the label has been updated.
    ''' </summary>
    Private Sub SetPatternName(ByVal Msg As String)
        Dim args(0) As Object
        args(0) = Msg
        lblPatternName.Invoke(SetLabelText, args)
    End Sub

    Private Sub UpdateNumberText(ByVal msg As String)
        lblPatternNumber.Text = msg
    End Sub

    Private Sub SetPatternNumber(ByVal Msg As String)
        Dim args(0) As Object
        args(0) = Msg
        lblPatternNumber.Invoke(SetNumberText, args)
    End Sub

    Private Sub UpdateValueToEditText(ByVal msg As String)
        ValueToEdit.Value = msg
    End Sub

    Private Sub SetValueToEdit(ByVal Msg As String)
        Dim args(0) As Object
        args(0) = Msg
        ValueToEdit.Invoke(SetValueToEditText, args)
    End Sub

    ''' <summary>
    ''' Sets one bound from the string and then moves Value to that same bound. Calling Min and then
    ''' Max therefore leaves Value at the maximum, for example 55 after the 10/55 pair in
    ''' AfterReadDone.
    ''' </summary>
    Private Sub UpdateMinMaxValueToEditText(ByVal MinOrMax As String, ByVal msg As String)
        Select Case MinOrMax
            Case "Min"
                ValueToEdit.Minimum = msg
            Case "Max"
                ValueToEdit.Maximum = msg
        End Select
        ValueToEdit.Value = msg
    End Sub

    ''' <summary>
    ''' Invoke unpacks args(0) and args(1) into MinOrMax and msg.
    ''' </summary>
    Private Sub SetMinMaxValueToEdit(ByVal MinOrMax As String, ByVal msg As String)
        Dim args(1) As Object
        args(0) = MinOrMax
        args(1) = msg
        ValueToEdit.Invoke(SetMinMaxValueToEditText, args)
    End Sub

    ''' <summary>
    ''' Any text other than OFF is shown green. This matches GotSystemSetting, which treats every
    ''' nonzero value as ON.
    ''' </summary>
    Private Sub UpdatebtnOnOff(ByVal msg As String)
        btnOnOff.Text = msg
        If msg = "OFF" Then
            btnOnOff.BackColor = Color.Red
        Else
            btnOnOff.BackColor = Color.Lime
        End If
    End Sub

    Private Sub SetbtnOnOffVal(ByVal Msg As String)
        Dim args(0) As Object
        args(0) = Msg
        btnOnOff.Invoke(SetbtnOnOff, args)
    End Sub

    ''' <summary>
    ''' Starts the refresh chain: the reply for DM 0708 sets mSlot, and its AfterReadDone then reads
    ''' the pattern name. The address is sent as "0708", but the handlers match "708" because the
    ''' address, once converted to an Integer and back, loses its leading zero.
    ''' </summary>
    Private Sub ReadPatternNumber()
        mPLC.Read(PLCTC.MemoryType.DM, "0708", 1)
    End Sub

    ''' <summary>
    ''' Each slot owns 20 words starting at 15000, so slot 3 gives 15000 + 2 * 20 = 15040. The
    ''' address is stored before the read so that ReadDone can recognise the reply.
    ''' </summary>
    Public Sub ReadPatternName(ByVal slot As Integer)
        mSlot = slot
        mInitalDMToReadWrite = 15000 + ((mSlot - 1) * 20)
        mPLC.Read(PLCTC.MemoryType.DM, mInitalDMToReadWrite.ToString, 20)
    End Sub

    ''' <summary>
    ''' Joins the string values of the name block into one display name. Any element containing a
    ''' double quote becomes two spaces, every period becomes a space, and the result is trimmed at
    ''' both ends. For the elements AB, C. and one containing a quote, the joined text "ABC.  "
    ''' becomes "ABC" after the replace and Trim.
    ''' </summary>
    Private Function GetPatternName(ByVal values() As String) As String
        Dim res As String = ""
        Dim space, i As Integer
        For i = 0 To values.Length - 1
            If values(i).Contains(Chr(34)) Then values(i) = "  "
            res &= values(i)
        Next
        Dim lng As Integer = res.Length
        res = res.Replace(".", " ")
        lng = res.Length
        space = lng
        While space < 40
            res &= " "
            space = res.Length
        End While
        Return Trim(res)
    End Function

    Private Sub SetButtonStates(ByVal C As System.Windows.Forms.Control, ByVal Enable As Boolean)
        Dim args(1) As Object
        args(0) = C
        args(1) = Enable
        Me.Invoke(SetButtonState, args)
    End Sub

    ''' <summary>
    ''' Drops any previous PLCTC, builds a new one on PortNumber and opens it. An open failure only
    ''' shows a localized balloon and leaves the new, unopened instance in mPLC.
    ''' </summary>
    Friend Sub LoadPLC()
        mPLC = Nothing
        mPLC = New PLCTC(PortNumber)
        Try
            mPLC.Open()
        Catch ex As Exception
            common.doBalloon(ml_string(1646, "Connection Failed"), 3)
        End Try
    End Sub

    ''' <summary>
    ''' Closes and disposes the connection. Any exception is swallowed, and the thread then sleeps
    ''' 250 ms whether or not closing succeeded.
    ''' </summary>
    Private Sub ClosePLC()
        Try
            mPLC.Close()
            mPLC.Dispose()
            mPLC = Nothing
        Catch ex As Exception
        End Try
        Threading.Thread.Sleep(250)
    End Sub
#End Region

    ''' <summary>
    ''' Picks the menu set for the configured machine and fills the first grid column with one row
    ''' per menu entry. It then opens the PLC and reads the pattern number, which starts the chain
    ''' that loads the name and travel for the current slot. Machine values other than WalkerTC and
    ''' IONTC leave the grid and help text untouched but still open the PLC.
    ''' </summary>
    Private Sub PatternGlobalSS_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        mMachine = Machines.GetMachine(My.Settings.MT)

        Select Case mMachine
            Case Machine.WalkerTC
                HelpTextWalker(-1)
                lblMachine.Text = "Walker"
                WalkerTCMenus()

                ' The row count is set before SetText so that all 11 rows exist. The row index
                ' later selects the address in ToggleListValuesWalker.
                grd.Sheets(0).Rows.Count = 11
                For i As Integer = 0 To 10
                    grd.Sheets(0).SetText(i, 0, mWalkerTCMenus(i))
                Next

            ' ION gets 7 rows, matching the 7 entries of mIONTCMenus.
            Case Machine.IONTC
                HelpTextION(-1)
                lblMachine.Text = "ION"
                IONTCMenus()

                grd.Sheets(0).Rows.Count = 7
                For i As Integer = 0 To 6
                    grd.Sheets(0).SetText(i, 0, mIONTCMenus(i))
                Next

        End Select

        ' PortNumber must be set before LoadPLC, and the PLC must be opened before the first read.
        PortNumber = My.Settings.Comm
        LoadPLC()
        ReadPatternNumber()

    End Sub

    Private Sub PatternGlobalSS_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ClosePLC()
    End Sub

    ''' <summary>
    ''' Row captions for the Walker grid. Their order fixes the row indices that HelpTextWalker and
    ''' ToggleListValuesWalker switch on.
    ''' </summary>
    Private Sub WalkerTCMenus()

        mWalkerTCMenus(0) = "Cleaner  Last Squirt Distance Measured In Feet"
        mWalkerTCMenus(1) = "Back end Strip Speed Adjustment"
        mWalkerTCMenus(2) = "Duster Stops Machine At End Of  Lane"
        mWalkerTCMenus(3) = "LDS Stops Machine At End Of  Lane In Inches"
        mWalkerTCMenus(4) = "Lift Duster At End Of Lane In Inches"
        mWalkerTCMenus(5) = "Distance From Foul Line When Brush Turns On In Inches"
        mWalkerTCMenus(6) = "Stop Machine Then Lift Buffer Brush At End Of Pattern"
        mWalkerTCMenus(7) = "Start Applying Oil To Brush As Machine Moves Onto  Lane"
        mWalkerTCMenus(8) = "Start Cleaner Pump As Machine Moves Onto Lane"
        mWalkerTCMenus(9) = "Lower Squeegee As Machine Moves Onto  Lane"
        mWalkerTCMenus(10) = "Unwind Duster Cloth As Machine Moves Onto  Lane"

    End Sub

    ''' <summary>
    ''' The ION captions drop the duster-stop row and the onto-lane timings and add a return
    ''' distance at row 6, so from row 2 onward the row indices differ from the Walker list.
    ''' </summary>
    Private Sub IONTCMenus()

        mIONTCMenus(0) = "Cleaner  Last Squirt Distance Measured In Feet"
        mIONTCMenus(1) = "Back end Strip Speed Adjustment"
        mIONTCMenus(2) = "LDS Stops Machine At End Of  Lane In Inches"
        mIONTCMenus(3) = "Lift Duster At End Of Lane In Inches"
        mIONTCMenus(4) = "Distance From Foul Line When Brush Turns On In Inches"
        mIONTCMenus(5) = "Stop Machine Then Lift Buffer Brush At End Of Pattern"
        mIONTCMenus(6) = "LDS Distance In Inches Back To Foul Line"

    End Sub

    ''' <summary>
    ''' Routes a single-setting reply by its decimal address. The slot's 1954 word drives the On/Off
    ''' button (0 shows OFF, anything else ON). The slot's 1944 word is stored in mTravel, and every
    ''' other address is shown in ValueToEdit. For slot 2 the On/Off address is 1954 + 20 = 1974.
    ''' </summary>
    Private Sub PatternGlobalSS_GotSystemSetting(val As Integer, Initial As String) Handles Me.GotSystemSetting
        ReturnedSystemVal = val
        If Initial = (1954 + ((mSlot - 1) * 20)).ToString Then
            If ReturnedSystemVal = 0 Then
                SetbtnOnOffVal("OFF")
            Else
                SetbtnOnOffVal("ON")
            End If
        ElseIf Initial = (1944 + ((mSlot - 1) * 20)).ToString Then
            mTravel = val
        Else
            SetValueToEdit(ReturnedSystemVal.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Handles read results by address. The address is run through HexToInteger and back to a
    ''' decimal string so it can be compared with the decimal addresses this class stores. Select
    ''' Case takes the first match: a 1944 read issued through ReadSystemSetting is caught by the
    ''' mInitialSettingsToReadWrite case and reaches mTravel through GotSystemSetting. The 1944/1955
    ''' case is reached only when that field holds another address.
    ''' </summary>
    Private Sub mPLC_ReadDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values As Integer(), ByVal stringValue() As String) Handles mPLC.ReadDone
        Dim Himm As Integer = HexToInteger(Initial)
        Initial = Himm.ToString
        Select Case Initial
            Case mInitalDMToReadWrite.ToString
                ' The name read covers 20 words. Word 4 of the block is also taken as the travel
                ' value until the 1944 read replaces it.
                mPatternName = GetPatternName(stringValue)
                mTravel = values(4)
                SetPatternName(mPatternName)
            Case mInitialSettingsToReadWrite.ToString
                RaiseEvent GotSystemSetting(values(0), Initial)
            Case "708"
                ' The slot value from the PLC overrides any local change made by the pattern
                ' buttons.
                mSlot = values(0)
                SetPatternNumber(mSlot.ToString)
            Case "1944", "1955"
                mTravel = values(0)
        End Select
    End Sub

    ''' <summary>
    ''' Continues the load chain after a read finishes. After DM 0708 it reads the name block of the
    ''' new slot. After the name block it preselects the row-0 address with its 10 to 55 range and
    ''' reads the slot's 1944 word.
    ''' </summary>
    Private Sub mPLC_AfterReadDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone
        Initial = HexToInteger(Initial).ToString
        Select Case Initial
            Case "708"
                ReadPatternName(mSlot)
            Case mInitalDMToReadWrite.ToString
                SelectedDM = 1950
                SetMinMaxValueToEdit("Min", "10")
                SetMinMaxValueToEdit("Max", "55")
                ' Reads 1944 + (slot - 1) * 20. Its reply sets mTravel through GotSystemSetting,
                ' not ValueToEdit.
                ReadSystemSetting(1944, mSlot)
        End Select
    End Sub

    ''' <summary>
    ''' Write completions drive two chains. A DM 0708 write is followed by rereading the slot
    ''' number, which reloads the name and travel. A copy-to-all write is followed by the write for
    ''' the next slot.
    ''' </summary>
    Private Sub mPLC_AfterWriteDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone
        Initial = HexToInteger(Initial).ToString
        Select Case Initial
            Case "708"
                ReadPatternNumber()
            ' m30 holds the address of the copy write in flight. It is -1 after the copy ends, so
            ' no real address matches.
            Case m30.ToString
                cnt30 += 1
                ' cnt30 is the slot just written plus one; after slot 30's write it becomes 31 and
                ' the chain stops. With SelectedDM 1950 the writes go to 1950, 1970 and so on, up
                ' to 1950 + 29 * 20 = 2530.
                If cnt30 = 31 Then
                    m30 = -1
                    ' The balloon uses v30(0) and the caption of the row selected when the chain
                    ' finishes.
                    common.doBalloon(v30(0) & " For " & lblSetting.Text & " Written To All 30 Patterns", 7)
                Else
                    WriteValueToAll30(cnt30, SettingDM30, v30)
                End If
        End Select
    End Sub

    Private Sub btnCreateInitial_Click(sender As System.Object, e As System.EventArgs)


    End Sub

    ''' <summary>
    ''' Every read failure produces the same balloon, whatever the address; nothing is retried here.
    ''' </summary>
    Private Sub mPLC_ReadError(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.ReadError
        common.doBalloon("This screen requires a Live Connection", 3)
    End Sub

    Private Sub HelpText(ByVal Index As Integer)
        Dim text As String = ""

        Select Case Index
            Case -1
                text = "Press on the function you want to adjust or understand." & vbCr & "All adjustments in this area are distance adjustments of some kind. Always check the results of your adjustments. If making small adjustments good luck on seeing the results the first time." & vbCr & vbCr & "SEND VALUE TO ALL 30 PATTERNS, be certain when you press this button that you want all patterns to have same settings."
            Case 0
                text = "CLEANER LAST SQUIRT DISTANCE is where the cleaner pump turns off down the lane in feet. The cleaner pump will run continuously as the machine travels down the lane until commanded to turn off." & vbCr & vbCr & "Go to TEST OIL CLEANER PUMP VOLUME to check output of the cleaner pump."
            Case 1
                text = "The BACKEND STRIP SPEED adjustment is used to run the machine slower in the area past the oil pattern to help cleaning if needed." & vbCr & vbCr & "The adjustment can only go as fast as the 6th speed (30 ips) but can go as slow as you want it. The default adjustment is set the same as 30 ips."
            Case 2
                text = "DUSTER STOPS MACHINE is used as a backup stop feature when the LIFT DUSTER value is set to zero." & vbCr & "The default is 12 and is normally a good number. If the duster does not unwind enough cloth or work freely the function will not work properly." & vbCr & "The lower the value the sooner the machine stops."
            Case 3
                text = "LDS STOPS MACHINE is the primary stopping function for cleaning or dusting. The machine should travel far enough for the squeegee to clear the Tail Plank when adjusted." & vbCr & vbCr & "Increasing the value will cause the machine to travel farther. When the LDS stops the machine the Touch Screen buzzer will sound. If the duster stops the machine there is no sound."
            Case 4
                text = "LIFT DUSTER is used to lift the duster before the end of lane to help reduce cleaner in the pit area. Increasing the value will cause the duster to lift before the Tail Plank. Lifting too soon could be an OUT OF RANGE nightmare." & vbCr & vbCr & "Putting the adjustment value to zero will enable the duster to be used as a backup stop feature."
            Case 5
                text = "This feature is used to reduce the oil near the foul line. Increasing the value will delay the brush from turning on. This adjustment also turns the brush off before reaching the foul line at the same distance." & vbCr & vbCr & "When using this feature the area from foul line to where the brush turns on will need to be maintained by hand. A small applicator with a soft pad works great. Take care of your lanes!!"
            Case 6
                text = "Want a nice straight oil line at the end of your pattern? If so turn this function on. The machine will stop at the end of the pattern, lift the buffer brush then, continue on." & vbCr & vbCr & "This function is hard on the drive system so it would be good if the machine was traveling no faster than 26 ips at the end of the pattern before stopping."
            Case 7
                text = "This feature is used to pick where you want the brush to turn on in reverse in strip and oil. The upper limit is the oil distance and the lower limit is where the oil starts in reverse." & vbCr & vbCr & "When the oil distance is changed this value will default to that distance and this feature will need to be adjusted back to your preferred setting."
            Case 8
                text = "As the machine moves toward the foul line the START OIL counter is counting down to start the oil. This is timed so the first stream of oil is applied when the machine gets fully on the lane." & vbCr & vbCr & "It is important to have this timing to properly run the pattern. Adjusting where the machine stops on the approach has no affect on this adjustment."
            Case 9
                text = "As the machine moves toward the foul line the START CLEANER PUMP counter is counting down to start applying cleaner. This is timed so the duster and squeegee can capture the solution." & vbCr & vbCr & "Timing is very important so cleaner is not mixed in the buffer brush. Adjusting where the machine stops on the approach has no affect on this adjustment."
            Case 10
                text = "As the machine moves toward the foul line the DROP SQUEEGEE counter is counting down to drop the squeegee. This is timed to lower in time to catch the cleaner solution." & vbCr & vbCr & "Timing is very important so cleaner is not mixed in the buffer brush. Adjusting where the machine stops on the approach has no affect on this adjustment."
            Case 11
                text = "As the machine moves toward the foul line the DROP DUSTER counter is counting down to lower the duster. This is timed to lower before the cleaner pump turns on." & vbCr & vbCr & "Timing is very important so cleaner is not mixed in the buffer brush. Adjusting where the machine stops on the approach has no affect on this adjustment."

        End Select
        lblHelp1.Text = text
    End Sub

    ''' <summary>
    ''' Shows help for an ION grid row. Index -1 is the general text shown on load and after a slot
    ''' change; 0 to 6 follow the ION menu order. Any other index clears the label, because text
    ''' stays empty.
    ''' </summary>
    Private Sub HelpTextION(ByVal Index As Integer)
        Dim text As String = ""

        Select Case Index
            Case -1
                text = "Press on the function you want to adjust or understand." & vbCr & "All adjustments in this area are distance adjustments of some kind. Always check the results of your adjustments. If making small adjustments good luck on seeing the results the first time." & vbCr & vbCr & "SEND VALUE TO ALL 30 PATTERNS, be certain when you press this button that you want all patterns to have same settings."
            Case 0
                text = "CLEANER LAST SQUIRT DISTANCE is where the cleaner pump turns off down the lane in feet. The cleaner pump will run continuously as the machine travels down the lane until commanded to turn off." & vbCr & vbCr & "Go to TEST OIL CLEANER PUMP VOLUME to check output of the cleaner pump."
            Case 1
                text = "The BACKEND STRIP SPEED adjustment is used to run the machine slower in the area past the oil pattern to help cleaning if needed." & vbCr & vbCr & "The adjustment can only go as fast as the 6th speed (30 ips) but can go as slow as you want it. The default adjustment is set the same as 30 ips."
            Case 2
                text = "LDS STOPS MACHINE is the primary stopping function for cleaning or dusting. The machine should travel far enough for the squeegee to clear the Tail Plank when adjusted." & vbCr & vbCr & "Increasing the value will cause the machine to travel farther. When the LDS stops the machine the Touch Screen buzzer will sound. If the duster stops the machine there is no sound."
            Case 3
                text = "LIFT DUSTER is used to lift the duster before the end of lane to help reduce cleaner in the pit area. Increasing the value will cause the duster to lift before the Tail Plank. Lifting too soon could be an OUT OF RANGE nightmare." & vbCr & vbCr & "Putting the adjustment value to zero will enable the duster to be used as a backup stop feature."
            Case 4
                text = "This feature is used to reduce the oil near the foul line. Increasing the value will delay the brush from turning on. This adjustment also turns the brush off before reaching the foul line at the same distance." & vbCr & vbCr & "When using this feature the area from foul line to where the brush turns on will need to be maintained by hand. A small applicator with a soft pad works great. Take care of your lanes!!"
            Case 5
                text = "Want a nice straight oil line at the end of your pattern? If so turn this function on. The machine will stop at the end of the pattern, lift the buffer brush then, continue on." & vbCr & vbCr & "This function is hard on the drive system so it would be good if the machine was traveling no faster than 26 ips at the end of the pattern before stopping."
            Case 6
                text = "RETURN CLEANING DISTANCE is used to stop the machine at or before reaching the foul line when cleaning or dusting. Adjust this after adjusting LDS STOPS MACHINE." & vbCr & vbCr & "Increasing the value will bring the machine closer to the foul line."
        End Select
        lblHelp1.Text = text
    End Sub

    ''' <summary>
    ''' Walker version. Indices -1 and 0 to 10 follow mWalkerTCMenus, and unmatched indices clear
    ''' the label.
    ''' </summary>
    Private Sub HelpTextWalker(ByVal Index As Integer)
        Dim text As String = ""

        Select Case Index
            Case -1
                text = "Press on the function you want to adjust or understand." & vbCr & "All adjustments in this area are distance adjustments of some kind. Always check the results of your adjustments. If making small adjustments good luck on seeing the results the first time." & vbCr & vbCr & "SEND VALUE TO ALL 30 PATTERNS, be certain when you press this button that you want all patterns to have same settings."
            Case 0
                text = "CLEANER LAST SQUIRT DISTANCE is where the cleaner pump turns off down the lane in feet. The cleaner pump will run continuously as the machine travels down the lane until commanded to turn off." & vbCr & vbCr & "Go to TEST OIL CLEANER PUMP VOLUME to check output of the cleaner pump."
            Case 1
                text = "The BACKEND STRIP SPEED adjustment is used to run the machine slower in the area past the oil pattern to help cleaning if needed." & vbCr & vbCr & "The adjustment can only go as fast as the 6th speed (30 ips) but can go as slow as you want it. The default adjustment is set the same as 30 ips."
            Case 2
                text = "DUSTER STOPS MACHINE is used as a backup stop feature when the LIFT DUSTER value is set to zero." & vbCr & "The default is 12 and is normally a good number. If the duster does not unwind enough cloth or work freely the function will not work properly." & vbCr & "The lower the value the sooner the machine stops."
            Case 3
                text = "LDS STOPS MACHINE is the primary stopping function for cleaning or dusting. The machine should travel far enough for the squeegee to clear the Tail Plank when adjusted." & vbCr & vbCr & "Increasing the value will cause the machine to travel farther. When the LDS stops the machine the Touch Screen buzzer will sound. If the duster stops the machine there is no sound."
            Case 4
                text = "LIFT DUSTER is used to lift the duster before the end of lane to help reduce cleaner in the pit area. Increasing the value will cause the duster to lift before the Tail Plank. Lifting too soon could be an OUT OF RANGE nightmare." & vbCr & vbCr & "Putting the adjustment value to zero will enable the duster to be used as a backup stop feature."
            Case 5
                text = "This feature is used to reduce the oil near the foul line. Increasing the value will delay the brush from turning on. This adjustment also turns the brush off before reaching the foul line at the same distance." & vbCr & vbCr & "When using this feature the area from foul line to where the brush turns on will need to be maintained by hand. A small applicator with a soft pad works great. Take care of your lanes!!"
            Case 6
                text = "Want a nice straight oil line at the end of your pattern? If so turn this function on. The machine will stop at the end of the pattern, lift the buffer brush then, continue on." & vbCr & vbCr & "This function is hard on the drive system so it would be good if the machine was traveling no faster than 26 ips at the end of the pattern before stopping."
            Case 7
                text = "As the machine moves toward the foul line the START OIL counter is counting down to start the oil. This is timed so the first stream of oil is applied when the machine gets fully on the lane." & vbCr & vbCr & "It is important to have this timing to properly run the pattern. Adjusting where the machine stops on the approach has no affect on this adjustment."
            Case 8
                text = "As the machine moves toward the foul line the START CLEANER PUMP counter is counting down to start applying cleaner. This is timed so the duster and squeegee can capture the solution." & vbCr & vbCr & "Timing is very important so cleaner is not mixed in the buffer brush. Adjusting where the machine stops on the approach has no affect on this adjustment."
            Case 9
                text = "As the machine moves toward the foul line the DROP SQUEEGEE counter is counting down to drop the squeegee. This is timed to lower in time to catch the cleaner solution." & vbCr & vbCr & "Timing is very important so cleaner is not mixed in the buffer brush. Adjusting where the machine stops on the approach has no affect on this adjustment."
            Case 10
                text = "As the machine moves toward the foul line the DROP DUSTER counter is counting down to lower the duster. This is timed to lower before the cleaner pump turns on." & vbCr & vbCr & "Timing is very important so cleaner is not mixed in the buffer brush. Adjusting where the machine stops on the approach has no affect on this adjustment."

        End Select
        lblHelp1.Text = text
    End Sub

    ''' <summary>
    ''' A new row selection re-enables the value and copy buttons that the pattern buttons disable.
    ''' It then loads the row's setting for the configured machine.
    ''' </summary>
    Private Sub grd_SelectionChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.SelectionChangedEventArgs) Handles grd.SelectionChanged
        common.PlayBeep()
        EnableDisableIncSettingButtons(True)
        Select Case mMachine
            Case Machine.WalkerTC
                ToggleListValuesWalker()
            Case Machine.IONTC
                ToggleListValuesION()
        End Select
    End Sub

    ''' <summary>
    ''' Leaves btnOnOff alone; the Toggle methods show or hide it for each row.
    ''' </summary>
    Private Sub EnableDisableIncSettingButtons(ByVal Enable As Boolean)
        btnMinus1.Enabled = Enable
        btnMinus10.Enabled = Enable
        btnPlus1.Enabled = Enable
        btnPlus10.Enabled = Enable
        btnSend30.Enabled = Enable
    End Sub

    ''' <summary>
    ''' Moves to the previous slot by writing it to DM 0708, and the write's completion rereads the
    ''' slot, name and travel. The value and copy buttons are disabled and the grid selection
    ''' cleared, so no edit targets a row from the old slot until a row is chosen again. They are
    ''' disabled even when the slot is already 1.
    ''' </summary>
    Private Sub btnMinus1Pattern_Click(sender As Object, e As EventArgs) Handles btnMinus1Pattern.Click
        common.PlayBeep()
        EnableDisableIncSettingButtons(False)

        If mSlot <> 1 Then
            mSlot -= 1
            Dim val(0) As Integer
            val(0) = mSlot
            mPLC.Write(PLCTC.MemoryType.DM, "0708", 1, val)
            grd.Sheets(0).ClearSelection()

            Select Case mMachine
                Case Machine.WalkerTC
                    HelpTextWalker(-1)
                Case Machine.IONTC
                    HelpTextION(-1)
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Steps back 10 slots only from slot 11 or higher, so the result is at least 1. From slot 7
    ''' nothing changes.
    ''' </summary>
    Private Sub btnMinus10Pattern_Click(sender As Object, e As EventArgs) Handles btnMinus10Pattern.Click
        common.PlayBeep()
        EnableDisableIncSettingButtons(False)
        If mSlot >= 11 Then
            mSlot -= 10
            Dim val(0) As Integer
            val(0) = mSlot
            mPLC.Write(PLCTC.MemoryType.DM, "0708", 1, val)
            grd.Sheets(0).ClearSelection()

            Select Case mMachine
                Case Machine.WalkerTC
                    HelpTextWalker(-1)
                Case Machine.IONTC
                    HelpTextION(-1)
            End Select

        End If
    End Sub

    ''' <summary>
    ''' Steps forward one slot, up to 30. An exception raised by the write is shown in a message
    ''' box.
    ''' </summary>
    Private Sub btnPlus1Pattern_Click(sender As Object, e As EventArgs) Handles btnPlus1Pattern.Click

        Try
            common.PlayBeep()
            EnableDisableIncSettingButtons(False)
            If mSlot < 30 Then
                mSlot += 1
                Dim val(0) As Integer
                val(0) = mSlot
                mPLC.Write(PLCTC.MemoryType.DM, "0708", 1, val)
                grd.Sheets(0).ClearSelection()

                Select Case mMachine
                    Case Machine.WalkerTC
                        HelpTextWalker(-1)
                    Case Machine.IONTC
                        HelpTextION(-1)
                End Select

            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Steps forward 10 slots only from slots below 21, so the result is at most 30. For example,
    ''' 20 becomes 30, while 21 stays.
    ''' </summary>
    Private Sub btnPlus10Pattern_Click(sender As Object, e As EventArgs) Handles btnPlus10Pattern.Click

        common.PlayBeep()
        EnableDisableIncSettingButtons(False)
        If mSlot < 21 AndAlso mSlot < 30 Then
            mSlot += 10
            Dim val(0) As Integer
            val(0) = mSlot
            mPLC.Write(PLCTC.MemoryType.DM, "0708", 1, val)
            grd.Sheets(0).ClearSelection()

            Select Case mMachine
                Case Machine.WalkerTC
                    HelpTextWalker(-1)
                Case Machine.IONTC
                    HelpTextION(-1)
            End Select

        End If
    End Sub

    ''' <summary>
    ''' Computes the slot's address, stores it so ReadDone can recognise the reply, and reads one
    ''' word. The mSlot parameter shadows the field, and callers pass the field. Base 1957 for slot
    ''' 4 reads 1957 + 60 = 2017.
    ''' </summary>
    Private Sub ReadSystemSetting(ByVal SettingDM As Integer, ByVal mSlot As Integer)
        mInitialSettingsToReadWrite = SettingDM + ((mSlot - 1) * 20)
        Dim val() As Integer
        ReDim val(0)
        val(0) = mSlot
        mPLC.Read(PLCTC.MemoryType.DM, mInitialSettingsToReadWrite.ToString, 1)
    End Sub

    ''' <summary>
    ''' Writes one word at the slot-adjusted address and records that address in
    ''' mInitialSettingsToReadWrite. No read-back follows in AfterWriteDone, so the value shown
    ''' stays the one written.
    ''' </summary>
    Private Sub WriteSystemSetting(ByVal SettingDM As Integer, ByVal mSlot As Integer, ByVal val() As Integer)
        mInitialSettingsToReadWrite = SettingDM + ((mSlot - 1) * 20)
        mPLC.Write(PLCTC.MemoryType.DM, mInitialSettingsToReadWrite.ToString, 1, val)
    End Sub

    Private Sub ToggleListValues()
        Dim LastIndex As Integer = grd.Sheets(0).ActiveRowIndex
        If LastIndex <> -1 Then
            HelpText(LastIndex)
            lblSetting.Text = grd.Sheets(0).GetText(LastIndex, 0)
            btnOnOff.Visible = False
            btnMinus1.Enabled = True
            btnMinus10.Enabled = True
            btnPlus1.Enabled = True
            btnPlus10.Enabled = True

            Select Case LastIndex
                Case 0
                    SelectedDM = 1950
                    ValueToEdit.Minimum = 10
                    ValueToEdit.Maximum = 55
                    ReadSystemSetting(SelectedDM, mSlot)
                Case 1
                    SelectedDM = 1957
                    ValueToEdit.Minimum = 3000
                    ValueToEdit.Maximum = 5555
                    ReadSystemSetting(SelectedDM, mSlot)
                Case 2
                    SelectedDM = 1952
                    ValueToEdit.Minimum = 1
                    ValueToEdit.Maximum = 20
                    ReadSystemSetting(SelectedDM, mSlot)
                Case 3
                    SelectedDM = 1941
                    ValueToEdit.Minimum = 10
                    ValueToEdit.Maximum = 770
                    ReadSystemSetting(SelectedDM, mSlot)
                Case 4
                    SelectedDM = 1951
                    ValueToEdit.Minimum = 0
                    ValueToEdit.Maximum = 30
                    ReadSystemSetting(SelectedDM, mSlot)
                Case 5
                    SelectedDM = 1942
                    ValueToEdit.Minimum = 0
                    ValueToEdit.Maximum = 100
                    ReadSystemSetting(SelectedDM, mSlot)
                Case 6
                    btnOnOff.Visible = True
                    btnMinus1.Enabled = False
                    btnMinus10.Enabled = False
                    btnPlus1.Enabled = False
                    btnPlus10.Enabled = False
                    SelectedDM = 1954
                    ReadSystemSetting(SelectedDM, mSlot)
                Case 7
                    SelectedDM = 1955
                    ValueToEdit.Minimum = 20
                    ValueToEdit.Maximum = mTravel
                    ReadSystemSetting(SelectedDM, mSlot)
                Case 8
                    SelectedDM = 1945
                    ValueToEdit.Minimum = 1
                    ValueToEdit.Maximum = 300
                    ReadSystemSetting(SelectedDM, mSlot)
                Case 9
                    SelectedDM = 1946
                    ValueToEdit.Minimum = 0
                    ValueToEdit.Maximum = 300
                    ReadSystemSetting(SelectedDM, mSlot)
                Case 10
                    SelectedDM = 1947
                    ValueToEdit.Minimum = 1
                    ValueToEdit.Maximum = 300
                    ReadSystemSetting(SelectedDM, mSlot)
                Case 11
                    SelectedDM = 1948
                    ValueToEdit.Minimum = 1
                    ValueToEdit.Maximum = 300
                    ReadSystemSetting(SelectedDM, mSlot)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Maps ION grid rows to slot-1 base addresses and input ranges, then reads the current value,
    ''' which GotSystemSetting shows. The bounds change before the read, so the reply is placed in a
    ''' control already limited to the row's range.
    ''' </summary>
    Private Sub ToggleListValuesION()
        Dim LastIndex As Integer = grd.Sheets(0).ActiveRowIndex
        If LastIndex <> -1 Then
            HelpTextION(LastIndex)
            lblSetting.Text = grd.Sheets(0).GetText(LastIndex, 0)
            ' Each selection first resets to the numeric layout; only the switch row changes to
            ' btnOnOff.
            btnOnOff.Visible = False
            btnMinus1.Enabled = True
            btnMinus10.Enabled = True
            btnPlus1.Enabled = True
            btnPlus10.Enabled = True

            Select Case LastIndex
                Case 0
                    SelectedDM = 1950
                    ValueToEdit.Minimum = 10
                    ValueToEdit.Maximum = 55
                    ReadSystemSetting(SelectedDM, mSlot)
                Case 1
                    SelectedDM = 1957
                    ValueToEdit.Minimum = 3000
                    ValueToEdit.Maximum = 5555
                    ReadSystemSetting(SelectedDM, mSlot)
                Case 2
                    SelectedDM = 1941
                    ValueToEdit.Minimum = 10
                    ValueToEdit.Maximum = 770
                    ReadSystemSetting(SelectedDM, mSlot)
                Case 3
                    SelectedDM = 1951
                    ValueToEdit.Minimum = 0
                    ValueToEdit.Maximum = 30
                    ReadSystemSetting(SelectedDM, mSlot)
                Case 4
                    SelectedDM = 1942
                    ValueToEdit.Minimum = 0
                    ValueToEdit.Maximum = 100
                    ReadSystemSetting(SelectedDM, mSlot)
                Case 5
                    ' Row 5 is a switch: the numeric buttons are disabled, and btnOnOff shows the
                    ' value read from 1954. btnSend30 stays enabled and copies based on the button
                    ' text.
                    btnOnOff.Visible = True
                    btnMinus1.Enabled = False
                    btnMinus10.Enabled = False
                    btnPlus1.Enabled = False
                    btnPlus10.Enabled = False
                    SelectedDM = 1954
                    ReadSystemSetting(SelectedDM, mSlot)
                Case 6
                    ' Row 6 reads 1953 with the same 10 to 770 range as row 2.
                    SelectedDM = 1953
                    ValueToEdit.Minimum = 10
                    ValueToEdit.Maximum = 770
                    ReadSystemSetting(SelectedDM, mSlot)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Walker mapping. Rows 0, 1 and the switch row use the same addresses as ION, but Walker row 2
    ''' is 1952 and rows 7 to 10 are 1945 to 1948.
    ''' </summary>
    Private Sub ToggleListValuesWalker()
        Dim LastIndex As Integer = grd.Sheets(0).ActiveRowIndex

        If LastIndex <> -1 Then

            HelpTextWalker(LastIndex)
            lblSetting.Text = grd.Sheets(0).GetText(LastIndex, 0)
            btnOnOff.Visible = False
            btnMinus1.Enabled = True
            btnMinus10.Enabled = True
            btnPlus1.Enabled = True
            btnPlus10.Enabled = True

            Select Case LastIndex
                Case 0
                    SelectedDM = 1950
                    ValueToEdit.Minimum = 10
                    ValueToEdit.Maximum = 55
                    ReadSystemSetting(SelectedDM, mSlot)
                Case 1
                    SelectedDM = 1957
                    ValueToEdit.Minimum = 3000
                    ValueToEdit.Maximum = 5555
                    ReadSystemSetting(SelectedDM, mSlot)
                Case 2
                    SelectedDM = 1952
                    ValueToEdit.Minimum = 1
                    ValueToEdit.Maximum = 20
                    ReadSystemSetting(SelectedDM, mSlot)
                Case 3
                    SelectedDM = 1941
                    ValueToEdit.Minimum = 10
                    ValueToEdit.Maximum = 770
                    ReadSystemSetting(SelectedDM, mSlot)
                Case 4
                    SelectedDM = 1951
                    ValueToEdit.Minimum = 0
                    ValueToEdit.Maximum = 30
                    ReadSystemSetting(SelectedDM, mSlot)
                Case 5
                    SelectedDM = 1942
                    ValueToEdit.Minimum = 0
                    ValueToEdit.Maximum = 100
                    ReadSystemSetting(SelectedDM, mSlot)
                Case 6
                    ' Row 6 is the Walker switch row, handled the same way as ION row 5.
                    btnOnOff.Visible = True
                    btnMinus1.Enabled = False
                    btnMinus10.Enabled = False
                    btnPlus1.Enabled = False
                    btnPlus10.Enabled = False
                    SelectedDM = 1954
                    ReadSystemSetting(SelectedDM, mSlot)
                Case 7
                    SelectedDM = 1945
                    ValueToEdit.Minimum = 1
                    ValueToEdit.Maximum = 300
                    ReadSystemSetting(SelectedDM, mSlot)
                Case 8
                    SelectedDM = 1946
                    ValueToEdit.Minimum = 0
                    ValueToEdit.Maximum = 300
                    ReadSystemSetting(SelectedDM, mSlot)
                Case 9
                    SelectedDM = 1947
                    ValueToEdit.Minimum = 1
                    ValueToEdit.Maximum = 300
                    ReadSystemSetting(SelectedDM, mSlot)
                Case 10
                    SelectedDM = 1948
                    ValueToEdit.Minimum = 1
                    ValueToEdit.Maximum = 300
                    ReadSystemSetting(SelectedDM, mSlot)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Lowers the shown value by 1 and writes it to the selected address of the current slot. Any
    ''' exception from the assignment or the write is swallowed; if the assignment fails, nothing is
    ''' written.
    ''' </summary>
    Private Sub btnMinus1_Click(sender As System.Object, e As System.EventArgs) Handles btnMinus1.Click

        common.PlayBeep()

        Try
            ValueToEdit.Value -= 1
            Dim val(0) As Integer
            val(0) = ValueToEdit.Value
            WriteSystemSetting(SelectedDM, mSlot, val)

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Same as btnMinus1 with a step of 10. The step is applied to ValueToEdit first, so any range
    ''' limit of that control takes effect before the write.
    ''' </summary>
    Private Sub btnMinus10_Click(sender As System.Object, e As System.EventArgs) Handles btnMinus10.Click

        common.PlayBeep()

        Try
            ValueToEdit.Value -= 10
            Dim val(0) As Integer
            val(0) = ValueToEdit.Value
            WriteSystemSetting(SelectedDM, mSlot, val)

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Raises the value by 1 and writes it, with the same error handling as the minus buttons.
    ''' </summary>
    Private Sub btnPlus1_Click(sender As System.Object, e As System.EventArgs) Handles btnPlus1.Click

        common.PlayBeep()

        Try
            ValueToEdit.Value += 1
            Dim val(0) As Integer
            val(0) = ValueToEdit.Value
            WriteSystemSetting(SelectedDM, mSlot, val)

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Raises the value by 10 and writes it, with the same error handling as the minus buttons.
    ''' </summary>
    Private Sub btnPlus10_Click(sender As System.Object, e As System.EventArgs) Handles btnPlus10.Click

        common.PlayBeep()

        Try
            ValueToEdit.Value += 10
            Dim val(0) As Integer
            val(0) = ValueToEdit.Value
            WriteSystemSetting(SelectedDM, mSlot, val)

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Asks for confirmation, then writes the selected setting's value to that setting's word in
    ''' every slot, starting with slot 1. AfterWriteDone issues the remaining 29 writes one at a
    ''' time. Nothing happens when no row is selected or when the answer is No.
    ''' </summary>
    Private Sub btnSend30_Click(sender As System.Object, e As System.EventArgs) Handles btnSend30.Click
        common.PlayBeep()
        ' With -1 stored, no read reply during the copy is treated as the selected setting.
        mInitialSettingsToReadWrite = -1
        cnt30 = 1
        Dim val(0) As Integer
        If grd.Sheets(0).ActiveRowIndex <> -1 Then
            If common.DoQuestionBalloon("Send  value of " & ValueToEdit.Value & vbCr & " for " & lblSetting.Text & vbCr & " to all 30 program slots?") <> DialogResult.No Then
                ' The switch row copies 6 for ON and 0 for OFF, the same values btnOnOff_Click
                ' writes. The choice follows the button's text, not ValueToEdit.
                If SelectedDM = 1954 Then
                    If btnOnOff.Text = "ON" Then
                        val(0) = 6
                        WriteValueToAll30(1, SelectedDM, val)
                    Else
                        val(0) = 0
                        WriteValueToAll30(1, SelectedDM, val)
                    End If
                Else
                    ' Other settings copy ValueToEdit.Value, the value currently shown.
                    val(0) = ValueToEdit.Value
                    WriteValueToAll30(1, SelectedDM, val)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes Val(0) to the setting's word in slot i, at SettingDM + (i - 1) * 20. It records the
    ''' address in m30 and the base in SettingDM30 so AfterWriteDone can match the completion and
    ''' continue with slot i + 1. For i = 2 and base 1954 the address is 1974.
    ''' </summary>
    Private Sub WriteValueToAll30(ByVal i As Integer, ByVal SettingDM As Integer, ByVal Val() As Integer)
        SettingDM30 = SettingDM
        m30 = SettingDM + ((i - 1) * 20)
        v30(0) = Val(0)
        mPLC.Write(PLCTC.MemoryType.DM, m30.ToString, 1, v30)
    End Sub

    ''' <summary>
    ''' Toggles the current slot's 1954 word between 6 (ON) and 0 (OFF) and updates the button at
    ''' once, without waiting for a reply. GotSystemSetting shows any nonzero value as ON.
    ''' </summary>
    Private Sub btnOnOff_Click(sender As Object, e As EventArgs) Handles btnOnOff.Click
        common.PlayBeep()
        SelectedDM = 1954
        Dim val(0) As Integer
        If btnOnOff.Text = "OFF" Then
            val(0) = 6
            WriteSystemSetting(SelectedDM, mSlot, val)
            btnOnOff.Text = "ON"
            btnOnOff.BackColor = Color.Lime
        Else
            val(0) = 0
            WriteSystemSetting(SelectedDM, mSlot, val)
            btnOnOff.Text = "OFF"
            btnOnOff.BackColor = Color.Red
        End If
    End Sub

End Class

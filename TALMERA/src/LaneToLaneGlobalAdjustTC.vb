Public Class LaneToLaneGlobalAdjustTC

    ''' <summary>
    ''' 90 entries, indices 0 to 89, one four-character word each, matching the 360 characters taken
    ''' from a read reply.
    ''' </summary>
    Private DMValue_LR(89) As String
    Private DMValue_RL(89) As String

    ''' <summary>
    ''' Holds the right-to-left values in grid order, the reverse of the controller order.
    ''' </summary>
    Private RightLeftArray(89) As String

    'a reading flag is set so the data received event will know what to do with the data returned.
    Private DMLoopCounter As Integer
    Dim ReadingLRDM As Boolean = False
    Dim WritingLRDM As Boolean = False
    Dim ReadingRLDM As Boolean = False
    Dim WritingRLDM As Boolean = False
    Private mMachine As Machine = Nothing
    Dim GridProperty(200) As String


    Dim ds As New DataSet
    Dim dsR As New DataSet


#Region "DECLARES"

    Dim Lanes As Integer
    Dim PortNumber As Integer
#End Region

#Region "Constants"
    ''' <summary>
    ''' Start address of the left-to-right block, sent as the four hex digits "22B0".
    ''' </summary>
    Const StartDMLR As Integer = 8880
#End Region

#Region "SHARED VARIABLES"
    Dim LeftGridRow As Integer
    Dim RightGridRow As Integer
    Dim LeftValue As Integer
    Dim RightValue As Integer
#End Region

    ' __________________________________________________________________________________________
    Private Delegate Sub delGridData(ByVal ButtonClicked As Integer, ByVal Value As String, ByVal row As Integer)
    Private SetGridData As delGridData = AddressOf GetGridData
    '__________________________________________________________________________________________

    '__________________________________________________________________________________________
#Region "DELEGATE LEVEL BARS"

#End Region
    '___________________________________________________________________________________________

    Private Delegate Sub delLevelBar(value As Integer, State As Boolean)
    ''' <summary>
    ''' Passed to LevelBar1.Invoke so the bar changes on the UI thread.
    ''' </summary>
    Private SetLevelBar As delLevelBar = AddressOf IndexLevelBar

    Private rowIndex As Integer = 0
    Private BarIndex As Integer = 0

#Region "SETUPS"
    '___________________________________________________________________________________________
    Private Sub SetButtonStates(ByVal C As Control, ByVal Enable As Boolean)
        Dim objArgs(1) As Object
        objArgs(0) = C
        objArgs(1) = Enable
        ' Invoke runs the change on the UI thread and waits for it, because these are called from
        ' the serial handler.
        Me.Invoke(common.SetButtonState, objArgs)
    End Sub
    Private Sub SetControlesVisibleInvisible(ByVal C As Control, ByVal Visible As Boolean)
        Dim objArgs(1) As Object
        objArgs(0) = C
        objArgs(1) = Visible
        Me.Invoke(common.SetButtonVisibleState, objArgs)
    End Sub

    '________________________________________________________________________________________
    Private Sub IndexLevelBar(value As Integer, State As Boolean)
        LevelBar1.Value = value
        LevelBar1.Visible = State
        ' Hiding the bar also resets its value and BarIndex, so the next read starts from zero.
        If State = False Then
            LevelBar1.Value = 0
            BarIndex = 0
        End If
    End Sub

    '*****************************************************************************
    Private Sub GetGridData(ButtonClicked As Integer, Value As String, row As Integer)
        Try
            'ButtonClicked is for which 
            If ButtonClicked = 0 Then 'LR Table
                ' Inches is Value * 0.31 and Centimeter is that times 2.54, rounded to two places:
                ' 200 gives 62 and 157.48. CInt throws on an empty or non-numeric value, and the
                ' Catch leaves the row as it was.
                With ds.Tables("System").Rows(row)
                    .Item("Value") = Value
                    .Item("Inches") = CInt(Value) * 0.31
                    .Item("Centimeter") = FormatNumber(CInt(Value) * 0.31 * 2.54, 2)
                End With
                ' The sheet is rebound after every row, then the column widths are set again and
                ' row 0 is reselected.
                grdLefttoRight.Sheets(0).DataSource = ds.Tables(0)
                SetGridSettings(grdLefttoRight.Sheets(0))
                grdLefttoRight.Sheets(0).AddSelection(0, 0, 1, 1)
            ElseIf ButtonClicked = 1 Then 'RL Table
                With dsR.Tables("System").Rows(row)
                    .Item("Value") = Value
                    .Item("Inches") = CInt(Value) * 0.31
                    .Item("Centimeter") = FormatNumber(CInt(Value) * 0.31 * 2.54, 2)
                End With
                grdRightToLeft.Sheets(0).DataSource = dsR.Tables(0)
                SetGridSettings(grdRightToLeft.Sheets(0))
                grdRightToLeft.Sheets(0).AddSelection(0, 0, 1, 1)
            End If
        Catch ex As Exception
        End Try

    End Sub
    '*****************************************************************************

    Private Function MachineTextFromKOSISettings() As String
        ' Any machine not listed gives an empty string.
        Select Case mMachine
            Case Machine.WalkerTC : Return "Walker Touch Screen for KUSTODIAN"
            Case Machine.IONTC : Return "ION Touch Screen for KUSTODIAN"
            Case Machine.Kustodian : Return "KUSTODIAN"
            Case Machine.KustodianPlus : Return "KUSTODIAN PLUS"
            Case Machine.KustodianION : Return "KUSTODIAN ION"
            Case Machine.KustodianWalker : Return "KUSTODIAN WALKER"
            Case Machine.PhoenixSModelB : Return "PHONENIX S MODEL B"
            Case Machine.PhoenixSModelC : Return "PHONENIX S MODEL C"
            Case Machine.Standard : Return "STANDARD"
            Case Else : Return ""
        End Select
    End Function

    Private Sub SaveLeftRightAsDefault()
        Dim D As DialogResult
        D = common.DoQuestionBalloon(MLString.ml_string(1642, "SAVE CURRENTLY DISPLAYED LEFT TO RIGHT SKIPPING AS DEFAULTS?"))
        ' Any answer other than No or Cancel saves.
        If (D = Windows.Forms.DialogResult.No) Or (D = Windows.Forms.DialogResult.Cancel) Then Exit Sub
        ' WriteXml writes the data without a schema, so ReadXml in LoadDefaults infers the columns
        ' again, all as strings.
        ds.WriteXml(common.AppPath & "LeftRightWalkTC.xml")
        common.doBalloon(MLString.ml_string(1643, "LEFT TO RIGHT SKIPPING AS DEFAULTS SAVED."), 3)
    End Sub
    Private Sub SaveRightLeftAsDefault()
        Dim D As DialogResult
        D = common.DoQuestionBalloon(MLString.ml_string(1526, "SAVE CURRENTLY DISPLAYED  RIGHT TO LEFT  SKIPPING AS DEFAULTS?"))
        If (D = Windows.Forms.DialogResult.No) Or (D = Windows.Forms.DialogResult.Cancel) Then Exit Sub
        dsR.WriteXml(common.AppPath & "RightLeftWalkTC.xml")
        common.doBalloon(MLString.ml_string(1527, "RIGHT TO LEFT SKIPPING AS DEFAULTS SAVED."), 3)
    End Sub

    Private Sub StandardSkippingTC_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Try
            ' Port number from settings, e.g. 3 opens "COM3". If opening fails the screen still
            ' loads, and the read buttons refuse while the port is closed.
            PortNumber = My.Settings.Comm
            Dim PortName As String = "COM" & PortNumber

            SerialPort1.PortName = PortName
            SerialPort1.Open()

        Catch ex As Exception

            If SerialPort1.IsOpen = False Then common.doBalloon("Not Connected To Lane Machine. This screen requires a Line Connection", 3)


        End Try

        mMachine = Jalmeria.Machines.GetMachine(My.Settings.MT)
        Lanes = My.Settings.Lanes

        ' One read moves the bar one step per lane, so Lanes + 2 leaves room above the last step.
        LevelBar1.Maximum = Lanes + 2

        SetGridPropertyNames()
        SetGridPropertyNamesR()

    End Sub

    ''' <summary>
    ''' XORs the ASCII codes of every character and returns the result as two hex digits. For "AB":
    ''' 65 Xor 66 = 3, returned as "03".
    ''' </summary>
    Private Function CalcFCS(ByVal Command As String) As String
        ' NOTE: Assuming that the command is entered in string format.
        'This function calculates the FCS from the command
        'Also sets the Text box to two digits

        Dim i As Short
        Dim FCS As String

        FCS = "0"

        For i = 1 To Len(Command)

            '    'XOR with the next ASCII Value from Command
            FCS = FCS Xor Asc(Mid(Command, i, 1))

        Next i

        FCS = Hex(FCS)
        FCS = Microsoft.VisualBasic.Right("00" & FCS, 2)
        CalcFCS = FCS
    End Function
    Private Sub HostLink_Abort()
        Dim Command As String = Nothing
        Dim FCS As String = Nothing

        Command = "@00XZ"
        Command = Command & DMValue_LR(DMLoopCounter)
        FCS = CalcFCS(Command)
        Command = Command & FCS & "*"
        SerialPort1.Write(Command & Chr(13))


    End Sub
    Private Sub ReadDM(ByVal DM As String, IsLeft As Boolean)
        'Convers DM To a String 
        Dim strDM As String = Hex(DM)
        ' strDM is the start address in hex, padded to four digits below: 8880 gives "22B0", 8969
        ' gives "2309", 255 would give "00FF".
        Dim Command As String = Nothing
        Dim FCS As String = Nothing
        Select Case Len(strDM)
            Case 0
                strDM = "0000"
            Case 1
                strDM = "000" & strDM
            Case 2
                strDM = "00" & strDM
            Case 3
                strDM = "0" & strDM
            Case Else
                strDM = strDM
        End Select

        ' Only the padded address changes between reads; the FCS, "*" and a carriage return close
        ' the frame.
        Command = "@00FA080000200000000000000010182" & strDM & "00005A"
        FCS = CalcFCS(Command)
        Command = Command & FCS & "*"
        DMLoopCounter = 0

        If IsLeft Then
            ReadingLRDM = True
        Else
            ReadingRLDM = True
        End If

        SerialPort1.Write(Command & Chr(13))
    End Sub
    Private Sub ReadDM()
        'Now send the Read DM cmd
        Dim Command As String = Nothing
        Dim FCS As String = Nothing
        Command = "@00FA0800002000000000000000101820000000080"
        FCS = CalcFCS(Command)
        Command = Command & FCS & "*"
        DMLoopCounter = 0
        ReadingLRDM = True
        SerialPort1.Write(Command & Chr(13))
    End Sub
    Private Sub WriteDM()
        Dim Command As String = Nothing
        Dim FCS As String = Nothing
        DMLoopCounter = 0
        Command = "@00FA0800002000000000000000102820000000080" & DMValue_LR(DMLoopCounter)
        FCS = CalcFCS(Command)
        Command = Command & FCS & "*"
        WritingLRDM = True
        Try
            SerialPort1.Write(Command & Chr(13))
        Catch ex As Exception
            doBalloon(ml_string(1528, "No connection check Port"), 5)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one frame with the start address and all 90 words. ISLeft picks which grid is copied
    ''' and which flag is set.
    ''' </summary>
    Private Sub WriteDM(ByVal DM As String, ByVal ISLeft As Boolean)
        'Convers DM To a String 
        Dim strDM As String = Hex(DM)
        Dim Command As String = Nothing
        Dim FCS As String = Nothing
        Dim DmValue As String = Nothing


        If ISLeft = True Then
            For i As Integer = 0 To grdLefttoRight.Sheets(0).Rows.Count - 1
                DMValue_LR(i) = grdLefttoRight.Sheets(0).GetText(i, 1)
            Next
        Else
            For i As Integer = 0 To grdRightToLeft.Sheets(0).Rows.Count - 1
                RightLeftArray(i) = grdRightToLeft.Sheets(0).GetText(i, 1)
            Next


        End If
        ' A reversed copy is sent on the right-to-left path, so the last grid row goes out as the
        ' first word and RightLeftArray itself keeps grid order. On the left-to-right path the
        ' copy is not used afterwards.
        Dim SendRL() As String = CType(RightLeftArray.Clone(), String())
        Array.Reverse(SendRL)


        Select Case Len(strDM)
            Case 0
                strDM = "0000"
            Case 1
                strDM = "000" & strDM
            Case 2
                strDM = "00" & strDM
            Case 3
                strDM = "0" & strDM
            Case Else
                strDM = strDM
        End Select

        Dim TempDM(89) As String

        ' All 90 words are sent, not only the grid rows. Entries past the grid keep whatever the
        ' last read left there; one never read is Nothing and goes out as "0000".
        If ISLeft = True Then
            WritingLRDM = True
            For i As Integer = 0 To 89
                TempDM(i) = DMValue_LR(i)

                ' Pads each value on the left to four characters, e.g. "5" becomes "0005". Longer
                ' values go out as they are, which shifts every later word in the frame.
                Do Until Len(TempDM(i)) >= 4
                    TempDM(i) = "0" & TempDM(i)
                Loop
                DmValue = DmValue + TempDM(i)
            Next
        Else
            WritingRLDM = True
            For i As Integer = 0 To 89
                TempDM(i) = SendRL(i)

                Do Until Len(TempDM(i)) >= 4
                    TempDM(i) = "0" & TempDM(i)
                Loop
                DmValue = DmValue + TempDM(i)
            Next

        End If


        Command = "@00FA080000200000000000000010282" & strDM & "00005A" & DmValue
        FCS = CalcFCS(Command)
        Command = Command & FCS & "*"

        Try
            SerialPort1.Write(Command & Chr(13))
        Catch ex As Exception
            doBalloon(ml_string(1528, "No connection check Port"), 5)
        End Try

    End Sub

    ''' <summary>
    ''' SerialPort raises this on a worker thread, so button and bar changes go through Invoke. The
    ''' flags decide what a reply means, and a write flag is cleared by whatever reply comes next
    ''' without looking at its content.
    ''' </summary>
    Private Sub SerialPort1_DataReceived(ByVal sender As System.Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        Dim InputString As String = Nothing
        'Data is waiting in the Serial Port's receive buffer.

        If SerialPort1.BytesToRead <= 0 Then
            Exit Sub
        Else
            ' Keep reading in characters until we receive a carriage return
            Do Until InStr(InputString, Chr(13))
                ' ReadByte blocks until a byte arrives, so this waits for the whole reply up to
                ' the carriage return. InStr gives 0 on Nothing or no match, which keeps the loop
                ' going.
                InputString = InputString & Chr(SerialPort1.ReadByte)
            Loop
        End If

        '' ****************************************************************************************
        ''    *********  LEFT TO RIGHT DM READ *************************************************
        '' ****************************************************************************************
        If ReadingLRDM = True Then

            ' Received DM read Command
            ' Change the values in our settings to these values
            Dim ReceivedString As String = Mid(InputString, 36, 360)
            ' ReceivedString holds characters 36 to 395 of the reply, cut below into 90 words of
            ' four characters. A shorter reply ends the read without changing the grid.
            If Len(ReceivedString) < 360 Then
                ReadingLRDM = False
                common.doBalloon("Read Failed", 3)
                SetControlesVisibleInvisible(LevelBar1, False)
                Exit Sub
            End If
            Dim j As Integer = 0
            Dim k As Integer = 0
            For i As Integer = 1 To 90
                DMValue_LR(j) = ReceivedString.Substring(k, 4)
                j = j + 1
                k = k + 4
            Next

            Dim Lanes As Integer = My.Settings.Lanes
            ' The loop runs Lanes times but the table has only Lanes - 1 rows; the last call falls
            ' past the table and the Catch in GetGridData drops it. rowIndex and BarIndex carry on
            ' from where the click handler reset them.
            For i As Integer = 0 To Lanes - 1
                Me.Invoke(SetGridData, New Object() {0, DMValue_LR(i), rowIndex})
                rowIndex += 1
                BarIndex += 1
                Dim objArgs(1) As Object
                objArgs(0) = BarIndex
                objArgs(1) = True
                LevelBar1.Invoke(SetLevelBar, objArgs)

            Next
            ReadingLRDM = False
            common.doBalloon(ml_string(841, "Read Successful"), 3)
            SetButtonStates(btnSendLeftToRight, True)
            SetControlesVisibleInvisible(LevelBar1, False)
        End If


        '' ****************************************************************************************
        ''   ******************************   RIGHT TO LEFT DM READ ****************************
        '' **************************************************************************************** 
        If ReadingRLDM = True Then

            ' Received DM read Command
            ' Change the values in our settings to these values
            Dim ReceivedString As String = Mid(InputString, 36, 360)
            If Len(ReceivedString) < 360 Then
                ReadingRLDM = False
                common.doBalloon("Read Failed", 3)
                SetControlesVisibleInvisible(LevelBar1, False)
                Exit Sub
            End If
            Dim j As Integer = 0
            Dim k As Integer = 0
            For i As Integer = 1 To 90
                DMValue_RL(j) = ReceivedString.Substring(k, 4)
                j = j + 1
                k = k + 4
            Next

            Dim Lanes As Integer = My.Settings.Lanes

            ' This assigns the same array, not a copy, so the Reverse below also reverses
            ' DMValue_RL. After it, grid row 0 (the highest lane pair) takes the last of the 90
            ' words read.
            RightLeftArray = DMValue_RL
            Array.Reverse(RightLeftArray)


            For i As Integer = 0 To Lanes - 1
                Me.Invoke(SetGridData, New Object() {1, RightLeftArray(i), rowIndex})
                rowIndex += 1
                BarIndex += 1
                Dim objArgs(1) As Object
                objArgs(0) = BarIndex
                objArgs(1) = True
                LevelBar1.Invoke(SetLevelBar, objArgs)

            Next
            ReadingRLDM = False
            common.doBalloon(ml_string(841, "Read Successful"), 3)
            SetButtonStates(btnSendRightToLeft, True)
            SetControlesVisibleInvisible(LevelBar1, False)
        End If


        ' ********************************************************************************************************
        '   *********  LEFT TO RIGHT DM WRITE*************************************************
        ' ********************************************************************************************************

        If WritingLRDM = True Then
            ' Any reply while this flag is set reports the write as complete.
            WritingLRDM = False
            common.doBalloon(ml_string(1502, "Data Write Complete"), 5)
            SetButtonStates(btnSaveLRDefaults, True)
        End If

        ' ********************************************************************************************************
        '   *********  RIGHT TO LEFT DM WRITE*************************************************
        ' ********************************************************************************************************

        If WritingRLDM = True Then
            WritingRLDM = False
            common.doBalloon(ml_string(1502, "Data Write Complete"), 5)
            SetButtonStates(btnSaveRLDefaults, True)
        End If


    End Sub

    Private Sub LoadDefaults()
        If System.IO.File.Exists(common.AppPath & "LeftRightWalkTC.xml") Then
            Dim dsLR As New DataSet
            dsLR.ReadXml(common.AppPath & "LeftRightWalkTC.xml")
            ' ds takes the loaded DataSet, so later reads, steps and Save Defaults all work on
            ' what was loaded.
            ds = dsLR
            grdLefttoRight.DataSource = ds.Tables(0)

            SetGridSettings(grdLefttoRight.Sheets(0))
        Else
            common.doBalloon(ml_string(1492, "Settings File Does Not Exist"), 3)
        End If

        If System.IO.File.Exists(common.AppPath & "RightLeftWalkTC.xml") Then
            Dim dsRL As New DataSet
            dsRL.ReadXml(common.AppPath & "RightLeftWalkTC.xml")
            dsR = dsRL
            grdRightToLeft.DataSource = dsR.Tables(0)
            SetGridSettings(grdRightToLeft.Sheets(0))
        Else
            common.doBalloon(ml_string(1492, "Settings File Does Not Exist"), 3)
        End If

    End Sub

    Private Sub SetGridSettings(g As FarPoint.Win.Spread.SheetView)
        g.Columns(0).Width = 50
        g.Columns(1).Width = 50
        g.Columns(2).Width = 50
        g.Columns(3).Width = 75
    End Sub

    Private Sub SetGridPropertyNames()
        Dim Count As Integer = 0

        ' Labels adjacent lane pairs: with 4 lanes, "1-2", "2-3", "3-4", one row per pair, so
        ' Lanes - 1 rows. GridProperty has 201 slots.
        For i As Integer = 0 To Lanes - 2
            Count = i + 1
            GridProperty(i) = Count & "-" & Count + 1
        Next

        ' Column order matters: the value is read and written as column 1, inches as column 2 and
        ' centimetres as column 3.
        Dim TempTable As DataTable = ds.Tables.Add("System")
        TempTable.Columns.Add("Lanes", GetType(System.String))
        TempTable.Columns.Add("Value", GetType(System.String))
        TempTable.Columns.Add("Inches", GetType(System.String))
        TempTable.Columns.Add("Centimeter", GetType(System.String))
        For x As Integer = 0 To Lanes - 2
            Dim myRow As DataRow = ds.Tables("System").NewRow
            myRow("Lanes") = GridProperty(x)
            myRow("Value") = ""
            myRow("Inches") = ""
            myRow("Centimeter") = ""
            ds.Tables("System").Rows.Add(myRow)
        Next
        grdLefttoRight.DataSource = ds.Tables("System")

        SetGridSettings(grdLefttoRight.Sheets(0))

    End Sub
    Private Sub SetGridPropertyNamesR()
        Dim Count As Integer = 0

        ' The same pairs counted down: with 4 lanes, "4-3", "3-2", "2-1".
        For i As Integer = 0 To Lanes - 2
            Count = Lanes - i
            GridProperty(i) = Count & "-" & Count - 1
        Next

        Dim TempTable As DataTable = dsR.Tables.Add("System")
        TempTable.Columns.Add("Lanes", GetType(System.String))
        TempTable.Columns.Add("Value", GetType(System.String))
        TempTable.Columns.Add("Inches", GetType(System.String))
        TempTable.Columns.Add("Centimeter", GetType(System.String))
        For x As Integer = 0 To Lanes - 2
            Dim myRow As DataRow = dsR.Tables("System").NewRow
            myRow("Lanes") = GridProperty(x)
            myRow("Value") = ""
            myRow("Inches") = ""
            myRow("Centimeter") = ""
            dsR.Tables("System").Rows.Add(myRow)
        Next
        grdRightToLeft.DataSource = dsR.Tables("System")

        SetGridSettings(grdRightToLeft.Sheets(0))
    End Sub
#End Region

#Region "BUTTONS"


    Private Sub btnDefaults_Click(sender As System.Object, e As System.EventArgs) Handles btnDefaults.Click
        LoadDefaults()
    End Sub
    Private Sub btnAdjustCappingLR_Click(sender As System.Object, e As System.EventArgs) Handles btnAdjustCappingLR.Click
        Try
            ' Row 0 is the capping row; the step buttons read and write from LeftGridRow.
            grdLefttoRight.Sheets(0).AddSelection(0, 0, 1, 1)
            LeftGridRow = 0
            lblAdjustModeLR.Text = "Adjust Mode Capping"
            LeftValue = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)

        Catch ex As Exception

        End Try

    End Sub
    Private Sub btnAdjustRailLR_Click(sender As System.Object, e As System.EventArgs) Handles btnAdjustRailLR.Click
        Try
            ' Row 1 is the rail row; its pairs repeat on rows 3, 5 and on.
            grdLefttoRight.Sheets(0).AddSelection(1, 0, 1, 1)
            LeftGridRow = 1
            lblAdjustModeLR.Text = "Adjust Mode Rail"
            LeftValue = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnPlus1_Click(sender As System.Object, e As System.EventArgs) Handles btnLRPlus1.Click
        Dim GRow As Integer = 0
        Dim Add As Integer = 0
        Try

            ' The cell text is converted implicitly to Integer. An empty cell throws and the Catch
            ' leaves the grid unchanged, so values must be read or loaded before stepping.
            LeftValue = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)
            Add = LeftValue + 1


            ' The value never goes above 1000; a step that would pass it lands on 1000.
            If Add >= 1000 Then
                Add = 1000
                LeftValue = 1000
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, "1000")
            End If
            lblValueLR.Text = Add.ToString
            ' Capping and rail values alternate down the grid, so the new value is written to
            ' every second row from the selected one: rows 0, 2, 4 for capping and 1, 3, 5 for
            ' rail.
            If LeftGridRow = 0 Then
                For i As Integer = 0 To grdLefttoRight.Sheets(0).Rows.Count - 1
                    grdLefttoRight.Sheets(0).SetText(GRow, 1, Add.ToString)
                    grdLefttoRight.Sheets(0).SetText(GRow, 2, Add * 0.31)
                    grdLefttoRight.Sheets(0).SetText(GRow, 3, FormatNumber(Add * 0.31 * 2.54, 2))
                    GRow = GRow + 2
                Next
            Else
                GRow = 1
                For i As Integer = 1 To grdLefttoRight.Sheets(0).Rows.Count - 1
                    grdLefttoRight.Sheets(0).SetText(GRow, 1, Add.ToString)
                    grdLefttoRight.Sheets(0).SetText(GRow, 2, Add * 0.31)
                    grdLefttoRight.Sheets(0).SetText(GRow, 3, FormatNumber(Add * 0.31 * 2.54, 2))
                    GRow = GRow + 2
                Next
            End If

            lblValueLR.Text = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)

        Catch ex As Exception

        End Try

    End Sub
    Private Sub btnLRMinus1_Click(sender As System.Object, e As System.EventArgs) Handles btnLRMinus1.Click
        Dim GRow As Integer = 0
        Dim Minus As Integer = 0
        Try

            LeftValue = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)
            ' The floor is checked on the current value before subtracting. At 170 or below the
            ' row is set to 170 and nothing else changes; 171 minus 1 gives 170.
            If LeftValue <= 170 Then
                LeftValue = 170
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, "170")
                Exit Sub
            Else
                Minus = LeftValue - 1
            End If


            lblValueLR.Text = Minus.ToString
            If LeftGridRow = 0 Then
                For i As Integer = 0 To grdLefttoRight.Sheets(0).Rows.Count - 1
                    grdLefttoRight.Sheets(0).SetText(GRow, 1, Minus.ToString)
                    grdLefttoRight.Sheets(0).SetText(GRow, 2, Minus * 0.31)
                    grdLefttoRight.Sheets(0).SetText(GRow, 3, FormatNumber(Minus * 0.31 * 2.54, 2))
                    GRow = GRow + 2
                Next
            Else
                GRow = 1
                For i As Integer = 1 To grdLefttoRight.Sheets(0).Rows.Count - 1
                    grdLefttoRight.Sheets(0).SetText(GRow, 1, Minus.ToString)
                    grdLefttoRight.Sheets(0).SetText(GRow, 2, Minus * 0.31)
                    grdLefttoRight.Sheets(0).SetText(GRow, 3, FormatNumber(Minus * 0.31 * 2.54, 2))
                    GRow = GRow + 2
                Next
            End If

            lblValueLR.Text = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)

        Catch ex As Exception

        End Try
    End Sub
    Private Sub btnLRPlus10_Click(sender As System.Object, e As System.EventArgs) Handles btnLRPlus10.Click
        Dim GRow As Integer = 0
        Dim Add As Integer = 0
        Try

            LeftValue = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)
            Add = LeftValue + 10


            If Add >= 1000 Then
                Add = 1000
                LeftValue = 1000
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, "1000")
            End If
            lblValueLR.Text = Add.ToString
            If LeftGridRow = 0 Then
                For i As Integer = 0 To grdLefttoRight.Sheets(0).Rows.Count - 1
                    grdLefttoRight.Sheets(0).SetText(GRow, 1, Add.ToString)
                    grdLefttoRight.Sheets(0).SetText(GRow, 2, Add * 0.31)
                    grdLefttoRight.Sheets(0).SetText(GRow, 3, FormatNumber(Add * 0.31 * 2.54, 2))
                    GRow = GRow + 2
                Next
            Else
                GRow = 1
                For i As Integer = 1 To grdLefttoRight.Sheets(0).Rows.Count - 1
                    grdLefttoRight.Sheets(0).SetText(GRow, 1, Add.ToString)
                    grdLefttoRight.Sheets(0).SetText(GRow, 2, Add * 0.31)
                    grdLefttoRight.Sheets(0).SetText(GRow, 3, FormatNumber(Add * 0.31 * 2.54, 2))
                    GRow = GRow + 2
                Next
            End If

            lblValueLR.Text = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)

        Catch ex As Exception

        End Try
    End Sub
    Private Sub btnLRMinus10_Click(sender As System.Object, e As System.EventArgs) Handles btnLRMinus10.Click
        Dim GRow As Integer = 0
        Dim Minus As Integer = 0
        Try

            LeftValue = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)
            ' The floor is checked before and after subtracting, so 175 minus 10 gives 170.
            If LeftValue <= 170 Then
                LeftValue = 170
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, "170")
                Exit Sub
            Else
                Minus = LeftValue - 10
                If Minus < 170 Then Minus = 170
            End If


            lblValueLR.Text = Minus.ToString
            If LeftGridRow = 0 Then
                For i As Integer = 0 To grdLefttoRight.Sheets(0).Rows.Count - 1
                    grdLefttoRight.Sheets(0).SetText(GRow, 1, Minus.ToString)
                    grdLefttoRight.Sheets(0).SetText(GRow, 2, Minus * 0.31)
                    grdLefttoRight.Sheets(0).SetText(GRow, 3, FormatNumber(Minus * 0.31 * 2.54, 2))
                    GRow = GRow + 2
                Next
            Else
                GRow = 1
                For i As Integer = 1 To grdLefttoRight.Sheets(0).Rows.Count - 1
                    grdLefttoRight.Sheets(0).SetText(GRow, 1, Minus.ToString)
                    grdLefttoRight.Sheets(0).SetText(GRow, 2, Minus * 0.31)
                    grdLefttoRight.Sheets(0).SetText(GRow, 3, FormatNumber(Minus * 0.31 * 2.54, 2))
                    GRow = GRow + 2
                Next
            End If

            lblValueLR.Text = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)

        Catch ex As Exception

        End Try
    End Sub

    ' ************************************************* Right to Left for Lane to Lane Skipping *********************************************************
    Private Sub btnAdjustCappingRL_Click(sender As System.Object, e As System.EventArgs) Handles btnAdjustCappingRL.Click
        Try
            grdRightToLeft.Sheets(0).AddSelection(0, 0, 1, 1)
            ' Row 0 is the capping row for the right-to-left grid.
            RightGridRow = 0
            lblAdjustModeRL.Text = "Adjust Mode Capping"
            RightValue = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)

        Catch ex As Exception

        End Try
    End Sub
    Private Sub btnAdjustRailRL_Click(sender As System.Object, e As System.EventArgs) Handles btnAdjustRailRL.Click
        Try
            grdRightToLeft.Sheets(0).AddSelection(1, 0, 1, 1)
            ' Row 1 is the rail row for the right-to-left grid.
            RightGridRow = 1
            lblAdjustModeRL.Text = "Adjust Mode Rail"
            RightValue = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnRLPLus1_Click(sender As System.Object, e As System.EventArgs) Handles btnRLPLus1.Click
        Dim GRow As Integer = 0
        Dim Add As Integer = 0
        Try

            RightValue = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)
            Add = RightValue + 1



            ' Same ceiling of 1000 as the left-to-right side.
            If Add >= 1000 Then
                Add = 1000
                RightValue = 1000
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 1, "1000")
            End If
            lblValueRL.Text = Add.ToString
            ' Every second row from the selected one, as on the left-to-right side.
            If RightGridRow = 0 Then
                For i As Integer = 0 To grdRightToLeft.Sheets(0).Rows.Count - 1
                    grdRightToLeft.Sheets(0).SetText(GRow, 1, Add.ToString)
                    grdRightToLeft.Sheets(0).SetText(GRow, 2, Add * 0.31)
                    grdRightToLeft.Sheets(0).SetText(GRow, 3, FormatNumber(Add * 0.31 * 2.54, 2))
                    GRow = GRow + 2
                Next
            Else
                GRow = 1
                For i As Integer = 1 To grdRightToLeft.Sheets(0).Rows.Count - 1
                    grdRightToLeft.Sheets(0).SetText(GRow, 1, Add.ToString)
                    grdRightToLeft.Sheets(0).SetText(GRow, 2, Add * 0.31)
                    grdRightToLeft.Sheets(0).SetText(GRow, 3, FormatNumber(Add * 0.31 * 2.54, 2))
                    GRow = GRow + 2
                Next
            End If

            lblValueRL.Text = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)

        Catch ex As Exception

        End Try

    End Sub
    Private Sub btnRLMinus1_Click(sender As System.Object, e As System.EventArgs) Handles btnRLMinus1.Click
        Dim GRow As Integer = 0
        Dim Minus As Integer = 0
        Try

            RightValue = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)
            ' Same floor as the left-to-right side: at 170 or below the row is set to 170 and the
            ' method returns.
            If RightValue <= 170 Then
                RightValue = 170
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 1, "170")
                Exit Sub
            Else
                Minus = RightValue - 1
            End If


            lblValueRL.Text = Minus.ToString
            If RightGridRow = 0 Then
                For i As Integer = 0 To grdRightToLeft.Sheets(0).Rows.Count - 1
                    grdRightToLeft.Sheets(0).SetText(GRow, 1, Minus.ToString)
                    grdRightToLeft.Sheets(0).SetText(GRow, 2, Minus * 0.31)
                    grdRightToLeft.Sheets(0).SetText(GRow, 3, FormatNumber(Minus * 0.31 * 2.54, 2))
                    GRow = GRow + 2
                Next
            Else
                GRow = 1
                For i As Integer = 1 To grdRightToLeft.Sheets(0).Rows.Count - 1
                    grdRightToLeft.Sheets(0).SetText(GRow, 1, Minus.ToString)
                    grdRightToLeft.Sheets(0).SetText(GRow, 2, Minus * 0.31)
                    grdRightToLeft.Sheets(0).SetText(GRow, 3, FormatNumber(Minus * 0.31 * 2.54, 2))
                    GRow = GRow + 2
                Next
            End If

            lblValueRL.Text = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)

        Catch ex As Exception

        End Try
    End Sub
    Private Sub btnRLPLus10_Click(sender As System.Object, e As System.EventArgs) Handles btnRLPLus10.Click
        Dim GRow As Integer = 0
        Dim Add As Integer = 0
        Try

            RightValue = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)
            Add = RightValue + 10


            If Add >= 1000 Then
                Add = 1000
                RightValue = 1000
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 1, "1000")
            End If
            lblValueRL.Text = Add.ToString
            If RightGridRow = 0 Then
                For i As Integer = 0 To grdRightToLeft.Sheets(0).Rows.Count - 1
                    grdRightToLeft.Sheets(0).SetText(GRow, 1, Add.ToString)
                    grdRightToLeft.Sheets(0).SetText(GRow, 2, Add * 0.31)
                    grdRightToLeft.Sheets(0).SetText(GRow, 3, FormatNumber(Add * 0.31 * 2.54, 2))
                    GRow = GRow + 2
                Next
            Else
                GRow = 1
                For i As Integer = 1 To grdRightToLeft.Sheets(0).Rows.Count - 1
                    grdRightToLeft.Sheets(0).SetText(GRow, 1, Add.ToString)
                    grdRightToLeft.Sheets(0).SetText(GRow, 2, Add * 0.31)
                    grdRightToLeft.Sheets(0).SetText(GRow, 3, FormatNumber(Add * 0.31 * 2.54, 2))
                    GRow = GRow + 2
                Next
            End If

            lblValueRL.Text = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)

        Catch ex As Exception

        End Try
    End Sub
    Private Sub btnRLMinus10_Click(sender As System.Object, e As System.EventArgs) Handles btnRLMinus10.Click
        Dim GRow As Integer = 0
        Dim Minus As Integer = 0
        Try

            RightValue = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)
            ' The floor is checked before and after subtracting, so 175 minus 10 gives 170.
            If RightValue <= 170 Then
                RightValue = 170
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 1, "170")
                Exit Sub
            Else
                Minus = RightValue - 10
                If Minus < 170 Then Minus = 170
            End If


            lblValueRL.Text = Minus.ToString
            If RightGridRow = 0 Then
                For i As Integer = 0 To grdRightToLeft.Sheets(0).Rows.Count - 1
                    grdRightToLeft.Sheets(0).SetText(GRow, 1, Minus.ToString)
                    grdRightToLeft.Sheets(0).SetText(GRow, 2, Minus * 0.31)
                    grdRightToLeft.Sheets(0).SetText(GRow, 3, FormatNumber(Minus * 0.31 * 2.54, 2))
                    GRow = GRow + 2
                Next
            Else
                GRow = 1
                For i As Integer = 1 To grdRightToLeft.Sheets(0).Rows.Count - 1
                    grdRightToLeft.Sheets(0).SetText(GRow, 1, Minus.ToString)
                    grdRightToLeft.Sheets(0).SetText(GRow, 2, Minus * 0.31)
                    grdRightToLeft.Sheets(0).SetText(GRow, 3, FormatNumber(Minus * 0.31 * 2.54, 2))
                    GRow = GRow + 2
                Next
            End If

            lblValueRL.Text = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnReadLeftToRight_Click(sender As System.Object, e As System.EventArgs) Handles btnReadLeftToRight.Click
        If SerialPort1.IsOpen = False Then
            common.doBalloon("Not Connected To Lane Machine.", 3)
            Exit Sub
        End If
        ' Reset so the reply fills the grid from row 0 and the bar starts again.
        rowIndex = 0
        BarIndex = 0
        ReadingLRDM = True
        ReadDM(StartDMLR, True)
    End Sub
    Private Sub btnSendLeftToRight_Click(sender As System.Object, e As System.EventArgs) Handles btnSendLeftToRight.Click
        ' There is no open-port check here; WriteDM catches a failed write and shows a balloon.
        WritingLRDM = True
        WriteDM(StartDMLR, True)
    End Sub
    Private Sub btnSaveLRDefaults_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveLRDefaults.Click
        SaveLeftRightAsDefault()
    End Sub


    Private Sub btnReadRightToLeft_Click(sender As System.Object, e As System.EventArgs) Handles btnReadRightToLeft.Click
        If SerialPort1.IsOpen = False Then
            common.doBalloon("Not Connected To Lane Machine.", 3)
            Exit Sub
        End If
        ' Reset so the reply fills the grid from row 0 and the bar starts again.
        rowIndex = 0
        BarIndex = 0
        ReadingRLDM = True
        ' Right-to-left uses start address 8969 with the same frame layout as left-to-right.
        ReadDM(8969, False)
    End Sub

    Private Sub btnSendRightToLeft_Click(sender As System.Object, e As System.EventArgs) Handles btnSendRightToLeft.Click
        WritingRLDM = True
        WriteDM(8969, False)
    End Sub

    Private Sub btnSaveRLDefaults_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveRLDefaults.Click
        SaveRightLeftAsDefault()
    End Sub
#End Region


End Class

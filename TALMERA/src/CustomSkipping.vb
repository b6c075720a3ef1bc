Public Class CustomSkipping

    'PLC Declarations
    Private DMValue_LR(89) As String
    Private DMValue_RL(89) As String
    Private RightLeftArray(89) As String
    Private DMLoopCounter As Integer
    Private ReadingLRDM As Boolean = False
    Private WritingLRDM As Boolean = False
    Private ReadingRLDM As Boolean = False
    Private WritingRLDM As Boolean = False
    'Variables
    Private mMachine As Machine = Nothing
    Private GridProperty(200) As String
    Private ds As DataSet = New DataSet()
    Private dsR As DataSet = New DataSet()
    Private Lanes As Integer
    Private PortNumber As Integer
    Private LeftGridRow As Integer
    Private RightGridRow As Integer
    Private LeftValue As Integer
    Private RightValue As Integer
    Private FromLeftValueLR As Integer
    Private NewRightValueLR As Integer
    Private NewRightValueRL As Integer
    Private SetGridData As delGridData = AddressOf GetGridData
    Private SetInitialzeGridAfterRead As delIntialzeGridAfterRead = AddressOf InitializeGridAfterRead
    Private rowIndex As Integer = 0
    Private BarIndex As Integer = 0
    Private SetLevelBar As delLevelBar = AddressOf IndexLevelBar
    Dim OpenFileNameLR As String = ""
    Dim OpenFileNameRL As String = ""
    ' File Names
    Dim FilesLR(499) As String
    Dim indexLR As Integer = 0
    Dim FilesRL(499) As String
    Dim indexRL As Integer = 0

    Private Delegate Sub delGridData(ByVal ButtonClicked As Integer, ByVal Value As String, ByVal row As Integer)
    Private Delegate Sub delIntialzeGridAfterRead(ByVal g As FarPoint.Win.Spread.FpSpread)
    Private Delegate Sub delLevelBar(ByVal value As Integer, ByVal State As Boolean)

#Region " Global Exception Control"
    ' Sets/Gets for Control from Threads

    Private Sub SetButtonStates(ByVal C As System.Windows.Forms.Control, ByVal Enable As Boolean)
        Me.Invoke(SetButtonState, New Object() {C, Enable})
    End Sub

    Private Sub SetControlesVisibleInvisible(ByVal C As System.Windows.Forms.Control, ByVal Visible As Boolean)
        Me.Invoke(SetButtonVisibleState, New Object() {C, Visible})
    End Sub
#End Region

#Region "Delegate- Declaration/Definition"

    Private Sub IndexLevelBar(ByVal value As Integer, ByVal State As Boolean)
        LevelBar1.Value = value
        LevelBar1.Visible = State
        If State = False Then
            LevelBar1.Value = 0
            BarIndex = 0
        End If
    End Sub

    Private Sub GetGridData(ByVal ButtonClicked As Integer, ByVal Value As String, ByVal row As Integer)

        Try
            If ButtonClicked = 0 Then
                Dim mYrow As System.Data.DataRow = ds.Tables("System").Rows(row)
                mYrow.Item("Value") = Value
                mYrow.Item("Inches") = CInt(Value) * 0.31
                mYrow.Item("Centimeter") = FormatNumber(CInt(Value) * 0.31 * 2.54, 2)
                grdLefttoRight.Sheets(0).DataSource = ds.Tables(0)
                SetGridSettings(grdLefttoRight.Sheets(0))
                grdLefttoRight.Sheets(0).AddSelection(0, 0, 1, 1)
                If grdLefttoRight.Sheets(0).GetText(0, 5) = "" Then
                    AddDefaultFromToLaneNumbersLR()
                End If


            ElseIf ButtonClicked = 1 Then
                Dim mYrow As System.Data.DataRow = dsR.Tables("System").Rows(row)
                mYrow.Item("Value") = Value
                mYrow.Item("Inches") = CInt(Value) * 0.31
                mYrow.Item("Centimeter") = FormatNumber(CInt(Value) * 0.31 * 2.54, 2)
                grdRightToLeft.Sheets(0).DataSource = dsR.Tables(0)
                SetGridSettings(grdRightToLeft.Sheets(0))
                grdRightToLeft.Sheets(0).AddSelection(0, 0, 1, 1)
                If grdRightToLeft.Sheets(0).GetText(0, 5) = "" Then
                    AddDefaultFromToLaneNumbersRL()
                End If

            End If
        Catch ex As Exception

        End Try

    End Sub
    Private Sub AddDefaultFromToLaneNumbersLR()
        Try
            Dim NewLaneValue As Integer = 0
            For LefttoRightRow = 0 To grdLefttoRight.Sheets(0).Rows.Count - 1
                For col = 4 To 5
                    Select Case col
                        Case 4

                            If LefttoRightRow = 0 Then
                                NewLaneValue = 1
                                grdLefttoRight.Sheets(0).SetText(LefttoRightRow, col, NewLaneValue.ToString)
                            Else
                                Dim fromNewvalue As Integer
                                fromNewvalue = grdLefttoRight.Sheets(0).GetText(LefttoRightRow - 1, col + 1)
                                grdLefttoRight.Sheets(0).SetText(LefttoRightRow, col, fromNewvalue)
                            End If

                        Case 5
                            Dim fromVal As Integer = grdLefttoRight.Sheets(0).GetText(LefttoRightRow, col - 1)
                            grdLefttoRight.Sheets(0).SetText(LefttoRightRow, col, fromVal + 1)
                    End Select
                Next
            Next
        Catch ex As Exception

        End Try
    End Sub
    Private Sub AddDefaultFromToLaneNumbersRL()
        Try
            Dim NewLaneValue As Integer = 0
            For RightToLeftRow = 0 To grdRightToLeft.Sheets(0).Rows.Count - 1
                For col = 4 To 5
                    Select Case col
                        Case 4

                            If RightToLeftRow = 0 Then
                                NewLaneValue = Lanes
                                grdRightToLeft.Sheets(0).SetText(RightToLeftRow, col, NewLaneValue.ToString)
                            Else
                                Dim fromNewvalue As Integer
                                fromNewvalue = grdRightToLeft.Sheets(0).GetText(RightToLeftRow - 1, col + 1)
                                grdRightToLeft.Sheets(0).SetText(RightToLeftRow, col, fromNewvalue)
                            End If

                        Case 5
                            Dim fromVal As Integer = grdRightToLeft.Sheets(0).GetText(RightToLeftRow, col - 1)
                            grdRightToLeft.Sheets(0).SetText(RightToLeftRow, col, fromVal - 1)
                    End Select
                Next
            Next
        Catch ex As Exception

        End Try
    End Sub
    Private Sub IncrementFromToLaneNumbersLR(ByVal curRow As Integer, ByVal curRightVal As Integer)
        Try
            Dim NewLaneValue As Integer = 0
            Dim origFromValue As Integer = curRightVal - 1

            Dim lcIncrementing As Integer = 1
            For GridRows = curRow To grdLefttoRight.Sheets(0).Rows.Count - 1
                For col = 4 To 5


                    Select Case col
                        Case 4

                            If GridRows = 0 Then
                                NewLaneValue = 1
                                grdLefttoRight.Sheets(0).SetText(GridRows, col, NewLaneValue.ToString)
                            Else
                                Dim fromNewvalue As Integer
                                fromNewvalue = grdLefttoRight.Sheets(0).GetText(GridRows - 1, col + 1)
                                If fromNewvalue = Lanes Then
                                    grdLefttoRight.Sheets(0).Cells(GridRows, 4).BackColor = Color.Red
                                    grdLefttoRight.Sheets(0).Cells(GridRows, 5).BackColor = Color.Red
                                    Exit Sub

                                Else
                                    grdLefttoRight.Sheets(0).SetText(GridRows, col, fromNewvalue)
                                    grdLefttoRight.Sheets(0).Cells(GridRows, 4).BackColor = Color.Transparent
                                    grdLefttoRight.Sheets(0).Cells(GridRows, 5).BackColor = Color.Transparent

                                End If

                            End If

                        Case 5
                            Dim fromVal As Integer = grdLefttoRight.Sheets(0).GetText(GridRows, col - 1)



                            If lcIncrementing = 1 Then
                                grdLefttoRight.Sheets(0).SetText(GridRows, col, curRightVal)
                            Else
                                grdLefttoRight.Sheets(0).SetText(GridRows, col, curRightVal + 1)
                            End If


                            curRightVal = grdLefttoRight.Sheets(0).GetText(GridRows, col)
                            lcIncrementing += 1

                    End Select
                    Dim fromVals As Integer = grdLefttoRight.Sheets(0).GetText(GridRows, 4)
                    Dim ToVals As Integer = grdLefttoRight.Sheets(0).GetText(GridRows, 5)
                    Dim Lanenumber As String = CalculateValue(fromVals, ToVals)
                    Dim inches As String = CDec(CDec(Lanenumber) * 0.31)

                    Dim Centimeters As String = CDec(FormatNumber(CInt(Lanenumber) * 0.31 * 2.54, 2))
                    grdLefttoRight.Sheets(0).SetText(GridRows, 1, Lanenumber)
                    grdLefttoRight.Sheets(0).SetText(GridRows, 2, inches)
                    grdLefttoRight.Sheets(0).SetText(GridRows, 3, Centimeters)
                Next


            Next

        Catch ex As Exception

        End Try

    End Sub
    Private Sub IncrementFromToLaneNumbersRL(ByVal curRow As Integer, ByVal curRightVal As Integer)
        Try
            Dim NewLaneValue As Integer = 0
            Dim origFromValue As Integer = curRightVal - 1

            Dim lcIncrementing As Integer = 1
            For GridRows = curRow To grdRightToLeft.Sheets(0).Rows.Count - 1
                For col = 4 To 5


                    Select Case col
                        Case 4

                            If GridRows = 0 Then
                                NewLaneValue = Lanes
                                grdRightToLeft.Sheets(0).SetText(GridRows, col, NewLaneValue.ToString)
                            Else
                                Dim fromNewvalue As Integer
                                fromNewvalue = grdRightToLeft.Sheets(0).GetText(GridRows - 1, col + 1)
                                If fromNewvalue = 1 Then
                                    grdRightToLeft.Sheets(0).Cells(GridRows, 4).BackColor = Color.Red
                                    grdRightToLeft.Sheets(0).Cells(GridRows, 5).BackColor = Color.Red
                                    Exit Sub

                                Else
                                    grdRightToLeft.Sheets(0).SetText(GridRows, col, fromNewvalue)
                                    grdRightToLeft.Sheets(0).Cells(GridRows, 4).BackColor = Color.Transparent
                                    grdRightToLeft.Sheets(0).Cells(GridRows, 5).BackColor = Color.Transparent

                                End If

                            End If

                        Case 5
                            Dim fromVal As Integer = grdRightToLeft.Sheets(0).GetText(GridRows, col - 1)


                            If lcIncrementing = 1 Then
                                grdRightToLeft.Sheets(0).SetText(GridRows, col, curRightVal)
                            Else
                                grdRightToLeft.Sheets(0).SetText(GridRows, col, curRightVal - 1)
                            End If


                            curRightVal = grdRightToLeft.Sheets(0).GetText(GridRows, col)
                            lcIncrementing += 1

                    End Select
                    Dim fromVals As Integer = grdRightToLeft.Sheets(0).GetText(GridRows, 4)
                    Dim ToVals As Integer = grdRightToLeft.Sheets(0).GetText(GridRows, 5)
                    Dim Lanenumber As String = CalculateValueR(fromVals, ToVals)
                    Dim inches As String = CDec(CDec(Lanenumber) * 0.31)

                    Dim Centimeters As String = CDec(FormatNumber(CInt(Lanenumber) * 0.31 * 2.54, 2))
                    grdRightToLeft.Sheets(0).SetText(GridRows, 1, Lanenumber)
                    grdRightToLeft.Sheets(0).SetText(GridRows, 2, inches)
                    grdRightToLeft.Sheets(0).SetText(GridRows, 3, Centimeters)
                Next


            Next

        Catch ex As Exception

        End Try

    End Sub
    Private Function MachineTextFromBRADATIXSettings() As String
        Select Case Me.mMachine
            Case Machine.WalkerTC
                Return "Walker Touch Screen for KUSTODIAN"
            Case Machine.IONTC
                Return "ION Touch Screen for KUSTODIAN"
            Case Machine.Kustodian
                Return "KUSTODIAN"
            Case Machine.KustodianPlus
                Return "KUSTODIAN PLUS"
            Case Machine.KustodianION
                Return "KUSTODIAN ION"
            Case Machine.KustodianWalker
                Return "KUSTODIAN WALKER"
            Case Machine.PhoenixSModelB
                Return "PHONENIX S MODEL B"
            Case Machine.PhoenixSModelC
                Return "PHONENIX S MODEL C"
            Case Machine.Standard
                Return "STANDARD"
            Case Else
                Return ""
        End Select
    End Function

    Private Sub SaveFile(ByVal SaveType As Integer)
        Dim inputvalue As String = ""
        ' SaveType = 0 For Left to Right
        ' SaveType = 1 for Right to Left 
        If SaveType = 0 Then
            If grdLefttoRight.Sheets(0).GetText(0, 1) = "" Then
                doBalloon("No Data To Save", 3)
                Exit Sub
            End If
            Try

                If OpenFileNameLR = "" Then
                    inputvalue = InputBox(MLString.ml_string(1521, "If You want to Save this file Enter a File Name"))
                    If inputvalue <> "" Then
                        inputvalue = AppPath() & inputvalue & "_WLRC.xml"
                    End If
                Else
                    inputvalue = OpenFileNameLR
                End If
                If inputvalue = "" Then
                    doBalloon(MLString.ml_string(1522, "Save Canceled"), 2)
                    Exit Sub

                End If

                If System.IO.File.Exists(inputvalue) = True Then
                    If DoQuestionBalloon(MLString.ml_string(1523, "This file Already Exists, do you want  to  overwrite?")) = Windows.Forms.DialogResult.Yes Then
                        ds.WriteXml(inputvalue)
                        OpenFileNameLR = inputvalue
                        doBalloon(inputvalue & MLString.ml_string(1524, " Saved"), 3)
                    Else
                        doBalloon(MLString.ml_string(1522, "Save Canceled"), 2)
                        Exit Sub
                    End If
                Else
                    ds.WriteXml(inputvalue)
                    doBalloon(inputvalue & MLString.ml_string(1524, " Saved"), 3)
                End If

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Else
            If grdRightToLeft.Sheets(0).GetText(0, 1) = "" Then
                doBalloon(MLString.ml_string(1525, "No Data To Save"), 3)
                Exit Sub
            End If
            Try

                If OpenFileNameRL = "" Then
                    inputvalue = InputBox(MLString.ml_string(1521, "If You want to Save this file Enter a File Name"))
                    If inputvalue <> "" Then
                        inputvalue = AppPath() & inputvalue & "_WRLC.xml"
                    End If
                Else
                    inputvalue = OpenFileNameRL
                End If
                If inputvalue = "" Then
                    doBalloon(MLString.ml_string(1522, "Save Canceled"), 2)
                    Exit Sub

                End If

                If System.IO.File.Exists(inputvalue) = True Then
                    If DoQuestionBalloon(MLString.ml_string(1523, "This file Already Exists, do you want  to  overwrite?")) = Windows.Forms.DialogResult.Yes Then
                        dsR.WriteXml(inputvalue)
                        OpenFileNameRL = inputvalue
                        doBalloon(inputvalue & MLString.ml_string(1524, " Saved"), 3)
                    Else
                        doBalloon(MLString.ml_string(1522, "Save Canceled"), 2)
                        Exit Sub
                    End If
                Else
                    dsR.WriteXml(inputvalue)
                    OpenFileNameRL = inputvalue
                    doBalloon(inputvalue & MLString.ml_string(1524, " Saved"), 3)
                End If

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub
#End Region

#Region "Form Control"

    Private Sub CustomSkipping_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ClosePLC()

    End Sub

    Private Sub CustomSkipping_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblWarning.Text = "WARNING: Make sure you READ and SAVE your Standard Skipping settings before using this screen!!"
        'Make sure the Custom Directories are there
        If System.IO.Directory.Exists(AppPath() & "CustomLeftRightWalk") = False Then
            System.IO.Directory.CreateDirectory(AppPath() & "CustomLeftRightWalk")
        End If

        If System.IO.Directory.Exists(AppPath() & "CustomRightLeftWalk") = False Then
            System.IO.Directory.CreateDirectory(AppPath() & "CustomRightLeftWalk")
        End If

        'Load Form Variables
        mMachine = Jalmeria.Machines.GetMachine(My.Settings.MT)
        Lanes = CInt(My.Settings.Lanes)
        PortNumber = CInt(My.Settings.Comm)
        LevelBar1.Maximum = Lanes + 2
        SetGridPropertyNames()
        SetGridPropertyNamesR()
        LoadPLC()

    End Sub
#End Region

#Region "PLC Declarations"
    Friend Sub LoadPLC()
        mPLC = Nothing
        mPLC = New PLC(PortNumber, 4000)
        Try
            mPLC.Open()
        Catch ex As Exception
            doBalloon(MLString.ml_string(1490, "Connection Failed, Check Settings and Try Again"), 5)
        End Try
    End Sub

    Private Sub ClosePLC()
        Try
            mPLC.Close()
            mPLC.Dispose()
            mPLC = Nothing
        Catch : End Try
        System.Threading.Thread.Sleep(250)
    End Sub
    Private WithEvents mPLC As PLC
    Private Sub PreparearrforWriteDM(ByVal ISLeft As Boolean)
        Dim i As Integer = 0
        If ISLeft = True Then
            For i = 0 To 89

                If IsOdd(DMValue_LR(i)) = True Then
                    DMValue_LR(i) = 227
                Else
                    DMValue_LR(i) = 197
                End If

            Next
            For row = 0 To grdLefttoRight.Sheets(0).Rows.Count - 1

                DMValue_LR(row) = grdLefttoRight.Sheets(0).GetText(row, 1)
            Next

        Else
            For i = 0 To 89

                If IsOdd(RightLeftArray(i)) = True Then
                    RightLeftArray(i) = 227
                Else
                    RightLeftArray(i) = 197
                End If

            Next
            For row = 0 To grdRightToLeft.Sheets(0).Rows.Count - 1

                RightLeftArray(row) = grdRightToLeft.Sheets(0).GetText(row, 1)
            Next
            Array.Reverse(RightLeftArray)

        End If
    End Sub
    Private Sub mPLC_ReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal valuesBCD() As Integer, ByVal stringValue As String) Handles mPLC.ReadDone
        If ReadingLRDM = True Then
            Select Case Initial

                Case "0310"
                    For c As Integer = 0 To values.Length - 1
                        DMValue_LR(c) = values(c)
                    Next
                Case "0330"
                    For c As Integer = 0 To values.Length - 1
                        DMValue_LR(c + 20) = values(c)
                    Next
                Case "0350"
                    For c As Integer = 0 To values.Length - 1
                        DMValue_LR(c + 40) = values(c)
                    Next
                Case "0370"
                    For c As Integer = 0 To values.Length - 1
                        DMValue_LR(c + 60) = values(c)
                    Next
                Case "0390"
                    For c As Integer = 0 To values.Length - 1
                        DMValue_LR(c + 80) = values(c)
                    Next


            End Select
        End If


        If ReadingRLDM = True Then
            Select Case Initial

                Case "0399"
                    For c As Integer = 0 To values.Length - 1
                        RightLeftArray(c) = values(c)
                    Next
                Case "0419"
                    For c As Integer = 0 To values.Length - 1
                        RightLeftArray(c + 20) = values(c)
                    Next
                Case "0439"
                    For c As Integer = 0 To values.Length - 1
                        RightLeftArray(c + 40) = values(c)
                    Next
                Case "0459"
                    For c As Integer = 0 To values.Length - 1
                        RightLeftArray(c + 60) = values(c)
                    Next
                Case "0479"
                    For c As Integer = 0 To values.Length - 1
                        RightLeftArray(c + 80) = values(c)
                    Next


            End Select
        End If

    End Sub
    Private Sub mPLC_AfterReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone
        If ReadingLRDM = True Then
            Select Case Initial

                Case "0310"
                    mPLC.Read(PLC.MemoryType.DM, "0330", 20)
                Case "0330"
                    mPLC.Read(PLC.MemoryType.DM, "0350", 20)
                Case "0350"
                    mPLC.Read(PLC.MemoryType.DM, "0370", 20)
                Case "0370"
                    mPLC.Read(PLC.MemoryType.DM, "0390", 10)
                Case "0390"
                    For i = 0 To Lanes - 2
                        Me.Invoke(SetGridData, New Object() {0, DMValue_LR(i), rowIndex})
                        rowIndex += 1
                        BarIndex += 1
                        Me.LevelBar1.Invoke(SetLevelBar, New Object() {BarIndex, True})
                    Next
                    ReadingRLDM = False
                    Me.Invoke(SetInitialzeGridAfterRead, New Object() {grdLefttoRight})
                    doBalloon(MLString.ml_string(841, "Read Successful"), 4)
                    ' enable buttons
                    SetButtonStates(btnSendLeftToRight, True)
                    SetControlesVisibleInvisible(LevelBar1, False)
            End Select
        End If


        If ReadingRLDM = True Then
            Select Case Initial

                Case "0399"
                    mPLC.Read(PLC.MemoryType.DM, "0419", 20)
                Case "0419"
                    mPLC.Read(PLC.MemoryType.DM, "0439", 20)
                Case "0439"
                    mPLC.Read(PLC.MemoryType.DM, "0459", 20)
                Case "0459"
                    mPLC.Read(PLC.MemoryType.DM, "0479", 10)
                Case "0479"
                    Array.Reverse(RightLeftArray)
                    For i = 0 To Lanes - 2
                        Me.Invoke(SetGridData, New Object() {1, RightLeftArray(i), rowIndex})
                        rowIndex += 1
                        BarIndex += 1
                        Me.LevelBar1.Invoke(SetLevelBar, New Object() {BarIndex, True})
                    Next
                    ReadingLRDM = False
                    Me.Invoke(SetInitialzeGridAfterRead, New Object() {grdRightToLeft})
                    doBalloon(MLString.ml_string(841, "Read Successful"), 4)
                    ' enable buttons
                    SetButtonStates(btnSendRightToLeft, True)
                    SetControlesVisibleInvisible(LevelBar1, False)
            End Select
        End If
    End Sub
#End Region

#Region "Button Control"



    Private Sub btnSendLeftToRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendLeftToRight.Click
        If grdLefttoRight.ActiveSheet.GetText(0, 1) = "" Then
            doBalloon("Select Skip 1 Lane or Skip 1 Pair", 3)
            Exit Sub
        End If
        WritingLRDM = True
        PreparearrforWriteDM(True)
        Dim data(19) As Integer
        For i = 0 To 19
            data(i) = CInt(DMValue_LR(i))
        Next
        mPLC.Write(PLC.MemoryType.DM, "0310", data)


    End Sub

    Private Sub btnSendRightToLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendRightToLeft.Click
        If grdRightToLeft.ActiveSheet.GetText(0, 1) = "" Then
            doBalloon("Select Skip 1 Lane or Skip 1 Pair", 3)
            Exit Sub
        End If
        WritingRLDM = True
        PreparearrforWriteDM(False)
        Dim data(19) As Integer
        For i = 0 To 19
            data(i) = CInt(RightLeftArray(i))
        Next
        mPLC.Write(PLC.MemoryType.DM, "0399", data)
    End Sub

    Private Sub btnReadLeftToRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        rowIndex = 0
        BarIndex = 0
        ReadingLRDM = True
        mPLC.Read(PLC.MemoryType.DM, "0310", 20)
    End Sub

    Private Sub btnReadRightToLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        rowIndex = 0
        BarIndex = 0
        ReadingRLDM = True
        mPLC.Read(PLC.MemoryType.DM, "0399", 20)
    End Sub
    Private Sub mPLC_AfterWriteDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone
        If WritingLRDM = True Then
            Select Case Initial

                Case "0310"
                    Dim data(19) As Integer
                    For i = 0 To 19
                        data(i) = CInt(DMValue_LR(i + 20))
                    Next
                    mPLC.Write(PLC.MemoryType.DM, "0330", data)
                Case "0330"

                    Dim data(19) As Integer
                    For i = 0 To 19
                        data(i) = CInt(DMValue_LR(i + 40))
                    Next
                    mPLC.Write(PLC.MemoryType.DM, "0350", data)
                Case "0350"
                    Dim data(19) As Integer
                    For i = 0 To 19
                        data(i) = CInt(DMValue_LR(i + 60))
                    Next
                    mPLC.Write(PLC.MemoryType.DM, "0370", data)
                Case "0370"
                    Dim data(9) As Integer
                    For i = 0 To 9
                        data(i) = CInt(DMValue_LR(i + 80))
                    Next
                    mPLC.Write(PLC.MemoryType.DM, "0390", data)

                Case "0390"
                    If WritingLRDM = True Then
                        WritingLRDM = False
                        doBalloon(MLString.ml_string(1502, "Data Write Complete"), 5)
                        SetButtonStates(btnSaveLRDefaults, True)

                    End If
            End Select
        End If
        If WritingRLDM = True Then
            Select Case Initial
                Case "0399"
                    Dim data(19) As Integer
                    For i = 0 To 19
                        data(i) = CInt(RightLeftArray(i + 20))
                    Next
                    mPLC.Write(PLC.MemoryType.DM, "0419", data)
                Case "0419"
                    Dim data(19) As Integer
                    For i = 0 To 19
                        data(i) = CInt(RightLeftArray(i + 40))
                    Next
                    mPLC.Write(PLC.MemoryType.DM, "0439", data)
                Case "0439"
                    Dim data(19) As Integer
                    For i = 0 To 19
                        data(i) = CInt(RightLeftArray(i + 60))
                    Next
                    mPLC.Write(PLC.MemoryType.DM, "0459", data)
                Case "0459"
                    Dim data(9) As Integer
                    For i = 0 To 9
                        data(i) = CInt(RightLeftArray(i + 80))
                    Next
                    mPLC.Write(PLC.MemoryType.DM, "0479", data)
                Case "0479"
                    If WritingRLDM = True Then
                        WritingRLDM = False
                        doBalloon(MLString.ml_string(1502, "Data Write Complete"), 5)
                        SetButtonStates(btnSaveRLDefaults, True)
                    End If
            End Select

        End If

    End Sub

#End Region

#Region "Load Defaut Procedures"
    Private Function CalculateValue(ByVal mFrom As Integer, ByVal mTo As Integer) As String

        mFrom = mFrom + 1
        Dim Caping As Integer = 0
        Dim railCount As Integer = 0

        For count As Integer = mFrom To mTo
            If count Mod 2 = 0 Then
                railCount = railCount + 1
            Else
                Caping = Caping + 1
            End If
        Next
        Return CStr(railCount * Capping + Caping * Rail)


    End Function

    Private Function CalculateValueR(ByVal mFrom As Integer, ByVal mTo As Integer) As String

        mTo = mTo + 1

        Dim Caping As Integer = 0
        Dim railOff As Integer = 0

        For count As Integer = mTo To mFrom

            If count Mod 2 = 0 Then
                railOff = railOff + 1
            Else
                Caping = Caping + 1
            End If
        Next
        Return CStr(railOff * Capping + Caping * Rail)


    End Function

    Private Sub LoadDefaults()


        If System.IO.File.Exists(AppPath() & "LeftRightWalkTC_C.xml") = True Then
            Dim DCFDs As New DataSet
            DCFDs.ReadXml(AppPath() & "LeftRightWalkTC_C.xml")
            grdLefttoRight.DataSource = DCFDs.Tables(0)
            SetGridSettings(grdLefttoRight.Sheets(0))
        Else
            SetandRunMessageBox(1492, "Settings File Does Not Exist")
        End If
        If System.IO.File.Exists(AppPath() & "RightLeftWalkTC_C.xml") = True Then
            Dim DCFDs As New DataSet
            DCFDs.ReadXml(AppPath() & "RightLeftWalkTC_C.xml")
            grdRightToLeft.DataSource = DCFDs.Tables(0)
            SetGridSettings(grdRightToLeft.Sheets(0))

        Else
            SetandRunMessageBox(1492, "Settings File Does Not Exist")
        End If
    End Sub
    Private Sub SetGridSettings(ByVal g As FarPoint.Win.Spread.SheetView)
        g.Columns(0).Width = 50
        g.Columns(1).Width = 50
        g.Columns(2).Width = 50
        g.Columns(3).Width = 75
        g.Columns(4).Width = 50
        g.Columns(5).Width = 50
    End Sub

    Private Sub InitializeGridAfterRead(ByVal g As FarPoint.Win.Spread.FpSpread)
        Dim i As Integer
        For i = 0 To g.Sheets(0).Rows.Count - 1
            g.Sheets(0).SetActiveCell(i, 0)

        Next
        g.Sheets(0).SetActiveCell(0, 0)

    End Sub
#End Region

#Region "Grid Setup"
    Private Sub SetandRunMessageBox(ByVal ID As Integer, ByVal txt As String)
        Me.Invoke(RunMsg, New Object() {ID, txt})
    End Sub

    Private Sub SetGridPropertyNames()

        Dim LaneNumFrom As Integer = 0

        For row = 0 To Lanes - 2
            LaneNumFrom = row + 1
            GridProperty(row) = LaneNumFrom & "-" & LaneNumFrom + 1
        Next
        Dim mTable As DataTable
        mTable = ds.Tables.Add("System")
        mTable.Columns.Add("Lanes", GetType(String))
        mTable.Columns.Add("Value", GetType(String))
        mTable.Columns.Add("Inches", GetType(String))
        mTable.Columns.Add("Centimeter", GetType(String))
        mTable.Columns.Add("From", GetType(String))
        mTable.Columns.Add("To", GetType(String))

        For i As Integer = 0 To Lanes - 2
            Dim aRow As DataRow = ds.Tables("System").NewRow
            aRow.Item("Lanes") = GridProperty(i)
            aRow.Item("Value") = ""
            aRow.Item("Inches") = ""
            aRow.Item("Centimeter") = ""
            aRow.Item("From") = ""
            aRow.Item("To") = ""
            ds.Tables("System").Rows.Add(aRow)
        Next
        Me.grdLefttoRight.DataSource = ds.Tables("System")
        SetGridSettings(grdLefttoRight.Sheets(0))
    End Sub

    Private Sub SetGridPropertyNamesR()

        Dim RightnumFrom As Integer = 0

        For row = 0 To Lanes - 2
            RightnumFrom = Lanes - row
            GridProperty(row) = RightnumFrom & "-" & RightnumFrom - 1
        Next
        Dim mTable As DataTable
        mTable = dsR.Tables.Add("System")
        mTable.Columns.Add("Lanes", GetType(String))
        mTable.Columns.Add("Value", GetType(String))
        mTable.Columns.Add("Inches", GetType(String))
        mTable.Columns.Add("Centimeter", GetType(String))
        mTable.Columns.Add("From", GetType(String))
        mTable.Columns.Add("To", GetType(String))

        For i As Integer = 0 To Lanes - 2
            Dim aRow As DataRow = dsR.Tables("System").NewRow
            aRow.Item("Lanes") = GridProperty(i)
            aRow.Item("Value") = ""
            aRow.Item("Inches") = ""
            aRow.Item("Centimeter") = ""
            aRow.Item("From") = ""
            aRow.Item("To") = ""
            dsR.Tables("System").Rows.Add(aRow)
        Next
        Me.grdRightToLeft.DataSource = dsR.Tables("System")
        SetGridSettings(grdRightToLeft.Sheets(0))

    End Sub
#End Region

    Private Sub btnDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


        LoadDefaults()

    End Sub

    Private Sub grdLefttoRight_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles grdLefttoRight.CellClick

        Try
            Dim InitialValue As Integer = 0
            Dim NewLaneValue As Integer = 0
            Select Case e.Column

                Case 4
                    If e.Row = 0 Then

                        NewLaneValue = 1
                        grdLefttoRight.Sheets(0).SetText(e.Row, e.Column, NewLaneValue.ToString)
                        Exit Sub
                    Else
                        Dim txt As Integer
                        txt = grdLefttoRight.Sheets(0).GetText(e.Row - 1, e.Column + 1)
                        grdLefttoRight.Sheets(0).SetText(e.Row, e.Column, txt)
                        Exit Sub

                    End If
                Case 5
                    Dim fromVal As Integer = grdLefttoRight.Sheets(0).GetText(e.Row, e.Column - 1)
                    grdLefttoRight.Sheets(0).SetText(e.Row, e.Column, fromVal + 1)

            End Select
        Catch ex As Exception

        End Try

    End Sub

#Region "grid Designer To UI Link Buttons"

    Private Sub btnMinus1Lane_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMinus1Lane.Click
        Try
            Dim fromVal As Integer = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 4)
            Dim NewToRightValue As Integer
            NewRightValueLR = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 5)
            NewRightValueLR -= 1
            If NewRightValueLR <= fromVal Then
                NewRightValueLR = fromVal + 1
            End If
            grdLefttoRight.Sheets(0).SetText(LeftGridRow, 5, NewRightValueLR.ToString)
            NewRightValueLR = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 5)
        Catch ex As Exception

        End Try
        ' determine if any values need updating below. 
        IncrementFromToLaneNumbersLR(LeftGridRow, NewRightValueLR)


    End Sub
    Private Sub btnMinus1LaneRL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMinus1LaneRL.Click
        Try
            Dim LaneCompare As Integer = grdRightToLeft.Sheets(0).GetText(RightGridRow, 4)
            Dim LaneCompare2 As Integer = grdRightToLeft.Sheets(0).GetText(RightGridRow, 5)
            If LaneCompare - LaneCompare2 = 4 Then
                Exit Sub
            End If

            Try

                Dim fromvalue As Integer = grdRightToLeft.Sheets(0).GetText(RightGridRow, 5)
                NewRightValueRL = grdRightToLeft.Sheets(0).GetText(RightGridRow, 4)
                NewRightValueRL += 1
                If NewRightValueRL >= fromvalue Then
                    NewRightValueRL = fromvalue - 1
                End If
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 4, NewRightValueRL.ToString)
                NewRightValueRL = grdRightToLeft.Sheets(0).GetText(RightGridRow, 4)
            Catch ex As Exception

            End Try

            ' determine if any values need updating below. 
            IncrementFromToLaneNumbersRL(RightGridRow, NewRightValueRL)
        Catch ex As Exception

        End Try

    End Sub


    Private Sub btnPlus1Lane_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlus1Lane.Click
        Try
            Dim fromVal As Integer = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 4)
            Dim NewToRightValue As Integer
            Dim LaneCompare2 As Integer = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 5)
            If LaneCompare2 - fromVal = 4 Then
                Exit Sub
            End If

            Try
                NewRightValueLR = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 5)
                NewRightValueLR += 1
                If NewRightValueLR >= Lanes Then
                    NewRightValueLR = Lanes - 1
                End If
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 5, NewRightValueLR.ToString)
                NewRightValueLR = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 5)
            Catch ex As Exception

            End Try

            ' determine if any values need updating below. 
            IncrementFromToLaneNumbersLR(LeftGridRow, NewRightValueLR)
        Catch ex As Exception

        End Try

    End Sub


    Private Sub btnPlus1LaneRL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlus1LaneRL.Click
        Try

            Try
                Dim fromvalue As Integer = grdRightToLeft.Sheets(0).GetText(RightGridRow, 4)
                NewRightValueRL = grdRightToLeft.Sheets(0).GetText(RightGridRow, 5)
                NewRightValueRL += 1
                If NewRightValueRL >= fromvalue Then
                    NewRightValueRL = fromvalue - 1
                End If
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 4, NewRightValueRL.ToString)
                NewRightValueRL = grdRightToLeft.Sheets(0).GetText(RightGridRow, 4)
            Catch ex As Exception

            End Try

            ' determine if any values need updating below. 
            IncrementFromToLaneNumbersRL(RightGridRow, NewRightValueRL)
        Catch ex As Exception

        End Try


    End Sub

    Private Sub grdLefttoRight_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles grdLefttoRight.EnterCell
        Try
            LeftGridRow = grdLefttoRight.Sheets(0).ActiveRowIndex

            Dim RowOfInterest As String = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 0)
            lblLaneLR.Text = "Lanes " & RowOfInterest

            lblValueLR.Text = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)

            LeftValue = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1))
        Catch ex As Exception

        End Try


    End Sub
    Private Sub grdRightToLeft_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles grdRightToLeft.EnterCell
        Try
            RightGridRow = grdRightToLeft.Sheets(0).ActiveRowIndex
            Dim RowOfInterest As String = grdRightToLeft.Sheets(0).GetText(RightGridRow, 0)
            lblLaneRL.Text = "Lanes " & RowOfInterest
            lblValueRL.Text = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)
            RightValue = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 1))

        Catch ex As Exception

        End Try


    End Sub
#End Region

    Private Sub btnPlus1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLRPlus1.Click
        Try
            LeftValue = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1))

            grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, (LeftValue + 1).ToString)
            grdLefttoRight.Sheets(0).SetText(LeftGridRow, 2, (LeftValue + 1) * 0.31)
            grdLefttoRight.Sheets(0).SetText(LeftGridRow, 3, FormatNumber((LeftValue + 1) * 0.31 * 2.54, 2))
            LeftValue = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1))
            If LeftValue >= 1000 Then
                ' max value reached 
                LeftValue = 1000
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, "1000")
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 2, CStr(310.0))
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 3, FormatNumber(787.4, 2))

            End If
            lblValueLR.Text = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)
        Catch ex As Exception

        End Try


    End Sub

    Private Sub btnLRMinus1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLRMinus1.Click
        Try
            LeftValue = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1))
            If LeftValue <= 170 Then
                LeftValue = 170
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, "170")
                Exit Sub
            Else
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, (LeftValue - 1).ToString)
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 2, (LeftValue - 1) * 0.31)
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 3, FormatNumber((LeftValue - 1) * 0.31 * 2.54, 2))
                LeftValue = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1))
                lblValueLR.Text = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnLRPlus10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLRPlus10.Click
        Try
            LeftValue = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1))
            grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, (LeftValue + 10).ToString)
            grdLefttoRight.Sheets(0).SetText(LeftGridRow, 2, (LeftValue + 10) * 0.31)
            grdLefttoRight.Sheets(0).SetText(LeftGridRow, 3, FormatNumber((LeftValue + 10) * 0.31 * 2.54, 2))
            LeftValue = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1))
            If LeftValue >= 1000 Then
                ' max value reached 
                LeftValue = 1000
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, "1000")
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 2, CStr(310.0))
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 3, FormatNumber(787.4, 2))

            End If
            lblValueLR.Text = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnLRMinus10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLRMinus10.Click
        Try
            LeftValue = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1))
            If LeftValue <= 170 Then
                LeftValue = 170
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, "170")
                Exit Sub
            Else
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, (LeftValue - 10).ToString)
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 2, (LeftValue - 10) * 0.31)
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 3, FormatNumber((LeftValue - 10) * 0.31 * 2.54, 2))
                LeftValue = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1))
                lblValueLR.Text = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)
            End If

        Catch ex As Exception

        End Try

    End Sub


    Private Sub btnRLPLus1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRLPLus1.Click
        Try
            RightValue = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 1))

            grdRightToLeft.Sheets(0).SetText(RightGridRow, 1, (RightValue + 1).ToString)
            grdRightToLeft.Sheets(0).SetText(RightGridRow, 2, (RightValue + 1) * 0.31)
            grdRightToLeft.Sheets(0).SetText(RightGridRow, 3, FormatNumber((RightValue + 1) * 0.31 * 2.54, 2))
            RightValue = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 1))
            If RightValue >= 1000 Then
                ' max value reached 
                RightValue = 1000
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 1, "1000")
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 2, CStr(310.0))
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 3, FormatNumber(787.4, 2))
            End If
            lblValueRL.Text = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnRLMinus1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRLMinus1.Click
        Try

            RightValue = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 1))
            If RightValue <= 170 Then
                RightValue = 170
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 1, "170")
                Exit Sub
            Else
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 1, (RightValue - 1).ToString)
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 2, (RightValue - 1) * 0.31)
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 3, FormatNumber((RightValue - 1) * 0.31 * 2.54, 2))
                RightValue = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 1))
                lblValueRL.Text = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnRLPLus10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRLPLus10.Click
        Try
            RightValue = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 1))

            grdRightToLeft.Sheets(0).SetText(RightGridRow, 1, (RightValue + 10).ToString)
            grdRightToLeft.Sheets(0).SetText(RightGridRow, 2, (RightValue + 10) * 0.31)
            grdRightToLeft.Sheets(0).SetText(RightGridRow, 3, FormatNumber((RightValue + 10) * 0.31 * 2.54, 2))
            RightValue = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 1))
            If RightValue >= 1000 Then
                ' max value reached 
                RightValue = 1000
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 1, "1000")
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 2, CStr(310.0))
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 3, FormatNumber(787.4, 2))
            End If
            lblValueRL.Text = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnRLMinus10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRLMinus10.Click
        Try

            RightValue = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 1))
            If RightValue <= 170 Then
                RightValue = 170
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 1, "170")
                Exit Sub
            Else
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 1, (RightValue - 10).ToString)
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 2, (RightValue - 10) * 0.31)
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 3, FormatNumber((RightValue - 10) * 0.31 * 2.54, 2))
                RightValue = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 1))
                lblValueRL.Text = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnSaveLRDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveLRDefaults.Click
        If grdLefttoRight.ActiveSheet.GetText(0, 1) = "" Then
            doBalloon("Select Skip 1 Lane or Skip 1 Pair", 3)
            Exit Sub
        End If
        Dim sbox As SaveBox = New SaveBox(True)
        sbox.ShowDialog()
        If sbox.FileName <> "" Then
            Dim fname As String
            fname = sbox.FileName
            SaveLeftToRight(AppPath() & "CustomLeftRightWalk\" & fname)
        End If

    End Sub

    Private Sub btnSaveRLDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveRLDefaults.Click
        If grdRightToLeft.ActiveSheet.GetText(0, 1) = "" Then
            doBalloon("Select Skip 1 Lane or Skip 1 Pair", 3)
            Exit Sub
        End If
        Dim sbox As SaveBox = New SaveBox(False)
        sbox.ShowDialog()
        If sbox.FileName <> "" Then
            Dim fname As String
            fname = sbox.FileName
            SaveRightToLeft(AppPath() & "CustomRightLeftWalk\" & fname)
        End If
    End Sub

    Private Sub SaveLeftToRight(ByVal FilePath As String)
        ds.WriteXml(FilePath)
    End Sub

    Private Sub SaveRightToLeft(ByVal FilePath As String)
        dsR.WriteXml(FilePath)
    End Sub

    Private Sub btnOpenLR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenLR.Click
        Dim PList As PatternList = New PatternList(AppPath() & "CustomLeftRightWalk", "xml")
        PList.ShowDialog()
        If PList.FilePath <> "" Then
            ds.Tables("System").Clear()
            ds.ReadXml(PList.FilePath)
            grdLefttoRight.DataSource = ds.Tables(0)
            SetGridSettings(grdLefttoRight.Sheets(0))
        End If
    End Sub

    Private Sub btnPrintLeftRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintLeftRight.Click
        CustomSkipLR()
        Process.Start(common.AppPath() & "CustomSkip.txt")
    End Sub

    Private Sub CustomSkipLR()
        If System.IO.File.Exists(AppPath() & "CustomSkip.txt") Then
            System.IO.File.Delete(AppPath() & "CustomSkip.txt")
        End If
        Dim fileWriter As New System.IO.StreamWriter(common.AppPath() & "CustomSkip.txt")


        Dim currentRow As Integer
        ' Print Title Line
        fileWriter.WriteLine("Custom Skipping Left To Right" & "__________________________________________________________")
        fileWriter.WriteLine("Lanes  Values Inches  Centimeters  From  TO ")
        fileWriter.WriteLine("_______________________________________________________________________")

        For currentRow = 0 To grdLefttoRight.Sheets(0).Rows.Count - 1
            fileWriter.WriteLine(grdLefttoRight.Sheets(0).GetText(currentRow, 0) & "    " _
                                  & grdLefttoRight.Sheets(0).GetText(currentRow, 1) & "    " _
                                  & grdLefttoRight.Sheets(0).GetText(currentRow, 2) & "    " _
                                  & grdLefttoRight.Sheets(0).GetText(currentRow, 3) & "    " _
                                  & grdLefttoRight.Sheets(0).GetText(currentRow, 4) & "    " _
                                  & grdLefttoRight.Sheets(0).GetText(currentRow, 5))

        Next
        fileWriter.Close()
    End Sub

    Private Sub CustomSkipRL()
        If System.IO.File.Exists(AppPath() & "CustomSkipRL.txt") Then
            System.IO.File.Delete(AppPath() & "CustomSkipRL.txt")
        End If
        Dim fileWriter As New System.IO.StreamWriter(common.AppPath() & "CustomSkipRL.txt")


        Dim currentRow As Integer
        ' Print Title Line
        fileWriter.WriteLine("Custom Skipping Right To Left" & "__________________________________________________________")
        fileWriter.WriteLine("Lanes  Values Inches  Centimeters  From  TO ")
        fileWriter.WriteLine("_______________________________________________________________________")

        For currentRow = 0 To grdRightToLeft.Sheets(0).Rows.Count - 1
            fileWriter.WriteLine(grdRightToLeft.Sheets(0).GetText(currentRow, 0) & "    " _
                                  & grdRightToLeft.Sheets(0).GetText(currentRow, 1) & "    " _
                                  & grdRightToLeft.Sheets(0).GetText(currentRow, 2) & "    " _
                                  & grdRightToLeft.Sheets(0).GetText(currentRow, 3) & "    " _
                                  & grdRightToLeft.Sheets(0).GetText(currentRow, 4) & "    " _
                                  & grdRightToLeft.Sheets(0).GetText(currentRow, 5))


        Next
        fileWriter.Close()
    End Sub
    Private Sub btnOpenRL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenRL.Click
        Dim PList As PatternList = New PatternList(AppPath() & "CustomRightLeftWalk", "xml")
        PList.ShowDialog()
        If PList.FilePath <> "" Then
            dsR.Tables("System").Clear()
            dsR.ReadXml(PList.FilePath)
            grdRightToLeft.DataSource = dsR.Tables(0)
            SetGridSettings(grdRightToLeft.Sheets(0))
        End If
    End Sub

    Private Sub btnPrintRL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintRL.Click
        CustomSkipRL()
        Process.Start(common.AppPath() & "CustomSkipRL.txt")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim i As Integer
        For i = 0 To grdLefttoRight.Sheets(0).Rows.Count - 1
            grdLefttoRight.Sheets(0).SetActiveCell(i, 0)

        Next
        grdLefttoRight.Sheets(0).SetActiveCell(0, 0)
    End Sub
#Region "NEW From the EWM Import"
    Private Sub SetGridSkip1LaneLR(ByVal LanesInPattern As Integer)

        ds.Clear()
        ds.Tables.Clear()
        Dim LaneNumFrom As Integer = 0
        Dim FromValue As Integer = 1
        Dim ValuesInpattern As Integer = 425
        Dim ToValue As Integer = 3

        For row = 0 To LanesInPattern - 2
            LaneNumFrom = row + 1
            GridProperty(row) = LaneNumFrom & "-" & LaneNumFrom + 1
        Next
        Dim mTable As DataTable
        mTable = ds.Tables.Add("System")
        mTable.Columns.Add("Lanes", GetType(String))
        mTable.Columns.Add("Value", GetType(String))
        mTable.Columns.Add("Inches", GetType(String))
        mTable.Columns.Add("Centimeter", GetType(String))
        mTable.Columns.Add("From", GetType(String))
        mTable.Columns.Add("To", GetType(String))

        For i As Integer = 0 To LanesInPattern - 2
            Dim aRow As DataRow = ds.Tables("System").NewRow
            aRow.Item("Lanes") = GridProperty(i)
            aRow.Item("Value") = ValuesInpattern.ToString
            aRow.Item("Inches") = CStr(ValuesInpattern * 0.31)
            aRow.Item("Centimeter") = FormatNumber((ValuesInpattern * 0.31 * 2.54), 2).ToString
            aRow.Item("From") = FromValue.ToString
            aRow.Item("To") = ToValue.ToString
            ds.Tables("System").Rows.Add(aRow)
            FromValue += 2
            ToValue += 2
        Next
        Me.grdLefttoRight.DataSource = ds.Tables("System")
        SetGridSettings(grdLefttoRight.Sheets(0))
        SelectRow(0, grdLefttoRight)
    End Sub

    Private Sub SetGridSkip1LaneRL(ByVal LanesInPattern As Integer)

        dsR.Clear()
        dsR.Tables.Clear()
        Dim LaneNumFrom As Integer = 0
        Dim FromValue As Integer = Lanes
        Dim ValuesInpattern As Integer = 425
        Dim ToValue As Integer = Lanes - 2

        For row = 0 To LanesInPattern - 2
            LaneNumFrom = LanesInPattern - row
            GridProperty(row) = LaneNumFrom & "-" & LaneNumFrom - 1
        Next
        Dim mTable As DataTable
        mTable = dsR.Tables.Add("System")
        mTable.Columns.Add("Lanes", GetType(String))
        mTable.Columns.Add("Value", GetType(String))
        mTable.Columns.Add("Inches", GetType(String))
        mTable.Columns.Add("Centimeter", GetType(String))
        mTable.Columns.Add("From", GetType(String))
        mTable.Columns.Add("To", GetType(String))

        For i As Integer = 0 To LanesInPattern - 2
            Dim aRow As DataRow = dsR.Tables("System").NewRow
            aRow.Item("Lanes") = GridProperty(i)
            aRow.Item("Value") = ValuesInpattern.ToString
            aRow.Item("Inches") = CStr(ValuesInpattern * 0.31)
            aRow.Item("Centimeter") = FormatNumber((ValuesInpattern * 0.31 * 2.54), 2).ToString
            aRow.Item("From") = FromValue.ToString
            aRow.Item("To") = ToValue.ToString
            dsR.Tables("System").Rows.Add(aRow)
            FromValue -= 2

            ToValue -= 2

        Next
        Me.grdRightToLeft.DataSource = dsR.Tables("System")
        SetGridSettings(grdRightToLeft.Sheets(0))
        SelectRow(0, grdRightToLeft)
    End Sub

    Private Sub SetGridSkip1PairLR(ByVal LanesInPattern As Integer)

        ds.Clear()
        ds.Tables.Clear()
        Dim LaneNumFrom As Integer = 1
        Dim ValuesInpattern As Integer = 650 ' after first pair 227
        Dim LaneNumTo As Integer = 2

        For row = 0 To CInt(LanesInPattern / 2) - 1
            GridProperty(row) = LaneNumFrom & "-" & LaneNumTo
            LaneNumFrom += 2
            LaneNumTo += 2
        Next
        '
        ' Create DataTable in DataSet Object
        '
        Dim mTable As DataTable
        mTable = ds.Tables.Add("System")
        mTable.Columns.Add("Lanes", GetType(String))
        mTable.Columns.Add("Value", GetType(String))
        mTable.Columns.Add("Inches", GetType(String))
        mTable.Columns.Add("Centimeter", GetType(String))
        mTable.Columns.Add("From", GetType(String))
        mTable.Columns.Add("To", GetType(String))

        LaneNumFrom = 1
        LaneNumTo = 2

        For i As Integer = 0 To CInt(LanesInPattern / 2) - 1
            Dim aRow As DataRow = ds.Tables("System").NewRow
            aRow.Item("Lanes") = GridProperty(i)
            If IsOdd(i + 1) Then
                ValuesInpattern = 227
            Else
                ValuesInpattern = 650
            End If

            aRow.Item("Value") = ValuesInpattern.ToString
            aRow.Item("Inches") = CStr(ValuesInpattern * 0.31)
            aRow.Item("Centimeter") = FormatNumber((ValuesInpattern * 0.31 * 2.54), 2).ToString
            aRow.Item("From") = LaneNumFrom.ToString
            aRow.Item("To") = LaneNumTo.ToString

            ds.Tables("System").Rows.Add(aRow)
            LaneNumFrom = LaneNumFrom + 4
            LaneNumTo += 4
        Next
        Me.grdLefttoRight.DataSource = ds.Tables("System")
        SetGridSettings(grdLefttoRight.Sheets(0))
        SelectRow(0, grdLefttoRight)
    End Sub

    Private Sub SetGridSkip1PairRL(ByVal LanesInPattern As Integer)

        dsR.Clear()
        dsR.Tables.Clear()
        Dim LaneNumFrom As Integer = LanesInPattern
        Dim ValuesInpattern As Integer = 650 ' after first pair 227
        Dim LaneNumTo As Integer = LanesInPattern - 1

        For row = 0 To CInt(LanesInPattern / 2) - 1
            GridProperty(row) = LaneNumFrom & "-" & LaneNumTo
            LaneNumFrom = LaneNumFrom - 2
            LaneNumTo = LaneNumTo - 2
        Next
        '
        ' Create DataTable in DataSet Object
        '
        Dim mTable As DataTable
        mTable = dsR.Tables.Add("System")
        mTable.Columns.Add("Lanes", GetType(String))
        mTable.Columns.Add("Value", GetType(String))
        mTable.Columns.Add("Inches", GetType(String))
        mTable.Columns.Add("Centimeter", GetType(String))
        mTable.Columns.Add("From", GetType(String))
        mTable.Columns.Add("To", GetType(String))

        LaneNumFrom = Lanes
        LaneNumTo = Lanes - 1

        For i As Integer = 0 To CInt(LanesInPattern / 2) - 1
            Dim aRow As DataRow = dsR.Tables("System").NewRow
            aRow.Item("Lanes") = GridProperty(i)
            If IsOdd(i + 1) Then
                ValuesInpattern = 227
            Else
                ValuesInpattern = 650
            End If

            aRow.Item("Value") = ValuesInpattern.ToString
            aRow.Item("Inches") = CStr(ValuesInpattern * 0.31)
            aRow.Item("Centimeter") = FormatNumber((ValuesInpattern * 0.31 * 2.54), 2).ToString
            aRow.Item("From") = LaneNumFrom.ToString
            aRow.Item("To") = LaneNumTo.ToString

            dsR.Tables("System").Rows.Add(aRow)
            LaneNumFrom = LaneNumFrom - 4
            LaneNumTo = LaneNumTo - 4
        Next
        Me.grdRightToLeft.DataSource = dsR.Tables("System")
        SetGridSettings(grdRightToLeft.Sheets(0))
        SelectRow(0, grdRightToLeft)
    End Sub

    Private Sub SelectRow(ByVal rIndex As Integer, ByVal grd As FarPoint.Win.Spread.FpSpread)
        grd.ActiveSheet.Models.Selection.SetSelection(rIndex, 0, 1, grd.Sheets(0).Columns.Count)
    End Sub

    Private Sub btnDeleteLeftRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteLeftRight.Click
        Dim PList As PatternList = New PatternList(AppPath() & "CustomLeftRightWalk", "xml")
        PList.ShowDialog()
        If PList.FilePath <> "" Then
            System.IO.File.Delete(PList.FilePath)

        End If
    End Sub

    Private Sub btnDeleteRightLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteRightLeft.Click
        Dim PList As PatternList = New PatternList(AppPath() & "CustomRightLeftWalk", "xml")
        PList.ShowDialog()
        If PList.FilePath <> "" Then
            System.IO.File.Delete(PList.FilePath)

        End If
    End Sub

    Private Sub btnSkip1LaneLeftRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSkip1LaneLeftRight.Click
        SetGridSkip1LaneLR(CInt(Lanes / 2))

    End Sub

    Private Sub btnSkip1PairLeftRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSkip1PairLeftRight.Click
        SetGridSkip1PairLR(CInt(Lanes / 2))

    End Sub


    Private Sub btnSkip1LaneRightLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSkip1LaneRightLeft.Click
        SetGridSkip1LaneRL(CInt(Lanes / 2))

    End Sub

    Private Sub btnSkip1PairRightleft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSkip1PairRightleft.Click
        SetGridSkip1PairRL(CInt(Lanes / 2))

    End Sub
#End Region
End Class

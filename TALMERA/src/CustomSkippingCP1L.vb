Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread

Imports System.IO


Public Class CustomSkippingCP1L
    Private WithEvents mPLC As PLCTC


    ''' <summary>
    ''' Each array has 90 slots, filled as four blocks of 20 words and one of 10.
    ''' </summary>
    Private DMValue_LR(89) As String
    Private DMValue_RL(89) As String

    Private RightLeftArray(89) As String
    Private DMLoopCounter As Integer

    Private ReadingLRDM As Boolean = False
    Private WritingLRDM As Boolean = False
    Private ReadingRLDM As Boolean = False
    Private WritingRLDM As Boolean = False


    Private mMachine As Machine = Nothing
    ''' <summary>
    ''' These row labels are shared by every table builder and rebuilt before each use. The array
    ''' holds up to 201 entries.
    ''' </summary>
    Private GridProperty(200) As String
    Private ds As New DataSet
    Private dsR As New DataSet
    Private Lanes As Integer
    Private PortNumber As Integer

    Private LeftGridRow As Integer
    Private RightGridRow As Integer

    Private LeftValue As Integer
    Private RightValue As Integer


    Private FromLeftValueLR As Integer
    Private NewRightValueLR As Integer
    Private NewRightValueRL As Integer

    ''' <summary>
    ''' These delegates are called with Me.Invoke from the PLC completion handlers.
    ''' </summary>
    Private SetGridData As delGridData = AddressOf GetGridData
    Private SetInitialzeGridAfterRead As delIntialzeGridAfterRead = AddressOf InitializeGridAfterRead

    Private rowIndex As Integer = 0
    Private BarIndex As Integer = 0
    Private SetLevelBar As delLevelBar = AddressOf IndexLevelBar


    Private OpenFileNameLR As String = ""
    Private OpenFileNameRL As String = ""

    Dim FilesLR(499) As String
    Dim indexLR As Integer = 0
    Dim FilesRL(499) As String
    Dim indexRL As Integer = 0

    'Grid Data


    Private Delegate Sub delGridData(ByVal ButtonClicked As Integer, ByVal Value As String, ByVal row As Integer)
    Private Delegate Sub delIntialzeGridAfterRead(ByVal g As FPSpread)
    Private Delegate Sub delLevelBar(ByVal value As Integer, ByVal State As Boolean)

#Region " Form Helpers "

    Private Sub SetButtonStates(ByVal C As Control, ByVal Enable As Boolean)
        ' This goes through Me.Invoke because it is called from the PLC completion handlers.
        Me.Invoke(SetButtonState, C, Enable)
    End Sub

    Private Sub SetControlesVisibleInvisible(ByVal C As Control, ByVal Visible As Boolean)
        Me.Invoke(SetButtonVisibleState, C, Visible)
    End Sub


    Private Sub IndexLevelBar(ByVal value As Integer, ByVal State As Boolean)
        LevelBar1.Value = value
        LevelBar1.Visible = State

        ' Hiding the bar also zeroes it and BarIndex, so the next read starts from an empty bar.
        If State = False Then
            LevelBar1.Value = 0
            BarIndex = 0
        End If
    End Sub

    Private Sub GetGridData(ByVal ButtonClicked As Integer, ByVal Value As String, ByVal row As Integer)
        Try
            If ButtonClicked = 0 Then
                Dim r As DataRow = ds.Tables("System").Rows(row)
                r.Item("Value") = Value
                ' Counts convert as count × 0.31 inch and × 2.54 for centimetres, so 1000 gives
                ' 310 in and 787.40 cm.
                r.Item("Inches") = (CInt(Value) * 0.31)
                r.Item("Centimeter") = FormatNumber(CInt(Value) * 0.31 * 2.54, 2)
                grdLefttoRight.Sheets(0).DataSource = ds.Tables.Item(0)
                SetGridSettings(grdLefttoRight.Sheets(0))
                grdLefttoRight.Sheets(0).AddSelection(0, 0, 1, 1)

                ' An empty To in row 0 means no lane ranges exist yet, so contiguous defaults are
                ' filled in.
                If grdLefttoRight.Sheets(0).GetText(0, 5) = "" Then
                    AddDefaultFromToLaneNumbersLR()
                End If

            ElseIf ButtonClicked = 1 Then
                Dim r As DataRow = dsR.Tables("System").Rows(row)
                r.Item("Value") = Value
                r.Item("Inches") = (CInt(Value) * 0.31)
                r.Item("Centimeter") = FormatNumber(CInt(Value) * 0.31 * 2.54, 2)
                grdRightToLeft.Sheets(0).DataSource = dsR.Tables.Item(0)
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
            Dim LaneNumberLR As Integer = 0

            ' Default ranges chain from lane to lane: 1-2, 2-3, 3-4 and so on. Each From is copied
            ' from the previous row's To.
            For introw = 0 To grdLefttoRight.Sheets(0).Rows.Count - 1

                For col = 4 To 5
                    Select Case col
                        Case 4
                            If introw = 0 Then
                                LaneNumberLR = 1
                                grdLefttoRight.Sheets(0).SetText(introw, col, LaneNumberLR.ToString)
                            Else
                                Dim prevFromLane As Integer = CInt(grdLefttoRight.Sheets(0).GetText(introw - 1, 5))
                                grdLefttoRight.Sheets(0).SetText(introw, col, CStr(prevFromLane))
                            End If

                        Case 5
                            Dim prevToLane As Integer = CInt(grdLefttoRight.Sheets(0).GetText(introw, 4))
                            grdLefttoRight.Sheets(0).SetText(introw, col, CStr(prevToLane + 1))

                    End Select
                Next
            Next introw
        Catch ex As Exception
        End Try
    End Sub

    Private Sub AddDefaultFromToLaneNumbersRL()
        Try
            Dim LaneNumberLR As Integer = 0

            For introw = 0 To Me.grdRightToLeft.Sheets(0).Rows.Count - 1

                For col = 4 To 5
                    Select Case col
                        Case 4
                            If introw = 0 Then
                                ' Right-to-left defaults start at the highest lane and step down.
                                ' With 12 lanes they run 12-11, 11-10 and so on.
                                LaneNumberLR = Lanes
                                Me.grdRightToLeft.Sheets(0).SetText(introw, col, LaneNumberLR.ToString)

                            Else
                                Dim prevFromLane As Integer = CInt(Me.grdRightToLeft.Sheets(0).GetText(introw - 1, 5))
                                Me.grdRightToLeft.Sheets(0).SetText(introw, col, CStr(prevFromLane))
                            End If

                        Case 5
                            Dim prevToLane As Integer = CInt(Me.grdRightToLeft.Sheets(0).GetText(introw, 4))
                            Me.grdRightToLeft.Sheets(0).SetText(introw, col, CStr(prevToLane - 1))

                    End Select
                Next
            Next introw

        Catch ex As Exception
        End Try
    End Sub

    Private Sub IncrementFromToLaneNumbersLR(ByVal curRow As Integer, ByVal curRightVal As Integer)
        Try
            Dim LaneNumber As Integer = 0
            Dim prevFromLane As Integer = curRightVal - 1

            Dim Count As Integer = 1

            ' This rewrites From/To for curRow and every row below it. The first row gets To =
            ' curRightVal. Each later row starts at the previous row's To and ends one lane
            ' further. Example with curRow 0 and curRightVal 4: 1-4, 4-5, 5-6. Value, inches and
            ' centimetres for these rows are recomputed from the new span, replacing any distance
            ' set by hand.
            For introw = curRow To grdLefttoRight.Sheets(0).Rows.Count - 1

                For col = 4 To 5
                    Select Case col
                        Case 4
                            If introw = 0 Then
                                LaneNumber = 1
                                grdLefttoRight.Sheets(0).SetText(introw, col, LaneNumber.ToString)
                            Else
                                Dim prevToLane As Integer = CInt(grdLefttoRight.Sheets(0).GetText(introw - 1, 5))
                                ' If the previous row already ends on the last lane, no lane is
                                ' left for this row. The row is marked red and the remaining rows
                                ' are left as they are.
                                If prevToLane = Lanes Then
                                    grdLefttoRight.Sheets(0).Cells(introw, 4).BackColor = Color.Red
                                    grdLefttoRight.Sheets(0).Cells(introw, 5).BackColor = Color.Red
                                    Exit Sub
                                End If
                                grdLefttoRight.Sheets(0).SetText(introw, col, CStr(prevToLane))
                                ' A row that fits again loses any earlier red marking.
                                grdLefttoRight.Sheets(0).Cells(introw, 4).BackColor = Color.Transparent
                                grdLefttoRight.Sheets(0).Cells(introw, 5).BackColor = Color.Transparent

                            End If

                        Case 5
                            Dim FromLane As Integer = CInt(grdLefttoRight.Sheets(0).GetText(introw, 4))
                            If Count = 1 Then
                                grdLefttoRight.Sheets(0).SetText(introw, col, CStr(curRightVal))
                            Else
                                grdLefttoRight.Sheets(0).SetText(introw, col, CStr(curRightVal + 1))

                            End If
                            curRightVal = CInt(grdLefttoRight.Sheets(0).GetText(introw, 5))
                            Count += (1)
                    End Select

                    ' This runs inside the column loop, so each row's value is computed twice. The
                    ' pass after column 5 sees the final To and is the one that stays.
                    Dim FromVal As Integer = CInt(grdLefttoRight.Sheets(0).GetText(introw, 4))
                    Dim ToVal As Integer = CInt(grdLefttoRight.Sheets(0).GetText(introw, 5))

                    Dim capval As String = CalculateValue(FromVal, ToVal)

                    ' The conversion is 0.31 inch per count, then 2.54 cm per inch. For example,
                    ' 425 gives 131.75 in and 334.65 cm.
                    Dim convertedtoInch As String = CStr(CDec(CDec(capval) * 0.31))
                    Dim convertedtoMetric As Decimal = FormatNumber(((CInt(capval)) * 0.31 * 2.54), 2)
                    grdLefttoRight.Sheets(0).SetText(introw, 1, capval)
                    grdLefttoRight.Sheets(0).SetText(introw, 2, convertedtoInch)
                    grdLefttoRight.Sheets(0).SetText(introw, 3, convertedtoMetric)
                Next

            Next introw
        Catch ex As Exception

        End Try
    End Sub

    Private Sub IncrementFromToLaneNumbersRL(ByVal curRow As Integer, ByVal curRightVal As Integer)
        Try
            Dim LaneNumber As Integer = 0

            Dim prevFromLane As Integer = curRightVal - 1
            Dim Count As Integer = 1

            ' This is the same cascade counting downwards: each row starts at the previous row's
            ' To and ends one lane lower.
            For introw = curRow To Me.grdRightToLeft.Sheets(0).Rows.Count - 1

                For col = 4 To 5
                    Select Case col
                        Case 4
                            If introw = 0 Then
                                LaneNumber = Lanes
                                Me.grdRightToLeft.Sheets(0).SetText(introw, col, LaneNumber.ToString)
                            Else
                                Dim prevToLane As Integer = CInt(Me.grdRightToLeft.Sheets(0).GetText(introw - 1, 5))
                                ' Lane 1 is the end of a right-to-left walk. A row following one
                                ' that ends on lane 1 is marked red, and the cascade stops.
                                If prevToLane = 1 Then
                                    grdRightToLeft.Sheets(0).Cells(introw, 4).BackColor = Color.Red
                                    grdRightToLeft.Sheets(0).Cells(introw, 5).BackColor = Color.Red
                                    Exit Sub
                                End If
                                Me.grdRightToLeft.Sheets(0).SetText(introw, col, CStr(prevToLane))
                                grdRightToLeft.Sheets(0).Cells(introw, 4).BackColor = Color.Transparent
                                grdRightToLeft.Sheets(0).Cells(introw, 5).BackColor = Color.Transparent
                            End If

                        Case 5
                            Dim FromLane As Integer = CInt(Me.grdRightToLeft.Sheets(0).GetText(introw, 4))
                            If Count = 1 Then
                                Me.grdRightToLeft.Sheets(0).SetText(introw, col, CStr(curRightVal))
                            Else
                                Me.grdRightToLeft.Sheets(0).SetText(introw, col, CStr(curRightVal - 1))
                            End If

                            curRightVal = CInt(Me.grdRightToLeft.Sheets(0).GetText(introw, 5))
                            Count += (1)
                    End Select

                    Dim FromVal As Integer = CInt(Me.grdRightToLeft.Sheets(0).GetText(introw, 4))
                    Dim ToVal As Integer = CInt(Me.grdRightToLeft.Sheets(0).GetText(introw, 5))

                    Dim capval As String = CalculateValueR(FromVal, ToVal)

                    Dim convertedtoInch As String = CStr(CDec(CDec(capval) * 0.31))
                    Dim convertedtoMetric As Decimal = FormatNumber(((CInt(capval)) * 0.31 * 2.54), 2)
                    grdRightToLeft.Sheets(0).SetText(introw, 1, capval)
                    grdRightToLeft.Sheets(0).SetText(introw, 2, convertedtoInch)
                    grdRightToLeft.Sheets(0).SetText(introw, 3, convertedtoMetric)
                Next col

            Next introw
        Catch ex As Exception

        End Try
    End Sub

    Private Function MachineTextFromKOSISettings() As String

        Return "Walker for KUSTODIAN ZTR48"

    End Function


    Private Sub SaveFile(ByVal SaveType As Integer)
        Dim FileName As String = ""

        If SaveType = 0 Then

            If grdLefttoRight.Sheets(0).GetText(0, 1) = "" Then
                doBalloon("No Data To Save", 3)
                Exit Sub
            End If

            Try
                ' A file that was already opened or saved is written again under the same path
                ' without asking for a name.
                If OpenFileNameLR = "" Then
                    ' InputBox returns "" when cancelled or left empty, and that is treated as
                    ' Save Canceled below. New names are saved in AppPath with the _WLRC.xml
                    ' suffix.
                    FileName = InputBox(ml_string(1521, "If You want to Save this file Enter a File Name"))
                    If FileName <> "" Then
                        FileName = AppPath() & FileName & "_WLRC.xml"
                    End If
                Else
                    FileName = OpenFileNameLR
                End If

                If FileName = "" Then
                    doBalloon(ml_string(1522, "Save Canceled"), 2)
                    Exit Sub
                End If

                ' Overwriting an existing file requires a Yes; any other answer cancels the save.
                If File.Exists(FileName) Then
                    If DoQuestionBalloon(ml_string(1523, "This file Already Exists, do you want  to  overwrite?")) = Windows.Forms.DialogResult.Yes Then
                        ds.WriteXml(FileName)
                        OpenFileNameLR = FileName
                        doBalloon(FileName & ml_string(1524, " Saved"), 3)
                    Else
                        doBalloon(ml_string(1522, "Save Canceled"), 2)
                        Exit Sub
                    End If
                Else
                    ds.WriteXml(FileName)
                    doBalloon(FileName & ml_string(1524, " Saved"), 3)
                End If

            Catch ex As Exception
                MsgBox(ex.Message)

            End Try
        Else

            If grdRightToLeft.Sheets(0).GetText(0, 1) = "" Then
                doBalloon(ml_string(1525, "No Data To Save"), 3)
                Exit Sub
            End If


            Try
                If OpenFileNameRL = "" Then
                    FileName = InputBox(ml_string(1521, "If You want to Save this file Enter a File Name"))
                    If FileName <> "" Then
                        ' Right-to-left files get the _WRLC.xml suffix.
                        FileName = AppPath() & FileName & "_WRLC.xml"
                    End If
                Else
                    FileName = OpenFileNameRL
                End If

                If FileName = "" Then
                    doBalloon(ml_string(1522, "Save Canceled"), 2)
                    Exit Sub
                End If

                If File.Exists(FileName) Then
                    If DoQuestionBalloon(ml_string(1523, "This file Already Exists, do you want  to  overwrite?")) = Windows.Forms.DialogResult.Yes Then
                        dsR.WriteXml(FileName)
                        OpenFileNameRL = FileName
                        doBalloon(FileName & ml_string(1524, " Saved"), 3)
                    Else
                        doBalloon(ml_string(1522, "Save Canceled"), 2)
                        Exit Sub
                    End If
                Else
                    dsR.WriteXml(FileName)
                    OpenFileNameRL = FileName
                    doBalloon(FileName & ml_string(1524, " Saved"), 3)
                End If

            Catch ex As Exception
                MsgBox(ex.Message)

            End Try
        End If
    End Sub

    Private Sub CustomSkipping_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ClosePLC()
    End Sub

    Private Sub CustomSkipping_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.lblWarning.Text = "WARNING: Make sure you READ and SAVE your Standard Skipping settings before using this screen!!"
        ' The open, save and delete lists read these folders under AppPath, so they are created up
        ' front.
        If Not Directory.Exists(AppPath() & "CustomLeftRightWalk") Then
            Directory.CreateDirectory(AppPath() & "CustomLeftRightWalk")
        End If

        If Not Directory.Exists(AppPath() & "CustomRightLeftWalk") Then
            Directory.CreateDirectory(AppPath() & "CustomRightLeftWalk")
        End If

        ' Settings are read before the grids are built, because Lanes sizes both tables and the
        ' progress bar.
        mMachine = Jalmeria.Machines.GetMachine(My.Settings.MT)
        Lanes = CInt(My.Settings.Lanes)
        PortNumber = CInt(My.Settings.Comm)

        ' The bar gets one step per read row plus three. BarIndex is reset when the bar is hidden.
        LevelBar1.Maximum = Lanes + 2
        SetGridPropertyNames()
        SetGridPropertyNamesR()
        ' The port is opened only after both tables have been built.
        LoadPLC()

    End Sub

#End Region

#Region "Load Comm Port"

    Friend Sub LoadPLC()
        mPLC = Nothing
        ' A new connection object is created even if the open below fails. The failure is reported
        ' only through a balloon.
        mPLC = New PLCTC(PortNumber)
        Try
            mPLC.Open()
        Catch ex As Exception
            doBalloon(ml_string(1490, "Connection Failed, Check Settings and Try Again"), 5)
        End Try
    End Sub

    Private Sub ClosePLC()
        ' Errors are ignored here, so the form still closes if the port never opened or is already
        ' closed.
        Try
            mPLC.Close()
            mPLC.Dispose()
            mPLC = Nothing
        Catch ex As Exception
        End Try
        Threading.Thread.Sleep(250)

    End Sub
#End Region

#Region "PLC "
    Private Sub PreparearrforWriteDM(ByVal ISLeft As Boolean)

        If ISLeft Then
            ' All 90 slots are first refilled with 227 or 197, depending on whether their previous
            ' content is odd. The loop below overwrites only as many slots as the grid has rows,
            ' so the remaining slots keep 227 or 197.
            For i = 0 To 89
                If IsOdd(DMValue_LR(i)) Then
                    DMValue_LR(i) = 227
                Else
                    DMValue_LR(i) = 197
                End If
            Next i

            For row As Integer = 0 To grdLefttoRight.Sheets(0).Rows.Count - 1
                ' Column 1 holds the distance value. Grid row n goes into slot n.
                DMValue_LR(row) = grdLefttoRight.Sheets(0).GetText(row, 1)  ' get the odd value from grid

            Next row

        Else
            For i = 0 To 89
                If IsOdd(RightLeftArray(i)) Then
                    RightLeftArray(i) = 227
                Else
                    RightLeftArray(i) = 197
                End If
            Next i

            For row As Integer = 0 To grdRightToLeft.Sheets(0).Rows.Count - 1
                RightLeftArray(row) = grdRightToLeft.Sheets(0).GetText(row, 1)  ' get the odd value from grid

            Next row
            Array.Reverse(RightLeftArray)

        End If

    End Sub

    ''' <summary>
    ''' Both directions share one PLC connection. The Reading flags decide which array a block goes
    ''' into, and Initial decides the offset within it.
    ''' </summary>
    Private Sub mPLC_ReadDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal stringValue() As String) Handles mPLC.ReadDone
        If ReadingLRDM Then
            Select Case Initial
                ' Initial is the start address of the block just read. Each address maps to a
                ' fixed offset in DMValue_LR: 0, 20, 40, 60 or 80.
                Case "0310"
                    For i = 0 To values.Length - 1
                        DMValue_LR(i) = values(i)
                    Next i
                Case "0330"
                    For i = 0 To values.Length - 1
                        DMValue_LR(i + 20) = values(i)
                    Next i
                Case "0350"
                    For i = 0 To values.Length - 1
                        DMValue_LR(i + 40) = values(i)
                    Next i
                Case "0370"
                    For i = 0 To values.Length - 1
                        DMValue_LR(i + 60) = values(i)
                    Next i
                Case "0390"
                    For i = 0 To values.Length - 1
                        DMValue_LR(i + 80) = values(i)
                    Next i
            End Select
        End If

        If ReadingRLDM Then
            Select Case Initial
                ' The right-to-left area uses the same layout, starting at 0399. Values land in
                ' RightLeftArray in the order read and are reversed only after the last block.
                Case "0399"
                    For i = 0 To values.Length - 1
                        RightLeftArray(i) = values(i)
                    Next i
                Case "0419"
                    For i = 0 To values.Length - 1
                        RightLeftArray(i + 20) = values(i)
                    Next i
                Case "0439"
                    For i = 0 To values.Length - 1
                        RightLeftArray(i + 40) = values(i)
                    Next i
                Case "0459"
                    For i = 0 To values.Length - 1
                        RightLeftArray(i + 60) = values(i)
                    Next i
                Case "0479"
                    For i = 0 To values.Length - 1
                        RightLeftArray(i + 80) = values(i)
                    Next i
            End Select

        End If
    End Sub

    Private Sub mPLC_AfterReadDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone
        If ReadingLRDM Then
            Select Case Initial
                Case "0310"
                    ' Blocks are read one at a time, and each completion requests the next. The
                    ' chain only advances if the PLC reports the same Initial string that was
                    ' requested. Four blocks of 20 words and one of 10 fill the 90 slots.
                    mPLC.Read(PLCTC.MemoryType.DM, "0330", 20)
                Case "0330"
                    mPLC.Read(PLCTC.MemoryType.DM, "0350", 20)
                Case "0350"
                    mPLC.Read(PLCTC.MemoryType.DM, "0370", 20)
                Case "0370"
                    mPLC.Read(PLCTC.MemoryType.DM, "0390", 10)
                Case "0390"

                    For i = 0 To Lanes - 2
                        Me.Invoke(SetGridData, 0, DMValue_LR(i), rowIndex)
                        rowIndex += (1)
                        BarIndex += (1)
                        LevelBar1.Invoke(SetLevelBar, BarIndex, True)

                    Next i

                    ReadingRLDM = False
                    Me.Invoke(SetInitialzeGridAfterRead, grdLefttoRight)
                    doBalloon(ml_string(841, "Read Successful"), 4)
                    SetButtonStates(btnSendLeftToRight, True)
                    SetControlesVisibleInvisible(LevelBar1, False)

            End Select
        End If

        If ReadingRLDM Then
            Select Case Initial

                Case "0399"
                    mPLC.Read(PLCTC.MemoryType.DM, "0419", 20)
                Case "0419"
                    mPLC.Read(PLCTC.MemoryType.DM, "0439", 20)
                Case "0439"
                    mPLC.Read(PLCTC.MemoryType.DM, "0459", 20)
                Case "0459"
                    mPLC.Read(PLCTC.MemoryType.DM, "0479", 10)
                Case "0479"
                    ' After the reverse, grid row i takes the value read into slot 89 - i. With 12
                    ' lanes, rows come from slots 89 down to 79.
                    Array.Reverse(RightLeftArray)
                    For i = 0 To Lanes - 2
                        Me.Invoke(SetGridData, 1, RightLeftArray(i), rowIndex)
                        rowIndex += (1)
                        BarIndex += (1)
                        LevelBar1.Invoke(SetLevelBar, BarIndex, True)

                    Next i

                    ReadingLRDM = False
                    Me.Invoke(SetInitialzeGridAfterRead, grdRightToLeft)
                    doBalloon(ml_string(841, "Read Successful"), 4)


                    SetButtonStates(btnSendRightToLeft, True)
                    SetControlesVisibleInvisible(LevelBar1, False)
            End Select
        End If
    End Sub

    Private Sub btnSendLeftToRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendLeftToRight.Click
        ' An empty value column in row 0 means no pattern has been generated or opened yet, so
        ' there is nothing to send.
        If Me.grdLefttoRight.ActiveSheet.GetText(0, 1) = "" Then
            doBalloon("Select Skip 1 Lane or Skip 1 Pair", 3)
            Exit Sub
        End If

        WritingLRDM = True
        PreparearrforWriteDM(True)

        Dim ValArr(19) As Integer
        For i = 0 To 19
            ' Only slots 0 to 19 go out here. AfterWriteDone sends the rest block by block.
            ValArr(i) = DMValue_LR(i)
        Next i
        mPLC.Write(PLCTC.MemoryType.DM, "0310", 20, ValArr)

    End Sub

    Private Sub btnSendRightToLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendRightToLeft.Click
        If Me.grdRightToLeft.ActiveSheet.GetText(0, 1) = "" Then
            doBalloon("Select Skip 1 Lane or Skip 1 Pair", 3)
            Exit Sub
        End If

        WritingRLDM = True
        PreparearrforWriteDM(False)
        Dim ValArr(19) As Integer
        For i = 0 To 19
            ValArr(i) = RightLeftArray(i)
        Next i
        mPLC.Write(PLCTC.MemoryType.DM, "0399", 20, ValArr)
    End Sub

    Private Sub btnReadLeftToRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        rowIndex = 0
        BarIndex = 0
        ReadingLRDM = True
        mPLC.Read(PLCTC.MemoryType.DM, "0310", 20)

    End Sub

    Private Sub btnReadRightToLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        rowIndex = 0
        BarIndex = 0
        ReadingRLDM = True
        mPLC.Read(PLCTC.MemoryType.DM, "0399", 20)

    End Sub

    Private Sub mPLC_AfterWriteDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone
        If WritingLRDM Then
            Select Case Initial
                Case "0310"
                    Dim ValArr(19) As Integer
                    For i = 0 To 19
                        ValArr(i) = DMValue_LR(i + 20)
                    Next i
                    ' Writes follow the same chain as reads. Each finished block triggers the
                    ' next, taken from array offsets 20, 40, 60 and 80.
                    mPLC.Write(PLCTC.MemoryType.DM, "0330", 20, ValArr)
                Case "0330"
                    Dim ValArr(19) As Integer
                    For i = 0 To 19
                        ValArr(i) = DMValue_LR(i + 40)
                    Next i
                    mPLC.Write(PLCTC.MemoryType.DM, "0350", 20, ValArr)
                Case "0350"
                    Dim ValArr(19) As Integer
                    For i = 0 To 19
                        ValArr(i) = DMValue_LR(i + 60)
                    Next i
                    mPLC.Write(PLCTC.MemoryType.DM, "0370", 20, ValArr)
                Case "0370"
                    Dim ValArr(9) As Integer
                    For i = 0 To 9
                        ValArr(i) = DMValue_LR(i + 80)
                    Next i
                    mPLC.Write(PLCTC.MemoryType.DM, "0390", 10, ValArr)
                Case "0390"
                    If WritingLRDM Then
                        ' Clearing the flag ends the chain. Saving is enabled only after the final
                        ' block reports done.
                        WritingLRDM = False
                        doBalloon(ml_string(1502, "Data Write Complete"), 5)
                        SetButtonStates(btnSaveLRDefaults, True)

                    End If
            End Select
        End If

        If WritingRLDM Then
            Select Case Initial
                Case "0399"
                    Dim ValArr(19) As Integer
                    For i = 0 To 19
                        ValArr(i) = RightLeftArray(i + 20)
                    Next i
                    mPLC.Write(PLCTC.MemoryType.DM, "0419", 20, ValArr)
                Case "0419"
                    Dim ValArr(19) As Integer
                    For i = 0 To 19
                        ValArr(i) = RightLeftArray(i + 40)
                    Next i
                    mPLC.Write(PLCTC.MemoryType.DM, "0439", 20, ValArr)
                Case "0439"
                    Dim ValArr(19) As Integer
                    For i = 0 To 19
                        ValArr(i) = RightLeftArray(i + 60)
                    Next i
                    mPLC.Write(PLCTC.MemoryType.DM, "0459", 20, ValArr)
                Case "0459"
                    Dim ValArr(9) As Integer
                    For i = 0 To 9
                        ValArr(i) = RightLeftArray(i + 80)
                    Next i
                    mPLC.Write(PLCTC.MemoryType.DM, "0479", 10, ValArr)
                Case "0479"
                    If WritingRLDM Then
                        ' The right-to-left chain ends here, and only then does its save button
                        ' get enabled.
                        WritingRLDM = False
                        doBalloon(ml_string(1502, "Data Write Complete"), 5)
                        SetButtonStates(btnSaveRLDefaults, True)
                    End If
            End Select
        End If
    End Sub


#End Region


#Region "Calculate Value"

    Private Function CalculateValue(ByVal mFrom As Integer, ByVal mTo As Integer) As String
        ' this odd function will check wether is odd or  even and return the proper capping or  rail skip
        ' ikeepall constnats in a common  module

        mFrom = mFrom + 1

        Dim odd As Integer = 0
        Dim even As Integer = 0

        ' This counts the lanes after mFrom up to mTo. Even lanes add Capping and odd lanes add
        ' Rail. Example: From 1 To 3 covers lanes 2 and 3, giving Capping + Rail. When mTo is not
        ' above the incremented mFrom, the loop does not run and the result is "0".
        For index = mFrom To mTo


            If index Mod 2 = 0 Then
                even += (1)

            Else
                odd += (1)

            End If
        Next index

        Return CStr((even * Capping) + (odd * Rail))

    End Function

    Private Function CalculateValueR(ByVal mFrom As Integer, ByVal mTo As Integer) As String
        ' this odd function will check wether is odd or  even and return the proper capping or  rail skip
        ' ikeepall constnats in a common  module

        mTo = mTo + 1

        Dim odd As Integer = 0
        Dim even As Integer = 0

        ' This mirrors CalculateValue for right-to-left rows, where From is the higher lane, so it
        ' counts from mTo + 1 up to mFrom. Example: From 5 To 3 covers lanes 4 and 5, giving
        ' Capping + Rail.
        For index = mTo To mFrom


            If index Mod 2 = 0 Then
                even += (1)

            Else
                odd += (1)

            End If
        Next index

        Return CStr((even * Capping) + (odd * Rail))

    End Function

#End Region

#Region "GridOperations"

    Private Sub LoadDefaults()

        If File.Exists(AppPath() & "LeftRightWalkTC_C.xml") Then
            Dim myds As New DataSet
            myds.ReadXml(AppPath() & "LeftRightWalkTC_C.xml")
            grdLefttoRight.DataSource = myds.Tables.Item(0)
            SetGridSettings(grdLefttoRight.Sheets(0))
        Else
            SetandRunMessageBox(1492, "Settings File Does Not Exist")

        End If

        If File.Exists(AppPath() & "RightLeftWalkTC_C.xml") Then
            Dim myds As New DataSet
            myds.ReadXml(AppPath() & "RightLeftWalkTC_C.xml")
            grdRightToLeft.DataSource = myds.Tables.Item(0)
            SetGridSettings(grdRightToLeft.Sheets(0))


        Else
            SetandRunMessageBox(1492, "Settings File Does Not Exist")

        End If

    End Sub

    Private Sub SetGridSettings(ByVal g As FarPoint.Win.Spread.SheetView)
        ' These are fixed widths for the six bound columns. They are reapplied after every rebind
        ' of DataSource.
        g.Columns.Item(0).Width = 50
        g.Columns.Item(1).Width = 50
        g.Columns.Item(2).Width = 50
        g.Columns.Item(3).Width = 75
        g.Columns.Item(4).Width = 50
        g.Columns.Item(5).Width = 50
    End Sub
    ''' <summary>
    ''' This moves the active cell through every row and finishes with row 0 active.
    ''' </summary>
    Private Sub InitializeGridAfterRead(ByVal g As FPSpread)
        For i As Integer = 0 To g.Sheets(0).Rows.Count - 1


            g.Sheets(0).SetActiveCell(i, 0)
        Next i
        g.Sheets(0).SetActiveCell(0, 0)
    End Sub


    Private Sub SetandRunMessageBox(ByVal ID As Integer, ByVal txt As String)

        Me.Invoke(RunMsg, ID, txt)

    End Sub

    Private Sub SetGridPropertyNames()
        Dim startLane As Integer = 0
        'For Left  to right vise versa label the grids.
        For i = 0 To (Lanes - 2)
            startLane = i + 1
            GridProperty(i) = startLane & "-" & (startLane + 1)

        Next i

        Dim tblSystem As DataTable
        ' This runs once, from Load. A second call fails at Tables.Add because the System table
        ' already exists. Lanes must be set first, since it decides the row count: 12 lanes give
        ' 11 rows, labelled "1-2" through "11-12".
        tblSystem = ds.Tables.Add("System")

        tblSystem.Columns.Add("Lanes", GetType(String))
        tblSystem.Columns.Add("Value", GetType(String))
        tblSystem.Columns.Add("Inches", GetType(String))
        tblSystem.Columns.Add("Centimeter", GetType(String))
        tblSystem.Columns.Add("From", GetType(String))
        tblSystem.Columns.Add("To", GetType(String))

        For i = 0 To Lanes - 2
            Dim r As DataRow = ds.Tables("System").NewRow()
            r.Item("Lanes") = GridProperty(i)
            r.Item("Value") = ""
            r.Item("Inches") = ""
            r.Item("Centimeter") = ""
            r.Item("From") = ""
            r.Item("To") = ""
            ds.Tables("System").Rows.Add(r)

        Next i

        grdLefttoRight.DataSource = ds.Tables.Item("System")
        SetGridSettings(grdLefttoRight.Sheets(0))

    End Sub

    Private Sub SetGridPropertyNamesR()
        Dim startLane As Integer = 0
        'For Left  to right vise versa label the grids.
        For i = 0 To (Lanes - 2)
            startLane = Lanes - i
            GridProperty(i) = startLane & "-" & (startLane - 1)
        Next i

        Dim tblSystem As DataTable
        ' This also runs only once. Labels count down from Lanes, so 12 lanes give "12-11" through
        ' "2-1".
        tblSystem = dsR.Tables.Add("System")

        tblSystem.Columns.Add("Lanes", GetType(String))
        tblSystem.Columns.Add("Value", GetType(String))
        tblSystem.Columns.Add("Inches", GetType(String))
        tblSystem.Columns.Add("Centimeter", GetType(String))
        tblSystem.Columns.Add("From", GetType(String))
        tblSystem.Columns.Add("To", GetType(String))

        For i = 0 To Lanes - 2
            Dim r As DataRow = dsR.Tables("System").NewRow()
            r.Item("Lanes") = GridProperty(i)
            r.Item("Value") = ""
            r.Item("Inches") = ""
            r.Item("Centimeter") = ""
            r.Item("From") = ""
            r.Item("To") = ""
            dsR.Tables("System").Rows.Add(r)

        Next i

        grdRightToLeft.DataSource = dsR.Tables.Item("System")
        SetGridSettings(grdRightToLeft.Sheets(0))

    End Sub


    Private Sub btnDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LoadDefaults()
    End Sub

    Private Sub grdLefttoRight_CellClick(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles grdLefttoRight.CellClick
        Try
            Dim LaneNumberLR As Integer = 0

            Select Case e.Column
                ' Clicking a From or To cell resets it to the contiguous default. From becomes the
                ' previous row's To (1 on the first row), and To becomes From + 1.
                Case 4
                    If e.Row = 0 Then
                        LaneNumberLR = 1
                        grdLefttoRight.Sheets(0).SetText(e.Row, e.Column, LaneNumberLR.ToString)
                    Else
                        Dim prevFromLane As Integer = CInt(grdLefttoRight.Sheets(0).GetText(e.Row - 1, 5))
                        grdLefttoRight.Sheets(0).SetText(e.Row, e.Column, CStr(prevFromLane))
                    End If

                Case 5
                    Dim prevToLane As Integer = CInt(grdLefttoRight.Sheets(0).GetText(e.Row, 4))
                    grdLefttoRight.Sheets(0).SetText(e.Row, e.Column, CStr(prevToLane + 1))

            End Select
        Catch ex As Exception
        End Try
    End Sub


    Private Sub btnMinus1Lane_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMinus1Lane.Click
        Try
            Dim fromValLR As Integer = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 4))
            NewRightValueLR = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 5))
            NewRightValueLR -= (1)
            ' To never drops to or below From, so each row always spans at least one lane.
            If NewRightValueLR <= fromValLR Then NewRightValueLR = fromValLR + 1
            grdLefttoRight.Sheets(0).SetText(LeftGridRow, 5, NewRightValueLR.ToString)
            NewRightValueLR = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 5))

        Catch ex As Exception
        End Try

        ' Rows after the edited one are re-chained so that each still starts where the previous
        ' one ends.
        IncrementFromToLaneNumbersLR(LeftGridRow, NewRightValueLR)
    End Sub


    Private Sub btnMinus1LaneRL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMinus1LaneRL.Click
        Try
            Dim prevToLane As Integer = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 4))
            Dim FromLane As Integer = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 5))

            ' Right-to-left rows that already span four lanes are left unchanged.
            If prevToLane - FromLane = 4 Then
                Exit Sub
            Else
                Try
                    Dim RightValRL As Integer = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 5))
                    NewRightValueRL = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 4))

                    NewRightValueRL += (1)
                    If NewRightValueRL >= RightValRL Then NewRightValueRL = RightValRL - 1
                    grdRightToLeft.Sheets(0).SetText(RightGridRow, 4, NewRightValueRL.ToString)
                    NewRightValueRL = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 4))

                Catch ex As Exception
                End Try
                IncrementFromToLaneNumbersRL(RightGridRow, NewRightValueRL)
            End If

        Catch ex As Exception
        End Try
    End Sub


    Private Sub btnPlus1Lane_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlus1Lane.Click
        Try

            Dim fromLeft As Integer = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 4))
            ' A row that already spans four lanes is not widened any further.
            If CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 5)) - fromLeft = 4 Then
                Exit Sub
            Else
                Try
                    NewRightValueLR = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 5))
                    NewRightValueLR += (1)
                    ' To is capped at Lanes - 1.
                    If NewRightValueLR >= Lanes Then NewRightValueLR = Lanes - 1
                    grdLefttoRight.Sheets(0).SetText(LeftGridRow, 5, NewRightValueLR.ToString)
                    NewRightValueLR = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 5))

                Catch ex As Exception
                End Try

                IncrementFromToLaneNumbersLR(LeftGridRow, NewRightValueLR)
            End If

        Catch ex As Exception
        End Try
    End Sub


    Private Sub btnPlus1LaneRL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlus1LaneRL.Click
        Try

            Try
                Dim RightValRL As Integer = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 4))

                NewRightValueRL = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 5))
                NewRightValueRL += (1)

                If NewRightValueRL >= RightValRL Then NewRightValueRL = RightValRL - 1

                grdRightToLeft.Sheets(0).SetText(RightGridRow, 4, NewRightValueRL.ToString)
                NewRightValueRL = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 4))

            Catch ex As Exception
            End Try

            IncrementFromToLaneNumbersRL(RightGridRow, NewRightValueRL)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub grdLefttoRight_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles grdLefttoRight.EnterCell
        Try
            ' This stores the active row for the lane and value buttons, which act on LeftGridRow
            ' rather than on the current selection. CInt throws when the value column is empty,
            ' which leaves LeftValue as it was.
            LeftGridRow = grdLefttoRight.Sheets(0).ActiveRowIndex
            Dim DigitalLane As String = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 0)
            lblLaneLR.Text = "Lanes " & DigitalLane
            lblValueLR.Text = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)
            LeftValue = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1))
        Catch ex As Exception
        End Try


    End Sub

    Private Sub grdRightToLeft_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles grdRightToLeft.EnterCell
        Try
            ' This does the same for the right-to-left grid. RightGridRow is the row that all RL
            ' buttons edit.
            RightGridRow = Me.grdRightToLeft.Sheets(0).ActiveRowIndex
            Dim DigitalLane As String = Me.grdRightToLeft.Sheets(0).GetText(RightGridRow, 0)

            lblLaneRL.Text = "Lanes " & DigitalLane
            lblValueRL.Text = Me.grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)
            RightValue = CInt(Me.grdRightToLeft.Sheets(0).GetText(RightGridRow, 1))
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnPlus1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLRPlus1.Click
        Try
            LeftValue = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1))

            grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, (LeftValue + 1).ToString)
            grdLefttoRight.Sheets(0).SetText(LeftGridRow, 2, (LeftValue + 1) * 0.31)
            grdLefttoRight.Sheets(0).SetText(LeftGridRow, 3, FormatNumber(((LeftValue + 1) * 0.31) * 2.54, 2))

            LeftValue = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1))

            ' Distance values are kept between 170 and 1000. The upper clamp runs after the write,
            ' so 995 + 10 ends up as 1000, with 310 in and 787.40 cm.
            If LeftValue >= 1000 Then
                LeftValue = 1000
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, "1000")
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 2, 310)
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 3, FormatNumber(787.4, 2))

            End If

            lblValueLR.Text = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)
        Catch ex As Exception
        End Try
    End Sub


    Private Sub btnLRMinus1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLRMinus1.Click
        Try
            LeftValue = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1))
            ' At or below 170, only the value column is rewritten, set to 170.
            If LeftValue <= 170 Then
                LeftValue = 170

                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, "170")

            Else

                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, (LeftValue - 1).ToString)
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 2, CStr((LeftValue - 1) * 0.31))
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 3, FormatNumber(((LeftValue - 1) * 0.31) * 2.54, 2))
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
            grdLefttoRight.Sheets(0).SetText(LeftGridRow, 2, CStr((LeftValue + 10) * 0.31))
            grdLefttoRight.Sheets(0).SetText(LeftGridRow, 3, FormatNumber(((LeftValue + 10) * 0.31) * 2.54, 2))

            LeftValue = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1))

            If LeftValue >= 1000 Then
                LeftValue = 1000
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, "1000")
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 2, 310)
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
            Else
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, (LeftValue - 10).ToString)
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 2, CStr((LeftValue - 10) * 0.31))
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 3, FormatNumber(((LeftValue - 10) * 0.31) * 2.54, 2))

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
            grdRightToLeft.Sheets(0).SetText(RightGridRow, 2, CStr((RightValue + 1) * 0.31))
            grdRightToLeft.Sheets(0).SetText(RightGridRow, 3, FormatNumber(((RightValue + 1) * 0.31) * 2.54, 2))

            RightValue = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 1))

            ' The right-to-left grid uses the same 1000 ceiling and the same 310 in / 787.40 cm
            ' pair.
            If RightValue >= 1000 Then
                RightValue = 1000
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 1, "1000")
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 2, 310)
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
            Else
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 1, (RightValue - 1).ToString)
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 2, CStr((RightValue - 1) * 0.31))
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 3, FormatNumber(((RightValue - 1) * 0.31) * 2.54, 2))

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
            grdRightToLeft.Sheets(0).SetText(RightGridRow, 2, CStr((RightValue + 10) * 0.31))
            grdRightToLeft.Sheets(0).SetText(RightGridRow, 3, FormatNumber(((RightValue + 10) * 0.31) * 2.54, 2))

            RightValue = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 1))

            If RightValue >= 1000 Then
                RightValue = 1000
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 1, "1000")
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 2, 310)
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

            Else
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 1, (RightValue - 10).ToString)
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 2, CStr((RightValue - 10) * 0.31))
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 3, FormatNumber(((RightValue - 10) * 0.31) * 2.54, 2))

                RightValue = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 1))

                lblValueRL.Text = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)
            End If

        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Save Open And  Print List"

    Private Sub btnSaveLRDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveLRDefaults.Click
        If Me.grdLefttoRight.ActiveSheet.GetText(0, 1) = "" Then
            doBalloon("Select Skip 1 Lane or Skip 1 Pair", 3)
            Exit Sub
        End If

        ' SaveBox supplies only a name. The file goes into the CustomLeftRightWalk folder as the
        ' DataSet's XML.
        Dim skip As New SaveBox(True)
        skip.ShowDialog()
        If Not skip.FileName = "" Then
            Dim File As String = skip.FileName

            SaveLeftToRight(AppPath() & "CustomLeftRightWalk\" & File)

        End If
    End Sub

    Private Sub btnSaveRLDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveRLDefaults.Click
        If Me.grdRightToLeft.ActiveSheet.GetText(0, 1) = "" Then
            doBalloon("Select Skip 1 Lane or Skip 1 Pair", 3)
            Exit Sub
        End If

        Dim skip As New SaveBox(False)
        skip.ShowDialog()
        If Not skip.FileName = "" Then
            Dim File As String = skip.FileName

            SaveRightToLeft(AppPath() & "CustomRightLeftWalk\" & File)
        End If
    End Sub

    Private Sub SaveLeftToRight(ByVal FilePath As String)
        ' This writes the whole DataSet, so the file holds the System table with its six string
        ' columns.
        ds.WriteXml(FilePath)
    End Sub

    Private Sub SaveRightToLeft(ByVal FilePath As String)
        dsR.WriteXml(FilePath)

    End Sub
    Private Sub btnOpenLR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenLR.Click
        Dim plist As New PatternList(AppPath() & "CustomLeftRightWalk", "xml")
        plist.ShowDialog()

        If Not plist.FilePath = "" Then
            ' ReadXml adds rows to the existing System table, so the table is emptied first.
            ' Without this, the opened file's rows would be appended after the old ones.
            ds.Tables("System").Clear()

            ds.ReadXml(plist.FilePath)

            grdLefttoRight.DataSource = (ds.Tables.Item(0))
            SetGridSettings(grdLefttoRight.Sheets(0))
        End If


    End Sub

    Private Sub btnPrintLeftRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintLeftRight.Click
        CustomSkipLR()
        ' Process.Start on a file path opens the file with the program associated with its
        ' extension.
        Process.Start(AppPath() & "CustomSkip.txt")

    End Sub


    Private Sub CustomSkipLR()
        If File.Exists(AppPath() & "CustomSkip.txt") Then
            File.Delete(AppPath() & "CustomSkip.txt")
        End If

        ' The report file in AppPath is replaced on every print.
        Dim sr As New StreamWriter(AppPath() & "CustomSkip.txt")
        sr.WriteLine("Custom Skipping Left To Right__________________________________________________________")
        sr.WriteLine("Lanes  Values Inches  Centimeters  From  TO ")
        sr.WriteLine("_______________________________________________________________________")

        For row = 0 To Me.grdLefttoRight.Sheets(0).Rows.Count - 1

            ' Each grid row becomes one line, with columns in grid order separated by four spaces.
            sr.WriteLine(Me.grdLefttoRight.Sheets(0).GetText(row, 0) & "    " & Me.grdLefttoRight.Sheets(0).GetText(row, 1) & "    " & Me.grdLefttoRight.Sheets(0).GetText(row, 2) & "    " & Me.grdLefttoRight.Sheets(0).GetText(row, 3) & "    " & Me.grdLefttoRight.Sheets(0).GetText(row, 4) & "    " & Me.grdLefttoRight.Sheets(0).GetText(row, 5))

        Next row
        sr.Close()
    End Sub

    Private Sub CustomSkipRL()
        If File.Exists(AppPath() & "CustomSkipRL.txt") Then
            File.Delete(AppPath() & "CustomSkipRL.txt")
        End If
        Dim sr As New StreamWriter(AppPath() & "CustomSkipRL.txt")
        sr.WriteLine("Custom Skipping Right To Left__________________________________________________________")
        sr.WriteLine("Lanes  Values Inches  Centimeters  From  TO ")
        sr.WriteLine("_______________________________________________________________________")


        For row = 0 To Me.grdRightToLeft.Sheets(0).Rows.Count - 1

            sr.WriteLine(Me.grdRightToLeft.Sheets(0).GetText(row, 0) & "    " & Me.grdRightToLeft.Sheets(0).GetText(row, 1) & "    " & Me.grdRightToLeft.Sheets(0).GetText(row, 2) & "    " & Me.grdRightToLeft.Sheets(0).GetText(row, 3) & "    " & Me.grdRightToLeft.Sheets(0).GetText(row, 4) & "    " & Me.grdRightToLeft.Sheets(0).GetText(row, 5))

        Next row
        sr.Close()
    End Sub

    Private Sub btnOpenRL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenRL.Click
        Dim plist As New PatternList(AppPath() & "CustomRightLeftWalk", "xml")
        plist.ShowDialog()

        If Not plist.FilePath = "" Then
            ' The right-to-left table is emptied for the same reason before reading the file.
            dsR.Tables("System").Clear()

            dsR.ReadXml(plist.FilePath)

            grdRightToLeft.DataSource = (dsR.Tables.Item(0))
            SetGridSettings(grdRightToLeft.Sheets(0))
        End If
    End Sub

    Private Sub btnPrintRL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintRL.Click
        CustomSkipRL()
        Process.Start(AppPath() & "CustomSkipRL.txt")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        For i As Integer = 0 To grdLefttoRight.Sheets(0).Rows.Count - 1

            grdLefttoRight.Sheets(0).SetActiveCell(i, 0)
        Next i
        grdLefttoRight.Sheets(0).SetActiveCell(0, 0)
    End Sub
#End Region

#Region "Skip1 Lanes"

    Private Sub SetGridSkip1LaneLR(ByVal LanesInPattern As Integer)
        ds.Clear()
        ' Tables.Clear removes the old System table as well as its rows. Tables.Add("System")
        ' below throws a duplicate-name exception if a table with that name is still in the set.
        ds.Tables.Clear()
        Dim startLane As Integer = 0
        Dim FromLane As Integer = 1
        Dim value As Integer = 425
        Dim ToLane As Integer = 3
        'For Left  to right vise versa label the grids.
        For i = 0 To (LanesInPattern - 2)
            startLane = i + 1
            GridProperty(i) = startLane & "-" & (startLane + 1)

        Next i

        Dim tblSystem As DataTable
        tblSystem = ds.Tables.Add("System")

        tblSystem.Columns.Add("Lanes", GetType(String))
        tblSystem.Columns.Add("Value", GetType(String))
        tblSystem.Columns.Add("Inches", GetType(String))
        tblSystem.Columns.Add("Centimeter", GetType(String))
        tblSystem.Columns.Add("From", GetType(String))
        tblSystem.Columns.Add("To", GetType(String))

        ' Rows step From/To by two (1-3, 3-5, 5-7), and each starts at 425 counts, which is 131.75
        ' in.
        For i = 0 To (LanesInPattern - 2)
            Dim r As DataRow = ds.Tables("System").NewRow()
            r.Item("Lanes") = GridProperty(i)
            r.Item("Value") = value.ToString
            r.Item("Inches") = CStr(value * 0.31)
            r.Item("Centimeter") = FormatNumber(value * 0.31 * 2.54, 2).ToString
            r.Item("From") = FromLane.ToString
            r.Item("To") = ToLane.ToString
            ds.Tables("System").Rows.Add(r)

            FromLane += 2
            ToLane += 2

        Next i

        grdLefttoRight.DataSource = ds.Tables.Item("System")
        SetGridSettings(grdLefttoRight.Sheets(0))
        SelectRow(0, grdLefttoRight)

    End Sub

    Private Sub SetGridSkip1LaneRL(ByVal LanesInPattern As Integer)
        dsR.Clear()
        ' The table is dropped and rebuilt for the same reason as in SetGridSkip1LaneLR, so it can
        ' be added again under the name System.
        dsR.Tables.Clear()
        Dim startLane As Integer = 0
        ' From/To start at the highest lane and step down by two. With 12 lanes they run 12-10,
        ' 10-8, 8-6.
        Dim FromLane As Integer = Lanes
        Dim value As Integer = 425
        Dim ToLane As Integer = Lanes - 2
        'For Left  to right vise versa label the grids.
        For i = 0 To (LanesInPattern - 2)
            startLane = LanesInPattern - i
            GridProperty(i) = startLane & "-" & (startLane - 1)

        Next i

        Dim tblSystem As DataTable
        tblSystem = dsR.Tables.Add("System")

        tblSystem.Columns.Add("Lanes", GetType(String))
        tblSystem.Columns.Add("Value", GetType(String))
        tblSystem.Columns.Add("Inches", GetType(String))
        tblSystem.Columns.Add("Centimeter", GetType(String))
        tblSystem.Columns.Add("From", GetType(String))
        tblSystem.Columns.Add("To", GetType(String))

        For i = 0 To (LanesInPattern - 2)
            Dim r As DataRow = dsR.Tables("System").NewRow()
            r.Item("Lanes") = GridProperty(i)
            r.Item("Value") = value.ToString
            r.Item("Inches") = CStr(value * 0.31)
            r.Item("Centimeter") = FormatNumber(value * 0.31 * 2.54, 2).ToString
            r.Item("From") = FromLane.ToString
            r.Item("To") = ToLane.ToString
            dsR.Tables("System").Rows.Add(r)


            FromLane -= 2
            ToLane -= 2
        Next i
        grdRightToLeft.DataSource = dsR.Tables.Item("System")
        SetGridSettings(grdRightToLeft.Sheets(0))
        SelectRow(0, grdRightToLeft)
    End Sub

    Private Sub SetGridSkip1PairLR(ByVal LanesInPattern As Integer)
        ' The whole table is dropped so that Tables.Add("System") can create it again from
        ' scratch.
        ds.Clear()
        ds.Tables.Clear()
        Dim FromLane As Integer = 1
        Dim value As Integer = 650
        Dim ToLane As Integer = 2
        'For Left  to right vise versa label the grids.
        For i = 0 To CInt(LanesInPattern / 2) - 1

            GridProperty(i) = FromLane & "-" & ToLane

            FromLane += 2
            ToLane += 2

        Next i

        Dim tblSystem As DataTable
        tblSystem = ds.Tables.Add("System")

        tblSystem.Columns.Add("Lanes", GetType(String))
        tblSystem.Columns.Add("Value", GetType(String))
        tblSystem.Columns.Add("Inches", GetType(String))
        tblSystem.Columns.Add("Centimeter", GetType(String))
        tblSystem.Columns.Add("From", GetType(String))
        tblSystem.Columns.Add("To", GetType(String))
        FromLane = 1
        ToLane = 2
        ' From/To step by four (1-2, 5-6, 9-10), while the labels step by two.
        For i = 0 To CInt(LanesInPattern / 2) - 1
            Dim r As DataRow = ds.Tables("System").NewRow()
            r.Item("Lanes") = GridProperty(i)


            ' i + 1 is the 1-based row number. Rows 1, 3, 5 get 227 counts, and rows 2, 4, 6 get
            ' 650.
            If IsOdd(i + 1) Then
                value = 227
            Else
                value = 650

            End If

            r.Item("Value") = value.ToString
            r.Item("Inches") = CStr(value * 0.31)
            r.Item("Centimeter") = FormatNumber(value * 0.31 * 2.54, 2).ToString
            r.Item("From") = FromLane.ToString
            r.Item("To") = ToLane.ToString
            ds.Tables("System").Rows.Add(r)


            FromLane += 4
            ToLane += 4
        Next i

        grdLefttoRight.DataSource = ds.Tables.Item("System")
        SetGridSettings(grdLefttoRight.Sheets(0))
        SelectRow(0, grdLefttoRight)


    End Sub

    Private Sub SetGridSkip1PairRL(ByVal LanesInPattern As Integer)
        dsR.Clear()
        ' The right-to-left table is removed entirely so it can be re-added under the same name.
        dsR.Tables.Clear()
        Dim FromLane As Integer = LanesInPattern
        Dim value As Integer = 650
        Dim ToLane As Integer = LanesInPattern - 1
        'For Left  to right vise versa label the grids.
        For i = 0 To CInt(LanesInPattern / 2) - 1

            GridProperty(i) = FromLane & "-" & ToLane

            FromLane -= 2
            ToLane -= 2

        Next i

        Dim tblSystem As DataTable
        tblSystem = dsR.Tables.Add("System")

        tblSystem.Columns.Add("Lanes", GetType(String))
        tblSystem.Columns.Add("Value", GetType(String))
        tblSystem.Columns.Add("Inches", GetType(String))
        tblSystem.Columns.Add("Centimeter", GetType(String))
        tblSystem.Columns.Add("From", GetType(String))
        tblSystem.Columns.Add("To", GetType(String))
        ' Right-to-left pairs start at Lanes and Lanes - 1 and step down by four. With 12 lanes
        ' they run 12-11, 8-7, 4-3.
        FromLane = Lanes
        ToLane = Lanes - 1
        For i = 0 To CInt(LanesInPattern / 2) - 1
            Dim r As DataRow = dsR.Tables("System").NewRow()
            r.Item("Lanes") = GridProperty(i)


            If IsOdd(i + 1) Then
                value = 227
            Else
                value = 650

            End If

            r.Item("Value") = value.ToString
            r.Item("Inches") = CStr(value * 0.31)
            r.Item("Centimeter") = FormatNumber(value * 0.31 * 2.54, 2).ToString
            r.Item("From") = FromLane.ToString
            r.Item("To") = ToLane.ToString
            dsR.Tables("System").Rows.Add(r)

            FromLane -= 4
            ToLane -= 4

        Next i

        grdRightToLeft.DataSource = dsR.Tables.Item("System")
        SetGridSettings(grdRightToLeft.Sheets(0))
        SelectRow(0, grdRightToLeft)


    End Sub

    Private Sub SelectRow(ByVal rIndex As Integer, ByVal grd As FarPoint.Win.Spread.FpSpread)

        ' This selects the whole first row across all columns.
        grd.ActiveSheet.Models.Selection.SetSelection(rIndex, 0, 1, grd.Sheets(0).Columns.Count)

    End Sub

#End Region

    Private Sub btnDeleteLeftRight_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDeleteLeftRight.Click
        Dim plist As New PatternList(AppPath() & "CustomLeftRightWalk", "xml")
        plist.ShowDialog()

        If Not plist.FilePath = "" Then
            ' The chosen file is deleted immediately. An empty FilePath means the list was closed
            ' without a choice.
            File.Delete(plist.FilePath)
        End If
    End Sub

    Private Sub btnDeleteRightLeft_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDeleteRightLeft.Click
        Dim plist As New PatternList(AppPath() & "CustomRightLeftWalk", "xml")
        plist.ShowDialog()

        If Not plist.FilePath = "" Then
            File.Delete(plist.FilePath)
        End If
    End Sub

    Private Sub btnSkip1LaneLeftRight_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSkip1LaneLeftRight.Click
        ' CInt rounds halves to even. 12 lanes give 6, 7 lanes give 4 (3.5 rounds up), and 5 lanes
        ' give 2 (2.5 rounds down).
        SetGridSkip1LaneLR(CInt(Lanes / 2))
    End Sub

    Private Sub btnSkip1PairLeftRight_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSkip1PairLeftRight.Click
        SetGridSkip1PairLR(CInt(Lanes / 2))
    End Sub

    Private Sub btnSkip1LaneRightLeft_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSkip1LaneRightLeft.Click
        SetGridSkip1LaneRL(CInt(Lanes / 2))
    End Sub

    Private Sub btnSkip1PairRightleft_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSkip1PairRightleft.Click
        SetGridSkip1PairRL(CInt(Lanes / 2))
    End Sub
End Class

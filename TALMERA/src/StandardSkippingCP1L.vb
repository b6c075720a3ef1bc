Imports System.IO
Imports System.Threading
Imports NineRays.Win.Widgets

Public Class StandardSkippingCP1L

    Private WithEvents mPLC As PLCTC

    ''' <summary>
    ''' Each buffer holds 90 words, one per controller address covered by the five read or write
    ''' blocks.
    ''' </summary>
    Private DMValue_LR(89) As String
    Private DMValue_RL(89) As String
    Private RightLeftArray(89) As String
    Private DMLoopCounter As Integer
    Private ReadingLRDM As Boolean = False
    Private WritingLRDM As Boolean = False
    Private ReadingRLDM As Boolean = False
    Private WritingRLDM As Boolean = False
    Private mMachine As New Machine
    Private GridProperty(200) As String
    Dim ds As New DataSet
    Dim dsR As New DataSet

    Dim Lanes As Integer
    Dim PortNumber As Integer

    Private LeftGridRow As Integer
    Private RightGridRow As Integer
    Private LeftValue As Integer
    Private RightValue As Integer
    Private Delegate Sub delGridData(ByVal ButtonClicked As Integer, ByVal Value As String, ByVal row As Integer)
    Private SetGridData As delGridData = AddressOf GetGridData
    Private rowIndex As Integer = 0
    Private BarIndex As Integer = 0
    Private Delegate Sub delLevelBar(ByVal value As Integer, ByVal State As Boolean)
    Private SetLevelBar As delLevelBar = AddressOf IndexLevelBar

    ''' <summary>
    ''' Control.Invoke passes the array items as the delegate's arguments and waits until the UI
    ''' thread has run it. It throws if the form's handle does not exist yet.
    ''' </summary>
    Private Sub SetButtonStates(ByVal C As Control, ByVal Enable As Boolean)
        Dim o(1) As Object
        o(0) = C
        o(1) = Enable
        Me.Invoke(common.SetButtonState, o)
    End Sub
    Private Sub SetControlesVisibleInvisible(ByVal C As Control, ByVal Visible As Boolean)
        Dim o(1) As Object
        o(0) = C
        o(1) = Visible
        Me.Invoke(common.SetButtonVisibleState, o)
    End Sub

    ''' <summary>
    ''' Hiding the bar also zeroes its value and BarIndex, so the next read starts counting from 0.
    ''' </summary>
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
                With ds.Tables("System").Rows(row)
                    .Item("Value") = Value
                    ' One step is 0.31 inch, and the centimetre column is inches times 2.54
                    ' rounded to two places. For a Value of 200 that gives 62 inches and 157.48
                    ' cm. CInt throws on an empty or non-numeric Value after Value is already
                    ' stored, so Inches and Centimeter keep their old contents.
                    .Item("Inches") = CInt(Value) * 0.31
                    .Item("Centimeter") = FormatNumber((CInt(Value) * 0.31) * 2.54, 2)
                End With
                ' The sheet is rebound after each row update, so column widths are reapplied and
                ' row 0 is selected again.
                grdLefttoRight.Sheets(0).DataSource = ds.Tables(0)
                SetGridSettings(grdLefttoRight.Sheets(0))
                grdLefttoRight.Sheets(0).AddSelection(0, 0, 1, 1)

            ElseIf ButtonClicked = 1 Then
                With dsR.Tables("System").Rows(row)
                    .Item("Value") = Value
                    .Item("Inches") = CInt(Value) * 0.31
                    .Item("Centimeter") = FormatNumber((CInt(Value) * 0.31) * 2.54, 2)
                End With
                grdRightToLeft.Sheets(0).DataSource = dsR.Tables(0)
                SetGridSettings(grdRightToLeft.Sheets(0))
                grdRightToLeft.Sheets(0).AddSelection(0, 0, 1, 1)
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Function MachineTextFromKOSISettings() As String
        Return "Walker for KUSTODIAN ZTR48"
    End Function

    Private Sub SaveLeftToRight()
        ' An empty Value in the first row means nothing has been read or opened yet, so there is
        ' nothing to save.
        If grdLefttoRight.ActiveSheet.GetText(0, 1) = "" Then
            common.doBalloon("Read or Open File", 3)
            Exit Sub
        End If
        Dim d As New SaveBox(True)
        d.ShowDialog()
        If Not d.FileName = "" Then
            Dim filename As String
            filename = d.FileName
            ' The name from SaveBox is appended to the LeftRightWalk folder as given, and an empty
            ' name writes nothing. The whole DataSet is written, including the Inches and
            ' Centimeter columns.
            ds.WriteXml(common.AppPath() & "LeftRightWalk\" & filename)
        End If
    End Sub
    Private Sub SaveRightToLeft()
        If grdRightToLeft.ActiveSheet.GetText(0, 1) = "" Then
            common.doBalloon("Read or Open File", 3)
            Exit Sub
        End If
        Dim d As New SaveBox(False)
        d.ShowDialog()
        If Not d.FileName = "" Then
            Dim filename As String
            filename = d.FileName
            dsR.WriteXml(common.AppPath() & "RightLeftWalk\" & filename)
        End If
    End Sub
    Private Sub SaveLeftRightAsDefault()
        Dim result As DialogResult = common.DoQuestionBalloon(MLString.ml_string(1642, "SAVE CURRENTLY DISPLAYED LEFT TO RIGHT SKIPPING AS DEFAULTS?"))
        ' Any answer other than No or Cancel saves. LeftRightWalk.xml is the file LoadDefaults
        ' reads.
        If result = DialogResult.No Or result = DialogResult.Cancel Then
            Exit Sub
        Else
            ds.WriteXml(common.AppPath() & "LeftRightWalk.xml")
            common.doBalloon(MLString.ml_string(1643, "LEFT TO RIGHT SKIPPING AS DEFAULTS SAVED."), 3)
        End If
    End Sub
    Private Sub SaveRightLeftAsDefault()
        Dim result As DialogResult = common.DoQuestionBalloon(MLString.ml_string(1526, "SAVE CURRENTLY DISPLAYED  RIGHT TO LEFT  SKIPPING AS DEFAULTS?"))
        If result = DialogResult.No Or result = DialogResult.Cancel Then
            Exit Sub
        Else
            dsR.WriteXml(common.AppPath() & "RightLeftWalk.xml")
            common.doBalloon(MLString.ml_string(1527, "RIGHT TO LEFT SKIPPING AS DEFAULTS SAVED."), 3)
        End If
    End Sub

    Private Sub StandardSkipping_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Call ClosePLC()
    End Sub

    ''' <summary>
    ''' The preset folders must exist before Open, Save or Delete list or write into them.
    ''' </summary>
    Private Sub StandardSkipping_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not System.IO.Directory.Exists(common.AppPath() & "LeftRightWalk") Then
            System.IO.Directory.CreateDirectory(common.AppPath() & "LeftRightWalk")
        End If
        If Not System.IO.Directory.Exists(common.AppPath() & "RightLeftWalk") Then
            System.IO.Directory.CreateDirectory(common.AppPath() & "RightLeftWalk")
        End If
        mMachine = Jalmeria.Machines.GetMachine(My.Settings.MT)
        Lanes = My.Settings.Lanes
        PortNumber = My.Settings.Comm
        ' The bar advances once per lane while a read fills the grid.
        LevelBar1.Maximum = Lanes + 2

        SetGridPropertyNames()
        SetGridPropertyNamesR()
        Call LoadPLC()
    End Sub

    Friend Overridable Sub LoadPLC()
        ' Clearing the WithEvents field first detaches the handlers from any previous PLCTC before
        ' the new one is wired.
        mPLC = Nothing
        mPLC = New PLCTC(PortNumber)
        Try
            ' A failed Open only shows a balloon. mPLC still holds the unopened instance, and
            ' later reads and writes go to it.
            mPLC.Open()
        Catch ex As Exception
            common.doBalloon(Global.TALMERA.MLString.ml_string(1490, "Connection Failed, Check Settings and Try Again"), 5)
        End Try
    End Sub
    Protected Overridable Sub ClosePLC()

        ' Errors are swallowed, so closing the form still works when mPLC is Nothing or was never
        ' opened.
        Try

            mPLC.Close()
            mPLC.Dispose()
            mPLC = Nothing

        Catch ex As Exception

        End Try
        Thread.Sleep(250)
    End Sub
    ''' <summary>
    ''' Every DM block goes through these two, so StandardSkipping can send the same blocks through
    ''' its PLC class.
    ''' </summary>
    Protected Overridable Sub ReadDM(ByVal Initial As String, ByVal Length As Integer)
        mPLC.Read(PLCTC.MemoryType.DM, Initial, Length)
    End Sub
    Protected Overridable Sub WriteDM(ByVal Initial As String, ByVal Length As Integer, ByVal Values() As Integer)
        mPLC.Write(PLCTC.MemoryType.DM, Initial, Length, Values)
    End Sub

    ''' <summary>
    ''' Builds the 90-slot buffer for one direction. Every slot first becomes 227 or 197 according
    ''' to common.IsOdd of its previous content. Slots 0 to Rows.Count-1 are then overwritten with
    ''' the grid's Value column. With 10 lanes the grid has 9 rows, so slots 9 to 89 keep 227 or
    ''' 197.
    ''' </summary>
    Private Sub PreparearrforWriteDM(ByVal ISLeft As Boolean)
        If ISLeft Then
            For i As Integer = 0 To 89
                If common.IsOdd(DMValue_LR(i)) Then
                    DMValue_LR(i) = 227
                Else
                    DMValue_LR(i) = 197
                End If
            Next
            ' This For declares its own rowIndex, so the field that the read callbacks use as a
            ' row counter is not touched here.
            For rowIndex As Integer = 0 To grdLefttoRight.Sheets(0).Rows.Count - 1
                DMValue_LR(rowIndex) = grdLefttoRight.Sheets(0).GetText(rowIndex, 1)
            Next
        Else
            For i As Integer = 0 To 89
                If common.IsOdd(RightLeftArray(i)) Then
                    RightLeftArray(i) = 227
                Else
                    RightLeftArray(i) = 197
                End If
            Next
            For rowIndex As Integer = 0 To grdRightToLeft.Sheets(0).Rows.Count - 1
                RightLeftArray(rowIndex) = grdRightToLeft.Sheets(0).GetText(rowIndex, 1)
            Next
            ' Grid row 0 ends up in slot 89, which is the last word of the block at 0479. The read
            ' path reverses the array again before filling the grid, so both agree on the order.
            Array.Reverse(RightLeftArray)
        End If
    End Sub

    ''' <summary>
    ''' Each block is placed at the offset matching its start address, 20 words apart, so block
    ''' "0350" fills DMValue_LR(40) onward. Initial must match the string passed to Read exactly;
    ''' any other value is ignored.
    ''' </summary>
    Protected Sub mPLC_ReadDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal stringValue() As String) Handles mPLC.ReadDone
        If ReadingLRDM Then
            Select Case Initial
                Case "0310"
                    For i As Integer = 0 To values.Length - 1
                        DMValue_LR(i) = values(i)
                    Next
                Case "0330"
                    For i As Integer = 0 To values.Length - 1
                        DMValue_LR(i + 20) = values(i)
                    Next
                Case "0350"
                    For i As Integer = 0 To values.Length - 1
                        DMValue_LR(i + 40) = values(i)
                    Next
                Case "0370"
                    For i As Integer = 0 To values.Length - 1
                        DMValue_LR(i + 60) = values(i)
                    Next
                Case "0390"
                    For i As Integer = 0 To values.Length - 1
                        DMValue_LR(i + 80) = values(i)
                    Next
            End Select
        End If

        If ReadingRLDM Then
            Select Case Initial
                Case "0399"
                    For i As Integer = 0 To values.Length - 1
                        RightLeftArray(i) = values(i)
                    Next
                Case "0419"
                    For i As Integer = 0 To values.Length - 1
                        RightLeftArray(i + 20) = values(i)
                    Next
                Case "0439"
                    For i As Integer = 0 To values.Length - 1
                        RightLeftArray(i + 40) = values(i)
                    Next
                Case "0459"
                    For i As Integer = 0 To values.Length - 1
                        RightLeftArray(i + 60) = values(i)
                    Next
                Case "0479"
                    For i As Integer = 0 To values.Length - 1
                        RightLeftArray(i + 80) = values(i)
                    Next
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Reads are chained: each finished block starts the next one. That is 20 words from 0310,
    ''' 0330, 0350 and 0370, then 10 from 0390, 90 in all, which matches the 0 to 89 buffers. The
    ''' grid is filled only once the last block reports done.
    ''' </summary>
    Protected Sub mPLC_AfterReadDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone
        If ReadingLRDM Then
            Select Case Initial
                Case "0310" 'we've read the first 20 dm's
                    ReadDM("0330", 20)
                Case "0330"
                    ReadDM("0350", 20)
                Case "0350"
                    ReadDM("0370", 20)
                Case "0370"
                    ReadDM("0390", 10)
                Case "0390"
                    'Read the local array into the form
                    For i As Integer = 0 To Lanes - 1
                        ' SetGridData and the bar update go through Control.Invoke, which runs on
                        ' the control's owning thread and waits for it. rowIndex starts at 0 from
                        ' the read button and advances one row per lane.
                        Me.Invoke(SetGridData, 0, DMValue_LR(i), rowIndex)
                        rowIndex += 1
                        BarIndex += 1
                        Dim o(1) As Object
                        o(0) = BarIndex
                        o(1) = True
                        Me.LevelBar1.Invoke(SetLevelBar, o)
                    Next
                    ReadingRLDM = False
                    common.doBalloon(Global.TALMERA.MLString.ml_string(841, "Read Successful"), 3)
                    SetButtonStates(btnSendLeftToRight, True)
                    SetControlesVisibleInvisible(LevelBar1, False)
            End Select
        End If
        If ReadingRLDM Then
            Select Case Initial
                Case "0399" 'we've read the first 20 dm's
                    ReadDM("0419", 20)
                Case "0419"
                    ReadDM("0439", 20)
                Case "0439"
                    ReadDM("0459", 20)
                Case "0459"
                    ReadDM("0479", 10)
                Case "0479"
                    'Read the local array into the form
                    Array.Reverse(RightLeftArray)
                    For i As Integer = 0 To Lanes - 1
                        Me.Invoke(SetGridData, 1, RightLeftArray(i), rowIndex)
                        rowIndex += 1
                        BarIndex += 1
                        Dim o(1) As Object
                        o(0) = BarIndex
                        o(1) = True
                        Me.LevelBar1.Invoke(SetLevelBar, o)
                    Next
                    ReadingLRDM = False
                    common.doBalloon(Global.TALMERA.MLString.ml_string(841, "Read Successful"), 3)
                    SetButtonStates(btnSendRightToLeft, True)
                    SetControlesVisibleInvisible(LevelBar1, False)
            End Select
        End If
    End Sub
    Private Sub btnSendLeftToRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendLeftToRight.Click
        'get array set on screen
        If grdLefttoRight.ActiveSheet.GetText(0, 1) = "" Then
            common.doBalloon("Read or Open File", 3)
            Exit Sub
        End If
        ' Set before the first block is written, because AfterWriteDone only chains further blocks
        ' while this flag is true.
        WritingLRDM = True
        Call PreparearrforWriteDM(True)
        Dim toSend(19) As Integer

        For i As Integer = 0 To toSend.Length - 1
            toSend(i) = DMValue_LR(i)
        Next
        WriteDM("0310", 20, toSend)

    End Sub
    Private Sub btnSendRightToLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendRightToLeft.Click
        'get array set on screen
        If grdRightToLeft.ActiveSheet.GetText(0, 1) = "" Then
            common.doBalloon("Read or Open File", 3)
            Exit Sub
        End If
        WritingRLDM = True
        Call PreparearrforWriteDM(False)

        Dim toSend(19) As Integer

        For i As Integer = 0 To toSend.Length - 1
            toSend(i) = RightLeftArray(i)
        Next
        WriteDM("0399", 20, toSend)

    End Sub
    Private Sub btnReadLeftToRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadLeftToRight.Click
        rowIndex = 0
        BarIndex = 0
        ' The flag must be set before Read, because ReadDone and AfterReadDone ignore blocks while
        ' it is false. rowIndex and BarIndex restart so the grid fill begins at row 0.
        ReadingLRDM = True
        ReadDM("0310", 20)
    End Sub
    Private Sub btnReadRightToLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadRightToLeft.Click
        rowIndex = 0
        BarIndex = 0
        ReadingRLDM = True
        ReadDM("0399", 20)
    End Sub

    ''' <summary>
    ''' Writes are chained the same way as reads. The send button writes the first 20 words, and
    ''' each completed block here sends the next one from the buffer prepared by
    ''' PreparearrforWriteDM. That buffer must stay unchanged until the last block completes.
    ''' </summary>
    Protected Sub mPLC_AfterWriteDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone
        If WritingLRDM Then
            Select Case Initial
                Case "0310"
                    Dim toSend(19) As Integer
                    For i As Integer = 0 To toSend.Length - 1
                        toSend(i) = DMValue_LR(i + 20)
                    Next
                    WriteDM("0330", 20, toSend)
                Case "0330"
                    Dim toSend(19) As Integer
                    For i As Integer = 0 To toSend.Length - 1
                        toSend(i) = DMValue_LR(i + 40)
                    Next
                    WriteDM("0350", 20, toSend)
                Case "0350"
                    Dim toSend(19) As Integer
                    For i As Integer = 0 To toSend.Length - 1
                        toSend(i) = DMValue_LR(i + 60)
                    Next
                    WriteDM("0370", 20, toSend)
                Case "0370"
                    Dim toSend(9) As Integer
                    For i As Integer = 0 To toSend.Length - 1
                        toSend(i) = DMValue_LR(i + 80)
                    Next
                    WriteDM("0390", 10, toSend)
                Case "0390"
                    If WritingLRDM Then
                        WritingLRDM = False
                        common.doBalloon(Global.TALMERA.MLString.ml_string(1502, "Data Write Complete"), 5)
                        SetButtonStates(btnSaveLRDefaults, True)
                    End If
            End Select
        End If

        If WritingRLDM Then
            Select Case Initial
                Case "0399"
                    Dim toSend(19) As Integer
                    For i As Integer = 0 To toSend.Length - 1
                        toSend(i) = RightLeftArray(i + 20)
                    Next
                    WriteDM("0419", 20, toSend)
                Case "0419"
                    Dim toSend(19) As Integer
                    For i As Integer = 0 To toSend.Length - 1
                        toSend(i) = RightLeftArray(i + 40)
                    Next
                    WriteDM("0439", 20, toSend)
                Case "0439"
                    Dim toSend(19) As Integer
                    For i As Integer = 0 To toSend.Length - 1
                        toSend(i) = RightLeftArray(i + 60)
                    Next
                    WriteDM("0459", 20, toSend)
                Case "0459"
                    Dim toSend(9) As Integer
                    For i As Integer = 0 To toSend.Length - 1
                        toSend(i) = RightLeftArray(i + 80)
                    Next
                    WriteDM("0479", 10, toSend)
                Case "0479"
                    If WritingRLDM Then
                        WritingRLDM = False
                        common.doBalloon(Global.TALMERA.MLString.ml_string(1502, "Data Write Complete"), 5)
                        SetButtonStates(btnSaveRLDefaults, True)
                    End If
            End Select
        End If
    End Sub

    Private Sub LoadDefaults()
        If File.Exists(common.AppPath() & "LeftRightWalk.xml") Then
            ' Binds the grid to a new DataSet rather than ds, so ds and dsR keep their previous
            ' rows after defaults are loaded.
            Dim dMefaults As New DataSet
            dMefaults.ReadXml(common.AppPath() & "LeftRightWalk.xml")
            grdLefttoRight.DataSource = dMefaults.Tables(0)
            SetGridSettings(grdLefttoRight.Sheets(0))
        Else
            common.doBalloon(Global.TALMERA.MLString.ml_string(1492, "Settings File Does Not Exist"), 3)
        End If
        If File.Exists(common.AppPath() & "RightLeftWalk.xml") Then
            Dim dMefaults As New DataSet
            dMefaults.ReadXml(common.AppPath() & "RightLeftWalk.xml")
            grdRightToLeft.DataSource = dMefaults.Tables(0)
            SetGridSettings(grdRightToLeft.Sheets(0))
        Else
            common.doBalloon(Global.TALMERA.MLString.ml_string(1492, "Settings File Does Not Exist"), 3)
        End If
        Exit Sub
    End Sub

    Private Sub SetGridSettings(ByVal g As FarPoint.Win.Spread.SheetView)
        g.Columns(0).Width = 50.0
        g.Columns(1).Width = 50.0
        g.Columns(2).Width = 50.0
        g.Columns(3).Width = 75.0
    End Sub

    Private Sub SetGridPropertyNames()
        Dim x As Integer = 0
        ' There are Lanes-1 rows, one per pair of neighbouring lanes. With Lanes = 6 the labels
        ' run from "1-2" to "5-6". GridProperty has 201 slots, so Lanes can be at most 202.
        For i As Integer = 0 To Lanes - 2
            x = i + 1
            GridProperty(i) = x & "-" & (x + 1)
        Next
        ' Called once from Load. Adding a second "System" table to the same DataSet would throw.
        Dim tbl As DataTable = ds.Tables.Add("System")
        tbl.Columns.Add("Lanes", GetType(String))
        tbl.Columns.Add("Value", GetType(String))
        tbl.Columns.Add("Inches", GetType(String))
        tbl.Columns.Add("Centimeter", GetType(String))

        For i As Integer = 0 To Lanes - 2
            Dim tblRow As DataRow = ds.Tables("System").NewRow
            tblRow.Item("Lanes") = GridProperty(i)
            tblRow.Item("Value") = ""
            tblRow.Item("Inches") = ""
            tblRow.Item("Centimeter") = ""
            ds.Tables("System").Rows.Add(tblRow)
        Next
        grdLefttoRight.DataSource = (ds.Tables("System"))
        SetGridSettings(grdLefttoRight.Sheets(0))
    End Sub
    Private Sub SetGridPropertyNamesR()
        Dim x As Integer = 0
        For i As Integer = 0 To Lanes - 2
            ' Same rows in descending order: with Lanes = 6 the labels run from "6-5" to "2-1".
            ' GridProperty is shared with the left-to-right labels, which have already been copied
            ' into ds.
            x = Lanes - i
            GridProperty(i) = x & "-" & (x - 1)
        Next
        Dim tbl As DataTable = dsR.Tables.Add("System")
        tbl.Columns.Add("Lanes", GetType(String))
        tbl.Columns.Add("Value", GetType(String))
        tbl.Columns.Add("Inches", GetType(String))
        tbl.Columns.Add("Centimeter", GetType(String))

        For i As Integer = 0 To Lanes - 2
            Dim tblRow As DataRow = dsR.Tables("System").NewRow
            tblRow.Item("Lanes") = GridProperty(i)
            tblRow.Item("Value") = ""
            tblRow.Item("Inches") = ""
            tblRow.Item("Centimeter") = ""
            dsR.Tables("System").Rows.Add(tblRow)
        Next
        grdRightToLeft.DataSource = (dsR.Tables("System"))
        SetGridSettings(grdRightToLeft.Sheets(0))
    End Sub
    Private Sub btnDefaults_Click(sender As Object, e As EventArgs)
        Call LoadDefaults()
    End Sub

    Private Sub grdLefttoRight_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles grdLefttoRight.EnterCell
        Try
            ' Remembers the active row for the plus and minus buttons. An empty Value cell makes
            ' CInt throw after the labels are set, which leaves LeftValue at its previous number.
            LeftGridRow = grdLefttoRight.Sheets(0).ActiveRowIndex()
            Dim x As String = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 0)
            lblLaneLR.Text = "Lanes " & x
            lblValueLR.Text = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)
            LeftValue = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1))
        Catch ex As Exception

        End Try

    End Sub
    Private Sub grdRightToLeft_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles grdRightToLeft.EnterCell
        Try
            RightGridRow = grdRightToLeft.Sheets(0).ActiveRowIndex()
            Dim x As String = grdRightToLeft.Sheets(0).GetText(RightGridRow, 0)
            lblLaneRL.Text = "Lanes " & x
            lblValueRL.Text = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)
            RightValue = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 1))
        Catch ex As Exception

        End Try

    End Sub
    Private Sub btnPlus1_Click(sender As Object, e As EventArgs) Handles btnLRPlus1.Click
        Try
            ' CInt throws on an empty cell, so this button does nothing until the row holds a
            ' number from a read or an opened file.
            LeftValue = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1))
            grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, (LeftValue + 1).ToString)
            grdLefttoRight.Sheets(0).SetText(LeftGridRow, 2, (LeftValue + 1) * 0.31)
            grdLefttoRight.Sheets(0).SetText(LeftGridRow, 3, FormatNumber(((LeftValue + 1) * 0.31) * 2.54, 2))
            LeftValue = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1))
            ' The raised value is written first and clamped afterwards, so a press never leaves
            ' more than 1000. The fixed 310 inches is 1000 times 0.31, and the centimetre text is
            ' 787.40.
            If LeftValue >= 1000 Then
                LeftValue = 1000
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, "1000")
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 2, "310")
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 3, FormatNumber(((1000) * 0.31) * 2.54, 2))
            End If
            lblValueLR.Text = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)
        Catch ex As Exception
        End Try

    End Sub
    Private Sub btnLRMinus1_Click(sender As Object, e As EventArgs) Handles btnLRMinus1.Click
        Try
            LeftValue = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1))
            ' 170 is the floor. At or below it the Value cell is set to 170 and the method returns
            ' without updating inches, centimetres or the label.
            If LeftValue <= 170 Then
                LeftValue = 170
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, "170")
                Exit Sub
            Else
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, (LeftValue - 1).ToString)
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 2, (LeftValue - 1) * 0.31)
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 3, FormatNumber(((LeftValue - 1) * 0.31) * 2.54, 2))
            End If
            LeftValue = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1))
            lblValueLR.Text = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)
        Catch ex As Exception
        End Try

    End Sub
    Private Sub btnLRPlus10_Click(sender As Object, e As EventArgs) Handles btnLRPlus10.Click
        Try
            LeftValue = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1))
            grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, (LeftValue + 10).ToString)
            grdLefttoRight.Sheets(0).SetText(LeftGridRow, 2, (LeftValue + 10) * 0.31)
            grdLefttoRight.Sheets(0).SetText(LeftGridRow, 3, FormatNumber(((LeftValue + 10) * 0.31) * 2.54, 2))
            LeftValue = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1))
            If LeftValue >= 1000 Then
                LeftValue = 1000
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, "1000")
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 2, "310")
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 3, FormatNumber(((1000) * 0.31) * 2.54, 2))
            End If
            lblValueLR.Text = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)

        Catch ex As Exception
        End Try

    End Sub
    Private Sub btnLRMinus10_Click(sender As Object, e As EventArgs) Handles btnLRMinus10.Click
        Try
            LeftValue = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1))
            If LeftValue <= 170 Then
                LeftValue = 170
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, "170")
                Exit Sub
            Else
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, (LeftValue - 10).ToString)
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 2, (LeftValue - 10) * 0.31)
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 3, FormatNumber(((LeftValue - 10) * 0.31) * 2.54, 2))
            End If
            LeftValue = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1))
            lblValueLR.Text = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)

        Catch ex As Exception
        End Try

    End Sub


    '''''''''RIGHT TO LEFT
    Private Sub btnRLPLus1_Click(sender As Object, e As EventArgs) Handles btnRLPLus1.Click
        Try
            RightValue = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 1))
            grdRightToLeft.Sheets(0).SetText(RightGridRow, 1, (RightValue + 1).ToString)
            grdRightToLeft.Sheets(0).SetText(RightGridRow, 2, (RightValue + 1) * 0.31)
            grdRightToLeft.Sheets(0).SetText(RightGridRow, 3, FormatNumber(((RightValue + 1) * 0.31) * 2.54, 2))
            RightValue = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 1))
            If RightValue >= 1000 Then
                RightValue = 1000
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 1, "1000")
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 2, "310")
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 3, FormatNumber(((1000) * 0.31) * 2.54, 2))
            End If
            lblValueRL.Text = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)
        Catch ex As Exception
        End Try

    End Sub
    Private Sub btnRLMinus1_Click(sender As Object, e As EventArgs) Handles btnRLMinus1.Click
        Try
            RightValue = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 1))
            If RightValue <= 170 Then
                RightValue = 170
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 1, "170")
                Exit Sub
            Else
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 1, (RightValue - 1).ToString)
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 2, (RightValue - 1) * 0.31)
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 3, FormatNumber(((RightValue - 1) * 0.31) * 2.54, 2))
            End If
            RightValue = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 1))
            lblValueRL.Text = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)
        Catch ex As Exception
        End Try

    End Sub
    Private Sub btnRLPLus10_Click(sender As Object, e As EventArgs) Handles btnRLPLus10.Click
        Try
            RightValue = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 1))
            grdRightToLeft.Sheets(0).SetText(RightGridRow, 1, (RightValue + 10).ToString)
            grdRightToLeft.Sheets(0).SetText(RightGridRow, 2, (RightValue + 10) * 0.31)
            grdRightToLeft.Sheets(0).SetText(RightGridRow, 3, FormatNumber(((RightValue + 10) * 0.31) * 2.54, 2))
            RightValue = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 1))
            If RightValue >= 1000 Then
                RightValue = 1000
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 1, "1000")
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 2, "310")
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 3, FormatNumber(((1000) * 0.31) * 2.54, 2))
            End If
            lblValueRL.Text = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)
        Catch ex As Exception
        End Try

    End Sub
    Private Sub btnRLMinus10_Click(sender As Object, e As EventArgs) Handles btnRLMinus10.Click
        Try
            RightValue = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 1))
            If RightValue <= 170 Then
                RightValue = 170
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 1, "170")
                Exit Sub
            Else
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 1, (RightValue - 10).ToString)
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 2, (RightValue - 10) * 0.31)
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 3, FormatNumber(((RightValue - 10) * 0.31) * 2.54, 2))
            End If
            RightValue = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 1))
            lblValueRL.Text = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)
        Catch ex As Exception
        End Try

    End Sub

    Private Sub btnSaveLRDefaults_Click(sender As Object, e As EventArgs) Handles btnSaveLRDefaults.Click
        Call SaveLeftToRight()
    End Sub
    Private Sub btnSaveRLDefaults_Click(sender As Object, e As EventArgs) Handles btnSaveRLDefaults.Click
        Call SaveRightToLeft()
    End Sub
    Private Sub btnOpenLeftRight_Click(sender As Object, e As EventArgs) Handles btnOpenLeftRight.Click
        Dim p As New PatternList(common.AppPath & "LeftRightWalk", "xml")
        p.ShowDialog()
        If Not p.FilePath = "" Then
            ' ReadXml into a DataSet that already has a "System" table adds rows to it. The
            ' current rows are cleared first so the file replaces them instead of doubling the
            ' list.
            ds.Tables("System").Clear()
            ds.ReadXml(p.FilePath)
            grdLefttoRight.DataSource = ds.Tables(0)
            SetGridSettings(grdLefttoRight.Sheets(0))
        End If
    End Sub

    Private Sub btnDeleteLeftRight_Click(sender As Object, e As EventArgs) Handles btnDeleteLeftRight.Click
        Dim p As New PatternList(common.AppPath & "LeftRightWalk", "xml")
        p.ShowDialog()
        If Not p.FilePath = "" Then
            ' The selected file is removed at once, and an empty path deletes nothing.
            File.Delete(p.FilePath)
        End If
    End Sub

    Private Sub btnDeleteRightLeft_Click(sender As Object, e As EventArgs) Handles btnDeleteRightLeft.Click
        Dim p As New PatternList(common.AppPath & "RightLeftWalk", "xml")
        p.ShowDialog()
        If Not p.FilePath = "" Then
            File.Delete(p.FilePath)
        End If
    End Sub

    Private Sub btnOpenRightLeft_Click(sender As Object, e As EventArgs) Handles btnOpenRightLeft.Click
        Dim p As New PatternList(common.AppPath & "RightLeftWalk", "xml")
        p.ShowDialog()
        If Not p.FilePath = "" Then
            ' Cleared for the same reason as the left-to-right list, so the file's rows replace
            ' the current ones.
            dsR.Tables("System").Clear()
            dsR.ReadXml(p.FilePath)
            grdRightToLeft.DataSource = dsR.Tables(0)
            SetGridSettings(grdRightToLeft.Sheets(0))
        End If
    End Sub
End Class

''' <summary>
''' Lets an operator read, adjust and write back two sets of 90 PLC data-memory words, one for
''' left-to-right lane pairs and one for right-to-left, shown in two spread grids of Lanes-1 rows
''' each. A read button issues the first 20-word DM read. mPLC_ReadDone then copies each chunk into
''' DMValue_LR or RightLeftArray at its offset, and mPLC_AfterReadDone requests the next chunk until
''' the final 10-word block, after which it fills the grid through Invoke. The step buttons change
''' column 1 in alternating rows. The send buttons rebuild the array from the grid and chain writes
''' through mPLC_AfterWriteDone in the same block order. Grid tables can also be saved, opened and
''' deleted as XML files.
''' </summary>
Public Class LaneToLaneGlobalAdjustCP1L
    ''' <summary>
    ''' Holds the 90 left-to-right DM words as text: indexes 0-19 come from block 0310, 20-39 from
    ''' 0330, 40-59 from 0350, 60-79 from 0370 and 80-89 from the 10-word block 0390.
    ''' </summary>
    Dim DMValue_LR(89) As String
    Dim DMValue_RL(89) As String
    ''' <summary>
    ''' Right-to-left counterpart of DMValue_LR, filled from blocks 0399, 0419, 0439, 0459 and 0479
    ''' at the same offsets. After a full read it is reversed, so index 0 holds the last word read.
    ''' </summary>
    Dim RightLeftArray(89) As String
    Dim DMLoopCounter As Integer
    ''' <summary>
    ''' The read flags are set by the read buttons and tested in both PLC read events. They route
    ''' each chunk reply into the matching array and decide which chain asks for the next chunk.
    ''' </summary>
    Dim ReadingLRDM As Boolean = False
    ''' <summary>
    ''' The write flags play the same role for mPLC_AfterWriteDone. Each one is cleared once its
    ''' last block, 0390 or 0479, is acknowledged.
    ''' </summary>
    Dim WritingLRDM As Boolean = False
    Dim ReadingRLDM As Boolean = False
    Dim WritingRLDM As Boolean = False
    Private mMachine As Machine = Nothing
    ''' <summary>
    ''' Scratch labels for the grid's Lanes column, rebuilt by both SetGridPropertyNames routines.
    ''' Only indexes 0 to Lanes-2 are used.
    ''' </summary>
    Private GridProperty(200) As String
    ''' <summary>
    ''' Backing data for grdLefttoRight. GetGridData updates its System table row by row during a
    ''' read, and both left-to-right save routines write it to XML.
    ''' </summary>
    Private ds As New DataSet
    ''' <summary>
    ''' Backing data for grdRightToLeft, used the same way as ds by the right-to-left read, save and
    ''' open routines.
    ''' </summary>
    Private dsR As New DataSet
    ''' <summary>
    ''' Lane count from settings. Each grid gets Lanes-1 rows, one per neighbouring pair, and the
    ''' progress bar gets a maximum of Lanes+2.
    ''' </summary>
    Private Lanes As Integer
    Private PortNumber As Integer
    Private Const StartDMLR As Integer = 8880
    ''' <summary>
    ''' Row chosen by the capping (0) or rail (1) button for each grid. The step buttons use it to
    ''' pick which alternating rows they rewrite.
    ''' </summary>
    Private LeftGridRow As Integer
    Private RightGridRow As Integer
    ''' <summary>
    ''' Value parsed from column 1 of the selected row. Each step handler reloads it from the grid
    ''' before changing it, so an edit typed into the cell is picked up.
    ''' </summary>
    Private LeftValue As Integer
    Private RightValue As Integer
    ''' <summary>
    ''' Signature used to hand a row update from the PLC event to GetGridData on the form's thread.
    ''' ButtonClicked picks the table: 0 for left-to-right, 1 for right-to-left.
    ''' </summary>
    Private Delegate Sub delGridData(ByVal ButtonClicked As Integer, ByVal Value As String, ByVal row As Integer)
    Private SetGridData As New delGridData(AddressOf GetGridData)
    ''' <summary>
    ''' Next grid row to fill during a read. Each read button resets it to 0, and it advances once
    ''' per value passed to GetGridData.
    ''' </summary>
    Private rowIndex As Integer = 0
    ''' <summary>
    ''' Progress count shown on LevelBar1 during a read. It is reset by the read buttons and by
    ''' IndexLevelBar when the bar is hidden.
    ''' </summary>
    Private BarIndex As Integer = 0
    ''' <summary>
    ''' Signature for IndexLevelBar, so the PLC event can move the progress bar through Invoke.
    ''' </summary>
    Private Delegate Sub delLevelBar(ByVal value As Integer, ByVal State As Boolean)
    Private SetLevelBar As New delLevelBar(AddressOf IndexLevelBar)
    ''' <summary>
    ''' Sends an Enabled change through Invoke, because the completion events that call it may run
    ''' off the form's thread.
    ''' </summary>
    Private Sub SetButtonStates(ByVal C As Control, ByVal Enable As Boolean)
        Invoke(SetButtonState, C, Enable)
    End Sub
    ''' <summary>
    ''' Sends a Visible change through Invoke, for the same reason as SetButtonStates.
    ''' </summary>
    Private Sub SetControlesVisibleInvisible(ByVal C As Control, ByVal Visible As Boolean)
        Invoke(SetButtonVisibleState, C, Visible)
    End Sub
    ''' <summary>
    ''' Sets the bar position and visibility. Hiding the bar also zeroes both the bar and BarIndex,
    ''' so the next read starts from an empty bar.
    ''' </summary>
    Private Sub IndexLevelBar(ByVal value As Integer, ByVal State As Boolean)
        LevelBar1.Value = value
        LevelBar1.Visible = State
        If Not State Then
            LevelBar1.Value = 0
            BarIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Writes one row of the chosen table: the raw value, Inches = value x 0.31, and Centimeter =
    ''' that x 2.54 rounded to two decimals. For example, 200 gives 62 inches and 157.48 cm. The
    ''' grid is then rebound and its column widths reapplied.
    ''' </summary>
    Private Sub GetGridData(ByVal ButtonClicked As Integer, ByVal Value As String, ByVal row As Integer)
        ' If CInt cannot convert Value, or the row index is past the table, the exception is
        ' dropped here. In the first case Value is already stored, while Inches and Centimeter
        ' keep their old text.
        Try
            If ButtonClicked = 0 Then
                With ds.Tables("System").Rows(row)
                    .Item("Value") = Value
                    .Item("Inches") = CInt(Value) * 0.31
                    .Item("Centimeter") = FormatNumber(CInt(Value) * 0.31 * 2.54, 2)
                End With
                ' Rebinding after every row and reselecting cell 0,0 keeps the grid showing the
                ' table's current contents.
                grdLefttoRight.Sheets(0).DataSource = ds.Tables(0)
                SetGridSettings(grdLefttoRight.Sheets(0))
                grdLefttoRight.Sheets(0).AddSelection(0, 0, 1, 1)
            ElseIf ButtonClicked = 1 Then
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
    Private Function MachineTextFromKOSISettings() As String
        Return "Walker for KUSTODIAN ZTR48"
    End Function
    ''' <summary>
    ''' Saves the whole left-to-right DataSet inside GlobalLeftRightWalk, under the name typed into
    ''' SaveBox. The open and delete buttons list that same folder. No extension is added to the
    ''' name.
    ''' </summary>
    Private Sub SaveLeftToRight()
        ' An empty value in the first row is taken to mean no data is loaded, so nothing is saved.
        If grdLefttoRight.ActiveSheet.GetText(0, 1) = "" Then
            common.doBalloon("Read or Open File", 3)
            Return
        End If
        Dim mss As New SaveBox(True)
        mss.ShowDialog()
        ' An empty FileName, as when the dialog closes without a name, writes nothing.
        If mss.FileName <> "" Then
            Dim Filename As String = mss.FileName
            ds.WriteXml(common.AppPath & "GlobalLeftRightWalk\" & Filename)
        End If
    End Sub
    ''' <summary>
    ''' Same as SaveLeftToRight, but for dsR and the GlobalRightLeftWalk folder.
    ''' </summary>
    Private Sub SaveRightToLeft()
        If grdRightToLeft.ActiveSheet.GetText(0, 1) = "" Then
            common.doBalloon("Read or Open File", 3)
            Return
        End If
        Dim mss As New SaveBox(True)
        mss.ShowDialog()
        If mss.FileName <> "" Then
            Dim Filename As String = mss.FileName
            dsR.WriteXml(common.AppPath & "GlobalRightLeftWalk\" & Filename)
        End If
    End Sub
    ''' <summary>
    ''' After a confirming answer, writes ds to LeftRightWalk.xml in the application folder.
    ''' LoadDefaults reads that file back.
    ''' </summary>
    Private Sub SaveLeftRightAsDefault()
        Dim res As DialogResult

        res = common.DoQuestionBalloon(MLString.ml_string(1642, "SAVE CURRENTLY DISPLAYED LEFT TO RIGHT SKIPPING AS DEFAULTS?"))
        ' Only No or Cancel abort. Any other result goes on to overwrite the file.
        If res = DialogResult.No Or res = DialogResult.Cancel Then
            Return
        End If


        ds.WriteXml(common.AppPath & "LeftRightWalk.xml")
        common.doBalloon(MLString.ml_string(1643, "LEFT TO RIGHT SKIPPING AS DEFAULTS SAVED."), 3)
    End Sub
    ''' <summary>
    ''' Right-to-left counterpart of SaveLeftRightAsDefault: after confirmation it writes dsR to
    ''' RightLeftWalk.xml.
    ''' </summary>
    Private Sub SaveRightLeftAsDefault()
        Dim res As DialogResult

        res = common.DoQuestionBalloon(MLString.ml_string(1526, "SAVE CURRENTLY DISPLAYED  RIGHT TO LEFT  SKIPPING AS DEFAULTS?"))
        If res = DialogResult.No Or res = DialogResult.Cancel Then
            Return
        End If

        dsR.WriteXml(common.AppPath & "RightLeftWalk.xml")
        common.doBalloon(MLString.ml_string(1527, "RIGHT TO LEFT SKIPPING AS DEFAULTS SAVED."), 3)
    End Sub
    ''' <summary>
    ''' Releases the PLC connection when the form closes.
    ''' </summary>
    Private Sub LaneToLaneGlobalAdjust_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ClosePLC()
    End Sub
    ''' <summary>
    ''' Creates the two pattern folders used by save, open and delete, then reads the machine, lane
    ''' count and port from settings. It builds both empty grids before opening the PLC, because
    ''' GetGridData needs the System rows to exist when a read completes.
    ''' </summary>
    Private Sub LaneToLaneGlobalAdjust_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not System.IO.Directory.Exists(common.AppPath & "GlobalLeftRightWalk") Then
            System.IO.Directory.CreateDirectory(common.AppPath & "GlobalLeftRightWalk")
        End If
        If Not System.IO.Directory.Exists(common.AppPath & "GlobalRightLeftWalk") Then
            System.IO.Directory.CreateDirectory(common.AppPath & "GlobalRightLeftWalk")
        End If
        mMachine = Jalmeria.Machines.GetMachine(My.Settings.MT)
        Lanes = My.Settings.Lanes
        PortNumber = My.Settings.Comm
        ' With Lanes = 8 the bar's maximum is 10, while a full read advances it 8 times.
        LevelBar1.Maximum = Lanes + 2
        SetGridPropertyNames()
        SetGridPropertyNamesR()
        ' If the port fails to open, LoadPLC disables both read buttons, so no read chain can
        ' start.
        LoadPLC()
    End Sub
    ''' <summary>
    ''' Loads each default XML file into a new local DataSet and binds its grid to the first table.
    ''' The ds and dsR fields are left unchanged. A missing file shows a balloon and leaves that
    ''' grid as it was.
    ''' </summary>
    Private Sub LoadDefaults()
        If System.IO.File.Exists(common.AppPath & "LeftRightWalk.xml") = True Then
            Dim ds As New DataSet
            ds.ReadXml(common.AppPath & "LeftRightWalk.xml")
            grdLefttoRight.DataSource = ds.Tables(0)
            SetGridSettings(grdLefttoRight.Sheets(0))
        Else
            common.doBalloon(MLString.ml_string(1492, "Settings File Does Not Exist"), 3)
        End If
        If System.IO.File.Exists(common.AppPath & "RightLeftWalk.xml") = True Then
            Dim ds As New DataSet
            ds.ReadXml(common.AppPath & "RightLeftWalk.xml")
            grdRightToLeft.DataSource = ds.Tables(0)
            SetGridSettings(grdRightToLeft.Sheets(0))
        Else
            common.doBalloon(MLString.ml_string(1492, "Settings File Does Not Exist"), 3)
        End If
    End Sub
    ''' <summary>
    ''' Applies fixed widths to the four columns (Lanes, Value, Inches, Centimeter). It is reapplied
    ''' after every rebind.
    ''' </summary>
    Private Sub SetGridSettings(ByVal g As FarPoint.Win.Spread.SheetView)
        g.Columns(0).Width = 50
        g.Columns(1).Width = 50
        g.Columns(2).Width = 50
        g.Columns(3).Width = 75
    End Sub
    ''' <summary>
    ''' Builds Lanes-1 labels counting up; with Lanes = 4 they are 1-2, 2-3 and 3-4. It then creates
    ''' the System table with four text columns, adds one empty row per label and binds it to
    ''' grdLefttoRight. Call it only once, because adding a second System table to ds throws.
    ''' </summary>
    Private Sub SetGridPropertyNames()
        Dim Lane1 As Integer = 0
        For I As Integer = 0 To Lanes - 2
            Lane1 = I + 1
            GridProperty(I) = Lane1.ToString & "-" & (Lane1 + 1).ToString
        Next
        Dim t As DataTable = ds.Tables.Add("System")
        t.Columns.Add("Lanes", GetType(String))
        t.Columns.Add("Value", GetType(String))
        t.Columns.Add("Inches", GetType(String))
        t.Columns.Add("Centimeter", GetType(String))
        ' The Value, Inches and Centimeter columns start empty. The send and save buttons treat an
        ' empty first-row Value as nothing loaded.
        For I As Integer = 0 To Lanes - 2
            Dim Row As DataRow = ds.Tables("System").NewRow
            Row("Lanes") = GridProperty(I)
            Row("Value") = ""
            Row("Inches") = ""
            Row("Centimeter") = ""
            ds.Tables("System").Rows.Add(Row)
        Next
        grdLefttoRight.DataSource = ds.Tables("System")
        SetGridSettings(grdLefttoRight.Sheets(0))
    End Sub
    ''' <summary>
    ''' Builds labels counting down from the highest lane; with Lanes = 4 they are 4-3, 3-2 and 2-1,
    ''' so row 0 of this grid is the rightmost pair. It reuses GridProperty, overwriting labels the
    ''' left-to-right table has already copied into its rows.
    ''' </summary>
    Private Sub SetGridPropertyNamesR()
        Dim Lane1 As Integer = 0
        For I As Integer = 0 To Lanes - 2
            Lane1 = Lanes - I
            GridProperty(I) = Lane1.ToString & "-" & (Lane1 - 1).ToString
        Next
        Dim t As DataTable = dsR.Tables.Add("System")
        t.Columns.Add("Lanes", GetType(String))
        t.Columns.Add("Value", GetType(String))
        t.Columns.Add("Inches", GetType(String))
        t.Columns.Add("Centimeter", GetType(String))
        For I As Integer = 0 To Lanes - 2
            Dim Row As DataRow = dsR.Tables("System").NewRow
            Row("Lanes") = GridProperty(I)
            Row("Value") = ""
            Row("Inches") = ""
            Row("Centimeter") = ""
            dsR.Tables("System").Rows.Add(Row)
        Next
        grdRightToLeft.DataSource = dsR.Tables("System")
        SetGridSettings(grdRightToLeft.Sheets(0))
    End Sub
    Private Sub btnDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LoadDefaults()
    End Sub
    ''' <summary>
    ''' Selects row 0 as the target of the left-to-right step buttons and loads its value. If the
    ''' cell is empty the conversion throws and LeftValue keeps its old value, but the row and the
    ''' label have already switched.
    ''' </summary>
    Private Sub btnAdjustCappingLR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdjustCappingLR.Click
        Try
            grdLefttoRight.Sheets(0).AddSelection(0, 0, 1, 1)
            LeftGridRow = 0
            lblAdjustModeLR.Text = MLString.ml_string(1644, "Adjust Mode Capping")
            LeftValue = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Same as the capping button, but for row 1.
    ''' </summary>
    Private Sub btnAdjustRailLR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdjustRailLR.Click
        Try
            grdLefttoRight.Sheets(0).AddSelection(1, 0, 1, 1)
            LeftGridRow = 1
            lblAdjustModeLR.Text = MLString.ml_string(1645, "Adjust Mode Rail")
            LeftValue = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Adds 1 to the selected row's value and copies the result into every second row, starting at
    ''' that row: rows 0, 2, 4 for capping, or 1, 3, 5 for rail. Inches and centimetres are
    ''' recomputed for each row. For example, 300 becomes 301, which is 93.31 in and 237.01 cm.
    ''' </summary>
    Private Sub btnPlus1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLRPlus1.Click
        Dim ctr As Integer = 0
        Dim nVal As Integer = 0
        Try
            LeftValue = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)
            nVal = LeftValue + 1
            ' Results at or above 1000 are clamped to 1000, and the selected cell is set to 1000
            ' before the copy loop.
            If nVal >= 1000 Then
                nVal = 1000
                LeftValue = 1000
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, "1000")
            End If
            lblValueLR.Text = nVal.ToString
            If LeftGridRow = 0 Then
                ' The row is chosen by ctr, not by I, and ctr steps by two, so only rows of the
                ' selected kind change.
                For I = 0 To grdLefttoRight.Sheets(0).Rows.Count - 1
                    grdLefttoRight.Sheets(0).SetText(ctr, 1, nVal.ToString)
                    grdLefttoRight.Sheets(0).SetText(ctr, 2, nVal * 0.31)
                    grdLefttoRight.Sheets(0).SetText(ctr, 3, FormatNumber(nVal * 0.31 * 2.54, 2))
                    ctr = ctr + 2
                Next
            Else
                ctr = 1
                For I = 1 To grdLefttoRight.Sheets(0).Rows.Count - 1
                    grdLefttoRight.Sheets(0).SetText(ctr, 1, nVal.ToString)
                    grdLefttoRight.Sheets(0).SetText(ctr, 2, nVal * 0.31)
                    grdLefttoRight.Sheets(0).SetText(ctr, 3, FormatNumber(nVal * 0.31 * 2.54, 2))
                    ctr = ctr + 2
                Next
            End If
            ' The label is refreshed from the grid, so it shows what was actually stored.
            lblValueLR.Text = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Subtracts 1 and copies the result the same way as the +1 handler. If the current value is
    ''' already 170 or less, only the selected cell is reset to 170 and the handler returns.
    ''' </summary>
    Private Sub btnLRMinus1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLRMinus1.Click
        Dim ctr As Integer = 0
        Dim nVal As Integer = 0
        Try
            LeftValue = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)
            ' The floor is tested on the value before subtracting.
            If LeftValue <= 170 Then
                LeftValue = 170
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, "170")
                Return
            End If
            nVal = LeftValue - 1
            lblValueLR.Text = nVal.ToString
            If LeftGridRow = 0 Then
                For I = 0 To grdLefttoRight.Sheets(0).Rows.Count - 1
                    grdLefttoRight.Sheets(0).SetText(ctr, 1, nVal.ToString)
                    grdLefttoRight.Sheets(0).SetText(ctr, 2, nVal * 0.31)
                    grdLefttoRight.Sheets(0).SetText(ctr, 3, FormatNumber(nVal * 0.31 * 2.54, 2))
                    ctr = ctr + 2
                Next
            Else
                ctr = 1
                For I = 1 To grdLefttoRight.Sheets(0).Rows.Count - 1
                    grdLefttoRight.Sheets(0).SetText(ctr, 1, nVal.ToString)
                    grdLefttoRight.Sheets(0).SetText(ctr, 2, nVal * 0.31)
                    grdLefttoRight.Sheets(0).SetText(ctr, 3, FormatNumber(nVal * 0.31 * 2.54, 2))
                    ctr = ctr + 2
                Next
            End If
            lblValueLR.Text = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Same as the +1 handler with a step of 10. For example, 995 gives 1005, which the clamp turns
    ''' into 1000.
    ''' </summary>
    Private Sub btnLRPlus10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLRPlus10.Click
        Dim ctr As Integer = 0
        Dim nVal As Integer = 0
        Try
            LeftValue = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)
            nVal = LeftValue + 10
            If nVal >= 1000 Then
                nVal = 1000
                LeftValue = 1000
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, "1000")
            End If
            lblValueLR.Text = nVal.ToString
            If LeftGridRow = 0 Then
                For I = 0 To grdLefttoRight.Sheets(0).Rows.Count - 1
                    grdLefttoRight.Sheets(0).SetText(ctr, 1, nVal.ToString)
                    grdLefttoRight.Sheets(0).SetText(ctr, 2, nVal * 0.31)
                    grdLefttoRight.Sheets(0).SetText(ctr, 3, FormatNumber(nVal * 0.31 * 2.54, 2))
                    ctr = ctr + 2
                Next
            Else
                ctr = 1
                For I = 1 To grdLefttoRight.Sheets(0).Rows.Count - 1
                    grdLefttoRight.Sheets(0).SetText(ctr, 1, nVal.ToString)
                    grdLefttoRight.Sheets(0).SetText(ctr, 2, nVal * 0.31)
                    grdLefttoRight.Sheets(0).SetText(ctr, 3, FormatNumber(nVal * 0.31 * 2.54, 2))
                    ctr = ctr + 2
                Next
            End If
            lblValueLR.Text = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Same as the -1 handler with a step of 10, including the floor test at 170 on the value
    ''' before the step.
    ''' </summary>
    Private Sub btnLRMinus10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLRMinus10.Click
        Dim ctr As Integer = 0
        Dim nVal As Integer = 0
        Try
            LeftValue = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)
            If LeftValue <= 170 Then
                LeftValue = 170
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, "170")
                Return
            End If
            nVal = LeftValue - 10
            lblValueLR.Text = nVal.ToString
            If LeftGridRow = 0 Then
                For I = 0 To grdLefttoRight.Sheets(0).Rows.Count - 1
                    grdLefttoRight.Sheets(0).SetText(ctr, 1, nVal.ToString)
                    grdLefttoRight.Sheets(0).SetText(ctr, 2, nVal * 0.31)
                    grdLefttoRight.Sheets(0).SetText(ctr, 3, FormatNumber(nVal * 0.31 * 2.54, 2))
                    ctr = ctr + 2
                Next
            Else
                ctr = 1
                For I = 1 To grdLefttoRight.Sheets(0).Rows.Count - 1
                    grdLefttoRight.Sheets(0).SetText(ctr, 1, nVal.ToString)
                    grdLefttoRight.Sheets(0).SetText(ctr, 2, nVal * 0.31)
                    grdLefttoRight.Sheets(0).SetText(ctr, 3, FormatNumber(nVal * 0.31 * 2.54, 2))
                    ctr = ctr + 2
                Next
            End If
            lblValueLR.Text = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Selects row 0 of the right-to-left grid for its step buttons, with the same behaviour as the
    ''' left-to-right capping button.
    ''' </summary>
    Private Sub btnAdjustCappingRL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdjustCappingRL.Click
        Try
            grdRightToLeft.Sheets(0).AddSelection(0, 0, 1, 1)
            RightGridRow = 0
            lblAdjustModeRL.Text = MLString.ml_string(1644, "Adjust Mode Capping")
            RightValue = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Selects row 1 of the right-to-left grid, as the left-to-right rail button does.
    ''' </summary>
    Private Sub btnAdjustRailRL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdjustRailRL.Click
        Try
            grdRightToLeft.Sheets(0).AddSelection(1, 0, 1, 1)
            RightGridRow = 1
            lblAdjustModeRL.Text = MLString.ml_string(1645, "Adjust Mode Rail")
            RightValue = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Right-to-left +1 step, copying the result into every second row from RightGridRow, clamped
    ''' at 1000.
    ''' </summary>
    Private Sub btnRLPLus1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRLPLus1.Click
        Dim ctr As Integer = 0
        Dim nVal As Integer = 0
        Try
            RightValue = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)
            nVal = RightValue + 1
            If nVal >= 1000 Then
                nVal = 1000
                RightValue = 1000
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 1, "1000")
            End If
            lblValueRL.Text = nVal.ToString
            If RightGridRow = 0 Then
                For I = 0 To grdRightToLeft.Sheets(0).Rows.Count - 1
                    grdRightToLeft.Sheets(0).SetText(ctr, 1, nVal.ToString)
                    grdRightToLeft.Sheets(0).SetText(ctr, 2, nVal * 0.31)
                    grdRightToLeft.Sheets(0).SetText(ctr, 3, FormatNumber(nVal * 0.31 * 2.54, 2))
                    ctr = ctr + 2
                Next
            Else
                ctr = 1
                For I = 1 To grdRightToLeft.Sheets(0).Rows.Count - 1
                    grdRightToLeft.Sheets(0).SetText(ctr, 1, nVal.ToString)
                    grdRightToLeft.Sheets(0).SetText(ctr, 2, nVal * 0.31)
                    grdRightToLeft.Sheets(0).SetText(ctr, 3, FormatNumber(nVal * 0.31 * 2.54, 2))
                    ctr = ctr + 2
                Next
            End If
            lblValueRL.Text = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Right-to-left -1 step, with the 170 floor tested before subtracting.
    ''' </summary>
    Private Sub btnRLMinus1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRLMinus1.Click
        Dim ctr As Integer = 0
        Dim nVal As Integer = 0
        Try
            RightValue = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)
            If RightValue <= 170 Then
                RightValue = 170
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 1, "170")
                Return
            End If
            nVal = RightValue - 1
            lblValueRL.Text = nVal.ToString
            If RightGridRow = 0 Then
                For I = 0 To grdRightToLeft.Sheets(0).Rows.Count - 1
                    grdRightToLeft.Sheets(0).SetText(ctr, 1, nVal.ToString)
                    grdRightToLeft.Sheets(0).SetText(ctr, 2, nVal * 0.31)
                    grdRightToLeft.Sheets(0).SetText(ctr, 3, FormatNumber(nVal * 0.31 * 2.54, 2))
                    ctr = ctr + 2
                Next
            Else
                ctr = 1
                For I = 1 To grdRightToLeft.Sheets(0).Rows.Count - 1
                    grdRightToLeft.Sheets(0).SetText(ctr, 1, nVal.ToString)
                    grdRightToLeft.Sheets(0).SetText(ctr, 2, nVal * 0.31)
                    grdRightToLeft.Sheets(0).SetText(ctr, 3, FormatNumber(nVal * 0.31 * 2.54, 2))
                    ctr = ctr + 2
                Next
            End If
            lblValueRL.Text = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Right-to-left +10 step, with the same 1000 clamp.
    ''' </summary>
    Private Sub btnRLPLus10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRLPLus10.Click
        Dim ctr As Integer = 0
        Dim nVal As Integer = 0
        Try
            RightValue = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)
            nVal = RightValue + 10
            If nVal >= 1000 Then
                nVal = 1000
                RightValue = 1000
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 1, "1000")
            End If
            lblValueRL.Text = nVal.ToString
            If RightGridRow = 0 Then
                For I = 0 To grdRightToLeft.Sheets(0).Rows.Count - 1
                    grdRightToLeft.Sheets(0).SetText(ctr, 1, nVal.ToString)
                    grdRightToLeft.Sheets(0).SetText(ctr, 2, nVal * 0.31)
                    grdRightToLeft.Sheets(0).SetText(ctr, 3, FormatNumber(nVal * 0.31 * 2.54, 2))
                    ctr = ctr + 2
                Next
            Else
                ctr = 1
                For I = 1 To grdRightToLeft.Sheets(0).Rows.Count - 1
                    grdRightToLeft.Sheets(0).SetText(ctr, 1, nVal.ToString)
                    grdRightToLeft.Sheets(0).SetText(ctr, 2, nVal * 0.31)
                    grdRightToLeft.Sheets(0).SetText(ctr, 3, FormatNumber(nVal * 0.31 * 2.54, 2))
                    ctr = ctr + 2
                Next
            End If
            lblValueRL.Text = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Right-to-left -10 step, with the same floor at 170.
    ''' </summary>
    Private Sub btnRLMinus10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRLMinus10.Click
        Dim ctr As Integer = 0
        Dim nVal As Integer = 0
        Try
            RightValue = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)
            If RightValue <= 170 Then
                RightValue = 170
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 1, "170")
                Return
            End If
            nVal = RightValue - 10
            lblValueRL.Text = nVal.ToString
            If RightGridRow = 0 Then
                For I = 0 To grdRightToLeft.Sheets(0).Rows.Count - 1
                    grdRightToLeft.Sheets(0).SetText(ctr, 1, nVal.ToString)
                    grdRightToLeft.Sheets(0).SetText(ctr, 2, nVal * 0.31)
                    grdRightToLeft.Sheets(0).SetText(ctr, 3, FormatNumber(nVal * 0.31 * 2.54, 2))
                    ctr = ctr + 2
                Next
            Else
                ctr = 1
                For I = 1 To grdRightToLeft.Sheets(0).Rows.Count - 1
                    grdRightToLeft.Sheets(0).SetText(ctr, 1, nVal.ToString)
                    grdRightToLeft.Sheets(0).SetText(ctr, 2, nVal * 0.31)
                    grdRightToLeft.Sheets(0).SetText(ctr, 3, FormatNumber(nVal * 0.31 * 2.54, 2))
                    ctr = ctr + 2
                Next
            End If
            lblValueRL.Text = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Starts the left-to-right read chain at DM 0310; mPLC_AfterReadDone requests the remaining
    ''' four chunks. The row and bar counters are reset first, because the final step uses them to
    ''' place values.
    ''' </summary>
    Private Sub btnReadLeftToRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadLeftToRight.Click
        rowIndex = 0
        BarIndex = 0

        ReadingLRDM = True
        mPLC.Read(PLCTC.MemoryType.DM, "0310", 20)
    End Sub
    ''' <summary>
    ''' Starts the right-to-left read chain at DM 0399, with the same chunk pattern as the
    ''' left-to-right read.
    ''' </summary>
    Private Sub btnReadRightToLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadRightToLeft.Click
        rowIndex = 0
        BarIndex = 0

        ReadingRLDM = True
        mPLC.Read(PLCTC.MemoryType.DM, "0399", 20)
    End Sub
#Region "Receive Code"
    ''' <summary>
    ''' Declared WithEvents, so the ReadDone, AfterReadDone and AfterWriteDone handlers attach to
    ''' whichever instance LoadPLC creates.
    ''' </summary>
    Private WithEvents mPLC As PLCTC
    ''' <summary>
    ''' Replaces any existing connection with a new one on PortNumber and opens it. On failure it
    ''' shows a balloon and disables both read buttons.
    ''' </summary>
    Friend Sub LoadPLC()
        mPLC = Nothing
        mPLC = New PLCTC(PortNumber)
        Try
            mPLC.Open()
        Catch ex As Exception
            common.doBalloon(MLString.ml_string(1490, "Connection Failed, Check Settings and Try Again"), 5)
            btnReadRightToLeft.Enabled = False
            btnReadLeftToRight.Enabled = False
        End Try
    End Sub
    ''' <summary>
    ''' Closes and disposes the connection, ignoring any error from those calls, then pauses 250 ms.
    ''' </summary>
    Private Sub ClosePLC()
        Try
            mPLC.Close()
            mPLC.Dispose()
            mPLC = Nothing
        Catch ex As Exception
        End Try
        System.Threading.Thread.Sleep(250)
    End Sub
    ''' <summary>
    ''' Copies a chunk's values into the array chosen by the active read flag, at an offset set by
    ''' the start address: 20 per block, so 0350 goes to 40-59 and the 10-word 0390 block goes to
    ''' 80-89. Integers are stored as text.
    ''' </summary>
    Private Sub mPLC_ReadDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal stringValue() As String) Handles mPLC.ReadDone
        If ReadingLRDM Then
            Select Case Initial
                Case "0310"
                    For I = 0 To values.Length - 1
                        DMValue_LR(I) = values(I)
                    Next
                Case "0330"
                    For I = 0 To values.Length - 1
                        DMValue_LR(I + 20) = values(I)
                    Next
                Case "0350"
                    For I = 0 To values.Length - 1
                        DMValue_LR(I + 40) = values(I)
                    Next
                Case "0370"
                    For I = 0 To values.Length - 1
                        DMValue_LR(I + 60) = values(I)
                    Next
                Case "0390"
                    For I = 0 To values.Length - 1
                        DMValue_LR(I + 80) = values(I)
                    Next
            End Select
        End If
        If ReadingRLDM Then
            Select Case Initial
                Case "0399"
                    For I = 0 To values.Length - 1
                        RightLeftArray(I) = values(I)
                    Next
                Case "0419"
                    For I = 0 To values.Length - 1
                        RightLeftArray(I + 20) = values(I)
                    Next
                Case "0439"
                    For I = 0 To values.Length - 1
                        RightLeftArray(I + 40) = values(I)
                    Next
                Case "0459"
                    For I = 0 To values.Length - 1
                        RightLeftArray(I + 60) = values(I)
                    Next
                Case "0479"
                    For I = 0 To values.Length - 1
                        RightLeftArray(I + 80) = values(I)
                    Next
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Drives the read chain: each finished block requests the next one. Blocks are 20 words except
    ''' the last, which is 10. An Initial that matches no case ends the chain without touching the
    ''' grid.
    ''' </summary>
    Private Sub mPLC_AfterReadDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone
        If ReadingLRDM Then
            Select Case Initial
                Case "0310"
                    mPLC.Read(PLCTC.MemoryType.DM, "0330", 20)
                Case "0330"
                    mPLC.Read(PLCTC.MemoryType.DM, "0350", 20)
                Case "0350"
                    mPLC.Read(PLCTC.MemoryType.DM, "0370", 20)
                Case "0370"
                    mPLC.Read(PLCTC.MemoryType.DM, "0390", 10)
                ' After the last block, the first Lanes words go into the grid in order, one per
                ' row through rowIndex, and the bar steps once per row. The balloon then reports
                ' success, the send button is enabled and the bar is hidden.
                Case "0390"
                    For I = 0 To Lanes - 1
                        ' Me.Invoke and LevelBar1.Invoke run GetGridData and IndexLevelBar on the
                        ' form's thread and wait for them.
                        Me.Invoke(SetGridData, 0, DMValue_LR(I), rowIndex)
                        rowIndex += 1
                        BarIndex += 1
                        LevelBar1.Invoke(SetLevelBar, BarIndex, True)
                    Next
                    ReadingRLDM = False
                    common.doBalloon(MLString.ml_string(841, "Read Successful"), 3)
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
                    ' Reversing puts the last word of block 0479 at index 0, so grid row 0 is
                    ' filled from the far end of the range.
                    Array.Reverse(RightLeftArray)
                    For I = 0 To Lanes - 1
                        Me.Invoke(SetGridData, 1, RightLeftArray(I), rowIndex)
                        rowIndex += 1
                        BarIndex += 1
                        LevelBar1.Invoke(SetLevelBar, BarIndex, True)
                    Next
                    ReadingLRDM = False
                    common.doBalloon(MLString.ml_string(841, "Read Successful"), 3)
                    SetButtonStates(btnSendRightToLeft, True)
                    SetControlesVisibleInvisible(LevelBar1, False)
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds DMValue_LR from the grid and sends the first 20 words to 0310; mPLC_AfterWriteDone
    ''' writes the remaining blocks. Every entry goes through CInt, so every grid value must be an
    ''' integer.
    ''' </summary>
    Private Sub btnSendLeftToRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendLeftToRight.Click
        If grdLefttoRight.ActiveSheet.GetText(0, 1) = "" Then
            common.doBalloon("Read or Open File", 3)
            Return
        End If
        ' The flag is set before the first write, so the completion event continues this chain.
        WritingLRDM = True
        PreparearrforWriteDM(True)
        Dim values(19) As Integer
        For I = 0 To 19
            values(I) = CInt(DMValue_LR(I))
        Next
        mPLC.Write(PLCTC.MemoryType.DM, "0310", 20, values)
    End Sub
    ''' <summary>
    ''' Right-to-left send: rebuilds RightLeftArray, which is reversed back to DM order, and writes
    ''' its first 20 words to 0399.
    ''' </summary>
    Private Sub btnSendRightToLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendRightToLeft.Click
        If grdRightToLeft.ActiveSheet.GetText(0, 1) = "" Then
            common.doBalloon("Read or Open File", 3)
            Return
        End If
        WritingRLDM = True
        PreparearrforWriteDM(False)
        Dim values(19) As Integer
        For I = 0 To 19
            values(I) = CInt(RightLeftArray(I))
        Next
        mPLC.Write(PLCTC.MemoryType.DM, "0399", 20, values)
    End Sub
    ''' <summary>
    ''' Continues the write chain. Each acknowledged block sends the next slice of the array (20,
    ''' 20, 20, then 10 words). The last acknowledgement clears the flag, reports completion and
    ''' enables the matching save button.
    ''' </summary>
    Private Sub mPLC_AfterWriteDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone
        If WritingLRDM Then
            Select Case Initial
                Case "0310"
                    Dim values(19) As Integer
                    For I = 0 To 19
                        values(I) = CInt(DMValue_LR(I + 20))
                    Next
                    mPLC.Write(PLCTC.MemoryType.DM, "0330", 20, values)
                Case "0330"
                    Dim values(19) As Integer
                    For I = 0 To 19
                        values(I) = CInt(DMValue_LR(I + 40))
                    Next
                    mPLC.Write(PLCTC.MemoryType.DM, "0350", 20, values)
                Case "0350"
                    Dim values(19) As Integer
                    For I = 0 To 19
                        values(I) = CInt(DMValue_LR(I + 60))
                    Next
                    mPLC.Write(PLCTC.MemoryType.DM, "0370", 20, values)
                Case "0370"
                    Dim values(9) As Integer
                    For I = 0 To 9
                        values(I) = CInt(DMValue_LR(I + 80))
                    Next
                    mPLC.Write(PLCTC.MemoryType.DM, "0390", 10, values)
                Case "0390"
                    If WritingLRDM Then
                        WritingLRDM = False
                        common.doBalloon(MLString.ml_string(1502, "Data Write Complete"), 5)
                        SetButtonStates(btnSaveLRDefaults, True)
                    End If
            End Select
        End If
        If WritingRLDM Then
            Select Case Initial
                Case "0399"
                    Dim values(19) As Integer
                    For I = 0 To 19
                        values(I) = CInt(RightLeftArray(I + 20))
                    Next
                    mPLC.Write(PLCTC.MemoryType.DM, "0419", 20, values)
                Case "0419"
                    Dim values(19) As Integer
                    For I = 0 To 19
                        values(I) = CInt(RightLeftArray(I + 40))
                    Next
                    mPLC.Write(PLCTC.MemoryType.DM, "0439", 20, values)
                Case "0439"
                    Dim values(19) As Integer
                    For I = 0 To 19
                        values(I) = CInt(RightLeftArray(I + 60))
                    Next
                    mPLC.Write(PLCTC.MemoryType.DM, "0459", 20, values)
                Case "0459"
                    Dim values(9) As Integer
                    For I = 0 To 9
                        values(I) = CInt(RightLeftArray(I + 80))
                    Next
                    mPLC.Write(PLCTC.MemoryType.DM, "0479", 10, values)
                Case "0479"
                    If WritingRLDM Then
                        WritingRLDM = False
                        common.doBalloon(MLString.ml_string(1502, "Data Write Complete"), 5)
                        SetButtonStates(btnSaveRLDefaults, True)
                    End If
            End Select
        End If
    End Sub
    ''' <summary>
    ''' First sets all 90 entries to 227 or 197, depending on the IsOdd test of their current text.
    ''' It then overwrites the first Rows.Count entries with column 1 of the grid, so words past the
    ''' grid rows are sent as one of those two values.
    ''' </summary>
    Private Sub PreparearrforWriteDM(ByVal ISLeft As Boolean)
        If ISLeft Then ' Lane to Lane
            For I = 0 To 89
                If IsOdd(DMValue_LR(I)) Then
                    DMValue_LR(I) = 227
                Else
                    DMValue_LR(I) = 197
                End If
            Next
            ' Grid row i maps to index i here. For left-to-right the grid was filled in array
            ' order, so no reordering is needed.
            For I = 0 To grdLefttoRight.Sheets(0).Rows.Count - 1
                DMValue_LR(I) = grdLefttoRight.Sheets(0).GetText(I, 1)
            Next
        Else
            For I = 0 To 89
                If IsOdd(RightLeftArray(I)) Then
                    RightLeftArray(I) = 227
                Else
                    RightLeftArray(I) = 197
                End If
            Next
            For I = 0 To grdRightToLeft.Sheets(0).Rows.Count - 1
                RightLeftArray(I) = grdRightToLeft.Sheets(0).GetText(I, 1)
            Next
            ' Undoes the flip made after reading, so grid row 0 goes back to index 89, the last
            ' word of the 0479 block.
            Array.Reverse(RightLeftArray)
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Saves the displayed left-to-right grid as a named pattern file. The button is enabled after
    ''' a completed write.
    ''' </summary>
    Private Sub btnSaveLRDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveLRDefaults.Click
        SaveLeftToRight()
    End Sub
    ''' <summary>
    ''' Saves the displayed right-to-left grid as a named pattern file. The button is enabled after
    ''' a completed right-to-left write.
    ''' </summary>
    Private Sub btnSaveRLDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveRLDefaults.Click
        SaveRightToLeft()
    End Sub
    ''' <summary>
    ''' Lists the xml files in GlobalLeftRightWalk. If one is picked, it empties the System table,
    ''' reads the file into ds and rebinds the grid. ReadXml fills the existing table, so the file's
    ''' rows replace the cleared ones.
    ''' </summary>
    Private Sub btnOpenLeftRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenLeftRight.Click
        Dim pl As New PatternList(common.AppPath & "GlobalLeftRightWalk", "xml")
        pl.ShowDialog()
        If pl.FilePath <> "" Then
            ds.Tables("System").Clear()
            ds.ReadXml(pl.FilePath)
            grdLefttoRight.DataSource = ds.Tables(0)
            SetGridSettings(grdLefttoRight.Sheets(0))
        End If
    End Sub
    ''' <summary>
    ''' Right-to-left counterpart: loads a picked file from GlobalRightLeftWalk into dsR.
    ''' </summary>
    Private Sub btnOpenRightLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenRightLeft.Click
        Dim pl As New PatternList(common.AppPath & "GlobalRightLeftWalk", "xml")
        pl.ShowDialog()
        If pl.FilePath <> "" Then
            dsR.Tables("System").Clear()
            dsR.ReadXml(pl.FilePath)
            grdRightToLeft.DataSource = dsR.Tables(0)
            SetGridSettings(grdRightToLeft.Sheets(0))
        End If
    End Sub
    ''' <summary>
    ''' Deletes the picked pattern file with no further question. The displayed grid is not changed.
    ''' </summary>
    Private Sub btnDeleteLeftRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteLeftRight.Click
        Dim pl As New PatternList(common.AppPath & "GlobalLeftRightWalk", "xml")
        pl.ShowDialog()
        If pl.FilePath <> "" Then
            System.IO.File.Delete(pl.FilePath)
        End If
    End Sub
    ''' <summary>
    ''' Deletes a picked right-to-left pattern file in the same way.
    ''' </summary>
    Private Sub btnDeleteRightLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteRightLeft.Click
        Dim pl As New PatternList(common.AppPath & "GlobalRightLeftWalk", "xml")
        pl.ShowDialog()
        If pl.FilePath <> "" Then
            System.IO.File.Delete(pl.FilePath)
        End If
    End Sub
End Class

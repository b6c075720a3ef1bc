' Drives a pattern designer form's events: replies from mSenderCP1L (pattern received, sent, timed
' out, error), help balloons, context-menu edits to the forward and reverse load lists, placement
' of the read-only grid panels, and the initial pattern settings grid. Initial settings come from
' an XML file chosen by mMachine and mModel. They pass through the FillDataGrid delegate into
' grdInitialSettings, where label names are replaced from language resources. A value the user
' picks is written back to the grid, which updates mPattern, redraws, rewrites the XML for some
' models and sets mChanged. mIsLoading must be set while code fills the grid, so those writes are
' not treated as user edits.
Imports System.Threading
Imports TALMERA.Jalmeria
Imports NineRays.Windows.Forms.Magnetic
Imports NineRays.Windows.Forms.Magnetic.Core



Partial Public Class DesignerCP1L
    Inherits System.Windows.Forms.Form
#Region " Property Events "
    ''' <summary>
    ''' A received pattern becomes the current one, and mChanged is cleared because it now matches
    ''' its source. Any running mWait is aborted. Then mi and gr are run through Invoke, which runs
    ''' them on the form's UI thread and waits for them to finish.
    ''' </summary>
    Private Sub mSenderCP1L_GotPattern(ByVal pattern As Pattern) Handles mSenderCP1L.GotPattern
        mPattern = pattern
        mChanged = False
        If Not IsNothing(mWait) Then mWait.Abort()
        Invoke(mi)
        Invoke(gr)
    End Sub
    ''' <summary>
    ''' After a successful send, the pattern is recorded against DownloadSlot with its name and
    ''' today's date, formatted by the current culture.
    ''' </summary>
    Private Sub mSenderCP1L_PatternSent() Handles mSenderCP1L.PatternSent
        If Not IsNothing(mWait) Then mWait.Abort()
        doBalloon(MLString.ml_string(1474, "Download Complete!"), 3)
        AddDownloadedPattern(DownloadSlot, txtName.Text, Date.Today.ToShortDateString)

    End Sub
    ''' <summary>
    ''' Swallows Enter (13) and line feed (10) so the notes box never receives a line break.
    ''' </summary>
    Private Sub txtNotes_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNotes.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Or Asc(e.KeyChar) = Keys.LineFeed Then
            e.Handled = True
        End If
    End Sub
    Private Sub cboPatternsFolder_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If cboPatternsFolder.Text <> "" Then

            OpenPatternFromDropDown(cboPatternsFolder.SelectedIndex)

        End If
    End Sub
    ''' <summary>
    ''' Picking a start position copies the same index to the stop box, so a new range begins as a
    ''' single position that the user can widen.
    ''' </summary>
    Private Sub drpFStart_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drpFStart.SelectedIndexChanged
        drpFStop.SelectedIndex = drpFStart.SelectedIndex
    End Sub
    Private Sub drpRStart_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drpRStart.SelectedIndexChanged
        drpRStop.SelectedIndex = drpRStart.SelectedIndex
    End Sub
    ''' <summary>
    ''' An empty Text means nothing is selected. The pattern is opened from the archive path at the
    ''' selected index before mPatternPath is pointed at that same path. The call then blocks the UI
    ''' thread for 100 ms.
    ''' </summary>
    Private Sub cboPatternArchive_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPatternArchive.SelectedIndexChanged
        If cboPatternArchive.Text <> "" Then

            OpenPatternFromDropDown(PatternArchive(cboPatternArchive.SelectedIndex))
            mPatternPath = PatternArchive(cboPatternArchive.SelectedIndex)
            Thread.Sleep(100)
        End If
    End Sub
    ''' <summary>
    ''' Same flow as the archive box, but paths come from Patterns. SelectedIndex must be within the
    ''' bounds of Patterns, or the lookup throws.
    ''' </summary>
    Private Sub cboPatternsFolder_SelectedIndexChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPatternsFolder.SelectedIndexChanged
        If cboPatternsFolder.Text <> "" Then
            OpenPatternFromDropDown(Patterns(cboPatternsFolder.SelectedIndex))
            mPatternPath = Patterns(cboPatternsFolder.SelectedIndex)
            Thread.Sleep(100)
        End If
    End Sub
    ''' <summary>
    ''' Acts as a one-shot: the timer disables itself on the first tick so the startup hint is shown
    ''' only once. Its display argument of 10 is longer than the 3 or 7 used by the other balloons.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        doBalloon(MLString.ml_string(1532, "TO BEGIN: Open Pattern from File Menu") + vbCr + _
                              MLString.ml_string(1533, "or Select Pattern In Patterns Folder") + vbCr + _
                              MLString.ml_string(1534, "or Select File-New Pattern") + vbCr + _
                              MLString.ml_string(1535, "or Read From Lane Machine."), 10)

    End Sub
    ''' <summary>
    ''' A timeout only ends the wait and notifies the user; mPattern and mChanged are left
    ''' untouched.
    ''' </summary>
    Private Sub mSenderCP1L_PatternTimedOut() Handles mSenderCP1L.PatternTimedOut
        If Not IsNothing(mWait) Then mWait.Abort()
        doBalloon(MLString.ml_string(1475, "Pattern Timed out"), 3)
    End Sub
    ''' <summary>
    ''' The error text from the sender is shown in a modal box with an English layout rather than as
    ''' a balloon.
    ''' </summary>
    Private Sub mSenderCP1L_GotError(ByVal msg As String) Handles mSenderCP1L.GotError
        If Not IsNothing(mWait) Then mWait.Abort()
        MessageBoxEx.Show(msg, "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")

    End Sub


    Private Sub TransferBrushConversionToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransferBrushConversionToolStripMenuItem1.Click
        DoConversion()
    End Sub
    ''' <summary>
    ''' One handler serves several help buttons and chooses the message by the sender's Name. Timer1
    ''' is stopped first so the startup hint cannot pop up after the user has asked for a specific
    ''' step.
    ''' </summary>
    Private Sub Push_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PushCmdFAdd.Click, PushInitialSettings.Click, PushPatternName.Click, PushPatternDropDown.Click
        Timer1.Enabled = False
        Dim s As Push3DButton = CType(sender, Push3DButton)

        Select Case (s.Name)
            Case "PushPatternName"

                doBalloon(MLString.ml_string(1536, "Step 1: Give your pattern a name.") + vbCr + _
                          MLString.ml_string(1537, "Then Proceed to Initial Pattern Values Grid."), 7)
                Exit Select
            Case "PushInitialSettings"
                doBalloon(MLString.ml_string(1538, "Step 2: Edit Initial Pattern Values.") + vbCr + _
                          MLString.ml_string(1539, "Then Proceed to the Forward Load Screen "), 7)
                Exit Select
            Case "PushCmdFAdd"
                doBalloon(MLString.ml_string(1540, "Step 3: Add Forward Load info using the combo boxes above the grid") + vbCr + _
                          MLString.ml_string(1541, " Then Proceed to Reverse Load Screen if needed."), 7)
                Exit Select
            Case "PushPatternDropDown"
                doBalloon(MLString.ml_string(1542, "Click on the Patterns Folder combo box") + vbCr + _
                          MLString.ml_string(1543, "to open Patterns stored in C:\TALMERA\Patterns"), 7)
                Exit Select

            Case "PushTransferType"
                doBalloon(MLString.ml_string(1544, "Fills Patterns Folder combo box with Patterns Named:") + vbCr + _
                          "Pattern.bru or Pattern.rol or Pattern.txt", 7)
                Exit Select

        End Select
    End Sub
#End Region
#Region " Grid Manipulation"
    Private Sub InsertRowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertRowToolStripMenuItem.Click
        Try
            Dim RowIndex As Integer
            ' Uses the row of the first selection range. A negative row is refused. Any exception,
            ' such as having no selection, is swallowed by the empty Catch.
            RowIndex = FpForward.ActiveSheet.GetSelection(0).Row
            If RowIndex < 0 Then
                doBalloon(MLString.ml_string(1484, "Invalid row selection"), 3)
                Exit Sub
            End If

            ' Index 0 means the forward side and 1 the reverse side in every SetLoadScreenCombos
            ' and EnableLoadScreenCombos call. Changing the add button's caption and enabling
            ' Cancel puts the forward load controls into insert mode.
            SetLoadScreenCombos(0)
            cmdFAdd.Text = "Insert Load"
            cmdFCancel.Enabled = True


        Catch ex As Exception

        End Try
    End Sub
    Private Sub InsertRowToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertRowToolStripMenuItem2.Click
        Try
            Dim RowIndex As Integer
            RowIndex = FpReverse.ActiveSheet.GetSelection(0).Row

            ' Unlike the forward version, a negative row here exits without a balloon.
            If RowIndex < 0 Then Exit Sub
            SetLoadScreenCombos(1)
            cmdRAdd.Text = "Insert Load"
            cmdRCancel.Enabled = True

        Catch ex As Exception

        End Try
    End Sub
    Private Sub DeleteRowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteRowToolStripMenuItem.Click
        Try
            Dim RowIndex As Integer
            RowIndex = FpForward.ActiveSheet.GetSelection(0).Row
            If RowIndex < 0 Then
                doBalloon(MLString.ml_string(1484, "Invalid row selection"), 3)
                Exit Sub
            End If

            ' Grid rows map one to one onto list positions, so the selected row index removes the
            ' matching load. The grid, the drawing, the composite graph and the ratios are then
            ' rebuilt from the changed list in that order.
            mPattern.Forwards.Remove(RowIndex)
            SetGrid(FpForward, mPattern.Forwards)
            DoPaint()
            PopulateCompositeGraph()
            Ratios()
        Catch ex As Exception
            doBalloon(ex.Message, 3)
        End Try
    End Sub
    Private Sub DeleteRowToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteRowToolStripMenuItem2.Click
        Try
            Dim RowIndex As Integer
            RowIndex = FpReverse.ActiveSheet.GetSelection(0).Row
            If RowIndex < 0 Then
                doBalloon(MLString.ml_string(1484, "Invalid row selection"), 3)
                Exit Sub
            End If

            ' The reverse delete rebuilds the grid, the drawing and the graph, but does not call
            ' Ratios.
            mPattern.Reverses.Remove(RowIndex)
            SetGrid(FpReverse, mPattern.Reverses)
            DoPaint()
            PopulateCompositeGraph()
        Catch ex As Exception
            doBalloon(ex.Message, 3)
        End Try

    End Sub
    Private Sub DeleteRowsToTheEndToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteRowsToTheEndToolStripMenuItem.Click
        Try
            Dim RowIndex As Integer
            RowIndex = FpForward.ActiveSheet.GetSelection(0).Row
            If RowIndex < 0 Then
                doBalloon(MLString.ml_string(1484, "Invalid row selection"), 3)
                Exit Sub
            End If
            ' Uses the shared msg field for the prompt. Answering No leaves the list and the
            ' controls unchanged.
            msg = MLString.ml_string(1325, "You are about to eliminate several forward" + " load screens, are you sure?")
            If DoQuestionBalloon(msg) = Windows.Forms.DialogResult.No Then Exit Sub
            ' Combos are reset and Add mode restored before deleting, because a pending insert or
            ' edit may point at a row about to be removed.
            SetLoadScreenCombos(0)
            cmdFAdd.Text = "Add"
            cmdFCancel.Enabled = False


            ' Removes from the end down to the selected row so that each removal never shifts an
            ' index still to be visited. Example: Count 5 and RowIndex 2 remove items 4, 3 and 2,
            ' leaving 0 and 1. If RowIndex is at or past Count, nothing is removed.
            For x As Integer = mPattern.Forwards.Count - 1 To RowIndex Step -1
                mPattern.Forwards.RemoveAt(x)
            Next
            SetGrid(FpForward, mPattern.Forwards)
            DoPaint()
            PopulateCompositeGraph()
            Ratios()
        Catch ex As Exception

        End Try

    End Sub
    Private Sub DeleteRowsToTheEndToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteRowsToTheEndToolStripMenuItem2.Click
        Try
            Dim RowIndex As Integer
            RowIndex = FpReverse.ActiveSheet.GetSelection(0).Row
            If RowIndex < 0 Then
                doBalloon(MLString.ml_string(1484, "Invalid row selection"), 3)
                Exit Sub
            End If
            msg = MLString.ml_string(1326, "You are about to eliminate several reverse" + " load screens, are you sure?")
            If DoQuestionBalloon(msg) = Windows.Forms.DialogResult.No Then Exit Sub
            SetLoadScreenCombos(1)
            cmdRAdd.Text = "Add"
            cmdRCancel.Enabled = False


            ' Same back-to-front removal for the reverse list, this time followed by Ratios as
            ' well.
            For x As Integer = mPattern.Reverses.Count - 1 To RowIndex Step -1
                mPattern.Reverses.RemoveAt(x)
            Next
            SetGrid(FpReverse, mPattern.Reverses)
            DoPaint()
            PopulateCompositeGraph()
            Ratios()
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Loads the selected forward row into the entry combos and switches the add button to edit
    ''' mode. If reading the row throws, the Catch restores Add mode and reports an invalid row.
    ''' </summary>
    Private Sub EditRowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditRowToolStripMenuItem.Click
        Try
            Dim RowIndex As Integer
            RowIndex = FpForward.ActiveSheet.GetSelection(0).Row
            If RowIndex < 0 Then
                doBalloon(MLString.ml_string(1484, "Invalid row selection"), 3)
                Exit Sub
            End If


            cmdFCancel.Enabled = True
            cmdFAdd.Text = "Edit Load"

            drpFStart.Text = mPattern.Forwards(RowIndex).StartText
            drpFStop.Text = mPattern.Forwards(RowIndex).StopText

            drpFLoads.Text = mPattern.Forwards(RowIndex).Loads.ToString
            drpFSpeed.Text = mPattern.Forwards(RowIndex).Speed.ToString
            ' End footage is copied only for a row with 0 loads. For any other row, drpFEnd keeps
            ' whatever it showed before.
            If drpFLoads.Text = "0" Then
                drpFEnd.Text = mPattern.Forwards(RowIndex).EndFootage.ToString
            End If

        Catch ex As Exception
            SetLoadScreenCombos(0)
            cmdFAdd.Text = "Add"
            cmdFCancel.Enabled = False
            doBalloon(MLString.ml_string(1484, "Invalid row selection"), 3)
        End Try

    End Sub
    Private Sub EditRowToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditRowToolStripMenuItem1.Click
        Try
            Dim RowIndex As Integer
            RowIndex = FpReverse.ActiveSheet.GetSelection(0).Row
            ' Checks the selection row again instead of reusing RowIndex, and gets the same value.
            If FpReverse.ActiveSheet.GetSelection(0).Row < 0 Then
                doBalloon(MLString.ml_string(1484, "Invalid row selection"), 3)
                Exit Sub
            End If


            cmdRCancel.Enabled = True
            cmdRAdd.Text = "Edit Load"

            drpRStart.Text = mPattern.Reverses(RowIndex).StartText
            drpRStop.Text = mPattern.Reverses(RowIndex).StopText

            drpRLoads.Text = mPattern.Reverses(RowIndex).Loads.ToString
            drpRSpeed.Text = mPattern.Reverses(RowIndex).Speed.ToString
            If drpRLoads.Text = "0" Then
                drpREnd.Text = mPattern.Reverses(RowIndex).EndFootage.ToString
            End If

        Catch ex As Exception
            SetLoadScreenCombos(1)
            cmdRAdd.Text = "Add"
            cmdRCancel.Enabled = False
            doBalloon(MLString.ml_string(1484, "Invalid row selection"), 3)
        End Try

    End Sub

    ''' <summary>
    ''' Collapsing hides the panel and resets it to a fixed smaller expand size and location, so the
    ''' next show starts from a known state.
    ''' </summary>
    Private Sub pnForward_Collapsed(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnForward.Collapsed
        Dim ExpandedSize As New Size(209, 273)
        Dim Position As New Size(10, 462)
        pnForward.ExpandSize = ExpandedSize
        pnForward.Location = Position
        pnForward.Visible = False

    End Sub
    ''' <summary>
    ''' On expanding, the panel is widened to 379 and moved to a fixed spot to the right of the
    ''' reverse panel's expanded spot.
    ''' </summary>
    Private Sub pnForward_Expanded(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnForward.Expanded
        Dim ExpandedSize As New Size(379, 273)
        Dim Position As New Size(636, 200)
        pnForward.ExpandSize = ExpandedSize
        pnForward.Location = Position

    End Sub
    Private Sub pnReverseReadOnly_Collapsed(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnReverseReadOnly.Collapsed
        Dim ExpandedSize As New Size(209, 273)
        Dim Position As New Size(10, 486)
        pnReverseReadOnly.ExpandSize = ExpandedSize
        pnReverseReadOnly.Location = Position
        pnReverseReadOnly.Visible = False
    End Sub
    Private Sub pnReverseReadOnly_Expanded(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnReverseReadOnly.Expanded
        Dim ExpandedSize As New Size(379, 273)
        Dim Position As New Size(222, 200)

        pnReverseReadOnly.ExpandSize = ExpandedSize
        pnReverseReadOnly.Location = Position
    End Sub
    ''' <summary>
    ''' Size and location are set before Expand is called, then the panel is made visible. This
    ''' undoes the hide done by the Collapsed handler.
    ''' </summary>
    Private Sub mnuShowForwardReadOnlyGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowForwardReadOnlyGrid.Click
        Dim ExpandedSize As New Size(379, 273)
        Dim Position As New Size(594, 81)
        pnForward.ExpandSize = ExpandedSize
        pnForward.Location = Position

        pnForward.Expand()
        pnForward.Visible = True

    End Sub
    Private Sub mnuShowReverseReadOnlyGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowReverseReadOnlyGrid.Click
        Dim ExpandedSize As New Size(379, 273)
        Dim Position As New Size(204, 81)
        pnReverseReadOnly.ExpandSize = ExpandedSize
        pnReverseReadOnly.Location = Position
        pnReverseReadOnly.Expand()
        pnReverseReadOnly.Visible = True
    End Sub
    ''' <summary>
    ''' Copies five pattern values into the Value column (3), rows 0 to 4, but only for the listed
    ''' Kustodian models; other models leave the grid as it is. Each write raises CellValueChanged,
    ''' so callers need mIsLoading set to stop those writes from being treated as edits.
    ''' </summary>
    Private Sub SetGridDataOnOpenPattern()

        Select Case mMachine
            Case Machine.Kustodian, Machine.KustodianPlus, Machine.KustodianION, Machine.KustodianWalker
                Select Case mModel
                    Case MachineAndModel.KustodianPlusA2, MachineAndModel.KustodianPlusA3, _
                         MachineAndModel.KustodianIONI23, MachineAndModel.KustodianIONI24, _
                         MachineAndModel.Kustodian9K, MachineAndModel.Kustodian9L, _
                         MachineAndModel.KustodianWalkerZTR48, MachineAndModel.KustodianWalkerZTR49
                        'load pattern settings to grid
                        With grdInitialSettings
                            .Item(3, 0).Value = mPattern.FVPB
                            .Item(3, 1).Value = mPattern.Travel
                            .Item(3, 2).Value = mPattern.RTravel
                            .Item(3, 3).Value = mPattern.StartBrush
                            .Item(3, 4).Value = mPattern.DropBrushInReverse
                            .Refresh()
                        End With
                End Select
        End Select

    End Sub
    ''' <summary>
    ''' Rebuilds a four-column table (Name, DM, Resource, Value) from the grid, in the same column
    ''' order FillIntialSettingsGrid expects. The loop bound of RowCount - 2 leaves out the grid's
    ''' last row.
    ''' </summary>
    Private Sub CreateInitialPatternSettings()
        Dim PatternInitialSettings As New DataSet()
        PatternInitialSettings.Tables.Add("PatternSettingsDMs")
        With PatternInitialSettings.Tables("PatternSettingsDMs")
            .Columns.Add("Name", GetType(System.String))
            .Columns.Add("DM", GetType(System.String))
            .Columns.Add("Resource", GetType(System.String))
            .Columns.Add("Value", GetType(System.String))
        End With

        For x As Integer = 0 To grdInitialSettings.RowCount - 2
            Dim r As DataRow

            r = PatternInitialSettings.Tables(0).NewRow
            r.Item("Name") = grdInitialSettings(0, x).Value
            r.Item("DM") = grdInitialSettings(1, x).Value
            r.Item("Resource") = grdInitialSettings(2, x).Value
            r.Item("Value") = grdInitialSettings(3, x).Value
            PatternInitialSettings.Tables(0).Rows.Add(r)
        Next
        ' The file is written only for the KustodianPlus machine with the IONI23 or IONI24 models.
        ' It is the same KUSTNew file that SetIntialPatternSettings reads for several Kustodian
        ' models. A write failure is reported as a permissions balloon instead of being thrown.
        Select Case mMachine
            Case Machine.KustodianPlus
                Select Case mModel
                    Case MachineAndModel.KustodianIONI23, MachineAndModel.KustodianIONI24 'New Method for Kustodian Plus
                        Try
                            PatternInitialSettings.WriteXml(AppPath() & "InitialPatternSettingsKUSTNew.xml")
                        Catch ex As Exception
                            doBalloon("You may not have permissions to access this Initial Patterns file. Check with your administrator.", 4)
                        End Try
                End Select
        End Select

    End Sub
    ''' <summary>
    ''' Clearing DataSource before assigning dt forces the grid to rebind, so columns are
    ''' regenerated. Columns then follow the table: 0 Name, 1 DM (hidden), 2 Resource (hidden), 3
    ''' Value.
    ''' </summary>
    Private Sub FillIntialSettingsGrid(ByVal dt As DataTable)
        grdInitialSettings.DataSource = Nothing
        grdInitialSettings.DataSource = dt
        grdInitialSettings.Columns(0).Width = 140
        grdInitialSettings.Columns(1).Visible = False
        grdInitialSettings.Columns(2).Visible = False

        grdInitialSettings.Columns(3).Width = 50

        Try
            For x As Integer = 0 To dt.Rows.Count - 1
                Dim val As String
                Dim language As String

                ' A row with an empty Resource keeps its Name. Otherwise the Resource is parsed as
                ' an integer, and the resource string with that number replaces Name in the bound
                ' table, so the grid shows the translated label. A non-numeric Resource throws,
                ' which stops the loop and leaves later rows untranslated.
                If dt.Rows(x).Item(2).Equals("") Then
                    val = dt.Rows(x).Item(0).ToString
                    dt.Rows(x).Item(0) = val
                Else
                    language = MLString.ml_resource(CInt(dt.Rows(x).Item(2)))
                    dt.Rows(x).Item(0) = language
                End If
            Next
            ' For the Units18 and Units48 models, rows 8 and 9 are given zero height and hidden. A
            ' table with fewer than ten rows throws here and is reported with the same
            ' language-file message.
            Select Case mModel
                Case MachineAndModel.Units18, MachineAndModel.Units48
                    grdInitialSettings.Rows(8).Height = 0
                    grdInitialSettings.Rows(9).Height = 0
                    grdInitialSettings.Rows(8).Visible = False
                    grdInitialSettings.Rows(9).Visible = False
            End Select
        Catch ex As Exception
            MsgBox(ex.Message + " Language File")
        End Try

    End Sub
    ''' <summary>
    ''' Each listed Kustodian model reads the KUSTNew file, except the Walker ZTR48 and ZTR49, which
    ''' read the ZTR47 file. For any other machine or model no file is read, so Tables.Item(0)
    ''' throws and the outer Catch shows the permissions balloon.
    ''' </summary>
    Private Sub SetIntialPatternSettings()
        Try
            Dim SettingsDataTable As New DataSet()
            Select Case mMachine
                Case Machine.Kustodian, Machine.KustodianPlus, Machine.KustodianION, Machine.KustodianWalker
                    Select Case mModel
                        Case MachineAndModel.KustodianPlusA2, MachineAndModel.KustodianPlusA3
                            SettingsDataTable.ReadXml(AppPath() & "InitialPatternSettingsKUSTNew.xml")
                        Case MachineAndModel.Kustodian9K, MachineAndModel.Kustodian9L
                            SettingsDataTable.ReadXml(AppPath() & "InitialPatternSettingsKUSTNew.xml")
                        Case MachineAndModel.KustodianIONI23, MachineAndModel.KustodianIONI24
                            SettingsDataTable.ReadXml(AppPath() & "InitialPatternSettingsKUSTNew.xml")
                        Case MachineAndModel.KustodianWalkerZTR48, MachineAndModel.KustodianWalkerZTR49
                            SettingsDataTable.ReadXml(AppPath() & "InitialPatternSettingsKUSTZTR47.xml")

                    End Select
            End Select
            ' The table is wrapped as the single argument to FillDataGrid, which Invoke runs on
            ' the UI thread before the loop below continues.
            Dim args() As Object = New Object() {SettingsDataTable.Tables.Item(0)}
            Invoke(FillDataGrid, args)

            Try
                ' Repeats the Resource-to-name translation on the same table object that was just
                ' handed to the grid.
                For x As Integer = 0 To SettingsDataTable.Tables(0).Rows.Count - 1
                    Dim val As String
                    Dim language As String

                    If SettingsDataTable.Tables(0).Rows(x).Item(2).Equals("") Then
                        val = CType(SettingsDataTable.Tables.Item(0).Rows(x).Item(0), String)
                        SettingsDataTable.Tables(0).Rows(x).Item(0) = val
                    Else
                        language = MLString.ml_resource(CInt(SettingsDataTable.Tables(0).Rows(x).Item(2)))
                        SettingsDataTable.Tables(0).Rows(x).Item(0) = language
                    End If
                Next
            Catch ex As Exception
                MsgBox(ex.Message + " Lang")
            End Try
        Catch ex As Exception
            doBalloon("You may not have permissions to access this Initial Patterns file. Check with your administrator.", 4)
        End Try

    End Sub
    ''' <summary>
    ''' A negative index (a header click) and the grid's new-entry row are ignored. The dialog also
    ''' receives the current travel and reverse travel from rows 1 and 2 of the Value column, so the
    ''' grid must have at least three rows.
    ''' </summary>
    Private Sub LaunchIntialSettingSelectionForm(ByVal rIndex As Integer)
        If rIndex < 0 Then Exit Sub
        If grdInitialSettings.Rows(rIndex).IsNewRow Then Exit Sub
        Dim id As String = grdInitialSettings(0, rIndex).Value.ToString
        Dim curValue As String = grdInitialSettings(3, rIndex).Value.ToString
        Dim travel As Integer = grdInitialSettings(3, 1).Value
        Dim rTravel As Integer = grdInitialSettings(3, 2).Value
        Dim intialForm As SetIntialPattern


        ' id is the displayed, possibly translated, label. An empty label or the translated "Open"
        ' row opens no dialog.
        Select Case (id)
            Case "", MLString.ml_string(1806, "Open")
                'Do nothing
            Case Else
                intialForm = New SetIntialPattern(rIndex, id, curValue, travel, rTravel)
                intialForm.ShowDialog()
                ' A ComboValue of -1 means nothing was chosen, so the cell is kept. Writing a new
                ' value raises CellValueChanged, which pushes it into mPattern.
                If intialForm.DialogResult = Windows.Forms.DialogResult.OK Then
                    If intialForm.ComboValue <> -1 Then
                        grdInitialSettings(3, rIndex).Value = intialForm.ComboValue
                        grdInitialSettings.Refresh()
                    End If
                End If
        End Select
    End Sub


#End Region
    ''' <summary>
    ''' A click on any cell of a row, including the label, opens the selection dialog for that row.
    ''' </summary>
    Private Sub grdInitialSettings_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdInitialSettings.CellClick
        LaunchIntialSettingSelectionForm(e.RowIndex)
    End Sub

    ''' <summary>
    ''' Returns at once during loading, so values written by code do not count as edits.
    ''' KustodianWalker is not in the first machine list, so Walker models reach only the ZTR47
    ''' handler. Every non-loading change then redraws, recomputes the ratios, rewrites the settings
    ''' file where that applies, and marks the pattern changed.
    ''' </summary>
    Private Sub grdInitialsettings_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdInitialSettings.CellValueChanged
        If mIsLoading Then Exit Sub

        Select Case mMachine
            Case Machine.Kustodian, Machine.KustodianPlus, Machine.KustodianION
                Select Case mModel
                    Case MachineAndModel.KustodianPlusA2, MachineAndModel.KustodianPlusA3, _
                         MachineAndModel.KustodianIONI23, MachineAndModel.KustodianIONI24, _
                         MachineAndModel.Kustodian9K, MachineAndModel.Kustodian9L
                        SetPatternValuesFromChangedGridKustNew(e.RowIndex)
                End Select
            Case Machine.KustodianWalker
                Select Case mModel
                    Case MachineAndModel.KustodianWalkerZTR48, MachineAndModel.KustodianWalkerZTR49, MachineAndModel.KustodianWalkerZTR47
                        SetPatternValuesFromChangedGridKustZTR47(e.RowIndex)
                End Select
        End Select
        DoPaint()
        PopulateCompositeGraph()
        Ratios()
        CreateInitialPatternSettings()
        mChanged = True
    End Sub


    ''' <summary>
    ''' Maps a Value-column row index to a pattern field. Throughout, a value of -1 means the
    ''' setting is still unset, and load combos for a side are enabled only when both the volume row
    ''' and that side's travel are set.
    ''' </summary>
    Private Sub SetPatternValuesFromChangedGridKustOld(ByVal index As Integer)
        Dim LoadLine As Integer
        Dim i As Integer = index
        Select Case (i)
            Case 0 ' FVPB
                ' The volume is stored in the pattern and also saved as the user's default in
                ' application settings, so it persists across runs.
                mPattern.FVPB = grdInitialSettings(3, index).Value
                My.Settings.DefaultMicroliters = grdInitialSettings(3, index).Value
                My.Settings.Save()

                If CInt(grdInitialSettings(3, 1).Value) <> -1 Then
                    EnableLoadScreenCombos(0)
                End If

                If CInt(grdInitialSettings(3, 2).Value) <> -1 Then
                    EnableLoadScreenCombos(1)
                End If

                SetGrid(FpForward, mPattern.Forwards)
                SetGrid(FpReverse, mPattern.Reverses)
            Case 1 'Travel Distance
                If CInt(grdInitialSettings(3, index).Value) = -1 Or mIsLoading Then
                    'Do nothing
                Else

                    ' The forward Cancel is clicked first so a pending insert or edit does not
                    ' survive the travel change. The last forward load's end footage is then moved
                    ' to the new travel.
                    cmdFCancel.PerformClick()
                    LoadLine = mPattern.Forwards.Count - 1
                    If LoadLine <> -1 Then
                        mPattern.Forwards(LoadLine).EndFootage = grdInitialSettings(3, index).Value
                    End If
                    mPattern.Travel = grdInitialSettings(3, index).Value
                    If CInt(grdInitialSettings(3, 0).Value) <> -1 Then
                        EnableLoadScreenCombos(0)
                    End If


                    If CInt(grdInitialSettings(3, 2).Value) <> -1 Then
                        ' Keeps reverse travel at least 5 below travel. Example: travel 40 and
                        ' reverse 38 give a gap of 2, which is less than 5, so reverse becomes
                        ' "35".
                        If (CInt(grdInitialSettings(3, index).Value) - CInt(grdInitialSettings(3, 2).Value)) < 5 Then
                            grdInitialSettings(3, 2).Value = (CInt(grdInitialSettings(3, index).Value) - 5).ToString
                        End If

                    End If
                    If Not mIsLoading Then
                        SetGrid(FpForward, mPattern.Forwards)
                        SetGrid(FpReverse, mPattern.Reverses)
                    End If
                End If
            Case 2 ' reverse travel
                cmdRCancel.PerformClick()
                ' Stops when the cell is empty, when the value is unchanged from mPattern.RTravel,
                ' or during loading, so an echo of the pattern's own value does nothing.
                If (grdInitialSettings(3, index).Value Is Nothing) Or (CStr(grdInitialSettings(3, index).Value) = mPattern.RTravel.ToString) Or mIsLoading Then
                    Exit Sub
                ElseIf CInt(grdInitialSettings(3, 1).Value) = -1 Then
                    doBalloon(MLString.ml_string(1485, "You need to set a pattern distance first!"), 3)

                    grdInitialSettings(3, index).Value = "-1"
                    Exit Sub
                ElseIf CInt(grdInitialSettings(3, index).Value) > CInt(grdInitialSettings(3, 1).Value) Then
                    grdInitialSettings(3, index).Value = grdInitialSettings(3, 1).Value
                End If

                If CInt(grdInitialSettings(3, index).Value) = -1 Then
                    ' Do nothing
                Else
                    mPattern.RTravel = grdInitialSettings(3, index).Value
                    If CInt(grdInitialSettings(3, 0).Value) <> -1 Then
                        EnableLoadScreenCombos(1)
                    End If
                    If mPattern.Reverses.Count = 0 Then
                        ' Seeds a single reverse load with fixed default arguments when the list
                        ' is empty, so the reverse side has an entry to check.
                        mPattern.Reverses.Add(2, 38, 0, 30, 2.0F)
                    End If
                    mPattern.CheckForwardsAndReverse() 'this gets rid of the last reverse if not equal to the RTravel
                    If Not mIsLoading Then
                        SetGrid(FpForward, mPattern.Forwards)
                        SetGrid(FpReverse, mPattern.Reverses)
                    End If
                End If
            ' In this mapping, rows 3 and 4 set OilOnlyDust and StartCleaning directly, with no
            ' redraw or validation.
            Case 3 'OnlyDust
                mPattern.OilOnlyDust = grdInitialSettings(3, index).Value
            Case 4 'Start Cleaning
                mPattern.StartCleaning = grdInitialSettings(3, index).Value
        End Select

    End Sub

End Class

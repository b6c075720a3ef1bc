' Handles the Designer form's row editing for the forward and reverse load-screen grids and the
' "initial settings" grid, whose rows depend on the machine and model. The delete and edit menu
' handlers change mPattern.Forwards or mPattern.Reverses (or copy a row into the entry
' drop-downs), then rebuild the grid through SetGrid and refresh the drawing with DoPaint and
' PopulateCompositeGraph. For initial settings, SetIntialPatternSettings reads a per-model XML
' template from common.AppPath and binds it through the FillDataGrid delegate.
' SetGridDataOnOpenPattern then fills column 3 from mPattern, and CreateInitialPatternSettings
' writes the grid back to the same file. All three choose the file or row layout with the same
' mMachine/mModel mapping, so a model added to one Select Case must be added to all three.
Imports System.IO
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports NineRays.Windows.Forms.Magnetic
Imports NineRays.WinForms
Imports System.Web.Mail
Imports C1.C1Zip
Imports System.Drawing.Imaging
Imports System.Math
Imports System.ComponentModel

Partial Public Class Designer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes the reverse row that starts the first selection, rebuilds the reverse grid from
    ''' mPattern.Reverses, then repaints and rebuilds the composite graph so both reflect the
    ''' shorter list.
    ''' </summary>
    Private Sub DeleteRowToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteRowToolStripMenuItem2.Click
        Try
            ' GetSelection(0).Row is negative when no row is selected, for example when a whole
            ' column is selected, so nothing is removed in that case.
            If FpReverse.ActiveSheet.GetSelection(0).Row < 0 Then
                common.doBalloon(MLString.ml_string(1484, "Invalid row selection"), 3)
                Exit Sub
            End If
            mPattern.Reverses.Remove(FpReverse.ActiveSheet.GetSelection(0).Row)
            SetGrid(FpReverse, mPattern.Reverses)
            DoPaint()
            PopulateCompositeGraph()
        Catch ex As Exception
            ' Any exception from the removal or the redraw is shown to the user as a balloon with
            ' the exception text.
            common.doBalloon(ex.Message, 3)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the selected forward row and every row after it, after the user confirms, then
    ''' redraws everything and recalculates the ratios.
    ''' </summary>
    Private Sub DeleteRowsToTheEndToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteRowsToTheEndToolStripMenuItem.Click
        Try
            If FpForward.ActiveSheet.GetSelection(0).Row < 0 Then
                common.doBalloon(MLString.ml_string(1484, "Invalid row selection"), 3)
                Exit Sub
            End If
            msg = MLString.ml_string(1325, "You are about to eliminate several forward load screens, are you sure?")
            If common.DoQuestionBalloon(msg) = Windows.Forms.DialogResult.No Then Exit Sub
            ' Puts the forward entry controls back into Add mode (Add caption, Cancel disabled),
            ' the same state EditRowToolStripMenuItem_Click restores when it fails, so no Edit
            ' Load stays pending after the rows are removed.
            SetLoadScreenCombos(LoadScreenSelection.Forward)
            cmdFAdd.Text = "Add"
            cmdFCancel.Enabled = False
            ' Runs from the last index down to the selected one so each RemoveAt leaves the lower
            ' indices unchanged. With Count 10 and row 6 selected, it removes indices 9, 8, 7 and
            ' 6, leaving 6 rows.
            For row As Integer = mPattern.Forwards.Count - 1 To FpForward.ActiveSheet.GetSelection(0).Row Step -1
                mPattern.Forwards.RemoveAt(row)
            Next
            SetGrid(FpForward, mPattern.Forwards)
            DoPaint()
            PopulateCompositeGraph()
            ' Ratios runs only after the list is trimmed and the grid rebuilt, so it works on the
            ' remaining forward rows.
            Ratios()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Works like the forward version, but on mPattern.Reverses, FpReverse and the reverse entry
    ''' controls (cmdRAdd, cmdRCancel).
    ''' </summary>
    Private Sub DeleteRowsToTheEndToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteRowsToTheEndToolStripMenuItem2.Click
        Try
            If FpReverse.ActiveSheet.GetSelection(0).Row < 0 Then
                common.doBalloon(MLString.ml_string(1484, "Invalid row selection"), 3)
                Exit Sub
            End If
            msg = MLString.ml_string(1326, "You are about to eliminate several reverse load screens, are you sure?")
            If common.DoQuestionBalloon(msg) = Windows.Forms.DialogResult.No Then Exit Sub
            SetLoadScreenCombos(LoadScreenSelection.Reverse)
            cmdRAdd.Text = "Add"
            cmdRCancel.Enabled = False
            ' Descends for the same index-stability reason as the forward loop. For example, Count
            ' 4 with row 0 selected empties the reverse list.
            For row As Integer = mPattern.Reverses.Count - 1 To FpReverse.ActiveSheet.GetSelection(0).Row Step -1
                mPattern.Reverses.RemoveAt(row)
            Next
            SetGrid(FpReverse, mPattern.Reverses)
            DoPaint()
            PopulateCompositeGraph()
            Ratios()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Loads the selected forward row into the entry drop-downs and switches the Add button to
    ''' "Edit Load" with Cancel enabled. Committing or cancelling the edit is handled through
    ''' cmdFAdd and cmdFCancel.
    ''' </summary>
    Private Sub EditRowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditRowToolStripMenuItem.Click
        Try
            Dim row As Integer
            row = FpForward.ActiveSheet.GetSelection(0).Row
            If row < 0 Then
                common.doBalloon(MLString.ml_string(1484, "Invalid row selection"), 3)
                Exit Sub
            End If
            cmdFCancel.Enabled = True
            cmdFAdd.Text = "Edit Load"
            drpFStart.Text = mPattern.Forwards(row).StartText
            drpFStop.Text = mPattern.Forwards(row).StopText
            drpFLoads.Text = mPattern.Forwards(row).Loads.ToString
            drpFSpeed.Text = mPattern.Forwards(row).Speed.ToString
            ' End footage is copied only when the loads count, as text, is exactly "0". With any
            ' other count, drpFEnd keeps whatever it showed before.
            If drpFLoads.Text = "0" Then
                drpFEnd.Text = mPattern.Forwards(row).EndFootage.ToString
            End If

        Catch ex As Exception
            ' If reading the row fails, for example when the index is past the end of
            ' mPattern.Forwards, the entry controls go back to Add mode and the user sees the
            ' invalid-selection balloon.
            SetLoadScreenCombos(LoadScreenSelection.Forward)
            cmdFAdd.Text = "Add"
            cmdFCancel.Enabled = False
            common.doBalloon(MLString.ml_string(1484, "Invalid row selection"), 3)
        End Try
    End Sub

    ''' <summary>
    ''' Reverse counterpart of EditRowToolStripMenuItem_Click, filling the drpR* controls from
    ''' mPattern.Reverses and using the same "0" loads rule for end footage.
    ''' </summary>
    Private Sub EditRowToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditRowToolStripMenuItem1.Click
        Try
            Dim row As Integer
            row = FpReverse.ActiveSheet.GetSelection(0).Row
            If FpReverse.ActiveSheet.GetSelection(0).Row < 0 Then
                common.doBalloon(MLString.ml_string(1484, "Invalid row selection"), 3)
                Exit Sub
            End If
            cmdRCancel.Enabled = True
            cmdRAdd.Text = "Edit Load"
            drpRStart.Text = mPattern.Reverses(row).StartText
            drpRStop.Text = mPattern.Reverses(row).StopText
            drpRLoads.Text = mPattern.Reverses(row).Loads.ToString
            drpRSpeed.Text = mPattern.Reverses(row).Speed.ToString
            If drpRLoads.Text = "0" Then
                drpREnd.Text = mPattern.Reverses(row).EndFootage.ToString
            End If
        Catch ex As Exception
            ' On failure the reverse controls return to Add mode, so a half-filled edit is not
            ' left behind.
            SetLoadScreenCombos(LoadScreenSelection.Reverse)
            cmdRAdd.Text = "Add"
            cmdRCancel.Enabled = False
            common.doBalloon(MLString.ml_string(1484, "Invalid row selection"), 3)
        End Try
    End Sub

    ''' <summary>
    ''' When collapsed, the forward read-only panel gets a 209x273 expand size and a position of
    ''' (10, 462), then is hidden. It stays hidden until mnuShowForwardReadOnlyGrid_Click shows it
    ''' again.
    ''' </summary>
    Private Sub pnForward_Collapsed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnForward.Collapsed

        Dim mContractSize As New Size(209, 273)
        Dim mContractLocation As New Size(10, 462)
        pnForward.ExpandSize = mContractSize
        pnForward.Location = mContractLocation
        pnForward.Visible = False
    End Sub

    ''' <summary>
    ''' When expanded, the forward panel gets a 379x273 expand size and is placed at (636, 200).
    ''' </summary>
    Private Sub pnForward_Expanded(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnForward.Expanded
        Dim mExpandSize As New Size(379, 273)
        Dim mExpandLocation As New Size(636, 200)
        pnForward.ExpandSize = mExpandSize
        pnForward.Location = mExpandLocation
    End Sub

    ''' <summary>
    ''' Same collapse behaviour as the forward panel, except that the reverse panel is parked at
    ''' (10, 486).
    ''' </summary>
    Private Sub pnReverseReadOnly_Collapsed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnReverseReadOnly.Collapsed
        Dim mContractSize As New Size(209, 273)
        Dim mContractLocation As New Size(10, 486)
        pnReverseReadOnly.ExpandSize = mContractSize
        pnReverseReadOnly.Location = mContractLocation
        pnReverseReadOnly.Visible = False
    End Sub

    ''' <summary>
    ''' The expanded reverse panel has the same 379x273 size as the forward one but is placed at
    ''' (222, 200), to the left of the forward panel's (636, 200).
    ''' </summary>
    Private Sub pnReverseReadOnly_Expanded(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnReverseReadOnly.Expanded
        Dim mExpandSize As New Size(379, 273)
        Dim mExpandLocation As New Size(222, 200)
        pnReverseReadOnly.ExpandSize = mExpandSize
        pnReverseReadOnly.Location = mExpandLocation
    End Sub

    ''' <summary>
    ''' Restores the forward read-only panel to 379x273 at (594, 81), expands it and makes it
    ''' visible again after the Collapsed handler has hidden it.
    ''' </summary>
    Private Sub mnuShowForwardReadOnlyGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowForwardReadOnlyGrid.Click

        Dim mSize As New Size(379, 273)
        Dim mLocation As New Size(594, 81)
        pnForward.ExpandSize = mSize
        pnForward.Location = mLocation
        pnForward.Expand()
        pnForward.Visible = True
    End Sub

    ''' <summary>
    ''' Reverse equivalent of the menu above, placing the panel at (204, 81).
    ''' </summary>
    Private Sub mnuShowReverseReadOnlyGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowReverseReadOnlyGrid.Click
        Dim mSize As New Size(379, 273)
        Dim mLocation As New Size(204, 81)
        pnReverseReadOnly.ExpandSize = mSize
        pnReverseReadOnly.Location = mLocation
        pnReverseReadOnly.Expand()
        pnReverseReadOnly.Visible = True
    End Sub

    ''' <summary>
    ''' Copies the values of the pattern just opened into column 3 of grdInitialSettings. The row
    ''' order must match the XML template that SetIntialPatternSettings loaded for the same machine
    ''' and model. Rows 0 to 2 are always FVPB, Travel and RTravel, which
    ''' LaunchIntialSettingSelectionForm relies on. A model that matches no inner Case leaves the
    ''' grid unchanged.
    ''' </summary>
    Private Sub SetGridDataOnOpenPattern()
        Select Case mMachine
            Case Machine.Kustodian, Machine.KustodianPlus, Machine.KustodianION
                Select Case mModel
                    Case MachineAndModel.Kustodian7P, MachineAndModel.Kustodian8L, MachineAndModel.Kustodian8K, MachineAndModel.Kustodian7R, MachineAndModel.Kustodian8R, MachineAndModel.Kustodian9A
                        ' These models load InitialPatternSettingsKUSTOld.xml, so row 3 holds
                        ' OilOnlyDust and row 4 holds StartCleaning.
                        With grdInitialSettings
                            .Item(3, 0).Value = mPattern.FVPB
                            .Item(3, 1).Value = mPattern.Travel
                            .Item(3, 2).Value = mPattern.RTravel
                            .Item(3, 3).Value = mPattern.OilOnlyDust
                            .Item(3, 4).Value = mPattern.StartCleaning
                            .Refresh()
                        End With
                    Case MachineAndModel.Kustodian9E, MachineAndModel.Kustodian9F, MachineAndModel.Kustodian9G, MachineAndModel.Kustodian9H, MachineAndModel.KustodianPlus9W, MachineAndModel.KustodianPlus9X, MachineAndModel.KustodianPlus9Y, MachineAndModel.KustodianPlus9Z, MachineAndModel.KustodianPlusA1, MachineAndModel.KustodianIONI20, MachineAndModel.KustodianIONI21, MachineAndModel.KustodianIONI22
                        ' These models load InitialPatternSettingsKUSTNew.xml, with StartBrush in
                        ' row 3 and DropBrushInReverse in row 4.
                        With grdInitialSettings
                            .Item(3, 0).Value = mPattern.FVPB
                            .Item(3, 1).Value = mPattern.Travel
                            .Item(3, 2).Value = mPattern.RTravel
                            .Item(3, 3).Value = mPattern.StartBrush
                            .Item(3, 4).Value = mPattern.DropBrushInReverse
                            .Refresh()
                        End With
                    Case MachineAndModel.Kustodian9D, MachineAndModel.KustodianPlus9K, MachineAndModel.KustodianPlus9L, MachineAndModel.KustodianPlus9M, MachineAndModel.KustodianPlus9R, MachineAndModel.KustodianPlus9S, MachineAndModel.KustodianPlus9T, MachineAndModel.KustodianPlus9U, MachineAndModel.KustodianIONI16, MachineAndModel.KustodianIONI17, MachineAndModel.KustodianIONI18, MachineAndModel.KustodianIONI19
                        ' The inner Case Else of the file selection sends these models to
                        ' InitialPatternSettingsKUSTOldStartBrush.xml, which has OilOnlyDust in
                        ' row 3 and StartBrush in row 4.
                        With grdInitialSettings
                            .Item(3, 0).Value = mPattern.FVPB
                            .Item(3, 1).Value = mPattern.Travel
                            .Item(3, 2).Value = mPattern.RTravel
                            .Item(3, 3).Value = mPattern.OilOnlyDust
                            .Item(3, 4).Value = mPattern.StartBrush
                            .Refresh()
                        End With
                End Select

            Case Machine.Standard, Machine.PhoenixSModelC
                Select Case mModel
                    Case MachineAndModel.StandardPhoenixSModelC2006, MachineAndModel.StandardPhoenixSModelC2012, MachineAndModel.PhoenixSModelC2012, MachineAndModel.PhoenixSModelC2013, MachineAndModel.StandardPhoenixSModelC2013, MachineAndModel.PhoenixSModelC2014, MachineAndModel.PhoenixSModelC2015, MachineAndModel.PhoenixSModelC2016, MachineAndModel.PhoenixSModelC2017, MachineAndModel.PhoenixSModelC2018
                        With grdInitialSettings
                            .Item(3, 0).Value = mPattern.FVPB
                            .Item(3, 1).Value = mPattern.Travel
                            .Item(3, 2).Value = mPattern.RTravel
                            ' A DropBrushInReverse below 5 is treated as not set, so Travel is
                            ' shown instead. For example, with DropBrushInReverse 2 and Travel 40,
                            ' row 3 shows 40. mPattern itself keeps the value 2.
                            If mPattern.DropBrushInReverse < 5 Then     'to take care of changing from oil only dust pattern
                                .Item(3, 3).Value = mPattern.Travel
                            Else
                                .Item(3, 3).Value = mPattern.DropBrushInReverse
                            End If
                            ' A CleanOilBoth of 0 is replaced by 3 in mPattern itself, not only in
                            ' the grid, so the default stays with the pattern after it is opened.
                            If mPattern.CleanOilBoth = 0 Then
                                mPattern.CleanOilBoth = 3
                            End If
                            .Item(3, 4).Value = mPattern.CleanOilBoth
                            ' In the same way, a SimultaneousSeparate of 0 is stored back as 1
                            ' before it is displayed.
                            If mPattern.SimultaneousSeparate = 0 Then
                                mPattern.SimultaneousSeparate = 1
                            End If
                            .Item(3, 5).Value = mPattern.SimultaneousSeparate
                            .Item(3, 6).Value = mPattern.StartCleaning
                            .Item(3, 7).Value = mPattern.EndCleaning
                            .Item(3, 8).Value = mPattern.BuffMed
                            .Item(3, 9).Value = mPattern.BuffSlow
                            .Refresh()
                        End With

                    Case Else
                        ' The remaining Standard and Model C models show OilOnlyDust in row 3
                        ' instead of the drop-brush value. Rows 4 to 9 follow the same layout and
                        ' defaults as above.
                        With grdInitialSettings
                            .Item(3, 0).Value = mPattern.FVPB
                            .Item(3, 1).Value = mPattern.Travel
                            .Item(3, 2).Value = mPattern.RTravel
                            .Item(3, 3).Value = mPattern.OilOnlyDust
                            If mPattern.CleanOilBoth = 0 Then
                                mPattern.CleanOilBoth = 3
                            End If
                            .Item(3, 4).Value = mPattern.CleanOilBoth
                            If mPattern.SimultaneousSeparate = 0 Then
                                mPattern.SimultaneousSeparate = 1
                            End If
                            .Item(3, 5).Value = mPattern.SimultaneousSeparate
                            .Item(3, 6).Value = mPattern.StartCleaning
                            .Item(3, 7).Value = mPattern.EndCleaning
                            .Item(3, 8).Value = mPattern.BuffMed
                            .Item(3, 9).Value = mPattern.BuffSlow
                            .Refresh()
                        End With
                End Select

            Case Machine.PhoenixSModelB
                Select Case mModel
                    Case MachineAndModel.StandardPhoenixSModelB2009, MachineAndModel.PhoenixSModelB2009
                        ' The 2009 Model B layout matches the Model C drop-brush layout.
                        ' FillIntialSettingsGrid hides rows 8 and 9 (BuffMed and BuffSlow) for
                        ' these two models.
                        With grdInitialSettings
                            .Item(3, 0).Value = mPattern.FVPB
                            .Item(3, 1).Value = mPattern.Travel
                            .Item(3, 2).Value = mPattern.RTravel
                            If mPattern.DropBrushInReverse < 5 Then     'to take care of changing from oil only dust pattern
                                .Item(3, 3).Value = mPattern.Travel
                            Else
                                .Item(3, 3).Value = mPattern.DropBrushInReverse
                            End If
                            If mPattern.CleanOilBoth = 0 Then
                                mPattern.CleanOilBoth = 3
                            End If
                            .Item(3, 4).Value = mPattern.CleanOilBoth
                            If mPattern.SimultaneousSeparate = 0 Then
                                mPattern.SimultaneousSeparate = 1
                            End If
                            .Item(3, 5).Value = mPattern.SimultaneousSeparate
                            .Item(3, 6).Value = mPattern.StartCleaning
                            .Item(3, 7).Value = mPattern.EndCleaning
                            .Item(3, 8).Value = mPattern.BuffMed
                            .Item(3, 9).Value = mPattern.BuffSlow
                            .Refresh()
                        End With

                    Case Else
                        ' Other Model B patterns have no row 3 brush value, so everything after
                        ' RTravel moves up one row and rows 7 to 9 hold the three spray settings.
                        With grdInitialSettings
                            .Item(3, 0).Value = mPattern.FVPB
                            .Item(3, 1).Value = mPattern.Travel
                            .Item(3, 2).Value = mPattern.RTravel
                            If mPattern.CleanOilBoth = 0 Then
                                mPattern.CleanOilBoth = 3
                            End If
                            .Item(3, 3).Value = mPattern.CleanOilBoth
                            If mPattern.SimultaneousSeparate = 0 Then
                                mPattern.SimultaneousSeparate = 1
                            End If
                            .Item(3, 4).Value = mPattern.SimultaneousSeparate
                            .Item(3, 5).Value = mPattern.StartCleaning
                            .Item(3, 6).Value = mPattern.EndCleaning
                            .Item(3, 7).Value = mPattern.SprayOn
                            .Item(3, 8).Value = mPattern.SprayOff
                            .Item(3, 9).Value = mPattern.LastSpray
                            .Refresh()

                        End With
                End Select

            Case Machine.KustodianWalker
                Select Case mModel
                    Case MachineAndModel.KustodianWalkerZTR39, MachineAndModel.KustodianWalkerZTR40, MachineAndModel.KustodianWalkerZTR41, MachineAndModel.KustodianWalkerZTR42, MachineAndModel.KustodianWalkerZTR43
                        ' Each Walker group fills only rows 0 to 3 or 0 to 4, matching its own ZTR
                        ' template file.
                        With grdInitialSettings
                            .Item(3, 0).Value = mPattern.FVPB
                            .Item(3, 1).Value = mPattern.Travel
                            .Item(3, 2).Value = mPattern.RTravel
                            .Item(3, 3).Value = mPattern.StartBrush
                            .Refresh()
                        End With
                    Case MachineAndModel.KustodianWalkerZTR44, MachineAndModel.KustodianWalkerZTR45, MachineAndModel.KustodianWalkerZTR46
                        With grdInitialSettings
                            .Item(3, 0).Value = mPattern.FVPB
                            .Item(3, 1).Value = mPattern.Travel
                            .Item(3, 2).Value = mPattern.RTravel
                            .Item(3, 3).Value = mPattern.DropBrushInReverse
                            .Refresh()
                        End With
                    Case MachineAndModel.KustodianWalkerZTR47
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
    ''' Saves the current contents of grdInitialSettings as the XML template for the active machine
    ''' and model. It uses the same file mapping that SetIntialPatternSettings reads, so the saved
    ''' rows become the defaults the next time the grid is loaded.
    ''' </summary>
    Private Sub CreateInitialPatternSettings()
        Dim ds As New DataSet()
        ds.Tables.Add("PatternSettingsDMs")
        With ds.Tables("PatternSettingsDMs")
            .Columns.Add("Name", GetType(String))
            .Columns.Add("DM", GetType(String))
            .Columns.Add("Resource", GetType(String))
            .Columns.Add("Value", GetType(String))
        End With
        ' Stops one row short of RowCount, so the grid's final row is never written. With RowCount
        ' 6, rows 0 to 4 are saved. Column 0 holds the display name, which FillIntialSettingsGrid
        ' may have replaced with the translated resource text.
        For i = 0 To grdInitialSettings.RowCount - 2
            Dim row As DataRow = ds.Tables(0).NewRow()
            row("Name") = grdInitialSettings.Item(0, i).Value
            row("DM") = grdInitialSettings.Item(1, i).Value
            row("Resource") = grdInitialSettings.Item(2, i).Value
            row("Value") = grdInitialSettings.Item(3, i).Value
            ds.Tables(0).Rows.Add(row)
        Next
        Select Case mMachine
            Case Machine.Kustodian, Machine.KustodianPlus, Machine.KustodianION
                Select Case mModel
                    Case MachineAndModel.Kustodian9E, MachineAndModel.Kustodian9F, MachineAndModel.Kustodian9G, MachineAndModel.Kustodian9H, MachineAndModel.KustodianPlus9W, MachineAndModel.KustodianPlus9X, MachineAndModel.KustodianPlus9Y, MachineAndModel.KustodianPlus9Z, MachineAndModel.KustodianPlusA1, MachineAndModel.KustodianIONI20, MachineAndModel.KustodianIONI21, MachineAndModel.KustodianIONI22
                        ds.WriteXml(common.AppPath & "InitialPatternSettingsKUSTNew.xml")
                    Case MachineAndModel.Kustodian7P, MachineAndModel.Kustodian8L, MachineAndModel.Kustodian8K, MachineAndModel.Kustodian7R, MachineAndModel.Kustodian8R, MachineAndModel.Kustodian9A
                        ds.WriteXml(common.AppPath & "InitialPatternSettingsKUSTOld.xml")
                    Case Else
                        ds.WriteXml(common.AppPath & "InitialPatternSettingsKUSTOldStartBrush.xml")
                End Select

            Case Machine.Standard, Machine.PhoenixSModelC
                Select Case mModel
                    Case MachineAndModel.StandardPhoenixSModelC2006, MachineAndModel.StandardPhoenixSModelC2012, MachineAndModel.PhoenixSModelC2012, MachineAndModel.PhoenixSModelC2013, MachineAndModel.StandardPhoenixSModelC2013
                        ds.WriteXml(common.AppPath & "InitialPatternSettingsStandardPXSMCDropBrush.xml")
                    Case MachineAndModel.PhoenixSModelC2014, MachineAndModel.PhoenixSModelC2015, MachineAndModel.PhoenixSModelC2016, MachineAndModel.PhoenixSModelC2017, MachineAndModel.PhoenixSModelC2018
                        ds.WriteXml(common.AppPath & "InitialPatternSettingsST2008.xml")
                    Case Else
                        ds.WriteXml(common.AppPath & "InitialPatternSettingsStandardPXSMC.xml")
                End Select
            Case Machine.PhoenixSModelB
                Select Case mModel
                    Case MachineAndModel.StandardPhoenixSModelB2009, MachineAndModel.PhoenixSModelB2009
                        ds.WriteXml(common.AppPath & "InitialPatternSettingsST2008.xml")
                    Case Else
                        ds.WriteXml(common.AppPath & "InitialPatternSettingsPXSMB.xml")
                End Select

            ' A Walker model outside these three groups writes no file at all.
            Case Machine.KustodianWalker
                Select Case mModel
                    Case MachineAndModel.KustodianWalkerZTR39, MachineAndModel.KustodianWalkerZTR40, MachineAndModel.KustodianWalkerZTR41, MachineAndModel.KustodianWalkerZTR42, MachineAndModel.KustodianWalkerZTR43
                        ds.WriteXml(common.AppPath & "InitialPatternSettingsKUSTZTROld.xml")
                    Case MachineAndModel.KustodianWalkerZTR44, MachineAndModel.KustodianWalkerZTR45, MachineAndModel.KustodianWalkerZTR46
                        ds.WriteXml(common.AppPath & "InitialPatternSettingsKUSTZTRNew.xml")
                    Case MachineAndModel.KustodianWalkerZTR47
                        ds.WriteXml(common.AppPath & "InitialPatternSettingsKUSTZTR47.xml")
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Binds the given table to the grid, setting the data source to Nothing first so the previous
    ''' binding is dropped. It keeps only the name (column 0) and value (column 3) visible, and
    ''' hides the DM and Resource columns.
    ''' </summary>
    Private Sub FillIntialSettingsGrid(ByVal dt As DataTable)
        grdInitialSettings.DataSource = Nothing
        grdInitialSettings.DataSource = dt
        grdInitialSettings.Columns(0).Width = 140
        grdInitialSettings.Columns(1).Visible = False
        grdInitialSettings.Columns(2).Visible = False
        grdInitialSettings.Columns(3).Width = 50
        '@@@@@@@@@@@@@ML change language info @@@@@@@@@@@@@@
        Try
            ' Rows with an empty Resource keep their Name text. Every other row gets its Name
            ' replaced by ml_resource of the Resource value. Because the name comes from the
            ' Resource column each time, running this again gives the same result.
            For i As Integer = 0 To dt.Rows.Count - 1
                If dt.Rows(i)(2).Equals("") Then
                    Dim s1 As String = dt.Rows(i)(0).ToString
                    dt.Rows(i)(0) = s1
                Else
                    Dim s1 As String = MLString.ml_resource(dt.Rows(i)(2))
                    dt.Rows(i)(0) = s1
                End If
            Next
            ' For the two Model B 2009 models, rows 8 and 9 are hidden (zero height and not
            ' visible) but stay in the table. They are still filled by SetGridDataOnOpenPattern
            ' and saved by CreateInitialPatternSettings.
            Select Case mModel
                Case MachineAndModel.PhoenixSModelB2009, MachineAndModel.StandardPhoenixSModelB2009
                    grdInitialSettings.Rows(8).Height = 0
                    grdInitialSettings.Rows(9).Height = 0
                    grdInitialSettings.Rows(8).Visible = False
                    grdInitialSettings.Rows(9).Visible = False
            End Select
        Catch ex As Exception
            ' Any failure here, including a table with fewer than 10 rows for the Model B 2009
            ' case, is reported in a message box ending with " Language File".
            MsgBox(ex.Message & " Language File")
        End Try

    End Sub

    ''' <summary>
    ''' Chooses the template file for mMachine and mModel under common.AppPath, reads it into a
    ''' DataSet and passes its first table through Invoke, so the FillDataGrid delegate runs on the
    ''' form's UI thread. The same table is localised afterwards, so the grid shows the translated
    ''' names.
    ''' </summary>
    Private Sub SetIntialPatternSettings()
        Try
            Dim ds As New DataSet

            Select Case mMachine
                Case Machine.Kustodian, Machine.KustodianPlus, Machine.KustodianION
                    Select Case mModel
                        Case MachineAndModel.Kustodian9E, MachineAndModel.Kustodian9F, MachineAndModel.Kustodian9G, MachineAndModel.Kustodian9H, MachineAndModel.KustodianPlus9W, MachineAndModel.KustodianPlus9X, MachineAndModel.KustodianPlus9Y, MachineAndModel.KustodianPlus9Z, MachineAndModel.KustodianPlusA1, MachineAndModel.KustodianIONI20, MachineAndModel.KustodianIONI21, MachineAndModel.KustodianIONI22
                            ds.ReadXml(common.AppPath & "InitialPatternSettingsKUSTNew.xml")
                        Case MachineAndModel.Kustodian7P, MachineAndModel.Kustodian8L, MachineAndModel.Kustodian8K, MachineAndModel.Kustodian7R, MachineAndModel.Kustodian8R, MachineAndModel.Kustodian9A
                            ds.ReadXml(common.AppPath & "InitialPatternSettingsKUSTOld.xml")
                        Case Else
                            ds.ReadXml(common.AppPath & "InitialPatternSettingsKUSTOldStartBrush.xml")
                    End Select

                Case Machine.Standard, Machine.PhoenixSModelC
                    Select Case mModel
                        Case MachineAndModel.StandardPhoenixSModelC2006, MachineAndModel.StandardPhoenixSModelC2012, MachineAndModel.PhoenixSModelC2012, MachineAndModel.PhoenixSModelC2013, MachineAndModel.StandardPhoenixSModelC2013
                            ds.ReadXml(common.AppPath & "InitialPatternSettingsStandardPXSMCDropBrush.xml")
                        Case MachineAndModel.PhoenixSModelC2014, MachineAndModel.PhoenixSModelC2015, MachineAndModel.PhoenixSModelC2016, MachineAndModel.PhoenixSModelC2017, MachineAndModel.PhoenixSModelC2018
                            ds.ReadXml(common.AppPath & "InitialPatternSettingsST2008.xml")
                        Case Else
                            ds.ReadXml(common.AppPath & "InitialPatternSettingsStandardPXSMC.xml")
                    End Select

                Case Machine.PhoenixSModelB
                    Select Case mModel
                        Case MachineAndModel.StandardPhoenixSModelB2009, MachineAndModel.PhoenixSModelB2009
                            ds.ReadXml(common.AppPath & "InitialPatternSettingsST2008.xml")
                        Case Else
                            ds.ReadXml(common.AppPath & "InitialPatternSettingsPXSMB.xml")
                    End Select

                Case Machine.KustodianWalker
                    Select Case mModel
                        Case MachineAndModel.KustodianWalkerZTR39, MachineAndModel.KustodianWalkerZTR40, MachineAndModel.KustodianWalkerZTR41, MachineAndModel.KustodianWalkerZTR42, MachineAndModel.KustodianWalkerZTR43
                            ds.ReadXml(common.AppPath & "InitialPatternSettingsKUSTZTROld.xml")
                        Case MachineAndModel.KustodianWalkerZTR44, MachineAndModel.KustodianWalkerZTR45, MachineAndModel.KustodianWalkerZTR46
                            ds.ReadXml(common.AppPath & "InitialPatternSettingsKUSTZTRNew.xml")
                        Case MachineAndModel.KustodianWalkerZTR47
                            ds.ReadXml(common.AppPath & "InitialPatternSettingsKUSTZTR47.xml")
                    End Select
            End Select
            ' Invoke takes the delegate's arguments as an object array, so the table is wrapped in
            ' a one-element array.
            Dim param(0) As Object
            param(0) = ds.Tables(0)
            Invoke(FillDataGrid, param)
            '@@@@@@@@@@@@@@ML Change language info @@@@@@@@@@@@@@@@@@@@@
            Try
                ' Repeats the Name-from-Resource translation on the table now bound to the grid.
                ' Because the name is derived from column 2, rows already translated end up with
                ' the same text.
                For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    If ds.Tables(0).Rows(i)(2).Equals("") Then
                        Dim s1 As String = ds.Tables(0).Rows(i)(0)
                        ds.Tables(0).Rows(i)(0) = s1
                    Else
                        Dim s1 As String = MLString.ml_resource(ds.Tables(0).Rows(i)(2))
                        ds.Tables(0).Rows(i)(0) = s1
                    End If
                Next
            Catch ex As Exception
                MsgBox(ex.Message & " Lang")
            End Try
        Catch ex As Exception
            ' Any failure in loading, such as a missing or unreadable file, or no table when no
            ' Case matched, shows this permissions balloon and leaves the grid unchanged.
            common.doBalloon("You may not have permissions to access this Initial Patterns file. Check with your administrator.", 4)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Opens the SetIntialPattern dialog for one settings row, passing the row index, display name,
    ''' current value and the Travel and RTravel values from rows 1 and 2. On OK, it writes the
    ''' chosen value back into column 3 of that row.
    ''' </summary>
    Private Sub LaunchIntialSettingSelectionForm(ByVal rIndex As Integer)
        ' A negative index comes from a click on the column header, so nothing opens.
        If rIndex < 0 Then Exit Sub
        Dim f As SetIntialPattern
        Dim sName As String = Convert.ToString(grdInitialSettings.Item(0, rIndex).Value)
        Dim mSetting As String = Convert.ToString(grdInitialSettings.Item(3, rIndex).Value)
        ' Travel and RTravel are converted to Integer from the fixed rows 1 and 2, where every
        ' branch of SetGridDataOnOpenPattern places them.
        Dim travel As Integer = grdInitialSettings.Item(3, 1).Value
        Dim rTravel As Integer = grdInitialSettings.Item(3, 2).Value
        Select Case sName
            ' Rows with an empty name, or with the localised "Open" text, have no selection
            ' dialog.
            Case "", MLString.ml_string(1806, "Open")
                Exit Sub
        End Select
        f = New SetIntialPattern(rIndex, sName, mSetting, travel, rTravel)
        f.ShowDialog()

        If f.DialogResult = Windows.Forms.DialogResult.OK Then
            ' Only the grid cell changes here. mPattern is not updated in this method.
            grdInitialSettings.Item(3, rIndex).Value = f.ComboValue
            grdInitialSettings.Refresh()
        End If
    End Sub
    ' This event handles when a user clicks on a cell in the patterns grid.  
    Private Sub grdInitialSettings_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grdInitialSettings.CellClick
        ' A click in any column of a row opens the dialog for that row, including clicks on the
        ' name column.
        LaunchIntialSettingSelectionForm(e.RowIndex)
    End Sub

End Class

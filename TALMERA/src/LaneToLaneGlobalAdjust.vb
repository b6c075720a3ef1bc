''' <summary>
''' Edits lane-to-lane values for two walking directions and moves them between two grids, saved XML
''' files and DM memory on a PLC. Each direction keeps its own DataSet whose single table "System"
''' is bound to a grid, plus a 90-slot array that mirrors five consecutive DM blocks. A read button
''' sets a Reading flag and requests the first 20-word block. mPLC_ReadDone then copies each block
''' into the array at its offset, and mPLC_AfterReadDone requests the next block until a final
''' 10-word block, after which it pushes the values into grid rows on the UI thread. Writes mirror
''' this: PreparearrforWriteDM fills the array, the send button writes the first block, and
''' mPLC_AfterWriteDone chains the rest. The Reading and Writing flags decide which chain a shared
''' PLC event belongs to, and the plus and minus buttons change every other row of a grid together
''' within 170 to 1000.
''' </summary>
Public Class LaneToLaneGlobalAdjust

    Private WithEvents mPLC As PLC
    ''' <summary>
    ''' Left-to-right mirror of DM memory: slots 0-19, 20-39, 40-59, 60-79 and 80-89 come from the
    ''' blocks read at 0310, 0330, 0350, 0370 and 0390. It is typed String, so integers from the PLC
    ''' are stored as text and converted back when copied into Integer write buffers.
    ''' </summary>
    Dim DMValue_LR(89) As String
    Dim DMValue_RL(89) As String
    ''' <summary>
    ''' Right-to-left mirror filled the same way from the blocks at 0399 through 0479. It is
    ''' reversed as a whole after reading and before writing, so grid row 0 pairs with slot 89 of
    ''' the unreversed array.
    ''' </summary>
    Dim RightLeftArray(89) As String
    Private DMLoopCounter As Integer
    ''' <summary>
    ''' These flags route the shared mPLC events to the right chain. A button sets a flag to start a
    ''' chain, and the final block of that chain clears it.
    ''' </summary>
    Private ReadingLRDM As Boolean = False
    Private WritingLRDM As Boolean = False
    Private ReadingRLDM As Boolean = False
    Private WritingRLDM As Boolean = False
    ''' <summary>
    ''' Set in Load from the saved machine setting and read only by MachineTextFromKOSISettings.
    ''' </summary>
    Private mMachine As Machine = Nothing
    ''' <summary>
    ''' Scratch labels reused by both SetGridPropertyNames methods; 201 slots fit Lanes up to 202,
    ''' because indexes run to Lanes - 2.
    ''' </summary>
    Dim GridProperty(200) As String
    ''' <summary>
    ''' ds backs grdLefttoRight and dsR backs grdRightToLeft. Each receives exactly one table named
    ''' "System" during Load.
    ''' </summary>
    Dim ds As New DataSet
    Dim dsR As New DataSet

    ''' <summary>
    ''' Lane count from settings; each grid gets Lanes - 1 rows, one per adjacent lane pair.
    ''' </summary>
    Private Lanes As Integer
    Private PortNumber As Integer

    Private Const StartDMLR As Integer = 8880

    ''' <summary>
    ''' Selected row for each grid, 0 for capping and 1 for rail. The selected row decides whether
    ''' the plus and minus buttons change the even rows or the odd rows.
    ''' </summary>
    Dim LeftGridRow As Integer
    Dim RightGridRow As Integer
    Dim LeftValue As Integer
    Dim RightValue As Integer

    ''' <summary>
    ''' Delegate instance that Me.Invoke uses to run GetGridData on the UI thread when the PLC
    ''' read-done event arrives.
    ''' </summary>
    Private SetGridData As New delGridData(AddressOf GetGridData)
    ''' <summary>
    ''' Next grid row to fill during a read; the read buttons reset it to 0 and the final read block
    ''' advances it once per lane.
    ''' </summary>
    Dim rowIndex As Integer = 0
    Private SetLevelBar As New delLevelBar(AddressOf IndexLevelBar)
    ''' <summary>
    ''' Progress count shown in LevelBar1. It is advanced per lane after a read and reset both by
    ''' the read buttons and when the bar is hidden.
    ''' </summary>
    Private BarIndex As Integer = 0


#Region "Threading Supports"
    ''' <summary>
    ''' Both helpers go through Me.Invoke so that PLC event handlers can change controls on the UI
    ''' thread; Invoke blocks until the change is done.
    ''' </summary>
    Private Sub SetButtonStates(ByVal C As Control, ByVal Enable As Boolean)
        Me.Invoke(SetButtonState, {C, Enable})
    End Sub
    Private Sub SetControlesVisibleInvisible(ByVal C As Control, ByVal Visible As Boolean)
        Me.Invoke(SetButtonVisibleState, {C, Visible})
    End Sub

    Private Delegate Sub delLevelBar(ByVal value As Integer, ByVal State As Boolean)
    ''' <summary>
    ''' Sets the bar position and visibility. Hiding the bar also zeroes both the bar and BarIndex,
    ''' so the next read starts from an empty bar.
    ''' </summary>
    Private Sub IndexLevelBar(ByVal value As Integer, ByVal State As Boolean)
        LevelBar1.Value = value
        LevelBar1.Visible = State
        If State = False Then
            LevelBar1.Value = 0
            BarIndex = 0
        End If
    End Sub

#End Region



    Private Delegate Sub delGridData(ByVal ButtonClicked As Integer, ByVal Value As String, ByVal row As Integer)
    ''' <summary>
    ''' ButtonClicked picks the table: 0 selects ds, 1 selects dsR, and any other value changes
    ''' nothing. Inches is Value times 0.31, and Centimeter is that times 2.54 rounded to two
    ''' places; for example, "200" gives 62 and 157.48. The grid is rebound and its widths reapplied
    ''' after each row. Any exception is swallowed. A row index past the table throws before any
    ''' cell is written. A non-numeric Value fails at CInt after the Value cell is already set,
    ''' leaving Inches and Centimeter unchanged.
    ''' </summary>
    Private Sub GetGridData(ByVal ButtonClicked As Integer, ByVal Value As String, ByVal row As Integer)
        Try
            If ButtonClicked = 0 Then
                Dim dr As System.Data.DataRow = ds.Tables("System").Rows(row)
                dr("Value") = Value
                dr("Inches") = CInt(Value) * 0.31
                dr("Centimeter") = FormatNumber(CInt(Value) * 0.31 * 2.54, 2)
                grdLefttoRight.Sheets(0).DataSource = ds.Tables(0)
                SetGridSettings(grdLefttoRight.Sheets(0))
                grdLefttoRight.Sheets(0).AddSelection(0, 0, 1, 1)

            ElseIf ButtonClicked = 1 Then
                Dim dr As System.Data.DataRow = dsR.Tables("System").Rows(row)
                dr("Value") = Value
                dr("Inches") = CInt(Value) * 0.31
                dr("Centimeter") = FormatNumber(CInt(Value) * 0.31 * 2.54, 2)
                grdRightToLeft.Sheets(0).DataSource = dsR.Tables(0)
                SetGridSettings(grdRightToLeft.Sheets(0))
                grdRightToLeft.Sheets(0).AddSelection(0, 0, 1, 1)

            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Maps the machine type loaded in Load to an upper-case display name; any value not listed
    ''' returns an empty string.
    ''' </summary>
    Private Function MachineTextFromKOSISettings() As String
        Select Case mMachine
            Case Machine.WalkerTC
                Return "Walker Touch Screen for KUSTODIAN"
            Case Machine.IONTC
                Return "ION Touch Screen for KUSTODIAN"
            Case Machine.Kustodian
                Return "KUSTODIAN"
            Case Machine.KustodianPlus
                Return "KUSTODIAN PLUS"
            Case Machine.KustodianION     ''09/20/2018 Add support for KUSTODIN ION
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

    ''' <summary>
    ''' Refuses to save while the first Value cell is empty, meaning nothing has been read or opened
    ''' yet. The whole ds DataSet is written as XML into the GlobalLeftRightWalk folder that Load
    ''' creates. An empty FileName from the dialog writes nothing, and the name is used exactly as
    ''' the dialog returns it.
    ''' </summary>
    Private Sub SaveLeftToRight()
        If grdLefttoRight.ActiveSheet.GetText(0, 1) = "" Then
            doBalloon("Read or Open File", Common.AlertType.Information)
            Exit Sub
        End If
        Dim sb As New SaveBox(True)
        sb.ShowDialog()

        If sb.FileName <> "" Then
            Dim FileName As String = sb.FileName
            ds.WriteXml(AppPath() & "GlobalLeftRightWalk\" & FileName)
        End If

    End Sub

    ''' <summary>
    ''' Same as SaveLeftToRight but for dsR and the GlobalRightLeftWalk folder.
    ''' </summary>
    Private Sub SaveRightToLeft()
        If grdRightToLeft.ActiveSheet.GetText(0, 1) = "" Then
            doBalloon("Read or Open File", Common.AlertType.Information)
            Exit Sub
        End If
        Dim sb As New SaveBox(True)
        sb.ShowDialog()

        If sb.FileName <> "" Then
            Dim FileName As String = sb.FileName
            dsR.WriteXml(AppPath() & "GlobalRightLeftWalk\" & FileName)
        End If
    End Sub

    ''' <summary>
    ''' Writes to the fixed file LeftRightWalk.xml, which LoadDefaults reads back. Only No and
    ''' Cancel stop the save; any other answer overwrites the file.
    ''' </summary>
    Private Sub SaveLeftRightAsDefault()
        'This is a Save As Default button routine
        Dim r As DialogResult = DoQuestionBalloon(MLString.ml_string(1642, "SAVE CURRENTLY DISPLAYED LEFT TO RIGHT SKIPPING AS DEFAULTS?"))
        If r = Windows.Forms.DialogResult.No Or r = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        ds.WriteXml(AppPath() & "LeftRightWalk.xml")
        doBalloon(MLString.ml_string(1643, "LEFT TO RIGHT SKIPPING AS DEFAULTS SAVED."), Common.AlertType.Information)
    End Sub
    ''' <summary>
    ''' Right-to-left counterpart, using the fixed file RightLeftWalk.xml that LoadDefaults reads.
    ''' </summary>
    Private Sub SaveRightLeftAsDefault()
        'This is a Save As Default button routine
        Dim r As DialogResult = DoQuestionBalloon(MLString.ml_string(1526, "SAVE CURRENTLY DISPLAYED  RIGHT TO LEFT  SKIPPING AS DEFAULTS?"))
        If r = Windows.Forms.DialogResult.No Or r = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        dsR.WriteXml(AppPath() & "RightLeftWalk.xml")
        doBalloon(MLString.ml_string(1527, "RIGHT TO LEFT SKIPPING AS DEFAULTS SAVED."), Common.AlertType.Information)
    End Sub

#Region "Load, Loading and Saving Defaults"
    ''' <summary>
    ''' Closes the serial PLC link when the form closes; ClosePLC swallows any failure and then
    ''' pauses 250 ms.
    ''' </summary>
    Private Sub LaneToLaneGlobalAdjust_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ClosePLC()
    End Sub

    ''' <summary>
    ''' Creates the folders first so the save, open and delete dialogs always have a directory to
    ''' list. The tables are built from Lanes before LoadPLC opens the port. For example, Lanes = 8
    ''' gives 7 grid rows and a bar maximum of 10.
    ''' </summary>
    Private Sub LaneToLaneGlobalAdjust_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Not IO.Directory.Exists(AppPath() + "GlobalLeftRightWalk") Then
            IO.Directory.CreateDirectory(AppPath() + "GlobalLeftRightWalk")
        End If
        If Not IO.Directory.Exists(AppPath() + "GlobalRightLeftWalk") Then
            IO.Directory.CreateDirectory(AppPath() + "GlobalRightLeftWalk")
        End If

        mMachine = Jalmeria.Machines.GetMachine(My.Settings.MT)

        Lanes = My.Settings.Lanes
        PortNumber = My.Settings.Comm
        LevelBar1.Maximum = Lanes + 2

        SetGridPropertyNames()
        SetGridPropertyNamesR()
        LoadPLC()
    End Sub

    ''' <summary>
    ''' Each branch reads into a local DataSet that shadows the field of the same name, so the grid
    ''' shows the loaded table while ds and dsR keep their own tables. GetGridData, the save
    ''' routines and the open buttons keep working on the field tables. A missing file only shows a
    ''' balloon; the other direction is still tried.
    ''' </summary>
    Private Sub LoadDefaults()
        If IO.File.Exists(AppPath() & "LeftRightWalk.xml") Then
            Dim ds As New DataSet
            ds.ReadXml(AppPath() & "LeftRightWalk.xml")
            grdLefttoRight.DataSource = ds.Tables(0)
            SetGridSettings(grdLefttoRight.Sheets(0))
        Else
            doBalloon(MLString.ml_string(1492, "Settings File Does Not Exist"), Common.AlertType.Information)
        End If

        If IO.File.Exists(AppPath() & "RightLeftWalk.xml") Then
            Dim ds As New DataSet
            ds.ReadXml(AppPath() & "RightLeftWalk.xml")
            grdRightToLeft.DataSource = ds.Tables(0)
            SetGridSettings(grdRightToLeft.Sheets(0))
        Else
            doBalloon(MLString.ml_string(1492, "Settings File Does Not Exist"), Common.AlertType.Information)
        End If
    End Sub

    ''' <summary>
    ''' Widths apply to the Lanes, Value, Inches and Centimeter columns in that order, so the sheet
    ''' must have at least four columns.
    ''' </summary>
    Private Sub SetGridSettings(ByVal g As FarPoint.Win.Spread.SheetView)
        g.Columns(0).Width = 50
        g.Columns(1).Width = 50
        g.Columns(2).Width = 50
        g.Columns(3).Width = 75
    End Sub

    ''' <summary>
    ''' Labels run upward: Lanes = 4 gives "1-2", "2-3" and "3-4", that is, Lanes - 1 rows. Adding a
    ''' second table named "System" to ds throws, so this runs once per form. All columns are
    ''' strings, so rows can start with empty Value cells.
    ''' </summary>
    Private Sub SetGridPropertyNames()
        Dim TM As Integer = 0
        For I = 0 To Lanes - 2
            TM = I + 1
            GridProperty(I) = TM & "-" & TM + 1
        Next

        Dim MyTable As DataTable
        MyTable = ds.Tables.Add("System")

        MyTable.Columns.Add("Lanes", GetType(System.String))
        MyTable.Columns.Add("Value", GetType(System.String))
        MyTable.Columns.Add("Inches", GetType(System.String))
        MyTable.Columns.Add("Centimeter", GetType(System.String))

        Dim Row As DataRow
        For I = 0 To Lanes - 2
            Row = ds.Tables("System").NewRow()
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
    ''' Labels run downward: Lanes = 4 gives "4-3", "3-2" and "2-1", matching the reversed order
    ''' used when reading and writing right-to-left data.
    ''' </summary>
    Private Sub SetGridPropertyNamesR()
        Dim TM As Integer = 0
        For I = 0 To Lanes - 2
            TM = Lanes - I
            GridProperty(I) = TM & "-" & TM - 1
        Next

        Dim MyTable As DataTable
        MyTable = dsR.Tables.Add("System")

        MyTable.Columns.Add("Lanes", GetType(System.String))
        MyTable.Columns.Add("Value", GetType(System.String))
        MyTable.Columns.Add("Inches", GetType(System.String))
        MyTable.Columns.Add("Centimeter", GetType(System.String))

        Dim Row As DataRow
        For I = 0 To Lanes - 2
            Row = dsR.Tables("System").NewRow()
            Row("Lanes") = GridProperty(I)
            Row("Value") = ""
            Row("Inches") = ""
            Row("Centimeter") = ""
            dsR.Tables("System").Rows.Add(Row)
        Next
        grdRightToLeft.DataSource = dsR.Tables("System")
        SetGridSettings(grdRightToLeft.Sheets(0))
    End Sub

    ''' <summary>
    ''' Loads both default files into the grids through LoadDefaults.
    ''' </summary>
    Private Sub btnDefaults_Click(sender As Object, e As EventArgs)
        'This is for loading the deaults only
        LoadDefaults()
    End Sub


#End Region

#Region "Left To Right Walking"
    ''' <summary>
    ''' Selects row 0, the capping row, for the plus and minus buttons. If the cell is empty, CInt
    ''' throws and the catch leaves LeftValue unchanged, but the row and label have already been
    ''' switched.
    ''' </summary>
    Private Sub btnAdjustCappingLR_Click(sender As Object, e As EventArgs) Handles btnAdjustCappingLR.Click
        Try
            grdLefttoRight.Sheets(0).AddSelection(0, 0, 1, 1)
            LeftGridRow = 0
            lblAdjustModeLR.Text = MLString.ml_string(1644, "Adjust Mode Capping")
            LeftValue = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Selects row 1, the rail row, with the same empty-cell behaviour as the capping button.
    ''' </summary>
    Private Sub btnAdjustRailLR_Click(sender As Object, e As EventArgs) Handles btnAdjustRailLR.Click
        Try
            grdLefttoRight.Sheets(0).AddSelection(1, 0, 1, 1)
            LeftGridRow = 1
            lblAdjustModeLR.Text = MLString.ml_string(1645, "Adjust Mode Rail")
            LeftValue = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1))
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnPlus1_Click(sender As Object, e As EventArgs) Handles btnLRPlus1.Click
        Dim I As Integer = 0
        Dim Increment As Integer = 0
        Try
            LeftValue = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1))
            Increment = LeftValue + 1
            If Increment >= 1000 Then
                Increment = 1000
                LeftValue = 1000
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, "1000")
            End If
            lblValueLR.Text = Increment.ToString()
            If LeftGridRow = 0 Then
                For X As Integer = 0 To grdLefttoRight.Sheets(0).Rows.Count - 1
                    grdLefttoRight.Sheets(0).SetText(I, 1, Increment.ToString())
                    grdLefttoRight.Sheets(0).SetText(I, 2, (Increment * 0.31))
                    grdLefttoRight.Sheets(0).SetText(I, 3, FormatNumber(Increment * 0.31 * 2.54, 2))
                    I += 2
                Next
            Else
                I = 1
                For X As Integer = 1 To grdLefttoRight.Sheets(0).Rows.Count - 1
                    grdLefttoRight.Sheets(0).SetText(I, 1, Increment.ToString())
                    grdLefttoRight.Sheets(0).SetText(I, 2, (Increment * 0.31))
                    grdLefttoRight.Sheets(0).SetText(I, 3, FormatNumber(Increment * 0.31 * 2.54, 2))
                    I += 2
                Next
            End If
            lblValueLR.Text = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The 170 floor is tested before subtracting: a value of 170 or below resets only the selected
    ''' cell to 170 and exits without touching other rows. A value of 171 becomes 170 and is spread
    ''' to every second row.
    ''' </summary>
    Private Sub btnLRMinus1_Click(sender As Object, e As EventArgs) Handles btnLRMinus1.Click
        Dim I As Integer = 0
        Dim Increment As Integer = 0
        Try
            LeftValue = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1))
            If LeftValue <= 170 Then
                LeftValue = 170
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, "170")
                Exit Sub
            End If
            Increment = LeftValue - 1
            lblValueLR.Text = Increment.ToString()
            If LeftGridRow = 0 Then
                For X As Integer = 0 To grdLefttoRight.Sheets(0).Rows.Count - 1
                    grdLefttoRight.Sheets(0).SetText(I, 1, Increment.ToString())
                    grdLefttoRight.Sheets(0).SetText(I, 2, (Increment * 0.31))
                    grdLefttoRight.Sheets(0).SetText(I, 3, FormatNumber(Increment * 0.31 * 2.54, 2))
                    I += 2
                Next
            Else
                I = 1
                For X As Integer = 1 To grdLefttoRight.Sheets(0).Rows.Count - 1
                    grdLefttoRight.Sheets(0).SetText(I, 1, Increment.ToString())
                    grdLefttoRight.Sheets(0).SetText(I, 2, (Increment * 0.31))
                    grdLefttoRight.Sheets(0).SetText(I, 3, FormatNumber(Increment * 0.31 * 2.54, 2))
                    I += 2
                Next
            End If
            lblValueLR.Text = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same as the +1 button with a step of 10; for example, 995 gives 1005, which is clamped to
    ''' 1000.
    ''' </summary>
    Private Sub btnLRPlus10_Click(sender As Object, e As EventArgs) Handles btnLRPlus10.Click
        Dim I As Integer = 0
        Dim Increment As Integer = 0
        Try
            LeftValue = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1))
            Increment = LeftValue + 10
            If Increment >= 1000 Then
                Increment = 1000
                LeftValue = 1000
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, "1000")
            End If
            lblValueLR.Text = Increment.ToString()
            If LeftGridRow = 0 Then
                For X As Integer = 0 To grdLefttoRight.Sheets(0).Rows.Count - 1
                    grdLefttoRight.Sheets(0).SetText(I, 1, Increment.ToString())
                    grdLefttoRight.Sheets(0).SetText(I, 2, (Increment * 0.31))
                    grdLefttoRight.Sheets(0).SetText(I, 3, FormatNumber(Increment * 0.31 * 2.54, 2))
                    I += 2
                Next
            Else
                I = 1
                For X As Integer = 1 To grdLefttoRight.Sheets(0).Rows.Count - 1
                    grdLefttoRight.Sheets(0).SetText(I, 1, Increment.ToString())
                    grdLefttoRight.Sheets(0).SetText(I, 2, (Increment * 0.31))
                    grdLefttoRight.Sheets(0).SetText(I, 3, FormatNumber(Increment * 0.31 * 2.54, 2))
                    I += 2
                Next
            End If
            lblValueLR.Text = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The floor is tested before the step of 10, so 175 gives 165. The next press then finds 165
    ''' at or below 170 and resets that cell to 170.
    ''' </summary>
    Private Sub btnLRMinus10_Click(sender As Object, e As EventArgs) Handles btnLRMinus10.Click
        Dim I As Integer = 0
        Dim Increment As Integer = 0
        Try
            LeftValue = CInt(grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1))
            If LeftValue <= 170 Then
                LeftValue = 170
                grdLefttoRight.Sheets(0).SetText(LeftGridRow, 1, "170")
                Exit Sub
            End If
            Increment = LeftValue - 10
            lblValueLR.Text = Increment.ToString()
            If LeftGridRow = 0 Then
                For X As Integer = 0 To grdLefttoRight.Sheets(0).Rows.Count - 1
                    grdLefttoRight.Sheets(0).SetText(I, 1, Increment.ToString())
                    grdLefttoRight.Sheets(0).SetText(I, 2, (Increment * 0.31))
                    grdLefttoRight.Sheets(0).SetText(I, 3, FormatNumber(Increment * 0.31 * 2.54, 2))
                    I += 2
                Next
            Else
                I = 1
                For X As Integer = 1 To grdLefttoRight.Sheets(0).Rows.Count - 1
                    grdLefttoRight.Sheets(0).SetText(I, 1, Increment.ToString())
                    grdLefttoRight.Sheets(0).SetText(I, 2, (Increment * 0.31))
                    grdLefttoRight.Sheets(0).SetText(I, 3, FormatNumber(Increment * 0.31 * 2.54, 2))
                    I += 2
                Next
            End If
            lblValueLR.Text = grdLefttoRight.Sheets(0).GetText(LeftGridRow, 1)

        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region "Right to Left Walking"
    ''' <summary>
    ''' Right-to-left counterpart of the capping selector, working on grdRightToLeft and
    ''' RightGridRow.
    ''' </summary>
    Private Sub btnAdjustCappingRL_Click(sender As Object, e As EventArgs) Handles btnAdjustCappingRL.Click
        Try
            grdRightToLeft.Sheets(0).AddSelection(0, 0, 1, 1)
            RightGridRow = 0
            lblAdjustModeRL.Text = MLString.ml_string(1644, "Adjust Mode Capping")
            RightValue = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 1))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Right-to-left counterpart of the rail selector.
    ''' </summary>
    Private Sub btnAdjustRailRL_Click(sender As Object, e As EventArgs) Handles btnAdjustRailRL.Click
        Try
            grdRightToLeft.Sheets(0).AddSelection(1, 0, 1, 1)
            RightGridRow = 1
            lblAdjustModeRL.Text = MLString.ml_string(1645, "Adjust Mode Rail")
            RightValue = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 1))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Mirrors btnPlus1_Click on grdRightToLeft, with the same 1000 ceiling and every-second-row
    ''' spreading.
    ''' </summary>
    Private Sub btnRLPLus1_Click(sender As Object, e As EventArgs) Handles btnRLPLus1.Click
        Dim I As Integer = 0
        Dim Increment As Integer = 0
        Try
            RightValue = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 1))
            Increment = RightValue + 1
            If Increment >= 1000 Then
                Increment = 1000
                RightValue = 1000
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 1, "1000")
            End If
            lblValueRL.Text = Increment.ToString()
            If RightGridRow = 0 Then
                For X As Integer = 0 To grdRightToLeft.Sheets(0).Rows.Count - 1
                    grdRightToLeft.Sheets(0).SetText(I, 1, Increment.ToString())
                    grdRightToLeft.Sheets(0).SetText(I, 2, (Increment * 0.31))
                    grdRightToLeft.Sheets(0).SetText(I, 3, FormatNumber(Increment * 0.31 * 2.54, 2))
                    I += 2
                Next
            Else
                I = 1
                For X As Integer = 1 To grdRightToLeft.Sheets(0).Rows.Count - 1
                    grdRightToLeft.Sheets(0).SetText(I, 1, Increment.ToString())
                    grdRightToLeft.Sheets(0).SetText(I, 2, (Increment * 0.31))
                    grdRightToLeft.Sheets(0).SetText(I, 3, FormatNumber(Increment * 0.31 * 2.54, 2))
                    I += 2
                Next
            End If
            lblValueRL.Text = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Mirrors btnLRMinus1_Click on grdRightToLeft, testing the 170 floor before subtracting.
    ''' </summary>
    Private Sub btnRLMinus1_Click(sender As Object, e As EventArgs) Handles btnRLMinus1.Click
        Dim I As Integer = 0
        Dim Increment As Integer = 0
        Try
            RightValue = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 1))
            If RightValue <= 170 Then
                RightValue = 170
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 1, "170")
                Exit Sub
            End If
            Increment = RightValue - 1
            lblValueRL.Text = Increment.ToString()
            If RightGridRow = 0 Then
                For X As Integer = 0 To grdRightToLeft.Sheets(0).Rows.Count - 1
                    grdRightToLeft.Sheets(0).SetText(I, 1, Increment.ToString())
                    grdRightToLeft.Sheets(0).SetText(I, 2, (Increment * 0.31))
                    grdRightToLeft.Sheets(0).SetText(I, 3, FormatNumber(Increment * 0.31 * 2.54, 2))
                    I += 2
                Next
            Else
                I = 1
                For X As Integer = 1 To grdRightToLeft.Sheets(0).Rows.Count - 1
                    grdRightToLeft.Sheets(0).SetText(I, 1, Increment.ToString())
                    grdRightToLeft.Sheets(0).SetText(I, 2, (Increment * 0.31))
                    grdRightToLeft.Sheets(0).SetText(I, 3, FormatNumber(Increment * 0.31 * 2.54, 2))
                    I += 2
                Next
            End If
            lblValueRL.Text = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Mirrors btnLRPlus10_Click on grdRightToLeft.
    ''' </summary>
    Private Sub btnRLPLus10_Click(sender As Object, e As EventArgs) Handles btnRLPLus10.Click
        Dim I As Integer = 0
        Dim Increment As Integer = 0
        Try
            RightValue = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 1))
            Increment = RightValue + 10
            If Increment >= 1000 Then
                Increment = 1000
                RightValue = 1000
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 1, "1000")
            End If
            lblValueRL.Text = Increment.ToString()
            If RightGridRow = 0 Then
                For X As Integer = 0 To grdRightToLeft.Sheets(0).Rows.Count - 1
                    grdRightToLeft.Sheets(0).SetText(I, 1, Increment.ToString())
                    grdRightToLeft.Sheets(0).SetText(I, 2, (Increment * 0.31))
                    grdRightToLeft.Sheets(0).SetText(I, 3, FormatNumber(Increment * 0.31 * 2.54, 2))
                    I += 2
                Next
            Else
                I = 1
                For X As Integer = 1 To grdRightToLeft.Sheets(0).Rows.Count - 1
                    grdRightToLeft.Sheets(0).SetText(I, 1, Increment.ToString())
                    grdRightToLeft.Sheets(0).SetText(I, 2, (Increment * 0.31))
                    grdRightToLeft.Sheets(0).SetText(I, 3, FormatNumber(Increment * 0.31 * 2.54, 2))
                    I += 2
                Next
            End If
            lblValueRL.Text = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Mirrors btnLRMinus10_Click on grdRightToLeft, so 175 likewise becomes 165.
    ''' </summary>
    Private Sub btnRLMinus10_Click(sender As Object, e As EventArgs) Handles btnRLMinus10.Click
        Dim I As Integer = 0
        Dim Increment As Integer = 0
        Try
            RightValue = CInt(grdRightToLeft.Sheets(0).GetText(RightGridRow, 1))
            If RightValue <= 170 Then
                RightValue = 170
                grdRightToLeft.Sheets(0).SetText(RightGridRow, 1, "170")
                Exit Sub
            End If
            Increment = RightValue - 10
            lblValueRL.Text = Increment.ToString()
            If RightGridRow = 0 Then
                For X As Integer = 0 To grdRightToLeft.Sheets(0).Rows.Count - 1
                    grdRightToLeft.Sheets(0).SetText(I, 1, Increment.ToString())
                    grdRightToLeft.Sheets(0).SetText(I, 2, (Increment * 0.31))
                    grdRightToLeft.Sheets(0).SetText(I, 3, FormatNumber(Increment * 0.31 * 2.54, 2))
                    I += 2
                Next
            Else
                I = 1
                For X As Integer = 1 To grdRightToLeft.Sheets(0).Rows.Count - 1
                    grdRightToLeft.Sheets(0).SetText(I, 1, Increment.ToString())
                    grdRightToLeft.Sheets(0).SetText(I, 2, (Increment * 0.31))
                    grdRightToLeft.Sheets(0).SetText(I, 3, FormatNumber(Increment * 0.31 * 2.54, 2))
                    I += 2
                Next
            End If
            lblValueRL.Text = grdRightToLeft.Sheets(0).GetText(RightGridRow, 1)

        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Supporting Code"
    ''' <summary>
    ''' Starts the left-to-right read chain. Only the first 20-word block is requested here;
    ''' mPLC_AfterReadDone asks for the remaining blocks one at a time.
    ''' </summary>
    Private Sub btnReadLeftToRight_Click(sender As Object, e As EventArgs) Handles btnReadLeftToRight.Click
        rowIndex = 0
        BarIndex = 0
        ReadingLRDM = True
        'GetLR
        mPLC.Read(PLC.MemoryType.DM, "0310", 20)
    End Sub

    ''' <summary>
    ''' Starts the right-to-left read chain at 0399, continued the same way by mPLC_AfterReadDone.
    ''' </summary>
    Private Sub btnReadRightToLeft_Click(sender As Object, e As EventArgs) Handles btnReadRightToLeft.Click
        rowIndex = 0
        BarIndex = 0
        ReadingRLDM = True
        'GetRL
        mPLC.Read(PLC.MemoryType.DM, "0399", 20)
    End Sub

    ''' <summary>
    ''' Replaces any previous PLC object and opens the configured port. If opening fails, both read
    ''' buttons are disabled, so no read chain can start on a port that did not open.
    ''' </summary>
    Friend Sub LoadPLC()
        mPLC = Nothing
        mPLC = New PLC(PortNumber, 4000)
        Try
            mPLC.Open()
        Catch ex As Exception
            'Error Opening Port Check Settings and Try Again
            doBalloon(MLString.ml_string(1490, "Connection Failed, Check Settings and Try Again"), Common.AlertType.Warning)
            btnReadRightToLeft.Enabled = False
            btnReadLeftToRight.Enabled = False
        End Try
    End Sub

    ''' <summary>
    ''' Any failure while closing, including mPLC already being Nothing, is swallowed. The 250 ms
    ''' pause runs in every case.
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
    ''' Initial is the starting address of the block just read, and each case stores the block at 20
    ''' times its position in the chain. For example, block "0350" puts values(0) into slot 40. The
    ''' two flags are checked independently.
    ''' </summary>
    Private Sub mPLC_ReadDone(ByVal type As TALMERA.PLC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal valuesBCD() As Integer, ByVal stringValue As String) Handles mPLC.ReadDone
        If ReadingLRDM = True Then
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

        If ReadingRLDM = True Then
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
    ''' Each finished block requests the next one, and the fifth request reads only 10 words, so 20
    ''' × 4 + 10 = 90 fills the arrays exactly. The last block copies Lanes slots into consecutive
    ''' grid rows through Invoke, steps the bar for each lane, then reports success, enables sending
    ''' and hides the bar.
    ''' </summary>
    Private Sub mPLC_AfterReadDone(ByVal type As TALMERA.PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone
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
                    For I As Integer = 0 To Lanes - 1
                        Me.Invoke(SetGridData, 0, DMValue_LR(I), rowIndex)
                        rowIndex += 1 : BarIndex += 1
                        LevelBar1.Invoke(SetLevelBar, {BarIndex, True})
                    Next

                    ReadingRLDM = False
                    doBalloon(MLString.ml_string(841, "Read Successful"), Common.AlertType.Information)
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
                    ' After the reversal, slot 0 holds the last word of the 0479 block, so grid
                    ' row 0 receives the value from the highest address.
                    Array.Reverse(RightLeftArray)
                    For I As Integer = 0 To Lanes - 1
                        Me.Invoke(SetGridData, 1, RightLeftArray(I), rowIndex)
                        rowIndex += 1 : BarIndex += 1
                        LevelBar1.Invoke(SetLevelBar, {BarIndex, True})
                    Next
                    ReadingLRDM = False
                    doBalloon(MLString.ml_string(841, "Read Successful"), Common.AlertType.Information)
                    SetButtonStates(btnSendRightToLeft, True)
                    SetControlesVisibleInvisible(LevelBar1, False)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Requires data in the grid, then rebuilds all 90 slots and writes the first 20.
    ''' mPLC_AfterWriteDone sends the rest, and each String slot is converted to Integer as it is
    ''' copied.
    ''' </summary>
    Private Sub btnSendLeftToRight_Click(sender As Object, e As EventArgs) Handles btnSendLeftToRight.Click
        If grdLefttoRight.ActiveSheet.GetText(0, 1) = "" Then
            doBalloon("Read or Open File", Common.AlertType.Information)
            Exit Sub
        End If

        WritingLRDM = True
        PreparearrforWriteDM(True)

        Dim WriteWalk(19) As Integer
        For I As Integer = 0 To 19
            WriteWalk(I) = DMValue_LR(I)
        Next
        mPLC.Write(PLC.MemoryType.DM, "0310", WriteWalk)
    End Sub

    ''' <summary>
    ''' Right-to-left send. RightLeftArray is already reversed by PreparearrforWriteDM, so its slots
    ''' go out in address order starting at 0399.
    ''' </summary>
    Private Sub btnSendRightToLeft_Click(sender As Object, e As EventArgs) Handles btnSendRightToLeft.Click
        If grdRightToLeft.ActiveSheet.GetText(0, 1) = "" Then
            doBalloon("Read or Open File", Common.AlertType.Information)
            Exit Sub
        End If

        WritingRLDM = True
        PreparearrforWriteDM(False)
        Dim WriteWalk(19) As Integer
        For I As Integer = 0 To 19
            WriteWalk(I) = RightLeftArray(I)
        Next
        mPLC.Write(PLC.MemoryType.DM, "0399", WriteWalk)
    End Sub

    ''' <summary>
    ''' Each acknowledged block sends the next 20 slots, and the fourth follow-up sends the last 10,
    ''' for 90 in total. Only the final acknowledgement clears the flag, reports completion and
    ''' enables the matching save button.
    ''' </summary>
    Private Sub mPLC_AfterWriteDone(ByVal type As TALMERA.PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone
        If WritingLRDM = True Then
            Select Case Initial
                Case "0310"
                    Dim WriteWalk(19) As Integer
                    For I As Integer = 0 To 19
                        WriteWalk(I) = DMValue_LR(I + 20)
                    Next
                    mPLC.Write(PLC.MemoryType.DM, "0330", WriteWalk)
                Case "0330"
                    Dim WriteWalk(19) As Integer
                    For I As Integer = 0 To 19
                        WriteWalk(I) = DMValue_LR(I + 40)
                    Next
                    mPLC.Write(PLC.MemoryType.DM, "0350", WriteWalk)
                Case "0350"
                    Dim WriteWalk(19) As Integer
                    For I As Integer = 0 To 19
                        WriteWalk(I) = DMValue_LR(I + 60)
                    Next
                    mPLC.Write(PLC.MemoryType.DM, "0370", WriteWalk)
                Case "0370"
                    Dim WriteWalk(9) As Integer
                    For I As Integer = 0 To 9
                        WriteWalk(I) = DMValue_LR(I + 80)
                    Next
                    mPLC.Write(PLC.MemoryType.DM, "0390", WriteWalk)
                Case "0390"
                    If WritingLRDM = True Then
                        WritingLRDM = False
                        doBalloon(MLString.ml_string(1502, "Data Write Complete"), Common.AlertType.Warning)
                        SetButtonStates(btnSaveLRDefaults, True)
                    End If
            End Select
        End If

        If WritingRLDM = True Then
            Select Case Initial
                Case "0399"
                    Dim WriteWalk(19) As Integer
                    For I As Integer = 0 To 19
                        WriteWalk(I) = RightLeftArray(I + 20)
                    Next
                    mPLC.Write(PLC.MemoryType.DM, "0419", WriteWalk)
                Case "0419"
                    Dim WriteWalk(19) As Integer
                    For I As Integer = 0 To 19
                        WriteWalk(I) = RightLeftArray(I + 40)
                    Next
                    mPLC.Write(PLC.MemoryType.DM, "0439", WriteWalk)
                Case "0439"
                    Dim WriteWalk(19) As Integer
                    For I As Integer = 0 To 19
                        WriteWalk(I) = RightLeftArray(I + 60)
                    Next
                    mPLC.Write(PLC.MemoryType.DM, "0459", WriteWalk)
                Case "0459"
                    Dim WriteWalk(9) As Integer
                    For I As Integer = 0 To 9
                        WriteWalk(I) = RightLeftArray(I + 80)
                    Next
                    mPLC.Write(PLC.MemoryType.DM, "0479", WriteWalk)
                Case "0479"
                    If WritingRLDM = True Then
                        WritingRLDM = False
                        doBalloon(MLString.ml_string(1502, "Data Write Complete"), Common.AlertType.Warning)
                        SetButtonStates(btnSaveRLDefaults, True)
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Every slot is first replaced by 227 or 197 according to IsOdd of its current value. The
    ''' grid's Value cells then overwrite slots 0 to rows - 1, so only the slots past the grid keep
    ''' that fill. With Lanes = 8, left-to-right slots 0-6 come from the grid. In the right-to-left
    ''' case, reversing leaves grid rows 6 down to 0 in slots 83-89, which matches the reversal on
    ''' read.
    ''' </summary>
    Private Sub PreparearrforWriteDM(ByVal ISLeft As Boolean)
        If ISLeft = True Then
            For i As Integer = 0 To 89
                If IsOdd(DMValue_LR(i)) Then
                    DMValue_LR(i) = 227
                Else
                    DMValue_LR(i) = 197
                End If
            Next

            For I = 0 To grdLefttoRight.Sheets(0).Rows.Count - 1
                DMValue_LR(I) = grdLefttoRight.Sheets(0).GetText(I, 1)
            Next
        Else
            For i As Integer = 0 To 89
                If IsOdd(RightLeftArray(i)) Then
                    RightLeftArray(i) = 227
                Else
                    RightLeftArray(i) = 197
                End If
            Next

            For I = 0 To grdRightToLeft.Sheets(0).Rows.Count - 1
                RightLeftArray(I) = grdRightToLeft.Sheets(0).GetText(I, 1)
            Next
            Array.Reverse(RightLeftArray)
        End If
    End Sub

    ''' <summary>
    ''' This button is enabled after a left-to-right write finishes, and it saves to a user-named
    ''' file rather than the defaults file.
    ''' </summary>
    Private Sub btnSaveLRDefaults_Click(sender As Object, e As EventArgs) Handles btnSaveLRDefaults.Click
        SaveLeftToRight()
    End Sub

    ''' <summary>
    ''' This button is enabled after a right-to-left write finishes, and it saves through
    ''' SaveRightToLeft.
    ''' </summary>
    Private Sub btnSaveRLDefaults_Click(sender As Object, e As EventArgs) Handles btnSaveRLDefaults.Click
        SaveRightToLeft()
    End Sub

    ''' <summary>
    ''' Clearing empties the rows but keeps the table's columns, so ReadXml loads the saved "System"
    ''' rows into the same table. A file saved by SaveLeftToRight has the matching schema. An empty
    ''' FilePath loads nothing.
    ''' </summary>
    Private Sub btnOpenLeftRight_Click(sender As Object, e As EventArgs) Handles btnOpenLeftRight.Click
        Dim pl As New PatternList(AppPath() & "GlobalLeftRightWalk", "xml")
        pl.ShowDialog()
        If pl.FilePath <> "" Then
            ds.Tables("System").Clear()
            ds.ReadXml(pl.FilePath)
            grdLefttoRight.DataSource = ds.Tables(0)
            SetGridSettings(grdLefttoRight.Sheets(0))
        End If
    End Sub

    ''' <summary>
    ''' Right-to-left counterpart that reloads dsR from the GlobalRightLeftWalk folder.
    ''' </summary>
    Private Sub btnOpenRightLeft_Click(sender As Object, e As EventArgs) Handles btnOpenRightLeft.Click
        Dim pl As New PatternList(AppPath() & "GlobalRightLeftWalk", "xml")
        pl.ShowDialog()
        If pl.FilePath <> "" Then
            dsR.Tables("System").Clear()
            dsR.ReadXml(pl.FilePath)
            grdRightToLeft.DataSource = dsR.Tables(0)
            SetGridSettings(grdRightToLeft.Sheets(0))
        End If
    End Sub

    ''' <summary>
    ''' Deletes the chosen left-to-right file at once; no question balloon is shown first.
    ''' </summary>
    Private Sub btnDeleteLeftRight_Click(sender As Object, e As EventArgs) Handles btnDeleteLeftRight.Click
        Dim pl As New PatternList(AppPath() & "GlobalLeftRightWalk", "xml")
        pl.ShowDialog()

        If pl.FilePath <> "" Then
            IO.File.Delete(pl.FilePath)
        End If
    End Sub

    ''' <summary>
    ''' Deletes the chosen right-to-left file at once, again without asking for confirmation.
    ''' </summary>
    Private Sub btnDeleteRightLeft_Click(sender As Object, e As EventArgs) Handles btnDeleteRightLeft.Click
        Dim pl As New PatternList(AppPath() & "GlobalRightLeftWalk", "xml")
        pl.ShowDialog()

        If pl.FilePath <> "" Then
            IO.File.Delete(pl.FilePath)
        End If
    End Sub

#End Region
End Class

' Converts the in-memory pattern into fixed-size step arrays, starts the designer form, and lists,
' creates and saves pattern files. PopulatePatternArrays fills separate 15-slot forward and
' reverse arrays from the pattern's steps, pads the unused slots with defaults, and then merges
' them into combined 30-slot arrays and six 10-slot start/stop arrays. Start-up runs in two
' stages: the constructor shows a wait window on a separate thread while the controls are built,
' and the Shown handler raises LoadCompleted. LoadCompleted reads the machine settings, opens the
' PLC link, fills the pattern dropdowns and reopens a pattern. mPattern, mMath, mMachine, mModel
' and My.Settings are the shared state, and mMath is read both when a Pattern is built and when
' end footage is converted.
Imports System.Drawing.Printing
Imports System.Threading
Imports C1.Win.C1Chart
Imports KOSIComm
Imports excelcls
Imports CommonClassLib
Imports System.Collections.Generic
Imports Microsoft.VisualBasic.PowerPacks
Imports TALMERA.Jalmeria
Imports Kjs.AppLife.Update.Controller
Imports C1.Win.C1SuperTooltip
Imports System.IO
Imports System.Net.Mail
Partial Public Class DesignerCP1L
    Inherits Form

#Region "Array Conversion Functions"
    ''' <summary>
    ''' Copies the Loads of the first ScreensUsed forward steps into FLoads(0..ScreensUsed-1) and
    ''' sets the remaining slots up to 14 to 0. For example, 3 steps fill slots 0 to 2 and zero
    ''' slots 3 to 14. If an exception occurs, such as when ScreensUsed exceeds 15 or exceeds the
    ''' number of steps, the function returns 0 and FLoads keeps whatever was written before the
    ''' failure.
    ''' </summary>
    Private Function ForwardLoadDMValueArray(ByVal ScreensUsed As Integer) As Integer
        Dim Current As Integer = 0
        ' The clear resets all 15 slots first, so values from a previously loaded pattern cannot
        ' survive into slots this call does not reach.
        Array.Clear(FLoads, 0, 15)
        Try
            Do Until Current = ScreensUsed
                FLoads(Current) = mPattern.Forwards(Current).Loads
                Current += 1
            Loop
            For i As Integer = Current To 14
                FLoads(i) = 0
            Next
            ' The function returns the last slot, which is the padding value unless all 15 slots
            ' hold steps.
            Return FLoads(14)
        Catch ex As Exception
            Return 0
        End Try


    End Function

    ''' <summary>
    ''' This is the reverse-direction counterpart of ForwardLoadDMValueArray, filling RLoads from
    ''' mPattern.Reverses with the same zero padding and the same exception behaviour.
    ''' </summary>
    Private Function ReverseLoadDMValueArray(ByVal ScreensUsed As Integer) As Integer
        Dim Current As Integer = 0
        Array.Clear(RLoads, 0, 15)
        Try
            Do Until Current = ScreensUsed
                RLoads(Current) = mPattern.Reverses(Current).Loads
                Current += 1
            Loop
            For i As Integer = Current To 14
                RLoads(i) = 0
            Next
            Return RLoads(14)
        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Fills FSpeeds from the forward steps. Unlike the load arrays, unused slots are padded with
    ''' 10 rather than 0, so the padded steps still carry a non-zero speed.
    ''' </summary>
    Private Function ForwardSpeedDMValueArray(ByVal ScreensUsed As Integer) As Integer
        Dim Current As Integer = 0
        Array.Clear(FSpeeds, 0, 15)
        Try
            Do Until Current = ScreensUsed
                FSpeeds(Current) = mPattern.Forwards(Current).Speed
                Current += 1
            Loop
            For i As Integer = Current To 14
                FSpeeds(i) = 10 ' Set default to 1 inch per second
            Next
            Return FSpeeds(14)
        Catch ex As Exception
            Return 0
        End Try


    End Function

    ''' <summary>
    ''' This is the reverse counterpart of ForwardSpeedDMValueArray: RSpeeds is filled from
    ''' mPattern.Reverses and padded with 10.
    ''' </summary>
    Private Function ReverseSpeedDMValueArray(ByVal ScreensUsed As Integer) As Integer
        Dim Current As Integer = 0
        Array.Clear(RSpeeds, 0, 15)
        Try
            Do Until Current = ScreensUsed
                RSpeeds(Current) = mPattern.Reverses(Current).Speed
                Current += 1
            Loop
            For i As Integer = Current To 14
                RSpeeds(i) = 10 ' Set default to 1 inch per second
            Next
            Return RSpeeds(14)
        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Fills FEndFootage from the forward steps and scales each value by mMath. Inch math copies
    ''' EndFootage as it is; any other math multiplies it by 10. For example, 12.5 becomes 125.
    ''' </summary>
    Private Function ForwardEndFootageDMValueArray(ByVal ScreensUsed As Integer) As Integer
        Dim Current As Integer = 0
        Array.Clear(FEndFootage, 0, 15)
        Try
            Do Until Current = ScreensUsed
                If mMath = MathType.Inch Then
                    FEndFootage(Current) = mPattern.Forwards(Current).EndFootage
                Else
                    FEndFootage(Current) = mPattern.Forwards(Current).EndFootage * 10.0F
                End If

                Current += 1
            Loop
            ' Unused forward slots are padded with the pattern's Travel, scaled the same way. For
            ' example, a Travel of 60 fills the padded slots with 60 in inch math and with 600
            ' otherwise, so padded steps end at the full travel distance.
            For i As Integer = Current To 14
                If mMath = MathType.Inch Then
                    FEndFootage(i) = mPattern.Travel
                Else
                    FEndFootage(i) = mPattern.Travel * 10
                End If

            Next
            Return FEndFootage(14)
        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Fills REndFootage from the reverse steps with the same inch/other scaling as the forward
    ''' version. Unlike the forward version, unused reverse slots are padded with 0 rather than
    ''' Travel.
    ''' </summary>
    Private Function ReverseEndFootageDMValueArray(ByVal ScreensUsed As Integer) As Integer
        Dim Current As Integer = 0
        Array.Clear(REndFootage, 0, 15)
        Try
            Do Until Current = ScreensUsed
                If mMath = MathType.Inch Then
                    REndFootage(Current) = mPattern.Reverses(Current).EndFootage
                Else
                    REndFootage(Current) = mPattern.Reverses(Current).EndFootage * 10.0F
                End If

                Current += 1
            Loop
            For i As Integer = Current To 14
                REndFootage(i) = 0
            Next
            Return REndFootage(14)
        Catch ex As Exception
            Return 0
        End Try

    End Function


    ''' <summary>
    ''' Merges the two 15-slot load arrays into Loads, with forward in 0..14 and reverse in 15..29.
    ''' For example, Loads(17) receives RLoads(2). The Forward/Reverse fill functions must run
    ''' first.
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
    ''' Merges FSpeeds and RSpeeds into Speeds using the same 0..14 forward and 15..29 reverse
    ''' layout as AddLoadArrays.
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
    ''' Merges FEndFootage and REndFootage into EndFootage using the same 0..14 forward and 15..29
    ''' reverse layout.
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
    ''' Splits FStartStop(0..29) and RStartStop(0..29) into six arrays of 10 elements each. Forward
    ''' indices 0-9, 10-19 and 20-29 go to the 1F, 2F and 3F arrays. Reverse entries use i - 30 as
    ''' their source index. For example, i = 45 copies RStartStop(15) into StartStopCPM2A_2R(5).
    ''' </summary>
    Private Sub AddStartStopArrays()
        For i As Integer = 0 To 59
            If i >= 0 And i <= 9 Then StartStopCPM2A_1F(i) = FStartStop(i)
            If i >= 10 And i <= 19 Then StartStopCPM2A_2F(i - 10) = FStartStop(i)
            If i >= 20 And i <= 29 Then StartStopCPM2A_3F(i - 20) = FStartStop(i)
            If i >= 30 And i <= 39 Then StartStopCPM2A_1R(i - 30) = RStartStop(i - 30)
            If i >= 40 And i <= 49 Then StartStopCPM2A_2R(i - 40) = RStartStop(i - 30)
            If i >= 50 And i <= 59 Then StartStopCPM2A_3R(i - 50) = RStartStop(i - 30)
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds every step array from mPattern. The per-direction fills must run before the Add*
    ''' merges, because the merges read only the per-direction arrays. Each direction is sized by
    ''' its own step count, and the fill functions' return values are not used here.
    ''' </summary>
    Private Sub PopulatePatternArrays()
        Dim fSteps, rSteps As Integer

        fSteps = mPattern.Forwards.Count
        rSteps = mPattern.Reverses.Count

        ForwardStartStopDMValueArray(fSteps)
        ReverseStartStopDMValueArray(rSteps)

        ForwardLoadDMValueArray(fSteps)
        ReverseLoadDMValueArray(rSteps)

        ForwardSpeedDMValueArray(fSteps)
        ReverseSpeedDMValueArray(rSteps)

        ForwardEndFootageDMValueArray(fSteps)
        ReverseEndFootageDMValueArray(rSteps)

        ' Send to Arrays Needing Addressed.
        AddStartStopArrays()
        AddLoadArrays()
        AddSpeedArrays()
        AddEndFootageArrays()

    End Sub
#End Region

#Region "Private variables"
    ''' <summary>
    ''' mStack holds a non-generic stack of objects.
    ''' </summary>
    Private mStack As New Stack
    Public ShowToolTips As Boolean = False
    Private lbl As New ArrayList
    ''' <summary>
    ''' These arrays hold the full paths of the files that ListPatterns shows in each dropdown.
    ''' Index n matches dropdown item n, and there are 1500 slots.
    ''' </summary>
    Private Patterns(1499) As String, PatternArchive(1499) As String
    ''' <summary>
    ''' This counter is shared by ListPatterns and is reset at the start of each call. After a call
    ''' it equals the number of files listed.
    ''' </summary>
    Private index As Integer = 0
    'Declare the thread variable globally
    Dim mi As New System.Windows.Forms.MethodInvoker(AddressOf ReloadPattern)
    Dim gr As New System.Windows.Forms.MethodInvoker(AddressOf EnableDisableDataGridSettings)
    ''' <summary>
    ''' This flag is set when opening the PLC connection fails during LoadCompleted.
    ''' </summary>
    Private mDisableReadSendMenu As Boolean = False
#End Region

#Region "Members"
    Private mThoughtware As String = ""
    ''' <summary>
    ''' This path is set by the New(Path) overload and takes priority over the last-opened pattern
    ''' when LoadCompleted picks a file to open.
    ''' </summary>
    Private mPatternPath As String = ""
#End Region

#Region "Public Methods"
    Public mPort As frmDummyPort
    Public msg As String = ""
    Public OpenNextPattern As Boolean = False
    ''' <summary>
    ''' The wait window runs DoWait on its own thread, because InitializeComponent blocks this
    ''' thread until every control is built. The wait thread is aborted as soon as construction
    ''' finishes.
    ''' </summary>
    Public Sub New()
        'Do wait window before loading designer
        mMessage = ml_string(1874, "Advanced Classic Designer")
        mWait = New Thread(AddressOf DoWait)
        mWait.Start()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        mWait.Abort()
    End Sub

    ''' <summary>
    ''' This overload chains to New() so the wait window and control creation happen first. It then
    ''' stores the pattern path that LoadCompleted will open.
    ''' </summary>
    Public Sub New(ByVal Path As String)
        Me.New()
        mPatternPath = Path

    End Sub
#End Region

    ''' <summary>
    ''' The handler delays closing by 250 ms on the UI thread.
    ''' </summary>
    Private Sub Designer_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Threading.Thread.Sleep(250)
    End Sub

    'Upon completion of the load Event the method below is called
    Private Sub Designer_LoadCompleted() Handles Me.LoadCompleted
        ' This handler is raised from Designer_Shown. It sets math, machine and communication
        ' state before creating the empty Pattern, and that Pattern depends on mMath.
        Dim mType As TransferTypeNum = TransferTypeNum.Pattern  'Dim as Enum Type

        ' Turn Off Controls during Loading
        ShowToolTips = False

        'Opens the Pattern DataSet for the Initial Settings Screen. The Center Values are 
        'Incorporated to the DataSet Values
        OpenPatternsDataset()

        mType = My.Settings.TransferType     'Load Type of Recipe

        ' mIsLoading stays True while combos and menus are populated, until the new Pattern is in
        ' place.
        mIsLoading = True

        mMath = Jalmeria.Machines.GetMathType(My.Settings.MT)

        lblGridtext.Text = ml_string(341, "Select row and right click row to see menu.")
        lblGridtextR.Text = ml_string(341, "Select row and right click row to see menu.")

        'Test for Thoughtware
        Try
            ' If the Thoughtware setting cannot be read, the designer shows a message and closes
            ' before any machine or port setup takes place.
            mThoughtware = My.Settings.Thoughtware
        Catch Exception As Exception
            doBalloon(ml_string(1478, "Please go to Center information and RE-Apply Machine Type and Thoughtware"), 3)
            Me.Close()
            Exit Sub
        End Try
        'WE should only care about the MachineType...not the elaborate codeing
        'of Kustodian IONI...Shown as CPM2A is IONI and CPM1L is KP.
        'Kustodian IONI is any machine with CPM1L and kustodian+ is overlap machine with down valve.
        mMachine = Jalmeria.Machines.GetMachine(CType(My.Settings.MT, MachineAndModel))
        mModel = CType(My.Settings.MT, MachineAndModel)

        ' SetIntialPatternSettings runs on a separate thread concurrently with the rest of this
        ' handler, and nothing here waits for it.
        Dim SettingsThread As New System.Threading.Thread(AddressOf SetIntialPatternSettings)
        SettingsThread.Start()

        Me.Text = "Advanced Classic Designer " & Jalmeria.Machines.EnumToMachineAndModelString(CType(My.Settings.MT, MachineAndModel))

        Try
            ' Only the four Kustodian families get a slot count and a model-specific sender, and
            ' only they open the PLC port. Any exception in this block, including one raised while
            ' opening the port, disables the read/send menus and lets loading continue.
            Select Case mMachine
                Case Machine.Kustodian, Machine.KustodianPlus, Machine.KustodianION, Machine.KustodianWalker
                    'above 4 switches for slot determine!
                    mSlots = 4
                    Select Case mModel
                        Case MachineAndModel.KustodianPlusA2, MachineAndModel.KustodianPlusA3
                            'fix naming issue and remember the model
                            CurrentMachine = Machine.KustodianPlus.ToString
                            mSenderCP1L = New KustPlusPatternCP1L(My.Settings.Comm, mModel)
                        Case MachineAndModel.Kustodian9K, MachineAndModel.Kustodian9L
                            'fix naming issue
                            CurrentMachine = Machine.Kustodian.ToString
                            mSenderCP1L = New KustPatternSRCP1L(My.Settings.Comm, mModel)
                        Case MachineAndModel.KustodianIONI23, MachineAndModel.KustodianIONI24
                            'fix naming issue
                            CurrentMachine = Machine.KustodianION.ToString
                            mSenderCP1L = New KustIONPatternSRCP1L(My.Settings.Comm, mModel)
                        Case MachineAndModel.KustodianWalkerZTR48, MachineAndModel.KustodianWalkerZTR49
                            'fix naming issue
                            CurrentMachine = Machine.KustodianWalker.ToString
                            mSenderCP1L = New KustWalkerPatternSRCP1L(My.Settings.Comm, mModel)
                    End Select
                    mSenderCP1L.PLC.Open()
            End Select
        Catch
            doBalloon(ml_string(1479, "Error connecting to communication port, be sure you are using the right COM number"), 3)
            mDisableReadSendMenu = True
        End Try

        SetLoadScreenCombos(2)

        LoadMenus()

        mPattern = New Pattern(mMath)

        mIsLoading = False

        'Load All Patterns to ComboBoxes
        gbReverse.Refresh()
        gbReverse.Text = ml_string(329, "Reverse Loads")

        ' These calls rebuild both dropdowns and their matching path arrays from the Patterns and
        ' PatternArchive folders under the application path.
        ListPatterns("Patterns", cboPatternsFolder, Patterns)
        ListPatterns("PatternArchive", cboPatternArchive, PatternArchive)

        ' Turn Form Visibility On
        Me.Opacity = 100

        Application.DoEvents()
        ' DoEvents and the short sleep give the now-visible form time to paint before help setup
        ' and pattern loading start.
        Threading.Thread.Sleep(250)

        ' This branch applies the saved help preference. When help is on, tooltips are shown, the
        ' menu offers Disable Help, and Timer1 runs. When help is off, the help push buttons are
        ' hidden and the timer is stopped.
        If My.Settings.EnableHelpQMarks = True Then
            ' New Routine Added to Handle Changes from User
            ShowToolTips = True
            mnuHelpQ.Text = "Disable Help"
            Timer1.Enabled = True
        Else
            ' turn off the help buttons
            PushCmdFAdd.Visible = False
            PushInitialSettings.Visible = False
            PushPatternDropDown.Visible = False
            PushPatternName.Visible = False

            mnuHelpQ.Text = "Enable Help"
            Timer1.Enabled = False
            ShowToolTips = False
        End If


        ' A path passed to the constructor wins. Otherwise the last opened pattern is reopened
        ' unless the setting holds "None", which NewPattern writes, so a start after creating a
        ' new unsaved pattern opens nothing.
        Dim LastPattern As String = My.Settings.LastPatternOpened
        If Not mPatternPath = "" Then
            OpenPatternFromDropDown(mPatternPath)
        Else
            If Not LastPattern = "None" Then
                OpenPatternFromDropDown(LastPattern)
                mPatternPath = LastPattern
            End If
        End If

    End Sub

    Private Sub Designer_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' DoEvents processes pending messages so the blank form is drawn before LoadCompleted
        ' takes over the UI thread.
        Application.DoEvents()
        'The load completed event is dispatched from here
        'It is required to give some time for the designer to render itself blank
        'if this event is dispatched immediately after InitializeComponent()
        'Then the Loaded event handler takes complete control of the time till the
        'Designer takes complete control of the GUI, and no Database writes are shown
        'from this event, but all the waits thread operations are enclosed in one event
        RaiseEvent LoadCompleted()
    End Sub

    Private Sub Designer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub


    ''' <summary>
    ''' The method lists files in AppPath plus Folder in three passes: .txt first, then .bru, then
    ''' .rol. As a result, the dropdown groups files by extension in that order.
    ''' </summary>
    Private Sub ListPatterns(ByVal Folder As String, ByVal Dropdown As ComboBox, ByVal strArray() As String)
        Dropdown.Items.Clear()
        index = 0
        ' Each file path is written to strArray(index), but index advances only when the path
        ' matches, so a non-matching path is overwritten by the next one. strArray(0..index-1)
        ' therefore holds full paths aligned with the dropdown items. Because the array is a
        ' reference type, these writes land in the caller's array.
        For Each var As String In Directory.GetFiles(common.AppPath & Folder)
            strArray(index) = var
            Dim startpos As Integer = strArray(index).LastIndexOf(IO.Path.DirectorySeparatorChar) + 1
            ' The extension is the text after the last dot, and the comparison is case-sensitive.
            ' For example, "C:\App\Patterns\House.txt" yields "txt" and the item "House.txt". A
            ' name with no dot gives an extpos of 0, so the whole path is compared and nothing
            ' matches.
            Dim extpos As Integer = strArray(index).LastIndexOf(".") + 1
            Dim ext As String
            ext = strArray(index).Substring(extpos)
            If ext = "txt" Then
                Dim filename As String
                filename = strArray(index).Substring(startpos)
                Dropdown.Items.Add(filename)
                index += 1
            End If
        Next
        For Each var As String In Directory.GetFiles(common.AppPath & Folder)
            strArray(index) = var
            Dim startpos As Integer = strArray(index).LastIndexOf(IO.Path.DirectorySeparatorChar) + 1
            Dim extpos As Integer = strArray(index).LastIndexOf(".") + 1
            Dim ext As String
            ext = strArray(index).Substring(extpos)
            If ext = "bru" Then
                Dim filename As String
                filename = strArray(index).Substring(startpos)
                Dropdown.Items.Add(filename)
                index += 1
            End If
        Next
        For Each var As String In Directory.GetFiles(common.AppPath & Folder)
            strArray(index) = var
            Dim startpos As Integer = strArray(index).LastIndexOf(IO.Path.DirectorySeparatorChar) + 1
            Dim extpos As Integer = strArray(index).LastIndexOf(".") + 1
            Dim ext As String
            ext = strArray(index).Substring(extpos)
            If ext = "rol" Then
                Dim filename As String
                filename = strArray(index).Substring(startpos)
                Dropdown.Items.Add(filename)
                index += 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows a modal input box and returns whatever the user typed. The result is read before the
    ''' dialog is disposed.
    ''' </summary>
    Private Function SetPatternName() As String
        Dim input As New myInputBox("Enter Name For Pattern")
        input.ShowDialog()
        Dim name As String = input.InputResult
        input.Dispose()
        Return name
    End Function

    ''' <summary>
    ''' Starts a blank pattern. If CheckChanged returns False, or the trimmed name is empty, the
    ''' method returns without replacing mPattern. Note that the grid has already been enabled at
    ''' that point.
    ''' </summary>
    Private Sub NewPattern()
        If CheckChanged() = False Then Exit Sub
        grdInitialSettings.Enabled = True
        Dim p As String
        p = Trim(SetPatternName())
        If p = "" Then
            Exit Sub
        Else
            mIsLoading = True
            mPattern = New Pattern(mMath)
            txtName.Text = p
            mPattern.Pattern = p
        End If

        ' Notes
        If txtName.Text = "" Then
            doBalloon("Pattern Must Have a Name", 3)
        End If
        txtNotes.Text = mPattern.Notes

        'Default Values
        If My.Settings.DefaultMicroliters = "" Then
            My.Settings.DefaultMicroliters = 50
            My.Settings.Save()
        End If
        mPattern.FVPB = My.Settings.DefaultMicroliters

        'Travel
        Select Case mMachine
            Case Machine.Kustodian, Machine.KustodianPlus, Machine.KustodianION
                Select Case mModel
                    Case MachineAndModel.KustodianPlusA2, MachineAndModel.KustodianPlusA3, MachineAndModel.Kustodian9K, MachineAndModel.Kustodian9L
                        mPattern.Travel = CInt(grdInitialSettings.Item(3, 1).Value)
                        mPattern.RTravel = CInt(grdInitialSettings.Item(3, 2).Value)
                        mPattern.StartBrush = CInt(grdInitialSettings.Item(3, 3).Value)
                        mPattern.DropBrushInReverse = CInt(grdInitialSettings.Item(3, 4).Value)
                    Case Else
                        mPattern.Travel = CInt(grdInitialSettings.Item(3, 1).Value)
                        mPattern.RTravel = CInt(grdInitialSettings.Item(3, 2).Value)
                        mPattern.OilOnlyDust = CInt(grdInitialSettings.Item(3, 3).Value)
                        mPattern.StartBrush = CInt(grdInitialSettings.Item(3, 4).Value)
                End Select
            Case Machine.KustodianWalker
                Select Case mModel
                    Case MachineAndModel.KustodianWalkerZTR48, MachineAndModel.KustodianWalkerZTR49, MachineAndModel.Kustodian9Walker
                        mPattern.Travel = CInt(grdInitialSettings.Item(3, 1).Value)
                        mPattern.RTravel = CInt(grdInitialSettings.Item(3, 2).Value)
                        mPattern.StartBrush = CInt(grdInitialSettings.Item(3, 3).Value)
                        mPattern.DropBrushInReverse = CInt(grdInitialSettings.Item(3, 4).Value)
                End Select
        End Select

        ' This binds both step grids to the new, empty forward and reverse step lists.
        SetGrid(FpForward, mPattern.Forwards)
        SetGrid(FpReverse, mPattern.Reverses)

        'load screen for add step boxes
        SetLoadScreenCombos(0)
        SetLoadScreenCombos(1)
        cmdFAdd.Text = "Add"
        EnableLoadScreenCombos(0)
        cmdFCancel.Enabled = False
        cmdRAdd.Text = "Add"
        EnableLoadScreenCombos(1)
        cmdRCancel.Enabled = False
        ' The totals labels are reset to zero because the new pattern has no steps yet.
        lblOVF.Text = "00.00"
        lblBCF.Text = "0"
        lblOVR.Text = "00.00"
        lblBCR.Text = "0"
        lblOVT.Text = "00.00"
        lblBCT.Text = "0"

        mIsLoading = False
        ' mChanged is cleared after the flagged setup so the fresh pattern is not treated as
        ' having unsaved edits.
        mChanged = False

        DoPaint()
        PopulateCompositeGraph()
        Ratios()

        ' Writing "None" stops LoadCompleted from reopening the previously opened file on the next
        ' start.
        My.Settings.LastPatternOpened = "None"
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Returns True only when a file was written. If Validate returns a message, it is shown and
    ''' nothing is saved. An unsaved pattern, one with an empty Path, goes through a save dialog; a
    ''' saved one is written back to its own path.
    ''' </summary>
    Private Function SavePattern() As Boolean
        Dim result As DialogResult
        Dim validated As String = mPattern.Validate()
        Dim sfd As New SaveFileDialog


        If validated = "" Then
            'If mPattern filename = "" then it hasn't been saved as yet
            If mPattern.Path = "" Then
                ' A remembered folder that is empty or is exactly the PreLoaded folder is replaced
                ' with Patterns, both for this dialog and in the saved settings.
                sfd.InitialDirectory = My.Settings.InitialDirectory
                Select Case sfd.InitialDirectory
                    Case "", AppPath() & "PreLoaded"
                        sfd.InitialDirectory = AppPath() & "Patterns"
                        My.Settings.InitialDirectory = AppPath() & "Patterns"
                        My.Settings.Save()
                End Select
                sfd.Filter = "Pattern Files (*.txt)|*.txt|All Files|*.*"
                sfd.DefaultExt = "txt"
                sfd.AddExtension = True
                ' Set fileName to Pattern Name(txtName)
                sfd.FileName = Trim(txtName.Text)
                ' The suggested file name is the pattern name with \ / . and * removed. For
                ' example, "3.5 Oil" becomes "35 Oil".
                sfd.FileName = sfd.FileName.Replace("\", "")
                sfd.FileName = sfd.FileName.Replace("/", "")
                sfd.FileName = sfd.FileName.Replace(".", "")
                sfd.FileName = sfd.FileName.Replace("*", "")
                result = sfd.ShowDialog

                If sfd.FileName <> "" And result = DialogResult.OK Then
                    Try
                        Dim testpath As New IO.FileInfo(sfd.FileName)
                        ' The chosen folder is compared with the PreLoaded folder after converting
                        ' both to full upper-case paths, so the check ignores letter case. Saving
                        ' into that folder is refused.
                        If testpath.DirectoryName.ToUpper = IO.Path.GetFullPath(AppPath & "PreLoaded").ToUpper() Then
                            doBalloon(ml_string(1480, "Patterns can't be saved in the Preloaded Patterns folder"), 3)
                            Return False
                        End If
                        mPattern.SaveAsTC(sfd.FileName, CurrentMachine)
                        mChanged = False
                        My.Settings.LastPatternOpened = sfd.FileName
                        My.Settings.Save()
                        doBalloon(ml_string(1476, "Pattern Saved"), 3)
                        Return True
                    Catch ex As Exception
                        doBalloon(ml_string(1477, "Pattern couldn't be saved"), 3)
                        Return False
                    End Try
                Else
                    Return False
                End If
            Else
                Try
                    Dim testpath As New IO.FileInfo(mPattern.Path)
                    ' A pattern opened from PreLoaded is written to the same name with every
                    ' "PreLoaded" in the path replaced by "Patterns". For example,
                    ' AppPath\PreLoaded\House.txt becomes AppPath\Patterns\House.txt.
                    If testpath.DirectoryName.ToUpper = IO.Path.GetFullPath(AppPath & "PreLoaded").ToUpper() Then
                        Dim sPath As String = mPattern.Path
                        sPath = sPath.Replace("PreLoaded", "Patterns")
                        mPattern.SaveAsTC(sPath, CurrentMachine)
                    Else
                        mPattern.SaveAsTC(mPattern.Path, CurrentMachine)
                    End If
                    mChanged = False
                    doBalloon(ml_string(1476, "Pattern Saved"), 3)
                    Return True
                Catch ex As Exception
                    doBalloon(ml_string(1477, "Pattern couldn't be saved"), 3)
                    Return False
                End Try
            End If
        Else
            MessageBoxEx.Show(validated, ml_string(844, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
            Return False
        End If
    End Function

    ''' <summary>
    ''' This method always asks for a file name. Before saving, it renames the pattern after the
    ''' chosen file, then refreshes both dropdowns so the new file appears, and remembers the folder
    ''' and file for the next dialog and the next start.
    ''' </summary>
    Private Sub SavePatternAs()

        Dim validated As String = mPattern.Validate()
        Dim sfd As New SaveFileDialog
        sfd.Filter = "Pattern Files (*.txt)|*.txt|All Files|*.*"
        sfd.DefaultExt = "txt"
        sfd.InitialDirectory = My.Settings.InitialDirectory
        Select Case sfd.InitialDirectory
            Case "", AppPath() & "PreLoaded"
                sfd.InitialDirectory = AppPath() & "Patterns"
                My.Settings.InitialDirectory = AppPath() & "Patterns"
                My.Settings.Save()
        End Select
        ' RestoreDirectory makes the dialog put back the process's current directory after it
        ' closes.
        sfd.RestoreDirectory = True

        If validated = "" Then
            sfd.FileName = txtName.Text
            sfd.AddExtension = True
            Dim result As DialogResult = sfd.ShowDialog
            If sfd.FileName <> "" And result = DialogResult.OK Then
                Try
                    Dim testpath As New IO.FileInfo(sfd.FileName)
                    If testpath.DirectoryName.ToUpper = IO.Path.GetFullPath(AppPath & "PreLoaded").ToUpper() Then
                        doBalloon(ml_string(1486, "Patterns can't be saved in the preloaded patterns folder"), 3)
                        Exit Sub
                    End If
                    ' The pattern's name is taken from the chosen file name before saving, so the
                    ' saved content and the file name agree.
                    mPattern.Pattern = GetOnlyPatternNameFromFilePath(sfd.FileName)
                    mPattern.SaveAsTC(sfd.FileName, CurrentMachine)
                    mChanged = False
                    ListPatterns("Patterns", cboPatternsFolder, Patterns)
                    ListPatterns("PatternArchive", cboPatternArchive, PatternArchive)
                    My.Settings.InitialDirectory = testpath.DirectoryName
                    My.Settings.LastPatternOpened = sfd.FileName
                    My.Settings.Save()
                    doBalloon(ml_string(1476, "Pattern Saved"), 3)
                Catch ex As Exception
                    doBalloon(ml_string(1477, "Pattern couldn't be saved"), 3)
                End Try
            End If
        Else
            MessageBoxEx.Show(validated, ml_string(1297, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
        End If
    End Sub

End Class

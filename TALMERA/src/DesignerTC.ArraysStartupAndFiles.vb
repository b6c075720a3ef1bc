' Loads the open pattern into the per-screen value arrays in CommonData, starts the designer form,
' lists pattern files and opens and saves patterns. PopulatePatternArrays fills separate forward
' and reverse arrays from mPattern, then merges each pair into one combined array with the forward
' half first. At startup the constructor builds the form while a wait thread runs, and Shown
' raises LoadCompleted. That handler loads the settings grid, reads the machine type from
' My.Settings, opens the port through mSender, lists the pattern folders and reopens the last
' pattern. OpenPattern, SavePatternAs and startup share mPattern, mPatternPath, mIsLoading,
' mChanged and the InitialDirectory and LastPatternOpened settings.
Imports System.IO
Imports TALMERA.Jalmeria
Imports System.Threading

Partial Public Class DesignerTC
    Inherits System.Windows.Forms.Form

#Region "Class Variables"

    Dim EditDropBrush As Boolean = False
    Dim ShowToolTips As Boolean = False
    Dim lbl As New ArrayList()
    ''' <summary>
    ''' Filled by ListPatterns with full file paths, in the same order as the items in
    ''' cboPatternsFolder, so it holds at most 1500 entries.
    ''' </summary>
    Dim Patterns(1499) As String
    Dim PatternArchive(1499) As String
    ''' <summary>
    ''' Running position used by ListPatterns. The array functions below declare their own local
    ''' index, which hides this field.
    ''' </summary>
    Dim index As Integer = 0
    Dim mi As New MethodInvoker(AddressOf ReloadPattern)
    Private mDisableReadSendMenu As Boolean = False
    Dim mThoughtware As String = ""
    ''' <summary>
    ''' Set by the path constructor and after each open from the dialog. LoadCompleted opens it in
    ''' preference to LastPatternOpened when it is not empty.
    ''' </summary>
    Dim mPatternPath As String = ""
    Dim msg As String = ""
    ''' <summary>
    ''' When True, OpenPattern goes ahead even if CheckChanged returns False.
    ''' </summary>
    Private OpenNextPattern As Boolean = False
    Dim oExcel As New SkySof.Excel
    Dim WhatLoadScreen As Int32 = -1
    Dim gr As New MethodInvoker(AddressOf EnableDisableGridSettings)

    ''' <summary>
    ''' Returns the value left in slot 14, which is a screen's load only when ScreensUsed is 15.
    ''' PopulatePatternArrays ignores the result. Example: three forward screens with loads 20, 15
    ''' and 10 give FLoads = 20, 15, 10 followed by twelve zeros, and the function returns 0.
    ''' </summary>
    Private Function ForwardLoadDMValueArray(ByVal ScreensUsed As Integer) As Integer

        Dim index As Int32 = 0
        ' Slots 0 to ScreensUsed-1 take the pattern's screens and the rest are zeroed. More than
        ' 15 screens makes SetValue throw, and the function then returns 0.
        System.Array.Clear(CommonData.FLoads, 0, 15)

        Try
            Do Until index = ScreensUsed
                CommonData.FLoads.SetValue(mPattern.Forwards.Item(index).Loads, index)
                index += 1
            Loop
            For i As Integer = index To 14
                CommonData.FLoads.SetValue(0, i)
            Next
            Return CommonData.FLoads.GetValue(14)

        Catch
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Reverse counterpart of ForwardLoadDMValueArray, filling RLoads from mPattern.Reverses.
    ''' Unused slots are zeroed, and more than 15 screens ends in the Catch, which returns 0.
    ''' </summary>
    Private Function ReverseLoadDMValueArray(ByVal ScreensUsed As Integer) As Integer

        Dim index As Int32 = 0
        System.Array.Clear(CommonData.RLoads, 0, 15)

        Try
            Do Until index = ScreensUsed
                CommonData.RLoads.SetValue(mPattern.Reverses.Item(index).Loads, index)
                index = index + 1
            Loop
            For i As Integer = index To 14
                CommonData.RLoads.SetValue(0, i)
            Next
            Return CommonData.RLoads.GetValue(14)

        Catch
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Unused slots are filled with 10 rather than 0. Example: two screens at speeds 14 and 18 give
    ''' 14, 18 and then thirteen 10s, and the function returns 10. As with loads, a sixteenth screen
    ''' makes SetValue throw, and the function returns 0.
    ''' </summary>
    Private Function ForwardSpeedDMValueArray(ByVal ScreensUsed As Integer) As Integer

        Dim index As Int32 = 0
        System.Array.Clear(CommonData.FSpeeds, index, 15)

        Try
            Do Until index = ScreensUsed
                CommonData.FSpeeds.SetValue(mPattern.Forwards.Item(index).Speed, index)
                index = index + 1
            Loop
            For i As Int32 = index To 14
                CommonData.FSpeeds.SetValue(10, i)
            Next
            Return CommonData.FSpeeds.GetValue(14)

        Catch
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Reverse counterpart of ForwardSpeedDMValueArray. Unused RSpeeds slots also get 10.
    ''' </summary>
    Private Function ReverseSpeedDMValueArray(ByVal ScreensUsed As Integer) As Integer

        Dim index As Integer = 0
        System.Array.Clear(CommonData.RSpeeds, index, 15)

        Try
            Do Until index = ScreensUsed
                CommonData.RSpeeds.SetValue(mPattern.Reverses.Item(index).Speed, index)
                index = index + 1
            Loop
            For i As Integer = index To 14
                CommonData.RSpeeds.SetValue(10, i)
            Next
            Return CommonData.RSpeeds.GetValue(14)

        Catch
            Return 0

        End Try

    End Function

    ''' <summary>
    ''' End footage is stored as an integer in tenths, using CInt, which rounds to the nearest whole
    ''' number. Unused forward slots take the pattern's total Travel, so every slot after the last
    ''' screen ends at full travel. Example: screens ending at 12 and 30 with Travel 60 give 120,
    ''' 300 and then thirteen 600s.
    ''' </summary>
    Private Function ForwardEndFootageDMValueArray(ByVal ScreensUsed As Integer) As Integer

        Dim index As Int32 = 0
        System.Array.Clear(CommonData.FEndFootage, 0, 15)

        Try
            Do Until index = ScreensUsed
                CommonData.FEndFootage.SetValue(CInt(mPattern.Forwards.Item(index).EndFootage * 10), index)
                index += 1
            Loop

            For i As Integer = index To 14
                CommonData.FEndFootage.SetValue(CInt(mPattern.Travel * 10), i)
            Next
            Return CommonData.FEndFootage.GetValue(14)

        Catch
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Unlike the forward array, unused reverse slots are set to 0 rather than to a travel
    ''' distance.
    ''' </summary>
    Private Function ReverseEndFootageDMValueArray(ByVal ScreensUsed As Integer) As Integer

        Dim index As Int32 = 0
        System.Array.Clear(CommonData.REndFootage, index, 15)

        Try
            Do Until index = ScreensUsed
                CommonData.REndFootage.SetValue(CInt(mPattern.Reverses.Item(index).EndFootage * 10), index)
                index += 1
            Loop
            For i As Integer = index To 14
                CommonData.REndFootage.SetValue(0, i)
            Next
            Return CommonData.REndFootage.GetValue(14)

        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Concatenates the two 15-slot arrays into the 30-slot Loads array, with forward in 0–14 and
    ''' reverse in 15–29. Example: x = 20 copies RLoads(5). FLoads and RLoads must already be
    ''' filled, or stale values are copied.
    ''' </summary>
    Private Sub AddLoadArrays()

        For x As Integer = 0 To 29
            If x <= 14 Then
                CommonData.Loads.SetValue(CommonData.FLoads.GetValue(x), x)
            Else
                CommonData.Loads.SetValue(CommonData.RLoads.GetValue(x - 15), x)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Same layout as AddLoadArrays: forward speeds in 0–14 and reverse speeds in 15–29 of Speeds.
    ''' </summary>
    Private Sub AddSpeedArrays()

        For x As Integer = 0 To 29
            If x <= 14 Then
                CommonData.Speeds.SetValue(CommonData.FSpeeds.GetValue(x), x)
            Else
                CommonData.Speeds.SetValue(CommonData.RSpeeds.GetValue(x - 15), x)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Same layout as AddLoadArrays for EndFootage, in tenths, with forward in 0–14 and reverse in
    ''' 15–29.
    ''' </summary>
    Private Sub AddEndFootageArrays()

        For x As Integer = 0 To 29
            If x <= 14 Then
                CommonData.EndFootage.SetValue(CommonData.FEndFootage.GetValue(x), x)
            Else
                CommonData.EndFootage.SetValue(CommonData.REndFootage.GetValue(x - 15), x)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Start/stop uses 30 slots per direction, so forward fills 0–29 and reverse fills 30–59.
    ''' Example: x = 45 copies RStartStop(15).
    ''' </summary>
    Private Sub AddStartStopArrays()

        For x As Integer = 0 To 59
            If x <= 29 Then
                CommonData.StartStop.SetValue(CommonData.FStartStop.GetValue(x), x)
            Else
                CommonData.StartStop.SetValue(CommonData.RStartStop.GetValue(x - 30), x)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Screen counts come from the pattern's collections, so the per-direction functions never read
    ''' past the last screen. All per-direction arrays are filled before any Add*Arrays merge runs,
    ''' because each merge only copies whatever the F and R arrays hold at that moment.
    ''' </summary>
    Private Sub PopulatePatternArrays()

        Dim TotalScreensFwd, TotalScreensRev As Integer

        TotalScreensFwd = mPattern.Forwards.Count
        TotalScreensRev = mPattern.Reverses.Count

        ForwardStartStopDMValueArray(TotalScreensFwd)
        ReverseStartStopDMValueArray(TotalScreensRev)

        'Load
        ForwardLoadDMValueArray(TotalScreensFwd)
        ReverseLoadDMValueArray(TotalScreensRev)

        'Speed
        ForwardSpeedDMValueArray(TotalScreensFwd)
        ReverseSpeedDMValueArray(TotalScreensRev)

        'End Footage
        ForwardEndFootageDMValueArray(TotalScreensFwd)
        ReverseEndFootageDMValueArray(TotalScreensRev)

        AddStartStopArrays()

        'Load
        AddLoadArrays()

        'Speed
        AddSpeedArrays()

        'End Footage
        AddEndFootageArrays()

    End Sub

#End Region

    ''' <summary>
    ''' Refills RLoads from the current pattern and writes each slot to the console as a 1-based
    ''' slot number followed by its value.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ReverseLoadDMValueArray(mPattern.Reverses.Count)
        For X As Integer = 0 To CommonData.RLoads.Length - 1
            Console.WriteLine(CStr(X + 1) & "  " & CommonData.RLoads(X))
        Next
    End Sub

#Region "Initialization"

    ''' <summary>
    ''' mMessage is set before the wait thread starts, so DoWait runs while InitializeComponent
    ''' builds the controls. The thread is aborted as soon as the form is constructed.
    ''' </summary>
    Public Sub New()

        mMessage = ml_string(1874, "Advanced Classic Designer")
        mWait = New Thread(AddressOf DoWait)
        mWait.Start()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        mWait.Abort()

    End Sub

    ''' <summary>
    ''' In Visual Basic, Me.New() must be the first statement of a chained constructor, which is why
    ''' the path is stored only after it.
    ''' </summary>
    Public Sub New(ByVal Path As String)

        ' The path is stored after full initialization. DesignerTC_LoadCompleted opens it in place
        ' of LastPatternOpened.
        Me.New()

        mPatternPath = Path

    End Sub
    ''' <summary>
    ''' sender must be a Label, or CType throws InvalidCastException. The tooltip repeats the
    ''' label's own text.
    ''' </summary>
    Private Sub lbl_MouseOver(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim NewLabel As Label

        NewLabel = CType(sender, Label)
        ToolTip1.SetToolTip(NewLabel, NewLabel.Text)
    End Sub

    ''' <summary>
    ''' The port is closed and mSender cleared only if a sender was created. A failed port open at
    ''' startup still leaves mSender set, so its PLC is closed here too.
    ''' </summary>
    Private Sub Designer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If mSender IsNot Nothing Then
            mSender.PLC.Close()
            mSender = Nothing
        End If
        Thread.Sleep(250)

    End Sub

    ''' <summary>
    ''' XORs the character codes of every character in Data, writes the result in hex padded to two
    ''' digits, and appends it to Data followed by "*" and a carriage return. Example: "AB" gives
    ''' 0x41 Xor 0x42 = 0x03, so the result is "AB03*" plus CR. Empty Data gives "00*". A hex value
    ''' longer than two digits matches neither case and returns "".
    ''' </summary>
    Private Function CheckSum(ByVal Data As String) As String
        Dim Sum As Integer
        Dim StringSum As String
        Dim OutputString As String = ""
        Dim index As Integer
        Sum = 0
        Try
            For index = 1 To Len(Data)
                Sum = Sum Xor Asc(Mid(Data, index, 1))
            Next
            StringSum = Hex(Sum)
            Select Case Len(StringSum)
                Case 1
                    OutputString = Data & "0" & StringSum & "*" & vbCr
                Case 2
                    OutputString = Data & StringSum & "*" & vbCr
            End Select
            Return OutputString
        Catch
            Return ""
        End Try
    End Function


    ''' <summary>
    ''' Binds the first table of the settings XML to the grid. Column 0 is the row label, columns 1
    ''' and 2 are hidden, and column 3 holds the value. OpenPattern writes rows 0–20 of column 3 by
    ''' position, so the XML row order must match.
    ''' </summary>
    Private Sub SetgrdTCSettings()

        Dim mydataset As New DataSet
        ' ReadXml is outside the Try, so a missing or malformed file throws to the caller.
        mydataset.ReadXml(AppPath() & "InitialNewWalkerPatternSettingsDMs.xml")
        grdTCSettings.DataSource = Nothing ' Clear pre-existing data source.
        grdTCSettings.DataSource = mydataset.Tables(0)

        grdTCSettings.Columns(0).Width = 140
        grdTCSettings.Columns(1).Visible = False
        grdTCSettings.Columns(2).Visible = False
        grdTCSettings.Columns(3).Width = 50


        Try
            For p As Integer = 0 To mydataset.Tables(0).Rows.Count - 1
                ' Column 2 holds a resource number. When it is empty the row keeps its own label;
                ' otherwise the label is replaced by ml_resource for that number. A value that
                ' CInt cannot convert throws, is shown in a message box, and leaves the remaining
                ' rows unprocessed.
                If mydataset.Tables(0).Rows(p).Item(2).Equals("") Then
                    mydataset.Tables(0).Rows(p).Item(0) = mydataset.Tables(0).Rows(p).Item(0).ToString
                Else
                    mydataset.Tables(0).Rows(p).Item(0) = ml_resource(CInt(mydataset.Tables(0).Rows(p).Item(2)))
                End If

            Next
            ' make rows disappear
            For p As Integer = 0 To mydataset.Tables(0).Rows.Count - 1
                ' Only rows 0–3 and row 16 stay visible. Every other row gets zero height and is
                ' hidden.
                If p > 3 Then
                    If p <> 16 Then
                        grdTCSettings.Rows(p).Height = 0
                        grdTCSettings.Rows(p).Visible = False
                    End If
                End If
            Next

        Catch ex As Exception

            MsgBox(ex.Message)

        End Try

    End Sub

    Private Sub DesignerTC_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Lets pending window messages, such as the first paint, be handled before the
        ' LoadCompleted handler starts the slow setup work.
        System.Windows.Forms.Application.DoEvents()
        RaiseEvent LoadCompleted()
    End Sub

    Private Sub DesignerTC_LoadCompleted() Handles Me.LoadCompleted

        Dim lastfile As String

        ShowToolTips = False
        ' mIsLoading stays True until the machine, port and empty pattern are set up, and is
        ' cleared before the pattern lists are built.
        mIsLoading = True
        ' The grid must be loaded first, because the machine cases below write to specific row
        ' numbers.
        SetgrdTCSettings()

        common.OpenPatternsDataset()
        mMath = Jalmeria.Machines.GetMathType(CInt(My.Settings.Item("MT")))
        lblGridtext.Text = ml_string(341, "Select row and right click row to see menu.")
        lblGridtextR.Text = ml_string(341, "Select row and right click row to see menu.")
        Try
            ' Without a Thoughtware setting the form closes at this point, before any machine or
            ' port setup.
            mThoughtware = My.Settings.Item("Thoughtware")
        Catch ex As Exception
            doBalloon(ml_string(1478, "Please go to Center information and RE-Apply Machine Type and Thoughtware"), 3)
            Me.Close()
            Exit Sub
        End Try
        ' The MT setting is one integer from which both the machine and the exact model are taken.
        mMachine = Jalmeria.Machines.GetMachine(CInt(My.Settings.Item("MT")))
        mModel = CType(CInt(My.Settings.Item("MT")), MachineAndModel)
        Me.Text = "Advanced Classic Designer " & Jalmeria.Machines.EnumToMachineAndModelString(CType(CInt(My.Settings.Item("MT")), MachineAndModel))
        Try
            Select Case mMachine
                Case Machine.WalkerTC
                    CurrentMachine = Machine.WalkerTC.ToString
                    mSender = New WalkerTCREadWrite(CType(My.Settings.Item("Comm"), Integer), mModel)
                    Select Case mModel
                        ' These models get 29 program slots; every other WalkerTC model gets 30.
                        Case MachineAndModel.EXLT, MachineAndModel.EXP, MachineAndModel.EXR, MachineAndModel.EXRE, MachineAndModel.EXRLX, MachineAndModel.RXL, MachineAndModel.TAYLORMAIDRX, MachineAndModel.TAYLORMAIDEXHRX, MachineAndModel.TAYLORMAIDEXHRE
                            mSlots = 29
                        Case Else
                            mSlots = 30
                    End Select
                    ' Row 14 is already hidden by SetgrdTCSettings. Its label is also set to the
                    ' localized "Open".
                    grdTCSettings(0, 14).Value = ml_string(1806, "Open")
                    grdTCSettings.Rows(14).Height = 0
                    grdTCSettings.Rows(14).Visible = False

                Case Machine.IONTC
                    CurrentMachine = Machine.IONTC.ToString
                    mSender = New WalkerTCREadWrite(CType(My.Settings.Item("Comm"), Integer), mModel)
                    Select Case mModel
                        Case MachineAndModel.EXLT, MachineAndModel.EXP, MachineAndModel.EXR, MachineAndModel.EXRE, MachineAndModel.EXRLX, MachineAndModel.RXL, MachineAndModel.TAYLORMAIDRX, MachineAndModel.TAYLORMAIDEXHRX, MachineAndModel.TAYLORMAIDEXHRE
                            mSlots = 29
                        Case Else
                            mSlots = 30
                    End Select
                    ' For IONTC, rows 6–9 and 13 are relabelled "Open" and kept hidden.
                    For x As Integer = 6 To 9
                        grdTCSettings(0, x).Value = ml_string(1806, "Open")
                        grdTCSettings.Rows(x).Height = 0
                        grdTCSettings.Rows(x).Visible = False
                    Next
                    grdTCSettings(0, 13).Value = ml_string(1806, "Open")
                    grdTCSettings.Rows(13).Height = 0
                    grdTCSettings.Rows(13).Visible = False
            End Select
            Threading.Thread.Sleep(200)
            mSender.PLC.Open()
        Catch ex2 As Exception
            ' If the sender cannot be created or the port cannot be opened, the form stays usable,
            ' but mDisableReadSendMenu is set to True.
            doBalloon(ml_string(1479, "Error connecting to communication port, be sure you are using the right COM number"), 3)
            mDisableReadSendMenu = True
        End Try

        SetLoadScreenCombos(2)

        LoadProgramSlotMenus()
        ' A fresh empty pattern built with the selected math type, so the form has a pattern even
        ' if no file is reopened below.
        mPattern = New Pattern(mMath)
        mIsLoading = False
        gbReverse.Refresh()
        gbReverse.Text = ml_string(329, "Reverse Loads")

        ' Both folder lists are built after setup, filling the Patterns and PatternArchive path
        ' arrays that run parallel to their combo boxes.
        ListPatterns("Patterns", cboPatternsFolder, Patterns)
        ListPatterns("PatternArchive", cboPatternArchive, PatternArchive)
        Me.Opacity = 100
        System.Windows.Forms.Application.DoEvents()
        Thread.Sleep(250)
        ' With help disabled, the Push* controls are hidden and Timer1 is stopped.
        If My.Settings.EnableHelpQMarks = True Then
            mnuHelpQ.Text = "Disable Help"
            Timer1.Enabled = True
            ShowToolTips = True
        Else
            PushCmdFAdd.Visible = False
            PushInitialSettings.Visible = False
            PushPatternDropDown.Visible = False
            PushPatternName.Visible = False
            mnuHelpQ.Text = "Enable Help"
            Timer1.Enabled = False
            ShowToolTips = False
        End If

        lastfile = My.Settings.Item("LastPatternOpened")
        If mPatternPath <> "" Then lastfile = mPatternPath
        ' "None" is the value meaning no pattern to reopen. Any other value, including a path
        ' passed to the constructor, is opened and becomes mPatternPath.
        If lastfile <> "None" Then
            OpenPatternFromDropDown(lastfile)
            mPatternPath = lastfile
        End If

    End Sub


    Private Sub Designer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub

    ''' <summary>
    ''' Scans the folder three times so that the list shows .txt files first, then .bru, then .rol.
    ''' Each path is written to strArray(index) before its extension is checked, and index only
    ''' advances on a match, so a non-matching path is overwritten by the next file and strArray(i)
    ''' lines up with item i. The array is a reference type, so the caller's array is filled even
    ''' though it is passed ByVal.
    ''' </summary>
    Private Sub ListPatterns(ByVal Folder As String, ByVal Dropdown As ComboBox, ByVal strArray() As String)

        Dropdown.Items.Clear()
        index = 0


        For Each strFile As String In Directory.GetFiles(AppPath() & Folder)
            strArray(index) = strFile

            ' get pattern name and add to
            ' combo box.  Ex: 300 L.txt
            Dim offset As Integer = strFile.LastIndexOf("\") + 1
            Dim offsetExt As Integer = strFile.LastIndexOf(".") + 1

            ' The extension is the text after the last dot and the comparison is case-sensitive,
            ' so "300 L.TXT" is not listed. Example: "...\Patterns\300 L.txt" gives the item "300
            ' L.txt".
            If strFile.Substring(offsetExt) = "txt" Then
                Dim PatternName As String = strFile.Substring(offset)
                Dropdown.Items.Add(PatternName)
                index += 1
            End If

        Next

        For Each strFile As String In Directory.GetFiles(AppPath() & Folder)
            strArray(index) = strFile

            ' get pattern name and add to
            ' combo box.  Ex: 300 L.txt
            Dim offset As Integer = strFile.LastIndexOf("\") + 1
            Dim offsetExt As Integer = strFile.LastIndexOf(".") + 1

            If strFile.Substring(offsetExt) = "bru" Then
                Dim PatternName As String = strFile.Substring(offset)
                Dropdown.Items.Add(PatternName)
                index += 1
            End If

        Next

        For Each strFile As String In Directory.GetFiles(AppPath() & Folder)
            strArray(index) = strFile

            ' get pattern name and add to
            ' combo box.  Ex: 300 L.txt
            Dim offset As Integer = strFile.LastIndexOf("\") + 1
            Dim offsetExt As Integer = strFile.LastIndexOf(".") + 1

            If strFile.Substring(offsetExt) = "rol" Then
                Dim PatternName As String = strFile.Substring(offset)
                Dropdown.Items.Add(PatternName)
                index += 1
            End If

        Next

    End Sub

    Private Sub OpenPattern()

        Using openDialog As New OpenFileDialog()

        ' Returns at once when CheckChanged returns False, unless OpenNextPattern is set.
        If CheckChanged() = False And OpenNextPattern = False Then Exit Sub

        EditDropBrush = False
        grdTCSettings.Enabled = True

        If My.Settings.InitialDirectory = "" Then
            openDialog.InitialDirectory = AppPath() & "Patterns"
        Else
            openDialog.InitialDirectory = My.Settings.InitialDirectory
        End If

        openDialog.Filter = ml_string(874, "Pattern Files (*.txt) |*.txt|Transfer Brush Files (*.bru) |*.bru|Transfer Roller Files (*.rol) |*.rol|All Files|*.*")
        openDialog.DefaultExt = "*.*"
        openDialog.RestoreDirectory = True
        Dim Name As String
        If openDialog.ShowDialog() = DialogResult.OK Then
            mIsLoading = True


            Dim tapepattern As Jalmeria.Pattern
            Dim patName As String

            Try

                ' The file is first parsed into a throwaway pattern with False. If that throws,
                ' the file is rejected with a balloon, and neither the settings nor mPattern
                ' change.
                tapepattern = New Pattern(mMath)
                tapepattern.OpenPatternFromFile(openDialog.FileName, False)

                Dim offset As Integer = openDialog.FileName.LastIndexOf("\")
                Dim patPath As String = openDialog.FileName.Substring(0, offset)

                ' The folder and file are saved only after the trial parse succeeds.
                My.Settings.InitialDirectory = patPath
                My.Settings.LastPatternOpened = openDialog.FileName
                My.Settings.Save()

            Catch ex As Exception

                doBalloon(ml_string(1482, "Invalid Pattern File"), 3)
                mIsLoading = False

                Exit Sub

            End Try

            'open pattern file and create pattern object
            mPattern.OpenPatternFromFile(openDialog.FileName, True)

            mPatternPath = openDialog.FileName
            txtName.Text = mPattern.Pattern

            ' *** tape path and name *** 
            tapePathandName = AppPath() & "Tapes\" & txtName.Text & ".xml"

            patName = ""
            If File.Exists(tapePathandName) = False Then
                tapePathandName = ""
            Else

                Dim offset As Integer = tapePathandName.LastIndexOf("\") + 1
                Dim offsetExt As Integer = tapePathandName.LastIndexOf(".") + 1
                Dim ext As String = tapePathandName.Substring(offsetExt)
                patName = tapePathandName.Substring(offset)
                ' Strips the four characters ".xml", so patName equals the pattern name whenever
                ' the tape file exists. Tape graphs are therefore enabled only when a matching
                ' tape file is found.
                patName = patName.Substring(0, patName.Length - 4)


            End If

            ' Check tape name match with pattern name

            If mPattern.Pattern = patName Then
                mnuTapeGraphs.Enabled = True
            Else
                mnuTapeGraphs.Enabled = False
                tapePathandName = ""
            End If


            txtNotes.Text = mPattern.Notes

            With grdTCSettings
                ' Rows 0–20 of column 3 are filled by position from the pattern, matching the row
                ' order of the settings XML.
                .Item(3, 0).Value = mPattern.FVPB
                .Item(3, 1).Value = mPattern.Travel
                .Item(3, 2).Value = mPattern.RTravel
                .Item(3, 3).Value = mPattern.CleanOilBoth
                .Item(3, 4).Value = mPattern.DistanceToEndOfLane
                .Item(3, 5).Value = mPattern.NoOilNearFouline
                .Item(3, 6).Value = mPattern.StartOil
                .Item(3, 7).Value = mPattern.StartCleaner
                .Item(3, 8).Value = mPattern.DropSqueegee
                .Item(3, 9).Value = mPattern.DropDuster

                .Item(3, 10).Value = mPattern.Open1
                .Item(3, 11).Value = mPattern.LastCleanerSquirt
                .Item(3, 12).Value = mPattern.LiftDuster
                .Item(3, 13).Value = mPattern.StopDuster
                .Item(3, 14).Value = mPattern.CleaningDistance
                .Item(3, 15).Value = mPattern.BufferUpStopDelay
                .Item(3, 16).Value = mPattern.DropBrushInReverse
                .Item(3, 17).Value = mPattern.VacuumOnLocation
                .Item(3, 18).Value = mPattern.BackEndStripSpeedAdjustment
                .Item(3, 19).Value = mPattern.Open4
                .Item(3, 20).Value = mPattern.Open5
                .Refresh()

            End With


            ' The editable grids and their read-only copies are all refilled from the same screen
            ' collections.
            SetGrid(FpForward, mPattern.Forwards)
            SetGrid(FpReverse, mPattern.Reverses)
            SetGrid(grdForwardReadOnly, mPattern.Forwards)
            SetGrid(grdReverseReadOnly, mPattern.Reverses)

            SetLoadScreenCombos(0)
            SetLoadScreenCombos(1)

            cmdFAdd.Text = "Add"
            EnableLoadScreenCombos(0)
            cmdFCancel.Enabled = False

            cmdRAdd.Text = "Add"
            EnableLoadScreenCombos(1)
            cmdRCancel.Enabled = False


            mIsLoading = False

            ' The newly loaded pattern counts as unchanged, and the folder dropdown selection is
            ' cleared because the file came from the dialog.
            mChanged = False
            cboPatternsFolder.SelectedIndex = -1
            Ratios()
            DoPaint()
            PopulateCompositeGraph()

            ' get pattern name
            Name = openDialog.FileName

            ' Contains is case-sensitive. When a path contains both folder names, the later
            ' PatternArchive check wins. Only a path with neither name is labelled as a local
            ' folder.
            If Name.Contains("Patterns") Then
                lblPatternName.Text = "Pattern Name: from Patterns Folder"
            End If

            If Name.Contains("PatternArchive") Then
                lblPatternName.Text = "Pattern Name: from PatternArchive Folder"
            End If

            If Name.Contains("Patterns") = False And Name.Contains("PatternArchive") = False Then
                lblPatternName.Text = "Pattern Name: from user Local Folder"
            End If

        End If
        End Using

    End Sub

    ''' <summary>
    ''' mPattern.Validate runs first. If it returns any error text, the errors are shown and no
    ''' dialog opens.
    ''' </summary>
    Private Sub SavePatternAs()

        Dim Errors As String = mPattern.Validate
        Dim SaveDialog1 As New SaveFileDialog
        Dim savedialogresult As DialogResult
        Dim dirInfo As IO.FileInfo
        Dim startFolder As String

        SaveDialog1.Filter = "Pattern Files (*.txt)|*.txt|All Files|*.*"
        SaveDialog1.DefaultExt = "txt"

        startFolder = My.Settings.InitialDirectory
        SaveDialog1.InitialDirectory = startFolder

        Select Case startFolder

            ' A start folder that is empty or is the PreLoaded folder is redirected to Patterns,
            ' and the new folder is saved.
            Case "", AppPath() & "PreLoaded"
                SaveDialog1.InitialDirectory = AppPath() & "Patterns"
                My.Settings.InitialDirectory = AppPath() & "Patterns"
                My.Settings.Save()

        End Select

        If Errors = "" Then
            SaveDialog1.FileName = txtName.Text
            SaveDialog1.AddExtension = True
            savedialogresult = SaveDialog1.ShowDialog
            If SaveDialog1.FileName <> "" And savedialogresult = DialogResult.OK Then
                Try
                    dirInfo = New IO.FileInfo(SaveDialog1.FileName)
                    ' Case-insensitive check on the chosen folder. Saving directly into PreLoaded
                    ' is refused before anything is written, but its subfolders do not match.
                    If dirInfo.DirectoryName.ToUpper = AppPath().ToUpper & "PRELOADED" Then
                        doBalloon(ml_string(1486, "Patterns can't be saved in the preloaded patterns folder"), 3)

                        Exit Sub
                    End If
                    mPattern.SaveAsTC(SaveDialog1.FileName, CurrentMachine)
                    mChanged = False
                    ' Both folder lists are rebuilt, so a pattern saved into either folder appears
                    ' at once.
                    ListPatterns("Patterns", cboPatternsFolder, Patterns)
                    ListPatterns("PatternArchive", cboPatternArchive, PatternArchive)
                    My.Settings.InitialDirectory = dirInfo.DirectoryName
                    My.Settings.LastPatternOpened = SaveDialog1.FileName
                    My.Settings.Save()
                    doBalloon(ml_string(1476, "Pattern Saved"), 3)
                Catch
                    doBalloon(ml_string(1477, "Pattern couldn't be saved"), 3)
                End Try
            End If
        Else
            MessageBoxEx.Show(Errors, ml_string(1297, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
        End If

    End Sub

#End Region

End Class

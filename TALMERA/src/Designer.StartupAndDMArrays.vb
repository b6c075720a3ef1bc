Imports TALMERA.Jalmeria
Imports System.ComponentModel
Imports System.IO
Imports C1.Win.C1Report
Imports C1.C1Excel
Imports System.Threading
Imports KOSIComm
Imports SkySof
Imports System.Data.SqlClient


Partial Public Class Designer
    Inherits System.Windows.Forms.Form

    Private Event LoadCompleted As LoadCompletedEventHandler


#Region " Variable Declarations "
    Private mStack As New Stack
    Dim ShowToolTips As Boolean = False
    Dim lbl As New ArrayList
    Private Patterns(1499) As String
    Private PatternArchive(1499) As String
    Private index As Integer = 0
    Dim mi As New MethodInvoker(AddressOf ReloadPattern)
    Dim gr As New MethodInvoker(AddressOf EnableDisableDataGridSettings)
    Private mDisableReadSendMenu As Boolean = False
    Private mThoughtware As String = ""
    Private WithEvents mSender As MachinePatternConnection
    Private mPatternPath As String = ""
    Private WithEvents mPattern As Pattern
    Dim msg As String = ""
    Dim OpenNextPattern As Boolean = False

    Dim oExcel As New SkySof.Excel
    Private WhatLoadScreen As Integer = -1
    Public FillDataGrid As New delFillIntialSettingsGrid(AddressOf FillIntialSettingsGrid)

#End Region

#Region " Constructors "

    ''' <summary>
    ''' DoWait runs on its own thread while InitializeComponent builds the controls, and it is
    ''' aborted once they exist.
    ''' </summary>
    Public Sub New()
        mMessage = MLString.ml_string(1874, "Advanced Classic Designer")

        mWait = New Thread(AddressOf DoWait)
        mWait.Start()

        InitializeComponent()
        mWait.Abort()
    End Sub

    ''' <summary>
    ''' A path given here is opened in place of the last pattern when loading completes.
    ''' </summary>
    Public Sub New(ByVal Path As String)
        Me.New()
        mPatternPath = Path

    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' The four per-direction builders must run before the four Add steps, because each Add step
    ''' only copies from the FLoads/RLoads, FSpeeds/RSpeeds, FEndFootage/REndFootage and
    ''' FStartStop/RStartStop arrays. Swapping the order would send the previous pattern's values.
    ''' </summary>
    Private Sub PopulatePatternArrays()
        'declare the variables we have to work with


        Dim ForwardCount As Integer = mPattern.Forwards.Count 'form or screen count. these must be the same from both forward and reverse.
        Dim ReverseCount As Integer = mPattern.Reverses.Count
        'call the functions that add the actual screen pattern to CommonData Array
        'we are going to put the FData array into the start stop and value arrays completed above
        ForwardStartStopDMValueArray(ForwardCount)
        ReverseStartStopDMValueArray(ReverseCount)


        ForwardLoadDMValueArray(ForwardCount)
        ReverseLoadDMValueArray(ReverseCount)


        ForwardSpeedDMValueArray(ForwardCount)
        ReverseSpeedDMValueArray(ReverseCount)

        ForwardEndFootageDMValueArray(ForwardCount)
        ReverseEndFootageDMValueArray(ReverseCount)


        ' we need to be sure we add each load speed and start stop to the comon data arrays
        AddStartStopArrays()

        AddLoadArrays()


        AddSpeedArrays()


        AddEndFootageArrays()


    End Sub
    ''' <summary>
    ''' Fills the 15 forward load slots. With 3 screens, slots 0 to 2 take the screen loads and
    ''' slots 3 to 14 are set to 0. A count above 15 makes the index go past slot 14, so the catch
    ''' returns 0 with the array only partly written.
    ''' </summary>
    Private Function ForwardLoadDMValueArray(ByVal ScreensUsed As Integer) As Integer

        Dim screens As Integer = 0

        'First we need to let the array be empty before we start to put numbers into it.
        'not sure if we are ever going to clear this array as we want to have it filled for every new pattern copied.  
        'we'll clear it here for now.
        Array.Clear(FLoads, 0, 15)
        Try
            'Now we put in the numbers for the actual screens we have
            While screens <> ScreensUsed
                ' The While stops only when screens equals ScreensUsed, so the count must be
                ' between 0 and 15.
                FLoads(screens) = mPattern.Forwards(screens).Loads
                screens += 1
            End While
            'we need to finish filling the array with 0's for screens not available
            For screens = screens To 14 '15 elements in arrays

                FLoads(screens) = 0 'we'll make the rest of the screens 0's.
            Next

            ' Slot 14 holds 0 whenever fewer than 15 screens are used, so 0 comes back from both a
            ' normal run and a failure.
            Return FLoads(14) 'wee need to return the last load on this screen which has to be 0

        Catch ex As Exception

            Return 0
        End Try

    End Function
    Private Function ReverseLoadDMValueArray(ByVal ScreensUsed As Integer) As Integer

        Dim screens As Integer = 0

        'First we need to let the array be empty before we start to put numbers into it.
        'not sure if we are ever going to clear this array as we want to have it filled for every new pattern copied.  
        'we'll clear it here for now.
        Array.Clear(RLoads, 0, 15)
        Try
            'Now we put in the numbers for the actual screens we have
            While screens <> ScreensUsed
                RLoads(screens) = mPattern.Reverses(screens).Loads
                screens += 1
            End While
            'we need to finish filling the array with 0's for screens not available
            For screens = screens To 14 '15 elements in arrays

                RLoads(screens) = 0 'we'll make the rest of the screens 0's.
            Next

            Return RLoads(14) 'wee need to return the last load on this screen which has to be 0

        Catch ex As Exception

            Return 0
        End Try

    End Function

    Private Function ForwardSpeedDMValueArray(ByVal ScreensUsed As Integer) As Integer

        Dim screens As Integer = 0

        'First we need to let the array be empty before we start to put numbers into it.
        'not sure if we are ever going to clear this array as we want to have it filled for every new pattern copied.  
        'we'll clear it here for now.
        Array.Clear(FSpeeds, 0, 15)

        Try
            'Now we put in the numbers for the actual screens we have
            While screens <> ScreensUsed
                FSpeeds(screens) = mPattern.Forwards(screens).Speed
                screens += 1
            End While
            'we need to finish filling the array for screens not available
            For screens = screens To 14 '15 elements in arrays

                ' Unused forward speed slots are filled with 10, not 0.
                FSpeeds(screens) = 10
            Next

            Return FSpeeds(14) 'wee need to return the last load on this screen 

        Catch ex As Exception

            Return 0
        End Try


    End Function
    Private Function ReverseSpeedDMValueArray(ByVal ScreensUsed As Integer) As Integer

        Dim screens As Integer = 0

        'First we need to let the array be empty before we start to put numbers into it.
        'not sure if we are ever going to clear this array as we want to have it filled for every new pattern copied.  
        'we'll clear it here for now.
        Array.Clear(RSpeeds, 0, 15)

        Try
            'Now we put in the numbers for the actual screens we have
            While screens <> ScreensUsed
                RSpeeds(screens) = mPattern.Reverses(screens).Speed
                screens += 1
            End While
            'we need to finish filling the array for screens not available
            For screens = screens To 14 '15 elements in arrays

                ' Unused reverse speed slots are filled with 10, the same as the forward side.
                RSpeeds(screens) = 10
            Next

            Return RSpeeds(14) 'wee need to return the last load on this screen 

        Catch ex As Exception

            Return 0
        End Try


    End Function
    ''' <summary>
    ''' End footage goes out as stored on old-math machines, whose senders read it back unscaled.
    ''' Otherwise it is multiplied by 10, so a stored 38 is sent as 380.
    ''' </summary>
    Private Function ForwardEndFootageDMValueArray(ByVal ScreensUsed As Integer) As Integer

        Dim screens As Integer = 0

        'First we need to let the array be empty before we start to put numbers into it.
        'not sure if we are ever going to clear this array as we want to have it filled for every new pattern copied.  
        'we'll clear it here for now.
        Array.Clear(FEndFootage, 0, 15)


        Try
            'Now we put in the numbers for the actual screens we have
            While screens <> ScreensUsed
                If mMath = MathType.Old_Math Then
                    FEndFootage(screens) = mPattern.Forwards(screens).EndFootage
                Else
                    FEndFootage(screens) = mPattern.Forwards(screens).EndFootage * 10
                End If

                screens += 1
            End While
            'we need to finish filling the array with the travel for screens not available
            For screens = screens To 14 '15 elements in arrays
                If mMath = MathType.Old_Math Then
                    FEndFootage(screens) = mPattern.Travel
                Else
                    FEndFootage(screens) = mPattern.Travel * 10
                End If
            Next

            Return FEndFootage(14)

        Catch ex As Exception
            Return 0
        End Try


    End Function
    Private Function ReverseEndFootageDMValueArray(ByVal ScreensUsed As Integer) As Integer

        Dim screens As Integer = 0

        'First we need to let the array be empty before we start to put numbers into it.
        'not sure if we are ever going to clear this array as we want to have it filled for every new pattern copied.  
        'we'll clear it here for now.
        Array.Clear(REndFootage, 0, 15)
        Try
            'Now we put in the numbers for the actual screens we have
            While screens <> ScreensUsed
                If mMath = MathType.Old_Math Then
                    REndFootage(screens) = mPattern.Reverses(screens).EndFootage
                Else
                    REndFootage(screens) = mPattern.Reverses(screens).EndFootage * 10
                End If

                screens += 1
            End While
            'we need to finish filling the array with 0's for screens not available
            For screens = screens To 14 '15 elements in arrays

                REndFootage(screens) = 0

            Next

            Return REndFootage(14) 'wee need to return the last load on this screen which has to be 0

        Catch ex As Exception
            Return 0
        End Try


    End Function
    ''' <summary>
    ''' Joins the two directions into one 30-slot array: 0 to 14 are forward and 15 to 29 are
    ''' reverse. For example, Loads(17) = RLoads(2).
    ''' </summary>
    Private Sub AddLoadArrays()

        For X As Integer = 0 To 29
            If X <= 14 Then Loads(X) = FLoads(X)
            If X >= 15 Then Loads(X) = RLoads(X - 15)
        Next

    End Sub
    Private Sub AddSpeedArrays()

        For X As Integer = 0 To 29
            If X <= 14 Then Speeds(X) = FSpeeds(X)
            If X >= 15 Then Speeds(X) = RSpeeds(X - 15)
        Next

    End Sub
    Private Sub AddEndFootageArrays()

        For X As Integer = 0 To 29
            If X <= 14 Then EndFootage(X) = FEndFootage(X)
            If X >= 15 Then EndFootage(X) = REndFootage(X - 15)
        Next

    End Sub

    ''' <summary>
    ''' Splits 30 forward and 30 reverse start-stop values into six blocks of ten. X 0 to 29 fills
    ''' the three forward blocks. X 30 to 59 reads RStartStop(X - 30), so the reverse blocks take
    ''' reverse elements 0-9, 10-19 and 20-29.
    ''' </summary>
    Private Sub AddStartStopArrays()

        For X As Integer = 0 To 59
            If X >= 0 And X <= 9 Then
                StartStopCPM2A_1F(X) = FStartStop(X)
            End If
            If X >= 10 And X <= 19 Then
                StartStopCPM2A_2F(X - 10) = FStartStop(X)
            End If
            If X >= 20 And X <= 29 Then
                StartStopCPM2A_3F(X - 20) = FStartStop(X)
            End If
            If X >= 30 And X <= 39 Then
                StartStopCPM2A_1R(X - 30) = RStartStop(X - 30)
            End If
            If X >= 40 And X <= 49 Then
                StartStopCPM2A_2R(X - 40) = RStartStop(X - 30)
            End If
            If X >= 50 And X <= 59 Then
                StartStopCPM2A_3R(X - 50) = RStartStop(X - 30)

            End If
        Next

    End Sub

    ''' <summary>
    ''' Runs from Shown, not from Load, so this slow setup happens after the form is on screen.
    ''' </summary>
    Private Sub Designer_LoadCompleted() Handles Me.LoadCompleted

        ShowToolTips = False
        OpenPatternsDataset()
        Dim Transfer As TransferTypeNum = My.Settings.TransferType

        ' The flag is true for the setup work between here and the end of this method.
        mIsLoading = True


        mMath = Jalmeria.Machines.GetMathType(My.Settings.MT)
        lblGridtext.Text = MLString.ml_string(341, "Select row and right click row to see menu.")
        lblGridtextR.Text = MLString.ml_string(341, "Select row and right click row to see menu.")

        Try
            mThoughtware = My.Settings.Thoughtware
        Catch ex As Exception
            doBalloon(MLString.ml_string(1478, "Please go to Center information and RE-Apply Machine Type and Thoughtware"), 3)
            Me.Close()
            Exit Sub

        End Try

        mMachine = Machines.GetMachine(My.Settings.MT)
        mModel = CType(My.Settings.MT, MachineAndModel)
        ' SetIntialPatternSettings runs on its own thread while the port is opened and the menus
        ' are built below.
        Dim SettingsThread As New Thread(AddressOf SetIntialPatternSettings)
        SettingsThread.Start()
        Me.Text = "Advanced Classic Designer " & TALMERA.Jalmeria.Machines.EnumToMachineAndModelString(CType(My.Settings.MT, MachineAndModel))

        Try
            ' A machine that matches no case leaves mSender as Nothing. PLC.Open then throws, and
            ' the catch disables the read and send menus.
            Select Case mMachine
                Case Machine.Kustodian
                    CurrentMachine = Machine.Kustodian.ToString
                    mSender = New KustPatternSR(My.Settings.Comm, mModel, mThoughtware)
                    ' Kustodian machines get 4 slots. Phoenix and Standard get 7.
                    mSlots = 4
                Case Machine.KustodianPlus
                    CurrentMachine = Machine.KustodianPlus.ToString
                    mSlots = 4
                    mSender = New KustPlusPatternSR(My.Settings.Comm, mModel)

                Case Machine.KustodianION
                    CurrentMachine = Machine.KustodianION.ToString
                    mSender = New KustIONPatternSR(My.Settings.Comm, mModel)
                    mSlots = 4
                Case Machine.KustodianWalker
                    CurrentMachine = Machine.KustodianWalker.ToString
                    mSender = New KustWalkerPatternSR(My.Settings.Comm, mModel)
                    mSlots = 4
                Case Machine.PhoenixSModelB
                    CurrentMachine = Machine.PhoenixSModelB.ToString
                    Select Case mModel
                        ' These two Model B variants use the Model C sender.
                        Case MachineAndModel.PhoenixSModelBC_104, MachineAndModel.PhoenixSModelBC_140
                            mSender = New PXSCPatternSR(My.Settings.Comm, mModel)
                        Case Else
                            mSender = New PXSBPatternSR(My.Settings.Comm, mModel)
                    End Select
                    mSlots = 7

                Case Machine.PhoenixSModelC
                    CurrentMachine = Machine.PhoenixSModelC.ToString
                    mSender = New PXSCPatternSR(My.Settings.Comm, mModel)
                    mSlots = 7
                Case Machine.Standard
                    CurrentMachine = Machine.Standard.ToString
                    mSender = New StandardPatternSR(My.Settings.Comm, mModel)
                    mSlots = 7

            End Select
            mSender.PLC.Open()
        Catch ex As Exception
            doBalloon(MLString.ml_string(1479, "Error connecting to communication port, be sure you are using the right COM number"), 3)
            mDisableReadSendMenu = True
        End Try

        SetLoadScreenCombos(LoadScreenSelection.Both)

        LoadMenus()

        mPattern = New TALMERA.Jalmeria.Pattern(mMath)

        mIsLoading = False
        gbReverse.Refresh()
        gbReverse.Text = MLString.ml_string(329, "Reverse Loads")
        ' Both dropdowns are rebuilt from disk on each load, so they show the files present now.
        ListPatterns("Patterns", cboPatternsFolder, Patterns)
        ListPatterns("PatternArchive", cboPatternArchive, PatternArchive)



        Me.Opacity = 100
        Application.DoEvents()


        Thread.Sleep(250)
        If My.Settings.EnableHelpQMarks Then
            ShowToolTips = True
            Me.mnuHelpQ.Text = "Disable Help"
            Me.Timer1.Enabled = True
        Else
            Me.PushCmdFAdd.Visible = False
            Me.PushInitialSettings.Visible = False
            Me.PushPatternDropDown.Visible = False
            Me.PushPatternName.Visible = False
            Me.mnuHelpQ.Text = "Enable Help"
            Me.Timer1.Enabled = False
            ShowToolTips = False
        End If

        ' A pattern is opened into the settings grid once SetIntialPatternSettings has filled it.
        While SettingsThread.IsAlive
            Application.DoEvents()
        End While
        ' "None" marks that no pattern has been opened yet.
        Dim LastPattern As String = My.Settings.LastPatternOpened
        If mPatternPath <> "" Then
            OpenPatternFromDropDown(mPatternPath)
        Else
            If LastPattern <> "None" Then
                OpenPatternFromDropDown(LastPattern)
                mPatternPath = LastPattern
            End If
        End If
    End Sub

    Private Sub Designer_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Lets the form paint before the long LoadCompleted work starts on the UI thread.
        Application.DoEvents()

        RaiseEvent LoadCompleted()
    End Sub

    ''' <summary>
    ''' Lists .txt files first, then .bru, then .rol, taking three passes over the folder. Other
    ''' extensions never reach the dropdown. The match is case-sensitive, so "TXT" is left out.
    ''' </summary>
    Private Sub ListPatterns(ByVal Folder As String, ByVal Dropdown As ComboBox, ByVal strArray() As String)
        Dim sPath As String
        Dim NameStart As Integer
        Dim NameEnd As Integer
        Dim ChoppedName As String
        Dropdown.Items.Clear()
        ' index is a shared field and restarts at 0 for each folder. Each target array holds at
        ' most 1500 paths.
        index = 0
        For Each sPath In Directory.GetFiles(Common.AppPath & Folder)
            strArray(index) = sPath
            ' The shown name keeps its extension, for example "House.txt".
            NameStart = sPath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1 'Start of file name
            ' A file with no dot gives NameEnd 0, so the whole path is compared and never matches.
            NameEnd = sPath.LastIndexOf(".") + 1 'Start of file extension; ie., txt, bru.
            If sPath.Substring(NameEnd) = "txt" Then 'This gets rid of the Popper Patterns
                ChoppedName = sPath.Substring(NameStart)

                Dropdown.Items.Add(ChoppedName)
                index += 1
            End If

        Next

        For Each sPath In Directory.GetFiles(Common.AppPath & Folder)
            strArray(index) = sPath
            NameStart = sPath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1 'Start of file name
            NameEnd = sPath.LastIndexOf(".") + 1 'Start of file extension; ie., txt, bru.
            If sPath.Substring(NameEnd) = "bru" Then 'This gets rid of the Popper Patterns
                ChoppedName = sPath.Substring(NameStart)

                Dropdown.Items.Add(ChoppedName)
                index += 1
            End If
        Next

        For Each sPath In Directory.GetFiles(Common.AppPath & Folder)
            strArray(index) = sPath
            NameStart = sPath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1 'Start of file name
            NameEnd = sPath.LastIndexOf(".") + 1 'Start of file extension; ie., txt, bru.
            If sPath.Substring(NameEnd) = "rol" Then 'This gets rid of the Popper Patterns
                ChoppedName = sPath.Substring(NameStart)

                Dropdown.Items.Add(ChoppedName)
                index += 1
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns whatever the input box holds after it closes.
    ''' </summary>
    Private Function SetPatternName() As String
        Dim ppForm As New myInputBox("Enter Name For Pattern")
        ppForm.ShowDialog()
        SetPatternName = ppForm.InputResult
        ppForm.Dispose()
    End Function

    Private Sub Designer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Designer_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Thread.Sleep(250) 'give some part of designer time to save


    End Sub

#End Region

End Class

''' <summary>
''' A form for choosing K2 or K3 cloth defaults and writing them to the machine controller. On load
''' it works out the machine family and model from settings, labels the machine, and opens either a
''' PLC or a PLCTC connection on the configured port, depending on the model. Reads and writes are
''' chained through the connection's events: each ReadDone updates a label, each AfterReadDone
''' issues the next read, and each AfterWriteDone writes the next register for the current setting
''' before reading the results back. The K2/K3 buttons only start a write chain, and the Read button
''' only starts a read chain. Closing the form closes whichever connection was opened.
''' </summary>
Public Class ClothSettingsC
    ''' <summary>
    ''' Offset from the form's top-left corner to the cursor, captured on MouseDown so that dragging
    ''' keeps the grab point under the cursor.
    ''' </summary>
    Dim posX As Integer
    Dim posY As Integer
    ''' <summary>
    ''' True from MouseDown until MouseUp on Title; MouseMove moves the form only while it is set.
    ''' </summary>
    Dim drag As Boolean
    ''' <summary>
    ''' Connection for the older models. WithEvents routes its ReadDone, AfterReadDone and
    ''' AfterWriteDone events to the handlers in the PLC Stuff region. Load creates at most one of
    ''' mPLC and mPLC115200, so the other stays Nothing.
    ''' </summary>
    Dim WithEvents mPLC As PLC
    ''' <summary>
    ''' Connection for the models that Load sends to LoadPLC115200, including the touch-screen
    ''' Walker models; its events drive the same kind of read and write chains.
    ''' </summary>
    Dim WithEvents mPLC115200 As PLCTC
    ''' <summary>
    ''' Read from settings when the form is constructed; both connection types open on this port.
    ''' </summary>
    Dim PortNumber As Integer = My.Settings.Comm
    ''' <summary>
    ''' Machine family from GetMachine. It chooses the label text, which register receives the first
    ''' write, and which value goes to DM 0004.
    ''' </summary>
    Dim machine As Machine
    ''' <summary>
    ''' Last K2/K3 choice, stored as a WhatSetting value. The AfterWriteDone handlers re-read it at
    ''' every step to pick each value, so pressing the other button mid-chain changes the remaining
    ''' writes.
    ''' </summary>
    Dim setting As Integer
    ''' <summary>
    ''' The settings value cast to MachineAndModel; it selects the connection class and the register
    ''' addresses used for a read or a write.
    ''' </summary>
    Dim mModel As MachineAndModel
    Dim msg As String = ""
    Private Sub Header_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) _
                              Handles Title.MouseUp
        ' Ends the drag so that later mouse moves no longer reposition the form.
        drag = False
    End Sub

    Private Sub Header_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) _
                            Handles Title.MouseMove
        ' Example: MouseDown at screen X 500 with Left 420 gives posX 80; moving the cursor to X
        ' 600 sets Left to 520.
        If drag Then
            Me.Top = Windows.Forms.Cursor.Position.Y - posY
            Me.Left = Windows.Forms.Cursor.Position.X - posX
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Header_HeaderMouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) _
                                Handles Title.MouseDown
        ' Records where the cursor sits inside the form, so MouseMove can subtract it back out.
        drag = True
        posX = Windows.Forms.Cursor.Position.X - Me.Left
        posY = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub
    ''' <summary>
    ''' K2 is 0 and K3 is 1. Because setting starts at 0, it reads as K2 until a button is pressed.
    ''' </summary>
    Private Enum WhatSetting As Integer
        K2 = 0
        K3
    End Enum
    Private Sub ClothSettingsC_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        machine = Jalmeria.GetMachine(My.Settings.MT)
        mModel = CType(My.Settings.MT, MachineAndModel)

        ' Families not listed leave lblMachine with its designer text.
        Select Case machine
            Case Machine.WalkerTC
                lblMachine.Text = "Walker Touch Screen - " & Jalmeria.EnumToMachineAndModelString(My.Settings.MT)
            Case Machine.IONTC
                lblMachine.Text = "ION Touch Screen - " & Jalmeria.EnumToMachineAndModelString(My.Settings.MT)
            Case Machine.KustodianPlus
                lblMachine.Text = Jalmeria.EnumToMachineAndModelString(My.Settings.MT)
            Case Machine.KustodianION
                lblMachine.Text = Jalmeria.EnumToMachineAndModelString(My.Settings.MT)
            Case Machine.KustodianWalker
                lblMachine.Text = "Kustodian Walker - " & Jalmeria.EnumToMachineAndModelString(My.Settings.MT)
        End Select
        lblInfo.Text = "Choose which Kloth you have. This will Set your machine To the correct Default numbers. " &
            "Fine tuning the default value for Number of lanes on Kloth will still need done for each center that has the adjustment available." &
            vbCr & vbCr & "Caution! Using K3 defaults for K2 Kloth could cause stripping problems due to Not unwinding enough Kloth. "
        ' The model groups here decide which connection exists. The button handlers call mPLC or
        ' mPLC115200 directly, so their model lists must route each model to the same connection
        ' opened here.
        Select Case machine
            Case Machine.KustodianPlus, Machine.KustodianION, Machine.KustodianWalker,
                 Machine.WalkerTC, Machine.IONTC
                Select Case mModel

                    ' These models use the PLC class, constructed with the port and 4000.
                    Case MachineAndModel.KustodianPlus9K To MachineAndModel.KustodianPlusA1,
                        MachineAndModel.KustodianIONI16,
                        MachineAndModel.KustodianIONI17,
                        MachineAndModel.KustodianIONI18,
                        MachineAndModel.KustodianIONI19,
                        MachineAndModel.KustodianIONI20,
                        MachineAndModel.KustodianIONI21,
                        MachineAndModel.KustodianIONI22,
                        MachineAndModel.KustodianWalkerZTR40,
                        MachineAndModel.KustodianWalkerZTR41,
                        MachineAndModel.KustodianWalkerZTR42,
                        MachineAndModel.KustodianWalkerZTR39,
                        MachineAndModel.KustodianWalkerZTR43,
                        MachineAndModel.KustodianWalkerZTR44,
                        MachineAndModel.KustodianWalkerZTR45,
                        MachineAndModel.KustodianWalkerZTR46,
                        MachineAndModel.KustodianWalkerZTR47
                        LoadPLC()

                    ' These models use PLCTC, constructed with the port only.
                    Case MachineAndModel.KustodianPlusA2,
                         MachineAndModel.KustodianPlusA3,
                         MachineAndModel.KustodianIONI23,
                         MachineAndModel.KustodianIONI24,
                         MachineAndModel.KustodianWalkerZTR48,
                         MachineAndModel.KustodianWalkerZTR49,
                         MachineAndModel.WalkerM28,
                         MachineAndModel.WalkerM29,
                         MachineAndModel.WalkerM30,
                         MachineAndModel.WalkerM31,
                         MachineAndModel.WalkerM32L,
                         MachineAndModel.WalkerM31A,
                         MachineAndModel.WalkerM32,
                         MachineAndModel.WalkerM33,
                         MachineAndModel.WalkerM33A,
                         MachineAndModel.WalkerM34 To MachineAndModel.WalkerM37A
                        LoadPLC115200()

                End Select
            ' Any other family opens no connection.
            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Replaces any earlier reference, constructs the PLC and opens it. If Open throws, a balloon
    ''' message is shown, but mPLC stays assigned to the unopened object, and later Read/Write calls
    ''' still go to it.
    ''' </summary>
    Friend Sub LoadPLC()
        mPLC = Nothing
        mPLC = New PLC(PortNumber, 4000)

        Try
            mPLC.Open()
        Catch ex As Exception
            common.doBalloon("Connection Failed, Check Settings and Try Again", 5)
        End Try

    End Sub

    ''' <summary>
    ''' Same sequence as LoadPLC, but for the PLCTC connection.
    ''' </summary>
    Friend Sub LoadPLC115200()
        mPLC115200 = Nothing
        mPLC115200 = New PLCTC(PortNumber)

        Try
            mPLC115200.Open()
        Catch ex As Exception
            common.doBalloon("Connection Failed, Check Settings and Try Again", 5)
        End Try

    End Sub

    ''' <summary>
    ''' Closes, disposes and clears mPLC. Any exception is swallowed so that form closing continues,
    ''' and a 250 ms pause follows either way.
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
    ''' PLCTC counterpart of ClosePLC, with the same exception swallowing and 250 ms pause.
    ''' </summary>
    Private Sub ClosePLC115200()
        Try
            mPLC115200.Close()
            mPLC115200.Dispose()
            mPLC115200 = Nothing
        Catch ex As Exception

        End Try
        System.Threading.Thread.Sleep(250)
    End Sub

    ''' <summary>
    ''' Only the connection that Load created is non-Nothing, so one Close helper normally runs.
    ''' Together with the pause below, that makes about 500 ms of sleeping on the UI thread.
    ''' </summary>
    Private Sub ClothSettingsC_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        If mPLC IsNot Nothing Then
            ClosePLC()
        End If

        If mPLC115200 IsNot Nothing Then
            ClosePLC115200()
        End If
        System.Threading.Thread.Sleep(250)
    End Sub


    ''' <summary>
    ''' Starts a read chain by reading one word; ReadDone shows each value, and AfterReadDone
    ''' requests the next address. Older Kustodian models start at DM 0507 on mPLC, newer ones at
    ''' 0507 on mPLC115200, and the Walker M models at 0031 on mPLC115200.
    ''' </summary>
    Private Sub btnead_Click(sender As Object, e As EventArgs) Handles btnead.Click
        Select Case machine
            Case Machine.KustodianPlus, Machine.KustodianION, Machine.KustodianWalker,
                 Machine.WalkerTC, Machine.IONTC
                Select Case mModel
                    Case MachineAndModel.KustodianPlus9K To MachineAndModel.KustodianPlusA1,
                         MachineAndModel.KustodianIONI16,
                         MachineAndModel.KustodianIONI17,
                         MachineAndModel.KustodianIONI18,
                         MachineAndModel.KustodianIONI19,
                         MachineAndModel.KustodianIONI20,
                         MachineAndModel.KustodianIONI21,
                         MachineAndModel.KustodianIONI22,
                         MachineAndModel.KustodianWalkerZTR40,
                         MachineAndModel.KustodianWalkerZTR41,
                         MachineAndModel.KustodianWalkerZTR42,
                         MachineAndModel.KustodianWalkerZTR39,
                         MachineAndModel.KustodianWalkerZTR43,
                         MachineAndModel.KustodianWalkerZTR44,
                         MachineAndModel.KustodianWalkerZTR45,
                         MachineAndModel.KustodianWalkerZTR46,
                         MachineAndModel.KustodianWalkerZTR47
                        'read the number
                        mPLC.Read(PLC.MemoryType.DM, "0507", 1)
                    ' Same address as the older models, but through PLCTC, whose AfterReadDone
                    ' continues on to 0004.
                    Case MachineAndModel.KustodianPlusA2,
                         MachineAndModel.KustodianPlusA3,
                         MachineAndModel.KustodianIONI23,
                         MachineAndModel.KustodianIONI24,
                         MachineAndModel.KustodianWalkerZTR48,
                         MachineAndModel.KustodianWalkerZTR49
                        'read the number
                        mPLC115200.Read(PLCTC.MemoryType.DM, "0507", 1)
                    ' Walker M models keep their unwind value at 0031, so their chain follows the
                    ' 0031 path in mPLC115200_AfterReadDone.
                    Case MachineAndModel.WalkerM28,
                         MachineAndModel.WalkerM29,
                         MachineAndModel.WalkerM30,
                         MachineAndModel.WalkerM31,
                         MachineAndModel.WalkerM32L,
                         MachineAndModel.WalkerM31A,
                         MachineAndModel.WalkerM32,
                         MachineAndModel.WalkerM33,
                         MachineAndModel.WalkerM33A,
                         MachineAndModel.WalkerM34 To MachineAndModel.WalkerM37A
                        'read the number
                        mPLC115200.Read(PLCTC.MemoryType.DM, "0031", 1)
                End Select

            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' Records K2, highlights its button, and writes only the first value. The AfterWriteDone
    ''' handler for the connection in use writes the rest. A model matching no case below writes
    ''' nothing.
    ''' </summary>
    Private Sub btnSetK2_Click(sender As Object, e As EventArgs) Handles btnSetK2.Click
        msg = "Kloth set to K2"
        setting = WhatSetting.K2
        btnSetK2.BackColor = Color.Green
        btnSetK3.BackColor = Color.LightGray
        ' A one-element array (upper bound 0), as the Write methods take an array of words.
        Dim buffer(0) As Integer
        ' The Kustodian families pick an address and value per model. WalkerTC and IONTC always
        ' write 0031 through mPLC115200, whatever the model.
        Select Case machine
            Case Machine.KustodianPlus, Machine.KustodianION, Machine.KustodianWalker
                Select Case mModel
                    Case MachineAndModel.KustodianIONI16,
                         MachineAndModel.KustodianIONI17,
                         MachineAndModel.KustodianIONI18,
                         MachineAndModel.KustodianIONI19,
                         MachineAndModel.KustodianIONI20,
                         MachineAndModel.KustodianIONI21,
                         MachineAndModel.KustodianIONI22,
                         MachineAndModel.KustodianWalkerZTR40,
                         MachineAndModel.KustodianWalkerZTR41,
                         MachineAndModel.KustodianWalkerZTR42,
                         MachineAndModel.KustodianWalkerZTR39,
                         MachineAndModel.KustodianWalkerZTR43,
                         MachineAndModel.KustodianWalkerZTR44,
                         MachineAndModel.KustodianWalkerZTR45,
                         MachineAndModel.KustodianWalkerZTR46,
                         MachineAndModel.KustodianWalkerZTR47
                        ' Older ION/Walker Kustodian models get 8 at DM 0507 through PLC.Write,
                        ' which takes no count argument.
                        buffer(0) = 8
                        mPLC.Write(PLC.MemoryType.DM, "0507", buffer)
                    Case MachineAndModel.KustodianPlusA2,
                         MachineAndModel.KustodianPlusA3,
                         MachineAndModel.KustodianIONI23,
                         MachineAndModel.KustodianIONI24,
                         MachineAndModel.KustodianWalkerZTR48,
                         MachineAndModel.KustodianWalkerZTR49
                        ' The outer Case already limits machine to the three Kustodian families,
                        ' so one of these two branches always sets the value.
                        Select Case machine
                            Case Machine.KustodianPlus
                                buffer(0) = 11
                            Case Machine.KustodianION,
                                 Machine.KustodianWalker
                                buffer(0) = 8
                        End Select

                        ' PLCTC.Write takes an explicit word count of 1.
                        mPLC115200.Write(PLCTC.MemoryType.DM, "0507", 1, buffer)
                    ' The range depends on the enum's numeric order. If A2 or A3 fall inside it,
                    ' the earlier Case still wins, because Select Case runs only the first match.
                    Case MachineAndModel.KustodianPlus9K To MachineAndModel.KustodianPlusA1
                        buffer(0) = 11
                        mPLC.Write(PLC.MemoryType.DM, "0507", buffer)
                End Select
            Case Machine.WalkerTC, Machine.IONTC
                ' Touch-screen machines get 8 at DM 0031. The stat branch of
                ' mPLC115200_AfterWriteDone continues from there.
                buffer(0) = 8
                mPLC115200.Write(PLCTC.MemoryType.DM, "0031", 1, buffer)
            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Same flow as K2, with K3 values: 7 for the ION/Walker Kustodian models and 10 for the Plus
    ''' models. The value is chosen first, then the connection is chosen separately.
    ''' </summary>
    Private Sub btnSetK3_Click(sender As Object, e As EventArgs) Handles btnSetK3.Click
        msg = "Kloth set to K3"
        setting = WhatSetting.K3
        btnSetK3.BackColor = Color.Green
        btnSetK2.BackColor = Color.LightGray
        Dim buffer(0) As Integer
        Select Case machine
            Case Machine.KustodianPlus, Machine.KustodianION, Machine.KustodianWalker
                Select Case mModel
                    Case MachineAndModel.KustodianIONI16,
                         MachineAndModel.KustodianIONI17,
                         MachineAndModel.KustodianIONI18,
                         MachineAndModel.KustodianIONI19,
                         MachineAndModel.KustodianIONI20,
                         MachineAndModel.KustodianIONI21,
                         MachineAndModel.KustodianIONI22,
                         MachineAndModel.KustodianWalkerZTR40,
                         MachineAndModel.KustodianWalkerZTR41,
                         MachineAndModel.KustodianWalkerZTR42,
                         MachineAndModel.KustodianWalkerZTR39,
                         MachineAndModel.KustodianWalkerZTR43,
                         MachineAndModel.KustodianWalkerZTR44,
                         MachineAndModel.KustodianWalkerZTR45,
                         MachineAndModel.KustodianWalkerZTR46,
                         MachineAndModel.KustodianWalkerZTR47
                        buffer(0) = 7
                    Case MachineAndModel.KustodianPlus9K To MachineAndModel.KustodianPlusA1,
                         MachineAndModel.KustodianPlusA2,
                         MachineAndModel.KustodianPlusA3
                        buffer(0) = 10
                    Case MachineAndModel.KustodianIONI23,
                         MachineAndModel.KustodianIONI24,
                         MachineAndModel.KustodianWalkerZTR48,
                         MachineAndModel.KustodianWalkerZTR49
                        buffer(0) = 7
                End Select
                ' This list must match the Kustodian models that Load sends to LoadPLC115200;
                ' every other Kustodian model goes to mPLC. A model matching none of the cases
                ' above still reaches a write, with buffer(0) left at 0.
                If mModel = MachineAndModel.KustodianPlusA2 OrElse mModel = MachineAndModel.KustodianPlusA3 OrElse
                         mModel = MachineAndModel.KustodianIONI23 OrElse mModel = MachineAndModel.KustodianIONI24 OrElse
                         mModel = MachineAndModel.KustodianWalkerZTR48 OrElse mModel = MachineAndModel.KustodianWalkerZTR49 Then
                    mPLC115200.Write(PLCTC.MemoryType.DM, "0507", 1, buffer)
                Else
                    mPLC.Write(PLC.MemoryType.DM, "0507", buffer)
                End If

            Case Machine.WalkerTC, Machine.IONTC
                ' Touch-screen machines get 7 at DM 0031, which is 1 less than the K2 value.
                buffer(0) = 7
                mPLC115200.Write(PLCTC.MemoryType.DM, "0031", 1, buffer)
            Case Else

        End Select
    End Sub


#Region "PLC Stuff"

    ''' <summary>
    ''' Dispatches on the address string that was read, and shows values(0), the single word
    ''' requested. Invoke runs each label update on the thread that owns the form, whichever thread
    ''' raises the event. 0047 and 0702 update the same label.
    ''' </summary>
    Private Sub mPLC_ReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal valuesBCD() As Integer, ByVal stringValue As String) Handles mPLC.ReadDone
        Select Case Initial
            Case "0507"
                Invoke(Sub()
                           lblResultUnwindTine.Text = "Unwind Time: " & values(0)
                       End Sub)
            Case "0004"
                Invoke(Sub()
                           lblNumberOfLanesToAdvanve.Text = "Advance Unwind Time: " & values(0)
                       End Sub)
            Case "0047"
                Invoke(Sub()
                           lblinput10OverTravelTime.Text = "Input 10 over travel time: " & values(0)
                       End Sub)
            Case "0702"
                Invoke(Sub()
                           lblinput10OverTravelTime.Text = "Input 10 over travel time: " & values(0)
                       End Sub)
        End Select

    End Sub

    ''' <summary>
    ''' Two Selects run one after the other. The first matches the exact address text; the second
    ''' matches stat, the decimal text of HexToInteger(Initial). An address that matches a case in
    ''' both updates a label twice. Which addresses reach the second Select depends on that
    ''' conversion.
    ''' </summary>
    Private Sub mPLC115200_ReadDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal stringValue() As String) Handles mPLC115200.ReadDone
        Dim initTest As Integer = HexToInteger(Initial)
        Dim stat As String = initTest.ToString
        Select Case Initial
            Case "0507", "0031"
                Invoke(Sub()
                           lblResultUnwindTine.Text = "Unwind Time: " & values(0)
                       End Sub)
            Case "0004"
                Invoke(Sub()
                           lblNumberOfLanesToAdvanve.Text = "Advance Unwind Time: " & values(0)
                       End Sub)
            Case "0030"
                Invoke(Sub()
                           lblNumberOfLanesToAdvanve.Text = "Advance Unwind Time: " & values(0)
                       End Sub)
            Case "0047"
                Invoke(Sub()
                           lblinput10OverTravelTime.Text = "Input 10 over travel time: " & values(0)
                       End Sub)
            Case "0702"
                Invoke(Sub()
                           lblinput10OverTravelTime.Text = "Input 10 over travel time: " & values(0)
                       End Sub)
        End Select

        ' Only this Select updates lblDefaultNumberOfLanes, so the default-lanes value appears
        ' only when stat is "35".
        Select Case stat
            Case "31"
                Invoke(Sub()
                           lblResultUnwindTine.Text = "Unwind Time: " & values(0)
                       End Sub)
            Case "30"
                Invoke(Sub()
                           lblNumberOfLanesToAdvanve.Text = "Advance Unwind Time: " & values(0)
                       End Sub)
            Case "35"
                Invoke(Sub()
                           lblDefaultNumberOfLanes.Text = "Default Number Of Lanes: " & values(0)
                       End Sub)
            Case "34"
                Invoke(Sub()
                           lblinput10OverTravelTime.Text = "Input 10 over travel time: " & values(0)
                       End Sub)
        End Select

    End Sub

    ''' <summary>
    ''' Older-model chain: 0507, then 0004, then 0047, then stop. Each read is issued from the
    ''' previous read's completion, so the chain sends one request at a time.
    ''' </summary>
    Private Sub mPLC_AfterReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone
        Select Case Initial
            Case "0507"
                mPLC.Read(PLC.MemoryType.DM, "0004", 1)
            Case "0004"
                mPLC.Read(PLC.MemoryType.DM, "0047", 1)
            Case "0047"
                'nothing
            Case "0702"
                'nothing
        End Select
    End Sub

    ''' <summary>
    ''' Newer-model chain by address: 0507, then 0004, then 0702 for KustodianWalker or 0047 for the
    ''' others, then stop; 0031 leads to 0030. The stat Select below adds a second chain: "31" to
    ''' 0030, "30" to 0035, "35" to 0034, and "34" stops. When both Selects match, two reads are
    ''' requested.
    ''' </summary>
    Private Sub mPLC115200_AfterReadDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC115200.AfterReadDone
        Dim initTest As Integer = HexToInteger(Initial)
        Dim stat As String = initTest.ToString
        Select Case Initial
            Case "0507"
                mPLC115200.Read(PLCTC.MemoryType.DM, "0004", 1)
            Case "0004"
                ' Only KustodianWalker keeps this third value at 0702, so its read and write
                ' chains both branch here.
                Select Case machine
                    Case Machine.KustodianWalker
                        mPLC115200.Read(PLCTC.MemoryType.DM, "0702", 1)
                    Case Else
                        mPLC115200.Read(PLCTC.MemoryType.DM, "0047", 1)
                End Select

            Case "0031"
                mPLC115200.Read(PLCTC.MemoryType.DM, "0030", 1)
            Case "30", "0047", "0030", "0702"
                'nothing
        End Select

        Select Case stat
            Case "31"
                mPLC115200.Read(PLCTC.MemoryType.DM, "0030", 1)
            Case "30"
                mPLC115200.Read(PLCTC.MemoryType.DM, "0035", 1)
            Case "35"
                mPLC115200.Read(PLCTC.MemoryType.DM, "0034", 1)
            Case "34"
                'nothing
        End Select
    End Sub

    Private Sub CloseBox_Click(sender As Object, e As EventArgs)
        ' Closing the form raises FormClosed, which closes the open connection.
        Me.Close()
    End Sub
    ''' <summary>
    ''' Continues a write chain on the older connection. After 0507, it writes the second value to
    ''' 0004: 35 for KustodianPlus and 40 otherwise for K2, or 42 and 47 for K3. After 0004, it
    ''' writes 4 to 0047. After 0047, it reads 0507, which starts the read chain that refreshes the
    ''' labels.
    ''' </summary>
    Private Sub mPLC_AfterWriteDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone
        Dim buffer(0) As Integer
        ' Example, K3 on a KustodianION: the button writes 7 to 0507, this handler writes 47 to
        ' 0004 and then 4 to 0047, and the read-back shows 7, 47 and 4.
        If setting = WhatSetting.K2 Then
            Select Case Initial
                Case "0507"
                    If machine = Machine.KustodianPlus Then
                        buffer(0) = 35

                    Else
                        buffer(0) = 40 '20.4
                    End If

                    ' This write's completion raises AfterWriteDone with "0004", which leads to
                    ' the next step.
                    mPLC.Write(PLC.MemoryType.DM, "0004", buffer)
                Case "0004"
                    buffer(0) = 4

                    mPLC.Write(PLC.MemoryType.DM, "0047", buffer)
                Case "0047"
                    ' Reading 0507 hands control to mPLC_AfterReadDone, so one button press ends
                    ' with every label refreshed.
                    mPLC.Read(PLC.MemoryType.DM, "0507", 1)
            End Select
        Else
            Select Case Initial
                Case "0507"
                    If machine = Machine.KustodianPlus Then
                        buffer(0) = 42 '26.5
                    Else
                        buffer(0) = 47 ' 30 -2/3 remainder
                    End If

                    mPLC.Write(PLC.MemoryType.DM, "0004", buffer)
                Case "0004"
                    buffer(0) = 4
                    mPLC.Write(PLC.MemoryType.DM, "0047", buffer)
                Case "0047"
                    mPLC.Read(PLC.MemoryType.DM, "0507", 1)
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Same address chain as the older connection, except that KustodianWalker writes its third
    ''' value to 0702 instead of 0047. The stat Select handles the touch-screen registers: on "31"
    ''' it writes to 0030, on "30" it writes to 0035, and on "35" it reads 0031 back.
    ''' </summary>
    Private Sub mPLC115200_AfterWriteDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC115200.AfterWriteDone
        Dim initTest As Integer = HexToInteger(Initial)
        Dim stat As String = initTest.ToString
        Dim buffer(0) As Integer
        ' The K2 and K3 branches differ only in values: 35/40 versus 42/47 for 0004, 40 versus 47
        ' for 0030, and 380 versus 570 for 0035.
        If setting = WhatSetting.K2 Then
            Select Case Initial
                Case "0507"
                    If machine = Machine.KustodianPlus Then
                        buffer(0) = 35

                    Else
                        buffer(0) = 40 '20.4
                    End If

                    mPLC115200.Write(PLCTC.MemoryType.DM, "0004", 1, buffer)
                Case "0004"
                    buffer(0) = 4

                    Select Case machine
                        Case Machine.KustodianWalker
                            mPLC115200.Write(PLCTC.MemoryType.DM, "0702", 1, buffer)
                        Case Else
                            mPLC115200.Write(PLCTC.MemoryType.DM, "0047", 1, buffer)

                    End Select

                ' Either terminal address ends the writes and starts the read-back at 0507.
                Case "0047", "0702"
                    mPLC115200.Read(PLCTC.MemoryType.DM, "0507", 1)
            End Select

            ' This runs after the address Select, so an address matching there and here triggers
            ' two follow-up requests.
            Select Case stat
                Case "31"
                    buffer(0) = 40
                    mPLC115200.Write(PLCTC.MemoryType.DM, "0030", 1, buffer)
                Case "30"
                    buffer(0) = 380 '19
                    mPLC115200.Write(PLCTC.MemoryType.DM, "0035", 1, buffer)
                Case "34"
                    buffer(0) = 4

                    mPLC115200.Write(PLCTC.MemoryType.DM, "0034", 1, buffer)
                Case "35"
                    ' Reading 0031 starts the touch-screen read chain, which refreshes the unwind,
                    ' advance and default-lanes labels.
                    mPLC115200.Read(PLCTC.MemoryType.DM, "0031", 1)

            End Select
        Else
            ' K3 values; each step otherwise mirrors the K2 branch above.
            Select Case Initial
                Case "0507"
                    If machine = Machine.KustodianPlus Then
                        buffer(0) = 42 '26.5
                    Else
                        buffer(0) = 47 ' 30 -2/3 remainder
                    End If

                    mPLC115200.Write(PLCTC.MemoryType.DM, "0004", 1, buffer)
                Case "0004"
                    buffer(0) = 4

                    Select Case machine
                        Case Machine.KustodianWalker
                            mPLC115200.Write(PLCTC.MemoryType.DM, "0702", 1, buffer)
                        Case Else
                            mPLC115200.Write(PLCTC.MemoryType.DM, "0047", 1, buffer)
                    End Select
                Case "0047", "0702"
                    ' Reads back from 0507, so the read chain refreshes the labels with what was
                    ' written.
                    mPLC115200.Read(PLCTC.MemoryType.DM, "0507", 1)
            End Select

            ' K3 values for the touch-screen registers: 47 at 0030 and 570 at 0035.
            Select Case stat
                Case "31"
                    buffer(0) = 47
                    mPLC115200.Write(PLCTC.MemoryType.DM, "0030", 1, buffer)
                Case "30"
                    buffer(0) = 570 '19
                    mPLC115200.Write(PLCTC.MemoryType.DM, "0035", 1, buffer)
                Case "34"
                    buffer(0) = 4

                    mPLC115200.Write(PLCTC.MemoryType.DM, "0034", 1, buffer)
                Case "35"
                    mPLC115200.Read(PLCTC.MemoryType.DM, "0031", 1)

            End Select
        End If

    End Sub
#End Region


End Class

' Lets the user read and set ten speed values on a lane machine through a PLC, opened on the port
' number held in settings. Loading fills the combo boxes and opens the port. Read fetches DM 0585
' first, and the read events check that reply before fetching ten words from DM 0681 into the
' combo boxes and enabling Send. Send writes the ten words back to DM 0681, and the write-done
' event then writes one derived word to DM 0692. PLC event handlers reach the controls through
' Invoke, and mCheckMachine carries the model check from one read event to the next.
Imports TALMERA.PLCTC
Imports System.threading
Imports System.ComponentModel
Public Class SpeedKWCP1L
    Dim PortNumber As Integer
    Dim mCheckMachine As Boolean
    Dim mNextDM As Integer = 0
    Dim DM(11) As String
    Private SetupCombos As New delLoadCombos(AddressOf LoadCombos)
    Private mControls As New ArrayList
    Private mSetReadValues As New SetReadValuesToControl(AddressOf SetReadValue)
    Private Delegate Sub SetReadValuesToControl(ByVal C As Control, ByVal value As String)
    ''' <summary>
    ''' Only element 0 is used; Send stores the derived value here until the 0681 write completes.
    ''' </summary>
    Private mControlsToWrite(11) As Integer
    Private Delegate Sub delLoadCombos()
    Private WithEvents mPLC As PLCTC
    Private Sub LoadCombos()
        ' The loop starts at 20, but only values from 25 upward are added. The first seven boxes
        ' get 25 to 110 (86 entries), and the last three get 25 to 80 (56 entries).
        For NewValue = 20 To 110
            If NewValue >= 25 And NewValue <= 110 Then
                cbo10ips.Items.Add(NewValue)
            End If
            If NewValue >= 25 And NewValue <= 110 Then
                cbo14ips.Items.Add(NewValue)
            End If

            If NewValue >= 25 And NewValue <= 110 Then
                cbo18ips.Items.Add(NewValue)
            End If
            If NewValue >= 25 And NewValue <= 110 Then
                cbo22ips.Items.Add(NewValue)
            End If
            If NewValue >= 25 And NewValue <= 110 Then
                cbo26ips.Items.Add(NewValue)
            End If
            If NewValue >= 25 And NewValue <= 110 Then
                cbo30ips.Items.Add(NewValue)
            End If
            If NewValue >= 25 And NewValue <= 110 Then
                cboHigh.Items.Add(NewValue)
            End If
            If NewValue >= 25 And NewValue <= 80 Then
                cboLowOntoLane.Items.Add(NewValue)
            End If
            If NewValue >= 25 And NewValue <= 80 Then
                cboTurning.Items.Add(NewValue)
            End If
            If NewValue >= 25 And NewValue <= 80 Then
                cboOut.Items.Add(NewValue)
            End If
        Next
    End Sub
    ''' <summary>
    ''' The order must match the word order at DM 0681, because mPLC_ReadDone puts values(i) into
    ''' mControls(i) for i from 0 to 9. The last two boxes are listed but never receive read values.
    ''' </summary>
    Private Sub LoadControlArrayList()
        mControls.Add(cbo10ips)
        mControls.Add(cbo14ips)
        mControls.Add(cbo18ips)
        mControls.Add(cbo22ips)
        mControls.Add(cbo26ips)
        mControls.Add(cbo30ips)
        mControls.Add(cboHigh)
        mControls.Add(cboLowOntoLane)
        mControls.Add(cboTurning)
        mControls.Add(cboOut)
        mControls.Add(cboRamp)
        mControls.Add(cboFastTurning)
    End Sub
    Private Sub SetButtonStates(ByVal C As Control, ByVal Enable As Boolean)
        ' Invoke runs the delegate on the thread that owns the form, so this can be called from a
        ' PLC event handler.
        Me.Invoke(SetButtonState, New Object() {C, Enable})
    End Sub
    Public Sub SetReadValue(ByVal C As Control, ByVal value As String)
        Select Case True
            Case TypeOf C Is ComboBox
                C.Text = value
            Case TypeOf C Is Label
                C.Text = value
        End Select
    End Sub
    Private Sub SettingCombos(ByVal c As Control, ByVal V As String)

        ' Marshals through mSetReadValues so SetReadValue sets the text on the form's thread.
        Me.Invoke(mSetReadValues, New Object() {c, V})
    End Sub
    Private Sub SpeedKW_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadControlArrayList()
        PortNumber = My.Settings.Comm
        ' The combo boxes are filled before the port opens.
        Call SetupCombos.Invoke()
        Call LoadPLC()
    End Sub

    Private Sub SpeedKW_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        Try
            mPLC.Close()
            mPLC.Dispose()
            mPLC = Nothing
        Catch ex As Exception
        End Try
        Call Thread.Sleep(250)
    End Sub
    Friend Sub LoadPLC()
        ' A new PLCTC is built on each call. If Open fails, the error is only reported, and Read
        ' later checks IsPortOpen.
        mPLC = Nothing
        mPLC = New PLCTC(PortNumber)
        Try
            mPLC.Open()
        Catch ex As Exception
            doBalloon(ml_string(1490, "Connection Failed, Check Settings and Try Again"), 3)
        End Try
    End Sub
    Private Sub btnRead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Call Read()
    End Sub
    Private Sub Read()
        ' If the port is closed, nothing is read and no message is shown.
        If mPLC.IsPortOpen Then
            mPLC.Read(MemoryType.DM, "0585", 1)
        End If
    End Sub
    Private Sub Send()
        Dim mData(9) As Integer
        ' The Text is converted to Integer implicitly. Non-numeric text throws
        ' InvalidCastException and too large a number throws OverflowException. btnSend_Click
        ' catches both, and no write is sent.
        mData(0) = cbo10ips.Text
        mData(1) = cbo14ips.Text
        mData(2) = cbo18ips.Text
        mData(3) = cbo22ips.Text
        mData(4) = cbo26ips.Text
        mData(5) = cbo30ips.Text
        mData(6) = cboHigh.Text
        mData(7) = cboLowOntoLane.Text
        mData(8) = cboTurning.Text
        mData(9) = cboOut.Text
        ' The extra word for DM 0692 is derived here. For example, cboLowOntoLane "40" gives 52.
        mControlsToWrite(0) = CInt(cboLowOntoLane.Text) + 12
        mPLC.Write(MemoryType.DM, "0681", 10, mData)

    End Sub
    Private Sub mPLC_ReadDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal stringValue() As String) Handles mPLC.ReadDone
        Dim mValues(9) As Object
        Select Case Initial
            Case "0585"
                mCheckMachine = False
                ' Only "48" or "49" set the flag, which every model reply clears first, so each
                ' read goes on only when its own check passes.
                If stringValue(0) = "48" Then
                    mCheckMachine = True
                End If
                If stringValue(0) = "49" Then
                    mCheckMachine = True
                    Exit Sub
                End If
            Case "0681"
                ' values(0) to values(9) come from the ten-word read and fill the first ten boxes
                ' in order.
                For i = 0 To 9
                    mValues(i) = values(i)
                    Call SettingCombos(mControls(i), values(i))
                Next
        End Select
    End Sub
    Private Sub mPLC_AfterReadDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone
        ' Runs after each read. The 0681 read does not reset mCheckMachine, so it keeps the result
        ' of the 0585 check.
        If Not mCheckMachine Then
            doBalloon(ml_string(969, "This is not a the correct lane machine"), 3)
        ElseIf Initial = "0585" Then
            ' The speed block is read only after the model check passes.
            mPLC.Read(MemoryType.DM, "0681", 10)
        ElseIf Initial = "0681" Then
            doBalloon(ml_string(841, "Read Successful"), 3)
            ' Send is enabled only after a full read succeeds.
            Call SetButtonStates(btnSend, True)
        End If
    End Sub

    Private Sub btnSend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSend.Click
        Try
            Call Send()
        Catch ex As InvalidCastException
            doBalloon(ex.Message, 3)
        Catch ex As OverflowException
            doBalloon(ex.Message, 3)
        End Try
    End Sub
    Private Sub mPLC_AfterWriteDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone
        Select Case Initial
            Case "0681"

                ' The second write starts only once the ten-word block at 0681 has been written.
                ' This orders the two writes.
                Dim mdata(0) As Integer
                mdata(0) = mControlsToWrite(0)
                mPLC.Write(MemoryType.DM, "0692", 1, mdata)
                Exit Sub
            Case "0692"
                ' The completion message appears only after the 0692 write, the last step of Send.
                doBalloon(ml_string(1474, "Download Complete!"), 3)
        End Select
    End Sub
    Private Sub mPLC_ReadError(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.ReadError
        ' A read timeout leaves btnSend in its current state and stops the read sequence.
        doBalloon(ml_string(1011, "Read Timed Out - Check Connection"), 3)
    End Sub

    Private Sub mPLC_WriteError(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.WriteError
        ' A failed write on either address ends the sequence, so DM 0692 may not be updated.
        doBalloon(ml_string(1012, "Write Timed Out - Check Connection"), 3)
    End Sub
End Class

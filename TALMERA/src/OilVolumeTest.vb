' Runs an oil pump and program test on a PLC over the serial port named in settings. The
' connection is opened when the form loads. Button and combo handlers then write values to PLC
' memory. ButtonClicked is shared with mPLC_AfterWriteDone and decides whether a finished write to
' 0019 is followed by a write to HR 0015. Start sends a pulse to IR 0019, and Timer1 ends that
' pulse on its first tick. Closing the form writes 1 to HR 0019 before it releases the port.
Imports System.ComponentModel

Public Class OilVolumeTest
    Dim PortNumber As Integer
    ''' <summary>
    ''' Only the oil pump button sets this to 0; Start, Stop and closing set it to 1.
    ''' </summary>
    Dim ButtonClicked As Integer = 0
    Friend Sub LoadPLC()
        ' Any earlier instance is dropped and a new one is built from PortNumber, so PortNumber
        ' must be set first. A failed Open only shows a balloon and leaves mPLC assigned.
        mPLC = Nothing
        mPLC = New PLC(PortNumber, 4000)
        Try
            mPLC.Open()
        Catch ex As Exception
            doBalloon(ml_string(1490, "Connection Failed, Check Settings and Try Again"), 3)
        End Try
    End Sub
    Private Sub OilVolumeKW_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PortNumber = My.Settings.Comm
        LoadPLC()
    End Sub

    Private Sub OilVolumeKW_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' Set before the write so that mPLC_AfterWriteDone does not send its HR 0015 follow-up
        ' while the form shuts down.
        ButtonClicked = 1
        If mPLC.IsPortOpen Then
            mPLC.Write(PLC.MemoryType.HR, "0019", {1})
        End If
        ' Processes pending window messages before the port is closed.
        Application.DoEvents()
        Try
            mPLC.Close()
            mPLC.Dispose()
            mPLC = Nothing
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Threading.Thread.Sleep(250)
    End Sub

    Private WithEvents mPLC As PLC
    Private Sub mPLC_WriteError(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.WriteError
        doBalloon(ml_string(1491, "Operation Timed Out"), 3)
    End Sub

    Private Sub btnOilPump_Click(sender As Object, e As EventArgs) Handles btnOilPump.Click
        ButtonClicked = 0
        If mPLC.IsPortOpen Then
            mPLC.Write(PLC.MemoryType.HR, "0019", {80})
            cboProgram.Enabled = True
        End If
    End Sub

    Private Sub cboProgram_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboProgram.SelectedIndexChanged
        btnStart.Enabled = True
        ' Writes the selected text to DM 1248 without checking whether the port is open.
        mPLC.Write(PLC.MemoryType.DM, "1248", {cboProgram.Text})
    End Sub

    Private Sub btnStart_Click(sender As Object, e As EventArgs) Handles btnStart.Click
        ButtonClicked = 1
        If cboProgram.Text = "" Then
            doBalloon(ml_string(1501, "Select a Program to Test"), 3)
            Exit Sub
        End If
        If mPLC.IsPortOpen Then

            ' Timer1 ends this pulse by writing 0 to the same IR address on its first tick.
            mPLC.Write(PLC.MemoryType.IR, "0019", {8000})
            Timer1.Enabled = True
        End If
    End Sub

    Private Sub mPLC_AfterWriteDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone

        Select Case Initial
            Case "0019"
                ' Only the oil pump button leaves the flag at 0, so only its write of 80 leads to
                ' the write of 40 to HR 0015. The match is on the address alone, whatever the
                ' memory type.
                If ButtonClicked = 0 Then
                    mPLC.Write(PLC.MemoryType.HR, "0015", {40})
                End If

        End Select
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        mPLC.Write(PLC.MemoryType.IR, "0019", {0})
    End Sub

    Private Sub btnStop_Click(sender As Object, e As EventArgs) Handles btnStop.Click
        ButtonClicked = 1
        If mPLC.IsPortOpen Then
            mPLC.Write(PLC.MemoryType.HR, "0019", {1})
        End If
    End Sub
End Class

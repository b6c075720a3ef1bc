' Switches individual PLC outputs on and off for testing, using the serial port named in settings.
' The function chosen in the combo sets IRValue. btnOn writes IRValue to IR 0019, and TurnOffTest
' writes 0 to the same address. Timer1 turns the output off automatically once the PLC is free.
' Every write is skipped while the port is closed or the PLC is busy, so the ON/OFF label changes
' only when a write is actually sent.
Imports System.ComponentModel

Public Class OutputTestKW
    Dim PortNumber As Integer
    ''' <summary>
    ''' The value btnOn writes to IR 0019. It stays 0 until a function is chosen and returns to 0
    ''' when nothing is selected.
    ''' </summary>
    Private IRValue As Integer = 0
    Private WithEvents mPLC As PLC

    Private Sub LoadCombos()
        cboFunction.Items.Add("Oil Control Valve")
        cboFunction.Items.Add("Buzzer")
        cboFunction.Items.Add("Buffer Motor")
        cboFunction.Items.Add("Oil Pump Motor")
        cboFunction.Items.Add("Left To Right Oil Head")
        cboFunction.Items.Add("Right To Left Oil Head")
        cboFunction.Items.Add("Brush Lift Motor")
        cboFunction.Items.Add("Squeegee Lift Motor")
        cboFunction.Items.Add("Duster Unwind Motor")
        cboFunction.Items.Add("Duster Windup Motor")
        cboFunction.Items.Add("Cleaner Pump Motor")
        cboFunction.Items.Add("Vacuum Motor")
    End Sub

    Private Sub OutputTestKW_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PortNumber = My.Settings.Comm
        LoadCombos()
        LoadPLC()
    End Sub
    Private Sub OutputTestKW_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        Try
            ' A running timer means the output may still be on, so it is switched off before the
            ' port closes. Any exception during shutdown is swallowed.
            If Timer1.Enabled Then
                Timer1.Enabled = False
                TurnOffTest()
            End If
            mPLC.Close()
            mPLC.Dispose()
            mPLC = Nothing
        Catch ex As Exception

        End Try
        Threading.Thread.Sleep(250)
    End Sub

    Friend Sub LoadPLC()
        mPLC = Nothing
        ' PortNumber must already be loaded from settings. A failed Open only shows a balloon.
        mPLC = New PLC(PortNumber, 4000)
        Try
            mPLC.Open()
        Catch ex As Exception
            doBalloon(ml_string(1490, "Connection Failed, Check Settings and Try Again"), 3)
        End Try
    End Sub

    Private Sub btnOn_Click(sender As Object, e As EventArgs) Handles btnOn.Click
        ' Skipping the write while the PLC is busy avoids starting one write during another, so
        ' such a click has no effect.
        If mPLC.IsPortOpen AndAlso mPLC.IsBusy = False Then
            mPLC.Write(PLC.MemoryType.IR, "0019", {IRValue})
            lblOnOff.ForeColor = Color.Green
            lblOnOff.Text = "ON"
            ' Timer1 has a 750 ms interval and disables itself on the first tick at which the PLC is
            ' not busy, so the output is switched off after about 750 ms or soon after.
            Timer1.Enabled = True
        End If
    End Sub

    Private Sub btnOff_Click(sender As Object, e As EventArgs) Handles btnOff.Click
        TurnOffTest()
    End Sub

    Private Sub TurnOffTest()
        ' When the port is closed or the PLC is busy, nothing is written and the label keeps its
        ' state. The caller has to try again later, which Timer1_Tick does.
        If mPLC.IsPortOpen AndAlso mPLC.IsBusy = False Then
            mPLC.Write(PLC.MemoryType.IR, "0019", {0})
            lblOnOff.ForeColor = Color.Red
            lblOnOff.Text = "OFF"
        End If
    End Sub

    Private Sub cboFunction_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFunction.SelectedIndexChanged
        ' Each list entry maps to one value in the order LoadCombos adds them; for example, index
        ' 3, the oil pump motor, gives 10. An index of -1 gives 0. The current output is then
        ' switched off, so the next ON uses the new value.
        Select Case cboFunction.SelectedIndex
            Case 0
                IRValue = 2
            Case 1
                IRValue = 4
            Case 2
                IRValue = 8
            Case 3
                IRValue = 10
            Case 4
                IRValue = 20
            Case 5
                IRValue = 40
            Case 6
                IRValue = 80
            Case 7
                IRValue = 100
            Case 8
                IRValue = 200
            Case 9
                IRValue = 400
            Case 10
                IRValue = 800
            Case 11
                IRValue = 1000
            Case Else
                IRValue = 0
        End Select
        TurnOffTest()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' While the port is open and the PLC is busy, the tick waits for the next interval. With
        ' the port closed it stops the timer, and TurnOffTest writes nothing.
        If mPLC.IsPortOpen AndAlso mPLC.IsBusy Then Exit Sub
        Timer1.Enabled = False
        TurnOffTest()
    End Sub

    Private Sub mPLC_WriteError(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.WriteError
        doBalloon(ml_string(1491, "Operation Timed Out"), 3)
    End Sub
End Class

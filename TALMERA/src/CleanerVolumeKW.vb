' Runs a cleaner test through a PLC on the port number taken from settings. Loading opens the
' link. The test button writes 80 to holding register 0019 and starts a timer whose single tick
' writes 2020 to DM 0125. Writing 1 to that register, from the disable button or on closing, turns
' the command off; closing then releases the PLC.
Option Explicit On
Option Strict On

Imports OmronDriver131.Omron
Imports System.Threading

Public Class CleanerVolumeKW

    Private WithEvents mPLC As PLC
    Private PortNumber As Integer

    ''' <summary>
    ''' Replaces any earlier PLC object with a new one on the saved port; if Open fails only a
    ''' balloon shows, so the other handlers check IsPortOpen before writing.
    ''' </summary>
    Friend Sub LoadPLC()
        mPLC = Nothing
        mPLC = New PLC(PortNumber, &HFA0)
        Try
            mPLC.Open()
        Catch ex As Exception
            doBalloon(MLString.ml_string(1490, "Connection Failed, Check Settings and Try Again"), 3)
        End Try
    End Sub

    Private Sub CleanerVolumeKW_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' PortNumber must be set before LoadPLC, which passes it to the PLC constructor.
        PortNumber = CInt(My.Settings.Comm)
        LoadPLC()
    End Sub

    Private Sub CleanerVolumeKW_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If mPLC.IsPortOpen Then
            'disable the command after form is closed
            Dim value1(0) As Integer
            value1(0) = 1
            mPLC.Write(PLC.MemoryType.HR, "0019", value1)
            ' Pauses one second after the write before the port is closed below.
            Thread.Sleep(1000)
        End If
        Try
            mPLC.Close()
            mPLC.Dispose()
            mPLC = Nothing
        Catch ex As Exception
            ' Errors from closing or disposing are swallowed after a short pause, so closing still
            ' completes.
            Thread.Sleep(250)
        End Try
    End Sub

    Private Sub mPLC_WriteError(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.WriteError
        doBalloon(MLString.ml_string(1491, "Operation Timed Out"), 3)
    End Sub

    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnTest.Click
        If mPLC.IsPortOpen Then
            Dim a(0) As Integer
            a(0) = 80
            mPLC.Write(PLC.MemoryType.HR, "0019", a)
            lblEnable.Visible = True
            lblEnable.Text = MLString.ml_string(837, "Use the button in the cleaner compartment to do the test") & MLString.ml_string(838, " Close this screen when done with test.")
            lblStatus.Text = MLString.ml_string(839, "Status Enabled")
            lblStatus.ForeColor = Color.Blue
            Timer1.Enabled = True
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Turned off first so this write happens only once per test start.
        Timer1.Enabled = False
        Dim values(0) As Integer
        values(0) = 2020
        mPLC.Write(PLC.MemoryType.DM, "0125", values)
    End Sub

    Private Sub btnDisable_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDisable.Click
        If mPLC.IsPortOpen Then
            Dim values(0) As Integer
            values(0) = 1
            mPLC.Write(PLC.MemoryType.HR, "0019", values)
            lblStatus.Text = MLString.ml_string(88, "Status Disabled")
            lblStatus.ForeColor = Color.Red
        End If
    End Sub

End Class

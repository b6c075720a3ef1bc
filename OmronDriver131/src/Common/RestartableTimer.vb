Imports System.Threading

Namespace Common
''' <summary>
''' A one-shot timer that starts paused; Restart runs the callback once after the interval, Pause
''' cancels a pending run.
''' </summary>
Public Class RestartableTimer
    Implements IDisposable

    Private ReadOnly Timer As Timer
    Private ReadOnly Interval As Integer

    Public Sub New(callback As TimerCallback, interval As Integer)
        Me.Interval = interval
        Timer = New Timer(callback, Nothing, Timeout.Infinite, Timeout.Infinite)
    End Sub

    Public Sub Restart()
        Timer.Change(Interval, Timeout.Infinite)
    End Sub

    Public Sub Pause()
        Timer.Change(Timeout.Infinite, Timeout.Infinite)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Timer.Dispose()
    End Sub
End Class
End Namespace

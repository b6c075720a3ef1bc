''' <summary>
''' Plays a wave file (the start-up sound and common.PlayBeep).
''' </summary>
Public Class sound

    Public Sub PlaySoundFile(ByVal path As String)
        Using player As New System.Media.SoundPlayer(path)
            player.Play()
        End Using
    End Sub

End Class

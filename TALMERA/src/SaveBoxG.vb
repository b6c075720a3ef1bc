''' <summary>
''' Form whose only behaviour is building its designer-defined controls.
''' </summary>
Public Class SaveBoxG

    Public Sub New()
        InitializeComponent()
    End Sub
End Class

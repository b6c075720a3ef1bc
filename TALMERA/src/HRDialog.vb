''' <summary>
''' Dialog that shows a current 0/1 value beside its flipped value, and sets SetVal to record
''' whether the user confirmed before the dialog closes.
''' </summary>
Public Class HRDialog
    Private mNewHRVal As Integer
    Private mCurrentHRVal As Integer
    Public SetVal As Boolean = False
    Public Sub New(ByVal CurrentHRVal As Integer)
        InitializeComponent()
        lblCurrentHRVal.Text = CurrentHRVal
        mCurrentHRVal = CurrentHRVal
        ' Only 0 and 1 are flipped; any other value leaves mNewHRVal at its default of 0.
        Select Case CurrentHRVal
            Case 0
                mNewHRVal = 1
            Case 1
                mNewHRVal = 0
        End Select
        lblNewHRVal.Text = mNewHRVal
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        SetVal = False
        Me.Close()
    End Sub

    Private Sub btnHR_Click(sender As Object, e As EventArgs) Handles btnHR.Click
        ' True marks confirmation, and the public field stays on the instance after Close.
        SetVal = True
        Me.Close()
    End Sub
End Class

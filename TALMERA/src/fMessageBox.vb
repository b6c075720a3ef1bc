''' <summary>
''' The message form behind MessageBoxEx.Show and common.doBalloon: shows the message with its icon
''' and buttons, returns the button pressed, and closes itself with the default button's result
''' after TimeOut seconds when TimeOut is above 0.
''' </summary>
Public Class fMessageBox

    Public Enum enuLanguage
        English
    End Enum

    ''' <summary>Passed by some callers where a timeout goes: A is 0, no timeout.</summary>
    Public Enum enuBeepSounds
        A
    End Enum

    Public Property Language As enuLanguage
    Public Property Buttons As MessageBoxButtons
    Public Shadows Property Icon As MessageBoxIcon
    Public Property DefaultButton As MessageBoxDefaultButton
    Public Property TimeOut As Integer

    Public Property Message As String
        Get
            Return lblMessage.Text
        End Get
        Set(value As String)
            lblMessage.Text = value
        End Set
    End Property

    Public Property ShowCheckBox As Boolean
        Get
            Return chkDontShowAgain.Visible
        End Get
        Set(value As Boolean)
            chkDontShowAgain.Visible = value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub fMessageBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim results() As DialogResult
        Select Case Buttons
            Case MessageBoxButtons.OKCancel : results = {DialogResult.OK, DialogResult.Cancel}
            Case MessageBoxButtons.AbortRetryIgnore : results = {DialogResult.Abort, DialogResult.Retry, DialogResult.Ignore}
            Case MessageBoxButtons.YesNoCancel : results = {DialogResult.Yes, DialogResult.No, DialogResult.Cancel}
            Case MessageBoxButtons.YesNo : results = {DialogResult.Yes, DialogResult.No}
            Case MessageBoxButtons.RetryCancel : results = {DialogResult.Retry, DialogResult.Cancel}
            Case Else : results = {DialogResult.OK}
        End Select
        ' The panel flows right to left, so the buttons are added last first.
        For i As Integer = results.Length - 1 To 0 Step -1
            Dim b As New Button With {.Text = results(i).ToString(), .DialogResult = results(i)}
            pnlButtons.Controls.Add(b)
            If i = DefaultButton \ &H100 Then AcceptButton = b
        Next
        If AcceptButton Is Nothing Then AcceptButton = pnlButtons.Controls(pnlButtons.Controls.Count - 1)
        Select Case Icon
            Case MessageBoxIcon.Information : picIcon.Image = SystemIcons.Information.ToBitmap()
            Case MessageBoxIcon.Warning : picIcon.Image = SystemIcons.Warning.ToBitmap()
            Case MessageBoxIcon.Error : picIcon.Image = SystemIcons.Error.ToBitmap()
            Case MessageBoxIcon.Question : picIcon.Image = SystemIcons.Question.ToBitmap()
        End Select
        If TimeOut > 0 Then
            tmrTimeOut.Interval = TimeOut * 1000
            tmrTimeOut.Start()
        End If
    End Sub

    Private Sub tmrTimeOut_Tick(sender As Object, e As EventArgs) Handles tmrTimeOut.Tick
        tmrTimeOut.Stop()
        DialogResult = CType(AcceptButton, Button).DialogResult
    End Sub

End Class

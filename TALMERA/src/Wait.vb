Public Class Wait
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' An empty caption with ControlBox off leaves the title bar without text or buttons.
        Me.Text = ""
        lblFocus.Focus()

    End Sub

    ''' <summary>
    ''' Wraps to 0 only on exactly 100, so a full cycle takes 11 ticks, about 16.5 s at the 1500 ms
    ''' interval. A start value off a multiple of ten would step past 100.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If prgBar.Value = 100 Then
            prgBar.Value = 0
        Else
            prgBar.Value += 10
        End If
    End Sub

    Public Property CustomText() As String
        Get
            Return lblCustom.Text
        End Get
        Set(ByVal value As String)
            lblCustom.Text = value
        End Set
    End Property

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    Private Sub Wait_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    Private Sub Wait_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub

    Private Sub Wait_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
    End Sub

    Private Sub Wait_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
    End Sub

    Private Sub MoveCursor()
        Me.Cursor = New Cursor(Cursor.Current.Handle)
        Cursor.Position = New Point(Cursor.Position.X - 50, Cursor.Position.Y - 50)
        Cursor.Clip = New Rectangle(Me.Location, Me.Size)
    End Sub

    ''' <summary>
    ''' Every caller shows this on a thread of its own and ends it by aborting that thread. The form
    ''' runs as that thread's own window, so other threads' forms stay usable, and an abort takes the
    ''' window down with the thread.
    ''' </summary>
    Public Shadows Function ShowDialog() As DialogResult
        Try
            Application.Run(Me)
        Catch ex As Threading.ThreadAbortException
            Dispose()
        End Try
        Return DialogResult
    End Function
End Class

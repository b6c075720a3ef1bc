' Drives a PLC from a form. LoadPLC opens the link on the port number from settings and starts a
' timer that reads one DM word every two seconds, and the direction buttons write a value to IR
' word 0013. The mReading and mWriting flags allow one command at a time, so a write requested
' during a read waits in mQueueValue and is sent from the read-done handler. Read or write errors,
' or a closed port, call ClosePLC, and the Connect button reopens the link.
Imports System.Threading
Imports System.ComponentModel

Public Class Move
  Private WithEvents mPLC As PLC
  Private PortNumber As Integer
  ''' <summary>
  ''' Counts completed reads for display in txtOnOff; the Connect button resets it to zero.
  ''' </summary>
  Private cnt As Integer = 0

  Private Delegate Sub delOnOff(ByVal cnt As Integer, ByVal c As Color)
  Private SetOnOff As New delOnOff(AddressOf OnOff)

  Private Delegate Sub delDoWrite(ByVal value As Integer)
  Private mDoWrite As New delDoWrite(AddressOf DoWrite)

  Private mReading As Boolean = False
  ''' <summary>
  ''' Holds one pending write value, with -1 meaning none; a newer request made during a read
  ''' replaces an older one.
  ''' </summary>
  Private mQueueValue As Integer = -1

  Private mTimer As Timer
  Private mWriting As Boolean = False

  Private Sub Move_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    PortNumber = CInt(My.Settings.Comm)

    LoadPLC() 'wczytujemy sterownik (tylko raz!)
  End Sub

  Private Sub Move_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
    ClosePLC() 'zamykamy sterownik
    Thread.Sleep(250)
  End Sub

#Region "PLC Events"
  Private Sub mPLC_ReadDone(type As PLC.MemoryType, Initial As String, message As String, values() As Integer, valuesBCD() As Integer, stringValue As String) Handles mPLC.ReadDone
    cnt += 1

    ' The text box is updated through Invoke so the change runs on the control's own thread.
    txtOnOff.Invoke(SetOnOff, New Object() {cnt, Color.Green})
    mReading = False
    If mQueueValue <> -1 Then
      ' Example: pressing Forward mid-read stores 4 here, and once mReading is cleared this call
      ' writes 4 and resets the queue.
      mDoWrite.Invoke(mQueueValue)
    End If
  End Sub

  Private Sub mPLC_AfterWriteDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone
    mWriting = False
  End Sub

  Private Sub SetandRunMessageBox(ID As Integer, txt As String)
    Me.Invoke(common.RunMsg, New Object() {ID, txt})
  End Sub

  Private Sub OnOff(ByVal cnt As Integer, ByVal c As Color)
    txtOnOff.Text = cnt.ToString()
    txtOnOff.BackColor = c
  End Sub
  Private Sub DoWrite(ByVal value As Integer)
    If mPLC Is Nothing Then
      Return
    End If

    ' While a write is outstanding, a new value is neither sent nor queued.
    If Not mWriting Then
      If mReading Then
        mQueueValue = value
        Return
      End If

      mWriting = True
      Dim buf(0) As Integer
      buf(0) = value
      If mPLC.IsPortOpen Then
        mPLC.Write(PLC.MemoryType.IR, "0013", buf)
      Else
        ClosePLC()
      End If

      mQueueValue = -1
    End If
  End Sub
#End Region

#Region "PLC Connection"
  Friend Sub LoadPLC()
    ' A new link starts with nothing outstanding or queued, even if the old one closed mid-command.
    mReading = False
    mWriting = False
    mQueueValue = -1
    mPLC = Nothing
    mPLC = New PLC(PortNumber, 4000)
    Try
      mPLC.Open()

      txtOnOff.Invoke(SetOnOff, New Object() {0, Color.Green})

      btnConnect.Text = ml_string(1425, "Disconnect")

      ' Started only after Open succeeds; the first tick comes 2000 ms later and repeats every
      ' 2000 ms on a thread-pool thread.
      mTimer = New Timer(AddressOf ReadPLC, Nothing, 2000, 2000)

    Catch ex As Exception
      SetandRunMessageBox(1490, "Connection Failed, Check Settings and Try Again")
      txtOnOff.Invoke(SetOnOff, New Object() {0, Color.Red})
      btnConnect.Text = ml_string(1426, "Connect")
      btnConnect.Visible = True
    End Try
  End Sub

  Private Sub ClosePLC()
    Try
      ' If any step throws, the rest are skipped, since the exception is caught and ignored.
      btnConnect.Text = ml_string(1426, "Connect")
      btnConnect.Visible = True
      txtOnOff.Invoke(SetOnOff, New Object() {0, Color.Red})

      mTimer.Dispose()
      mTimer = Nothing

      'zamykamy sterownik
      mPLC.Close()
      mPLC.Dispose()
      mPLC = Nothing
    Catch ex As Exception
    End Try
  End Sub

  Private Sub mPLC_ReadError(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.ReadError
    ClosePLC()
  End Sub

  Private Sub mPLC_WriteError(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.WriteError
    ClosePLC()
  End Sub

  Private Sub ReadPLC(obj As Object)

    ' A busy tick is skipped rather than queued, so the next attempt comes one period later.
    Dim busy As Boolean = mReading Or mWriting

    If busy = False Then
      If mPLC.IsPortOpen Then
        mReading = True
        mPLC.Read(PLC.MemoryType.DM, "0047", 1)
      Else
        ClosePLC()
      End If
    End If

  End Sub

  Private Sub btnConnect_Click(sender As Object, e As EventArgs) Handles btnConnect.Click
    ' The button caption serves as the connection state.
    If btnConnect.Text = ml_string(1426, "Connect") Then
      cnt = 0
      LoadPLC()
    Else
      ClosePLC()
    End If
  End Sub
#End Region

  Private Sub btnForward_Click(sender As Object, e As EventArgs) Handles btnForward.Click
    mDoWrite.Invoke(4)
  End Sub

  Private Sub btnReverse_Click(sender As Object, e As EventArgs) Handles btnReverse.Click
    mDoWrite.Invoke(8)
  End Sub


  Private Sub btnCCW_Click(sender As Object, e As EventArgs) Handles btnCCW.Click
    mDoWrite.Invoke(1)
  End Sub

  Private Sub btnCW_Click(sender As Object, e As EventArgs) Handles btnCW.Click
    mDoWrite.Invoke(2)
  End Sub
  Private Sub btnStop_Click(sender As Object, e As EventArgs) Handles btnStop.Click
    mDoWrite.Invoke(0)
  End Sub

End Class

''' <summary>
''' Compares the PC clock with a controller's clock and can set the controller's clock to PC time.
''' On load a PLCTC connection opens on the port number from settings. Display starts a read with
''' ReadWriteClock(0, ""). ReadDone parses the reply into the date-part fields, AfterReadDone turns
''' them into mMachineDate and raises mRead, and the next timer tick shows that value once. Set
''' sends a 14-character string with ReadWriteClock(1, ...), and a successful write triggers a fresh
''' read so the displayed controller time updates.
''' </summary>
Public Class ClockTC

    Private WithEvents mPLC As PLCTC
    Private mCurrentMemory As Integer
    Private mMachineDate As DateTime
    ''' <summary>
    ''' True only between a read that gave a valid date and the next timer tick, so the controller
    ''' labels change once per completed read.
    ''' </summary>
    Private mRead As Boolean

    Private mYear As Integer
    Private mMonth As Integer
    Private mDay As Integer
    Private mHour As Integer
    Private mMinute As Integer
    Private mSecond As Integer
    Private mDOW As Integer

    Private PortNumber As Integer
    Private msg As String = ""

    Private Sub OpenClock()
        mPLC = New PLCTC(PortNumber)
        Try
            mPLC.Open()
        Catch ex As Exception
            ' Both buttons are disabled, so no read or write can be started on a connection that
            ' failed to open.
            doBalloon(ml_string(1490, "Connection Failed, Check Settings and Try Again"), 3)
            cmdDisplay.Enabled = False
            cmdSet.Enabled = False
        End Try
    End Sub

    Private Sub Clock_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PortNumber = CInt(My.Settings.Comm)
        mRead = False
        OpenClock()
        Me.Opacity = 100.0
    End Sub

    Private Sub CloseClock()
        Try
            mPLC.Close()
            mPLC.Dispose()
            mPLC = Nothing
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Clock_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Timer1.Enabled = False
        CloseClock()
        Threading.Thread.Sleep(250)
    End Sub

    Private Sub SetButtonStates(ByVal C As Control, ByVal Enable As Boolean)
        ' The PLC event handlers change button state through this method, and Invoke runs the
        ' SetButtonState delegate on the form's UI thread.
        Me.Invoke(SetButtonState, New Object() {C, Enable})
    End Sub

    Private Sub mPLC_AfterWriteDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone
        doBalloon(ml_string(1471, "Clock Set Successful"), 3)
        ' Reads the clock back after writing it, so the controller labels show the newly set time
        ' and Display is enabled again when that read finishes.
        mPLC.ReadWriteClock(0, "")
    End Sub

    Private Sub mPLC_AfterReadDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone
        ' The controller keeps a two-digit year, so 2000 is added. Out-of-range parts make the
        ' Date constructor throw, and the operator is told instead.
        Try
            mMachineDate = New Date(2000 + mYear, mMonth, mDay, mHour, mMinute, mSecond)
            mRead = True
        Catch ex As ArgumentOutOfRangeException
            doBalloon(ex.Message, 3)
        End Try
        SetButtonStates(cmdDisplay, True)
    End Sub

    Private Sub mPLC_ReadDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String, message As String, values() As Integer, stringValue() As String) Handles mPLC.ReadDone
        Dim readString As String = message
        Dim intLen As Integer = Len(readString)
        Dim date_Renamed As String = ""
        ' Mid$ is 1-based, so the first 35 characters and the last 4 are dropped. A 53-character
        ' reply leaves 14 characters: YYMMDDhhmmss followed by two more that are not parsed here.
        date_Renamed = Mid$(readString, 36, intLen - 39)
        ' Each part is two digits at a fixed offset, and CInt throws if a slice is not numeric.
        mYear = CInt(date_Renamed.Substring(0, 2))
        mMonth = CInt(date_Renamed.Substring(2, 2))
        mDay = CInt(date_Renamed.Substring(4, 2))
        mHour = CInt(date_Renamed.Substring(6, 2))
        mMinute = CInt(date_Renamed.Substring(8, 2))
        mSecond = CInt(date_Renamed.Substring(10, 2))
    End Sub

    Private Sub mPLC_ReadError(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.ReadError
        doBalloon(ml_string(1472, "Read Timed Out"), 3)
        SetButtonStates(cmdDisplay, True)
    End Sub

    Private Sub mPLC_WriteError(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.WriteError
        doBalloon(ml_string(1473, "Write Timed Out"), 3)
    End Sub

    Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        lblDate.Text = DateTime.Now.ToLongDateString
        lblTime.Text = DateTime.Now.ToLongTimeString
        ' The controller labels keep their last value until another read sets mRead.
        If mRead Then
            lblMDate.Text = mMachineDate.ToLongDateString
            lblMTime.Text = mMachineDate.ToLongTimeString()
            mRead = False
        End If
    End Sub

    Private Sub cmdDisplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDisplay.Click
        cmdDisplay.Enabled = False
        mPLC.ReadWriteClock(0, "")
    End Sub

    Private Sub cmdSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSet.Click
        Dim clockDate As String = ""
        Dim month1 As String = ""
        Dim day1 As String = ""
        Dim hour1 As String = ""
        Dim min1 As String = ""
        Dim sec1 As String = ""
        Dim day As String = ""
        ' Builds YYMMDDhhmmssWW with every field zero-padded. For example, Tuesday 2024-03-05
        ' 09:07:04 becomes "24030509070402".
        clockDate = Date.Now.Year.ToString.Substring(2, 2)
        If Date.Now.Month.ToString.Length = 2 Then
            month1 = Date.Now.Month.ToString
        Else
            month1 = "0" & Date.Now.Month.ToString
        End If
        clockDate += month1
        If Date.Now.Day.ToString.Length = 2 Then
            day1 = Date.Now.Day.ToString
        Else
            day1 = "0" & Date.Now.Day.ToString
        End If
        clockDate += day1
        hour1 = Date.Now.Hour.ToString
        If Date.Now.Hour.ToString.Length = 2 Then
            hour1 = Date.Now.Hour.ToString
        Else
            hour1 = "0" & Date.Now.Hour.ToString
        End If
        clockDate += hour1
        min1 = Date.Now.Minute.ToString
        If Date.Now.Minute.ToString.Length = 2 Then
            min1 = Date.Now.Minute.ToString
        Else
            min1 = "0" & Date.Now.Minute.ToString
        End If
        clockDate += min1
        sec1 = Date.Now.Second.ToString
        If Date.Now.Second.ToString.Length = 2 Then
            sec1 = Date.Now.Second.ToString
        Else
            sec1 = "0" & Date.Now.Second.ToString
        End If
        clockDate += sec1
        ' Enum ToString gives English day names regardless of culture, so one case always matches.
        ' The code maps Sunday to 00 through Saturday to 06.
        Select Case Date.Now.DayOfWeek.ToString
            Case "Sunday"
                day = "00"
            Case "Monday"
                day = "01"
            Case "Tuesday"
                day = "02"
            Case "Wednesday"
                day = "03"
            Case "Thursday"
                day = "04"
            Case "Friday"
                day = "05"
            Case "Saturday"
                day = "06"
        End Select
        clockDate += day

        ' Mode 1 writes the string to the controller. AfterWriteDone or WriteError reports the
        ' outcome.
        mPLC.ReadWriteClock(1, clockDate)
    End Sub
End Class

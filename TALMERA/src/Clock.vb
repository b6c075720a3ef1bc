' Reads and sets a PLC's clock over a serial port. Each button starts a chain of single-word
' transfers on AR words 21 down to 18, and the PLC completion events drive that chain.
' mCurrentMemory holds the position in the chain, and each completion event lowers it by one. For
' reads, the ReadDone handler turns each word into two-digit fields. AfterReadDone then builds
' mMachineDate, and the timer shows it.
Option Explicit On

Public Class Clock


    Private WithEvents mPLC As PLC
    ''' <summary>
    ''' Holds the AR word now being transferred, counted down from 21. In the event handlers, 17 and
    ''' 16 act as end markers rather than addresses.
    ''' </summary>
    Private mCurrentMemory As Integer
    Private mMachineDate As DateTime
    ''' <summary>
    ''' Set when mMachineDate is ready to show; Timer_Tick clears it after copying the date to the
    ''' labels.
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


    ''' <summary>
    ''' The port number comes from settings. If the open fails, both buttons are disabled because
    ''' every later action calls into mPLC.
    ''' </summary>
    Private Sub OpenClock()
        Me.mPLC = New PLC(Me.PortNumber, 4000)

        Try
            Me.mPLC.Open()
        Catch ex As Exception
            common.doBalloon(MLString.ml_string(1490, "Connection Failed, Check Settings and Try Again"), 3)
            cmdDisplay.Enabled = False
            cmdSet.Enabled = False
        End Try
    End Sub

    Private Sub Clock_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.PortNumber = CInt(My.Settings.Comm)
        Me.mRead = False

        OpenClock()

        Me.Opacity = 100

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

    Private Sub Clock_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The timer is stopped before the PLC is closed.
        Me.Timer1.Enabled = False
        Me.CloseClock()
        Threading.Thread.Sleep(250)
    End Sub

    ''' <summary>
    ''' Passes the control and flag through Me.Invoke so that PLC event handlers can change button
    ''' state on the form's thread.
    ''' </summary>
    Private Sub SetButtonStates(ByVal C As Control, ByVal Enable As Boolean)
        Dim args(1) As Object
        args(0) = C
        args(1) = Enable
        Me.Invoke(common.SetButtonState, args)
    End Sub

    Private Sub mPLC_AfterWriteDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone
        Dim Value(0) As Integer
        Dim ValueString As String = ""


        ' Each write step lowers the counter. After 18, the counter reaches 17 and the day-of-week
        ' word is written to 0021. After that write it reaches 16, which ends the chain.
        mCurrentMemory -= 1
        If mCurrentMemory = 16 Then
            common.doBalloon(MLString.ml_string(1471, "Clock Set Successful"), 3)
        ElseIf mCurrentMemory = 17 Then
            ' DayOfWeek runs from 0 to 6 and is added to 8000.
            Value(0) = 8000 + Date.Now.DayOfWeek
            mPLC.Write(PLC.MemoryType.AR, "0021", Value)
        Else
            Select Case mCurrentMemory
                Case 20
                    ' Builds a four-digit word from two two-digit fields. For example, at 20 this
                    ' is year and month, and at 19 a day of 15 and hour of 9 give "1509".
                    ValueString = System.DateTime.Now.Year.ToString.Substring(2, 2)
                    If System.DateTime.Now.Month.ToString.Length = 2 Then
                        ValueString &= System.DateTime.Now.Month.ToString
                    Else
                        ValueString &= "0" & System.DateTime.Now.Month.ToString
                    End If
                Case 19
                    ValueString = System.DateTime.Now.Day.ToString
                    If System.DateTime.Now.Hour.ToString.Length = 2 Then
                        ValueString &= System.DateTime.Now.Hour.ToString
                    Else
                        ValueString &= "0" & System.DateTime.Now.Hour.ToString
                    End If


                Case 18
                    ValueString = System.DateTime.Now.Minute.ToString
                    If System.DateTime.Now.Second.ToString.Length = 2 Then
                        ValueString &= System.DateTime.Now.Second.ToString
                    Else
                        ValueString &= "0" & System.DateTime.Now.Second.ToString
                    End If


            End Select
            ' The digit string is written to the PLC as its plain decimal integer value.
            Value(0) = CInt(ValueString)
            mPLC.Write(PLC.MemoryType.AR, mCurrentMemory.ToString, Value)
        End If
    End Sub

    Private Sub mPLC_AfterReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone
        ' After word 18 is read, the counter drops to 17 and the fields are put together. Until
        ' then, the next lower word is requested.
        mCurrentMemory -= 1
        If mCurrentMemory = 17 Then
            Try
                ' Fields that are out of range, such as a month of 0, throw here. In that case
                ' mRead stays False and the old machine time stays on screen.
                mMachineDate = New DateTime(2000 + mYear, mMonth, mDay, mHour, mMinute, mSecond)
                mRead = True
            Catch ex As ArgumentOutOfRangeException
                common.doBalloon(ex.Message, 3)
            End Try
            ' Display is re-enabled whether or not the date was valid.
            SetButtonStates(cmdDisplay, True)
        Else
            mPLC.Read(PLC.MemoryType.AR, mCurrentMemory.ToString, 1)
        End If
    End Sub

    Private Sub mPLC_ReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal valuesBCD() As Integer, ByVal stringValue As String) Handles mPLC.ReadDone
        Dim ValueString As String
        ' The value is left-padded to four digits, so 705 becomes "0705", giving minute 7 and
        ' second 5.
        ValueString = values(0).ToString
        While (ValueString.Length < 4)
            ValueString = ValueString.Insert(0, "0")
        End While

        Select Case Initial
            Case "0018"
                mMinute = CInt(ValueString.Substring(0, 2))
                mSecond = CInt(ValueString.Substring(2, 2))
            Case "0019"
                mDay = CInt(ValueString.Substring(0, 2))
                mHour = CInt(ValueString.Substring(2, 2))
            Case "0020"
                mYear = CInt(ValueString.Substring(0, 2))
                mMonth = CInt(ValueString.Substring(2, 2))
            Case "0021"
                ' The day of week is stored but is not used when building mMachineDate.
                mDOW = CInt(ValueString)
        End Select
    End Sub

    ''' <summary>
    ''' A read timeout only re-enables Display, which ends the current read chain.
    ''' </summary>
    Private Sub mPLC_ReadError(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.ReadError
        common.doBalloon(MLString.ml_string(1472, "Read Timed Out"), 3)
        SetButtonStates(cmdDisplay, True)
    End Sub

    Private Sub mPLC_WriteError(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.WriteError
        common.doBalloon(MLString.ml_string(1473, "Write Timed Out"), 3)
    End Sub

    Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        lblDate.Text = System.DateTime.Now.ToLongDateString
        lblTime.Text = System.DateTime.Now.ToLongTimeString
        ' The machine time is copied to the labels only once per successful read.
        If Me.mRead Then
            lblMDate.Text = mMachineDate.ToLongDateString
            lblMTime.Text = mMachineDate.ToLongTimeString
            mRead = False
        End If


    End Sub

    Private Sub cmdDisplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDisplay.Click
        cmdDisplay.Enabled = False
        ' Disabling Display stops a second read chain from starting while one is running.
        mCurrentMemory = 21
        mPLC.Read(PLC.MemoryType.AR, mCurrentMemory.ToString, 1)
    End Sub

    Private Sub cmdSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSet.Click
        Dim Values(0) As Integer
        ' The write to word 21 starts the set chain. AfterWriteDone then fills words 20 to 18 from
        ' the PC's current time.
        Values(0) = 4000
        mCurrentMemory = 21
        mPLC.Write(PLC.MemoryType.AR, mCurrentMemory.ToString, Values)
    End Sub
End Class

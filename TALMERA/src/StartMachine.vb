' Form that reads a lane range from the PLC when it opens and, on Start, writes the lane range and
' a cleaning mode back to it. Loading opens the port and reads DM 0067, and each
' ReadDone/AfterReadDone pair triggers the next step until both lanes are shown. Start writes only
' DM 0067, and AfterWriteDone then writes DM 0087, HR 0002, HR 0016 and HR 0015 in turn, each
' keyed by the address just written. StartLaneValue, EndLaneValue and OperationMode carry values
' between these event handlers.
Option Strict On
Public Class StartMachine

    ''' <summary>
    ''' Set from the Lanes setting; it bounds both lane lists at 1 to Lanes, and a value of 0 leaves
    ''' them empty.
    ''' </summary>
    Dim Lanes As Integer


    Private WithEvents mPLC As PLC


    ''' <summary>
    ''' The defaults of 1 and 2 stay in place until the reads of DM 0067 and DM 0087 replace them.
    ''' </summary>
    Dim StartLaneValue As Integer = 1
    Dim EndLaneValue As Integer = 2
    Dim PortNumber As Integer
    ''' <summary>
    ''' Holds the position in cboOperationMode, 0 to 3, which picks the bit written to HR 0002.
    ''' </summary>
    Dim OperationMode As Integer = 0
    ''' <summary>
    ''' Runs the RunMsg delegate on the form's UI thread, passing the ID and text as its two
    ''' arguments.
    ''' </summary>
    Private Sub SetandRunMessageBox(ByVal ID As Integer, ByVal txt As String)
        Dim args(1) As Object
        args(0) = ID
        args(1) = txt
        Me.Invoke(RunMsg, args)
    End Sub
    ''' <summary>
    ''' Runs the SetButtonState delegate on the form's UI thread for the given control and flag.
    ''' </summary>
    Private Sub SetButtonStates(ByVal C As Control, ByVal Enable As Boolean)
        Dim args(1) As Object
        args(0) = C
        args(1) = Enable
        Me.Invoke(SetButtonState, args)
    End Sub
    Private Sub StartMachine_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Lanes = CInt(My.Settings.Lanes)
        ' The items are integers, so the later CInt calls on their text succeed.
        For i As Integer = 1 To Lanes
            cboStartLane.Items.Add(i)
            cboEndLane.Items.Add(i)
        Next
        With cboOperationMode
            .Items.Add(ml_string(1467, "Oil/Clean Both"))
            .Items.Add(ml_string(1468, "Clean Only"))
            .Items.Add(ml_string(1469, "Oil Only"))
            .Items.Add(ml_string(1470, "Dust Only"))
        End With
        PortNumber = CInt(My.Settings.Comm)
        LoadPLC()
        Read()
    End Sub
    Private Sub StartMachine_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Any error from closing or disposing the port is swallowed, so the form still closes.
        Try
            mPLC.Close()
            mPLC.Dispose()
            mPLC = Nothing
        Catch ex As Exception

        End Try
        System.Threading.Thread.Sleep(250)
    End Sub
    Friend Sub LoadPLC()
        mPLC = Nothing
        mPLC = New PLC(PortNumber, 4000)
        ' If Open fails, mPLC stays assigned with its port closed, and Read then skips the read.
        Try
            mPLC.Open()

        Catch ex As Exception
            MessageBox.Show("Connection Failed, Check Settings and Try Again")
        End Try

    End Sub
    Private Sub Read()
        If mPLC.IsPortOpen = False Then
        Else
            ' Reads one word, and the result arrives through ReadDone and then AfterReadDone.
            mPLC.Read(PLC.MemoryType.DM, "0067", 1)


        End If
    End Sub
    Private Sub mPLC_ReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal valuesBCD() As Integer, ByVal stringValue As String) Handles mPLC.ReadDone
        Select Case Initial
            Case "0067"
                ' Only the first word is used because each read requests a single word.
                StartLaneValue = values(0)
            Case "0087"
                EndLaneValue = values(0)
        End Select
    End Sub
    Private Sub mPLC_AfterReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone
        Select Case Initial
            Case "0067"
                ' Reads the second address only after the first has finished, so the two requests
                ' never overlap.
                mPLC.Read(PLC.MemoryType.DM, "0087", 1)
            Case "0087"
                cboStartLane.Text = StartLaneValue.ToString
                cboEndLane.Text = EndLaneValue.ToString
        End Select
    End Sub
    Private Sub btnStart_Click(sender As System.Object, e As System.EventArgs) Handles btnStart.Click
        Dim WriteValue(0) As Integer
        ' Or evaluates all three tests; a blank field stops the start before anything is sent.
        If (cboStartLane.Text = "") Or (cboEndLane.Text = "") Or (cboOperationMode.Text = "") Then
            MessageBox.Show("Must have Start Lane, End Lane and Operation Mode")
        ElseIf Not Integer.TryParse(cboStartLane.Text, WriteValue(0)) OrElse Not Integer.TryParse(cboEndLane.Text, EndLaneValue) OrElse cboOperationMode.FindStringExact(cboOperationMode.Text) < 0 Then
            MessageBox.Show("Start Lane and End Lane must be numbers and Operation Mode must be one of the listed modes")
        Else
            ' Uses the matched index rather than SelectedIndex, so typed text that matches a mode
            ' also counts.
            OperationMode = cboOperationMode.FindStringExact(cboOperationMode.Text)
            mPLC.Write(PLC.MemoryType.DM, "0067", WriteValue)
        End If
    End Sub
    Private Sub mPLC_AfterWriteDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone
        Dim WriteValue(0) As Integer
        Select Case Initial
            Case "0067"
                ' Taken from the field, which btnStart_Click sets from the combo text before the
                ' first write.
                WriteValue(0) = EndLaneValue
                mPLC.Write(PLC.MemoryType.DM, "0087", WriteValue)
            Case "0087"
                ' Each mode sets one bit: for example, Oil Only at index 2 writes 4. Any index
                ' outside 0 to 3 writes nothing, and the chain ends here.
                Select Case OperationMode
                    Case 0
                        WriteValue(0) = 1
                        mPLC.Write(PLC.MemoryType.HR, "0002", WriteValue)
                    Case 1
                        WriteValue(0) = 2
                        mPLC.Write(PLC.MemoryType.HR, "0002", WriteValue)
                    Case 2
                        WriteValue(0) = 4
                        mPLC.Write(PLC.MemoryType.HR, "0002", WriteValue)
                    Case 3
                        WriteValue(0) = 8
                        mPLC.Write(PLC.MemoryType.HR, "0002", WriteValue)
                End Select
            Case "0002"
                WriteValue(0) = 0
                mPLC.Write(PLC.MemoryType.HR, "0016", WriteValue)
            Case "0016"
                WriteValue(0) = 8
                mPLC.Write(PLC.MemoryType.HR, "0015", WriteValue)
            ' This is the last write in the chain; nothing follows it.
            Case "0015"
        End Select
    End Sub
    Private Sub mPLC_ReadError(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.ReadError
        MessageBox.Show("Read Timed Out")
    End Sub
    Private Sub mPLC_WriteError(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.WriteError
        MessageBox.Show("Send Timed Out")
    End Sub
    Private Sub cboStartLane_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboStartLane.SelectedIndexChanged
        If cboStartLane.Text <> "" Then
            ' The list holds only numbers, so CInt does not fail on a selected item.
            StartLaneValue = CInt(cboStartLane.Text)
        End If
    End Sub
    Private Sub cboEndLane_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboEndLane.SelectedIndexChanged
        If cboEndLane.Text <> "" Then
            EndLaneValue = CInt(cboEndLane.Text)
        End If
    End Sub
    Private Sub cboOperationMode_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboOperationMode.SelectedIndexChanged
        If cboOperationMode.Text <> "" Then
            ' The selected position matches the order in which the modes were added in Load.
            OperationMode = cboOperationMode.SelectedIndex
        End If
    End Sub
End Class

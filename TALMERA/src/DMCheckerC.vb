' A form for checking values in a PLC's memory. Loading the form opens a PLC connection using the
' port number from the Comm setting, and closing the form closes it. The buttons ask the PLC to
' read or write one DM word or one HR value, and the results come back through the PLC's ReadDone,
' AfterReadDone, AfterWriteDone and ReadError events. The val field carries the last value read
' from ReadDone to the HR radio buttons. The mWrite fields keep the DM write details until
' AfterWriteDone reports them.
Imports System.Threading

Public Class DMCheckerC

#Region "Variables"
    Private WithEvents mPLC As PLC
    Private PortNumber As Integer = CType(My.Settings.Comm, Integer)
    Private mWriteValueText As String
    Private mWriteAddressText As String

#End Region

#Region "Functions"
    ''' <summary>
    ''' Replaces any earlier connection object. If Open throws, the user gets a balloon and the DM
    ''' read and write buttons are disabled, so those clicks cannot reach a closed connection.
    ''' </summary>
    Friend Sub LoadPLC()
        mPLC = Nothing
        mPLC = New PLC(PortNumber, 4000)

        Try
            mPLC.Open()
        Catch ex As Exception
            common.doBalloon(MLString.ml_string(1490, "Connection Failed, Check Settings and Try Again"), 5)
            btnRead.Enabled = False
            btnWrite.Enabled = False
        End Try

    End Sub

    ''' <summary>
    ''' Any exception from Close or Dispose is swallowed, so calling this when the connection never
    ''' opened does not stop the form from closing.
    ''' </summary>
    Private Sub ClosePLC()
        Try
            mPLC.Close()
            mPLC.Dispose()
            mPLC = Nothing
        Catch ex As Exception

        End Try
        Thread.Sleep(250)
    End Sub

#End Region

#Region "Events"
    Private Sub DMCheckerC_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Together with the pause inside ClosePLC, closing the form waits about half a second in
        ' total.
        ClosePLC()
        Thread.Sleep(250)
    End Sub

    Private Sub DMCheckerC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadPLC()
    End Sub

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        ' The parsed number is only a check. The read itself is sent with the raw text of
        ' txtStartAddress.
        Try
            Dim startAddress As Integer = CType(txtStartAddress.Text, Integer)
        Catch ex As Exception
            common.doBalloon(MLString.ml_string(1577, "Starting Address Must Be A Number"), 4)
            Exit Sub
        End Try



        mPLC.Read(PLC.MemoryType.DM, txtStartAddress.Text, 1)

    End Sub

    ''' <summary>
    ''' HR reads update the radio buttons from val, the last value that mPLC_ReadDone stored. Reads
    ''' of other memory types are shown by mPLC_ReadDone instead.
    ''' </summary>
    Private Sub mPLC_AfterReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone
        If type = PLC.MemoryType.HR Then
            SetHRUIState.Invoke(val)
        End If
    End Sub

    Private Sub mPLC_AfterWriteDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone
        ' The value and address shown are those captured when Write was clicked.
        common.doBalloon(MLString.ml_string(1578, "Value of ") & mWriteValueText & MLString.ml_string(1579, " was written  to Data Memory ") & mWriteAddressText, 3)
    End Sub

    Public Delegate Sub delSetHRState(ByVal val As Integer)
    Public SetHRUIState As New delSetHRState(AddressOf SetHRState)
    Private val As Integer = -1
    ''' <summary>
    ''' Zero checks Off. Any other value, including the initial -1, checks On.
    ''' </summary>
    Private Sub SetHRState(ByVal state As Integer)
        If state = 0 Then
            rdOff.Checked = True
            rdOn.Checked = False
        Else
            rdOff.Checked = False
            rdOn.Checked = True
        End If
    End Sub

    Private Sub btnReadHR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadHR.Click
        Dim sAddress As String = common.FillZeroBefore(txtHRAddress.Text, 4)

        mPLC.Read(PLC.MemoryType.HR, sAddress, 1)

    End Sub

    ''' <summary>
    ''' WriteValue starts at 0, so Off is written unless rdOn is checked.
    ''' </summary>
    Private Sub btnWriteHR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteHR.Click
        Dim WriteValue(0) As Integer
        If rdOn.Checked Then WriteValue(0) = 1
        mPLC.Write(PLC.MemoryType.HR, common.FillZeroBefore(txtHRAddress.Text, 4), WriteValue)
    End Sub

    ''' <summary>
    ''' Assumes values holds at least one element. val is stored for every memory type, while the
    ''' textbox update is marshalled to the UI thread through Invoke and is skipped for HR reads.
    ''' </summary>
    Private Sub mPLC_ReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal valuesBCD() As Integer, ByVal stringValue As String) Handles mPLC.ReadDone

        val = values(0)
        Invoke(Sub()
                   If type <> PLC.MemoryType.HR Then
                       txtReadValue.Text = CStr(values(0))
                   End If
               End Sub)

    End Sub

    ''' <summary>
    ''' Both the value and the address must parse as integers before anything is sent. Either
    ''' failure shows a balloon and exits without writing.
    ''' </summary>
    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Dim Array(0) As String

        Try
            Dim writeValue As Integer = CType(txtValue.Text, Integer)
            Array(0) = txtValue.Text
        Catch ex As Exception
            common.doBalloon(MLString.ml_string(1580, "Write Value must be a number"), 4)
            Exit Sub
        End Try

        Try
            Dim writeAddress As Integer = CType(txtWriteAddress.Text, Integer)
        Catch ex As Exception
            common.doBalloon(MLString.ml_string(1581, "Write Address Mus Be A Number"), 4)
            Exit Sub
        End Try

        ' These fields are set only after both checks pass, so a rejected click leaves the last
        ' successful write's details in place.
        mWriteValueText = txtValue.Text
        mWriteAddressText = txtWriteAddress.Text
        mPLC.WriteStringInHex(PLC.MemoryType.DM, mWriteAddressText, 1, Array)

    End Sub

    Private Sub mPLC_ReadError(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.ReadError
        ' Shows the Initial string from the event, not a formatted error.
        MsgBox(Initial)
    End Sub

    ''' <summary>
    ''' Converts 0 to 65535 into exactly four hex digits by dividing by 4096, 256, 16 and 1 in turn.
    ''' For example, 4660 becomes 1 (remainder 564), then 2 (remainder 52), then 3 (remainder 4),
    ''' then 4, giving "1234". Values above 65535 return an empty string.
    ''' </summary>
    Private Function BCDtoHex(ByVal value As Integer) As String
        Dim tempAnswer As String
        Dim parent As Single
        Dim result As String
        Dim counter As Integer

        If value > 65535 Then
            tempAnswer = ""
            Return tempAnswer
        End If

        parent = 4096

        tempAnswer = ""

        For counter = 1 To 4
            result = (Int(value / parent)).ToString

            value = value - (parent * CType(result, Integer))
            If (result = "15") Then
                result = "F"
            End If
            If (result = "14") Then
                result = "E"
            End If
            If (result = "13") Then
                result = "D"
            End If
            If (result = "12") Then
                result = "C"
            End If
            If (result = "11") Then
                result = "B"
            End If
            If (result = "10") Then
                result = "A"
            End If

            tempAnswer = tempAnswer & result

            parent = parent / 16
        Next

        Return tempAnswer

    End Function

    ''' <summary>
    ''' The response length must be a multiple of four, or Substring throws. Each four-character
    ''' group is weighted 4096, 256, 16 and 1. For example, "00FF" gives 15*16 + 15 = 255.
    ''' </summary>
    Private Function HexToBCD(ByVal response As String) As Integer

        Dim parent As Single
        Dim i As Integer
        Dim result As Integer
        Dim actual As Single
        Dim character As Integer
        Dim movingvalue As String
        Dim temp As Single
        Dim resultvalue As String
        Dim counter As Integer = -1

        For i = 0 To response.Length - 1 Step 4
            movingvalue = response.Substring(i, 4)

            parent = 4096
            actual = 0

            For character = 1 To 4

                Dim value As String = Mid(movingvalue, character, 1)

                resultvalue = Mid(movingvalue, character, 1)

                ' Only uppercase A to F are mapped. Other characters go to CDbl as they are.
                If value = "A" Then
                    resultvalue = 10
                End If
                If value = "B" Then
                    resultvalue = 11
                End If
                If value = "C" Then
                    resultvalue = 12
                End If
                If value = "D" Then
                    resultvalue = 13
                End If
                If value = "E" Then
                    resultvalue = 14
                End If
                If value = "F" Then
                    resultvalue = 15
                End If

                actual += CDbl(resultvalue) * parent

                parent = parent / 16

                temp = actual

            Next

            ' temp is reset for each group, so the return value is the value of the last
            ' four-character group.
            counter += 1
        Next
        Return temp
    End Function


#End Region

End Class

' Lets an operator enter a Holding Relay address such as 4.08, check its shape, and read that one
' value from the controller over a serial FINS Host Link connection. When the read completes, a
' dialog shows the current value, and if the operator confirms, the opposite value (0 becomes 1, 1
' becomes 0) is written back to the same address. The single driver instance is created when the
' form loads, used by the button and the received-data handler, and disposed when the form closes.
Imports OmronDriver131.Common
Imports OmronDriver131.Omron

Public Class HRCP1H
    ''' <summary>
    ''' The read request and the DataReceived handler share this one driver.
    ''' </summary>
    Private WithEvents mOmron As FINSHostLinkCom


    Private Sub IntilizeOmronDriver()
        ' The guard means repeated calls keep the existing driver rather than opening a second
        ' one.
        If IsNothing(mOmron) Then
            mOmron = New FINSHostLinkCom
            With mOmron
                .BaudRate = 115200
                .DataBits = 7
                .Parity = IO.Ports.Parity.Even
                .StopBits = IO.Ports.StopBits.Two
                ' A setting value of 3, for example, gives "COM3".
                .PortName = "COM" & My.Settings.Comm
                .TreatDataAsHex = True
                .AsyncMode = True
                .SynchronizingObject = Me
            End With
        End If
    End Sub

    Private Sub HRCP1H_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        mOmron.Dispose()
        ' Clearing the field lets IntilizeOmronDriver build a fresh driver if it is called again.
        mOmron = Nothing
    End Sub

    Private Sub HRC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblMachine.Text = DisplayMachineName()
        lblINfo.Text = "This screen is used to Edit HR (Holding Relay) values" & vbCr & _
            "It is extremely important that you do not change one of these values, without a trained Jalmeria technician." & vbCr & _
            "Incorrect values could easily place your machine in a incorrect operating state."
        ' The driver must exist before btnHR is clicked, because the click handler uses mOmron
        ' directly.
        IntilizeOmronDriver()
    End Sub

    Private Sub btnHR_Click(sender As Object, e As EventArgs) Handles btnHR.Click
        Dim HR As String = txtHR.Text
        'return if not the correct frt 4.08 = correct
        If GetCorrectFormat(HR) Then
            ' Input "4.08" reads one element at "H4.08". The value is not returned here; it
            ' arrives later in mOmron_DataReceived.
            mOmron.ReadAny("H" & HR, 1)
            Return
        Else
            doBalloon("Incorrect Format of HR address", 3)
            Return
        End If
    End Sub

    'expecting X. to EX. what ever
    Private Function GetCorrectFormat(val As String) As Boolean
        'ensure if more than one decimal pint returns and does not read out
        If CountOfChar(val, ".") > 1 Or CountOfChar(val, ".") < 1 Then Return False
        ' The accepted shapes by length are x.x, x.xx or xx.x, and xx.xx, each with exactly one
        ' dot. For example, "4.08" has length 4 and one digit before the dot, so the x.xx branch
        ' checks indexes 0, 2 and 3 and passes, while "123.4" fails because index 2 is not the
        ' dot.
        Dim charcount As Integer = val.Length
        Select Case charcount
            Case 3                                              'x.x
                For i = 0 To 2
                    'stop and return bad input 
                    If Not IsNumeric(val.Substring(0, 1)) Then Return False
                    If Not val.Substring(1, 1).Contains(".") Then Return False
                    If Not IsNumeric(val.Substring(2, 1)) Then Return False
                Next
            Case 4
                ' This is the dot's position; for "4.08", InStr gives 2, so the count is 1.
                If GetCharCountBeforeDecimal(val) = 1 Then        'x.xx
                    For i = 0 To 3
                        'stop and return bad input 
                        If Not IsNumeric(val.Substring(0, 1)) Then Return False
                        If Not val.Substring(1, 1).Contains(".") Then Return False
                        If Not IsNumeric(val.Substring(2, 1)) Then Return False
                        If Not IsNumeric(val.Substring(3, 1)) Then Return False
                    Next
                ElseIf GetCharCountBeforeDecimal(val) = 2 Then    'xx.x
                    For i = 0 To 3
                        'stop and return bad input 
                        If Not IsNumeric(val.Substring(0, 1)) Then Return False
                        If Not IsNumeric(val.Substring(1, 1)) Then Return False
                        If Not val.Substring(2, 1).Contains(".") Then Return False
                        If Not IsNumeric(val.Substring(3, 1)) Then Return False
                    Next
                Else
                    ' A dot first or last, as in ".408", lands here.
                    Return False
                End If
            Case 5
                For i As Integer = 0 To 4
                    'stop and return bad input 
                    If Not IsNumeric(val.Substring(0, 1)) Then Return False
                    If Not IsNumeric(val.Substring(1, 1)) Then Return False
                    If Not val.Substring(2, 1).Contains(".") Then Return False
                    If Not IsNumeric(val.Substring(3, 1)) Then Return False
                    If Not IsNumeric(val.Substring(4, 1)) Then Return False
                Next
            Case Else
                Return False
        End Select
        Return True
    End Function

    Private Function CountOfChar(ByVal val As String, ByVal ValToCheck As String) As Integer
        Dim cnt As Integer = 0
        For i = 0 To val.Length - 1
            ' Each Char is compared with the string, so only a one-character ValToCheck can ever
            ' match.
            If val(i) = ValToCheck Then cnt += 1
        Next
        Return cnt
    End Function

    Private Function GetCharCountBeforeDecimal(val As String) As Integer
        ' InStr is 1-based and gives 0 when no dot exists, which would make the result -1.
        Dim io = InStr(val, ".")
        Return io - 1
    End Function

    Private Function GetCharCountAfterDecimal(val As String) As Integer
        Dim io = InStr(val, ".")
        ' For "4.08", the result is 4 - 2 = 2.
        Return Len(val) - io
    End Function


#Region "Communication"
    Private Sub mOmron_DataReceived(sender As Object, e As PlcComEventArgs) Handles mOmron.DataReceived
        ' Only the first returned value is used; any input other than 0 or 1 leaves setVal at its
        ' default of 0.
        Dim input As Integer = CInt(e.Values(0))
        Dim setVal As Integer
        If input = 0 Then
            setVal = 1
        ElseIf input = 1 Then
            setVal = 0
        End If

        Dim Changehr = New HRDialog(input)
        Changehr.ShowDialog()
        ' SetVal is read only after the modal dialog has closed.
        If Changehr.SetVal Then
            ' The write goes to the same address that was read.
            mOmron.WriteData(e.PlcAddress, setVal.ToString)
            doBalloon(e.PlcAddress & " Value set to " & setVal.ToString, 5)
        Else
            doBalloon("No value set", 4)
        End If
        Changehr.Dispose()

    End Sub
#End Region
End Class

' Lets the user read one holding-relay value from the PLC over a serial host-link port and write
' its inverse back. Load sets the port from the saved Comm setting. The button checks the typed
' address against the x.x, x.xx, xx.x or xx.xx pattern, then requests one value with an "H"
' prefix. The reply arrives later in DataReceived, which shows a confirmation dialog and then
' writes the flipped value to the same address. Communication errors appear through ComError as a
' message box.
Imports OmronDriver131.Omron
Imports OmronDriver131.Common
Public Class HRC
    Private Sub HRC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblMachine.Text = DisplayMachineName()
        lblINfo.Text = "This screen is used to Edit HR (Holding Relay) values" & vbCr & _
                "It is extremely important that you do not change one of these values, without a trained Fabrikam technician." & vbCr & _
                "Incorrect values could easily place your machine in a incorrect operating state."
        ' The saved Comm setting is a number, so 3 gives "COM3"; reads made before Load has run
        ' would have no port set.
        HostLinkCom1.PortName = "COM" & CInt(My.Settings.Comm).ToString
    End Sub

    Private Sub btnHR_Click(sender As Object, e As EventArgs) Handles btnHR.Click
        'check correct format xx.xx
        Dim hr As String = txtHR.Text
        ' Only a well-formed address is sent, and the result comes back later through DataReceived
        ' rather than from this call.
        If GetCorrectFormat(hr) = True Then
            ' Requests a single value at "H" plus the typed address, for example "H12.05".
            HostLinkCom1.ReadAny("H" & hr, 1)
        Else
            'did not have correct format
            doBalloon("Incorrect Format of HR address", 3)
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Text length (3 to 5) picks the layout, and each position is checked for a digit or the dot;
    ''' "1.05" has one character before the dot and is checked as x.xx, while "12.5" is checked as
    ''' xx.x.
    ''' </summary>
    Private Function GetCorrectFormat(ByVal val As String) As Boolean

        Dim DecimalCount As Integer
        DecimalCount = CountOfChar(val, ".")
        ' Exactly one dot is required, so "1205" and "1.2.5" are rejected here before any length
        ' check.
        If DecimalCount > 1 Or DecimalCount < 1 Then Return False
        Select Case val.Length
            Case 3
                'x.x
                'check the first digit is a number
                For i = 0 To 2
                    If IsNumeric(val.Substring(0, 1)) = False Then
                        Return False
                    ElseIf val.Substring(1, 1).Contains(".") = False Then
                        Return False
                    ElseIf IsNumeric(val.Substring(2, 1)) = False Then
                        Return False
                    End If
                Next


            Case 4
                ' For four characters the dot position picks the pattern; ".125" gives 0 and
                ' "125." gives 3, and both fall through to False.
                If GetCharCountBeforeDecimal(val) = 1 Then
                    'x.xx
                    For i = 0 To 3
                        If IsNumeric(val.Substring(0, 1)) = False Then
                            Return False
                        ElseIf val.Substring(1, 1).Contains(".") = False Then
                            Return False
                        ElseIf IsNumeric(val.Substring(2, 1)) = False Then
                            Return False
                        ElseIf IsNumeric(val.Substring(3, 1)) = False Then
                            Return False
                        End If
                    Next

                ElseIf GetCharCountBeforeDecimal(val) = 2 Then
                    'xx.x
                    For i = 0 To 3
                        If IsNumeric(val.Substring(0, 1)) = False Then
                            Return False
                        ElseIf IsNumeric(val.Substring(1, 1)) = False Then
                            Return False
                        ElseIf val.Substring(2, 1).Contains(".") = False Then
                            Return False
                        ElseIf IsNumeric(val.Substring(3, 1)) = False Then
                            Return False
                        End If
                    Next

                Else
                    Return False
                End If
            Case 5
                For i = 0 To 4
                    If IsNumeric(val.Substring(0, 1)) = False Then
                        Return False
                    ElseIf IsNumeric(val.Substring(1, 1)) = False Then
                        Return False
                    ElseIf val.Substring(2, 1).Contains(".") = False Then
                        Return False
                    ElseIf IsNumeric(val.Substring(3, 1)) = False Then
                        Return False
                    ElseIf IsNumeric(val.Substring(4, 1)) = False Then
                        Return False
                    End If
                Next


            Case Else
                Return False
        End Select
        'we got here, is ok
        Return True
    End Function
    ''' <summary>
    ''' Compares each character with the given string; with "." this is a plain count of dots.
    ''' </summary>
    Private Function CountOfChar(val As String, ValToCheck As String) As Int32
        CountOfChar = 0
        For i = 0 To val.Length - 1
            If val(i) = ValToCheck Then CountOfChar += 1
        Next
    End Function
    ''' <summary>
    ''' InStr is 1-based, so for "12.5" the dot is at 3 and 2 is returned; with no dot InStr gives 0
    ''' and the result is -1.
    ''' </summary>
    Private Function GetCharCountBeforeDecimal(val As String) As Integer
        Dim CharPos As Integer
        CharPos = InStr(val, ".")
        Return CharPos - 1
    End Function
    ''' <summary>
    ''' For "12.05" this gives 5 - 3 = 2.
    ''' </summary>
    Private Function GetCharCountAfterDecimal(val As String) As Integer
        Dim CharPos As Integer
        CharPos = InStr(val, ".")
        Return Len(val) - CharPos
    End Function

    Private Sub HostLinkCom1_ComError(sender As Object, e As PlcComErrorEventArgs) Handles HostLinkCom1.ComError
        MsgBox(e.ErrorMessage)
    End Sub

    Private Sub HostLinkCom1_DataReceived(sender As Object, e As PlcComEventArgs) Handles HostLinkCom1.DataReceived
        ' Only the first returned value is used, which matches the one-value read.
        Dim val As Int32 = CInt(e.Values(0))
        'change val here (so we are writting what we want to see)
        Dim Tempval As Int32
        ' The value to write is the inverse of the one read, so 0 becomes 1 and 1 becomes 0; any
        ' other reading leaves Tempval at its default of 0.
        If val = 0 Then
            Tempval = 1
        ElseIf val = 1 Then
            Tempval = 0
        End If


        ' The dialog is given the current value, not the value that will be written.
        Dim dlgHR As New HRDialog(val)
        dlgHR.ShowDialog()
        If dlgHR.SetVal Then
            ' Writes to the address carried by the reply, so the target is the address that was
            ' read, even if the text box has changed since.
            HostLinkCom1.WriteData(e.PlcAddress, Tempval.ToString)
            doBalloon(e.PlcAddress & " Val set to " & Tempval.ToString, 3)
        Else
            doBalloon("No value set", 3)
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
        dlgHR.Dispose()
    End Sub

End Class

' Mirrors and operates a PLC's text display and keypad over a serial FINS Host Link connection.
' Loading the form opens the driver and starts a two-step asynchronous read. First word D20 is
' read, and its value names a data-memory address. Sixteen words are then read from that address,
' decoded from hex and split across two labels. Each keypad button writes a value to word 201,
' writes 0 back, and restarts the read chain. A one-shot timer repeats the chain when the first
' line holds many spaces.
Imports OmronDriver131.Common

Public Class CP1LKeypad

    Private WithEvents mOmron As OmronDriver131.Omron.FINSHostLinkCom

    Private Event WriteDone(ByVal Address As String)
    Private Event AfterReadDone(ByVal Address As String)
    Private Event LoadCompleted()

    Private Delegate Sub DoProcessReadings(ByVal lbl As Label, ByVal txt As String)
    Private Delegate Sub delDisplayLCD()

    Private PortNumber As Integer = My.Settings.Comm
    Private Vals(0) As Integer
    Private ResetBits As Boolean = False
    ''' <summary>
    ''' Set from the D20 reply and compared against later reply addresses, so it links the two read
    ''' steps.
    ''' </summary>
    Private NewDMLocation As String = ""

    Private DoDisplayLCD As delDisplayLCD = AddressOf DisplayLCD
    Private ProcessReadingsNow As DoProcessReadings = AddressOf DisplayKeypadText


    Private Sub InitializeOmron()

        mOmron = New OmronDriver131.Omron.FINSHostLinkCom
        '
        mOmron.BaudRate = 115200    'BaudRate
        mOmron.DataBits = 7    'DataBits
        mOmron.Parity = IO.Ports.Parity.Even  'Parity
        mOmron.StopBits = IO.Ports.StopBits.Two  'StopBits
        mOmron.PortName = "COM" & My.Settings.Comm  'Port Name
        mOmron.TreatDataAsHex = True
        ' In async mode ReadAny returns without data, and the values arrive later through
        ' DataReceived.
        mOmron.AsyncMode = True
        mOmron.SynchronizingObject = Me
    End Sub

    Private Sub ClosePLC()
        mOmron.Dispose()
        ' After this the driver field is Nothing, so no read or write may follow the form closing.
        mOmron = Nothing
    End Sub

    Private Sub CPM2AKeypad_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ClosePLC()
    End Sub

    Private Sub CPM2AKeypad_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblTitle.Text = "Live Keypad CP1L PLC"
        InitializeOmron()
        RaiseEvent LoadCompleted()
    End Sub

    Private Sub CP1LKeypad_LoadCompleted() Handles Me.LoadCompleted
        ' This is raised from Load only after InitializeOmron, so the first read always has a
        ' driver.
        Invoke(DoDisplayLCD)
    End Sub

    Private Sub Reset()
        ' Writes 0 to word 201 after each button's value, so the word goes back to zero between
        ' presses.
        mOmron.WriteData(New OmronDriver131.Omron.OmronPlcAddress("201", 1), New String() {"0"})
    End Sub

    Private Sub btnMenu_Click(sender As Object, e As EventArgs) Handles btnMenu.Click
        mOmron.WriteData(New OmronDriver131.Omron.OmronPlcAddress("201", 1), New String() {"1"})
        RaiseEvent WriteDone("0201")
    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        ' Next also cancels any pending timer rescan before writing.
        Timer1.Enabled = False
        mOmron.WriteData(New OmronDriver131.Omron.OmronPlcAddress("201", 1), New String() {"2"})

        RaiseEvent WriteDone("0201")
    End Sub

    Private Sub btnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click
        mOmron.WriteData(New OmronDriver131.Omron.OmronPlcAddress("201", 1), New String() {"4"})
        RaiseEvent WriteDone("0201")
    End Sub

    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click
        mOmron.WriteData(New OmronDriver131.Omron.OmronPlcAddress("201", 1), New String() {"8"})
        RaiseEvent WriteDone("0201")
    End Sub

    Private Sub btnEnter_Click(sender As Object, e As EventArgs) Handles btnEnter.Click
        mOmron.WriteData(New OmronDriver131.Omron.OmronPlcAddress("201", 1), New String() {"10"})
        RaiseEvent WriteDone("0201")
    End Sub

    Private Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset.Click
        mOmron.WriteData(New OmronDriver131.Omron.OmronPlcAddress("201", 1), New String() {"20"})
        RaiseEvent WriteDone("0201")
    End Sub

    Private Sub DisplayLCD()
        mOmron.ReadAny("D20", 1)
    End Sub

    Private Sub DisplayTextLCD(ByVal NewLocation As String)
        ' Reads sixteen words starting at the address stored in NewDMLocation.
        mOmron.ReadAny(NewDMLocation, 16)
    End Sub

    ''' <summary>
    ''' Scans the text one character at a time with 1-based Mid and counts single spaces. For
    ''' example, "A B  C" gives 3.
    ''' </summary>
    Private Function SpacesCount(ByVal Text As String) As Integer
        SpacesCount = 0
        For i As Integer = 1 To Len(Text)
            If Mid(Text, i, 1) = " " Then SpacesCount += 1
        Next

    End Function

    Private Sub DisplayKeypadText(ByVal lbl As Label, ByVal msg As String)
        Console.WriteLine("msg " & msg.Length.ToString)
        ' The decoded string needs at least 32 characters. Display1 takes characters 0 to 15 and
        ' Display2 takes 16 to 31.
        Dim s As String = common.HexToString(msg)
        Select Case lbl.Name
            Case "Display1"
                lbl.Text = s.Substring(0, 16)
                Application.DoEvents()
                ' More than three spaces inside the trimmed first line arms Timer1 for a rescan.
                ' For example, "MENU  1  OK" has four spaces.
                If SpacesCount(Trim(Display1.Text)) > 3 Then
                    Timer1.Enabled = True
                End If
            Case "Display2"
                lbl.Text = s.Substring(16, 16)
        End Select
    End Sub

    Private Sub mOmron_ReadDone(sender As Object, e As PlcComEventArgs) Handles mOmron.DataReceived
        ' D20 is tested before NewDMLocation, so a pointer that equals "D20" is treated as a
        ' pointer reply again.
        Select Case e.PlcAddress
            Case "D20"
                ' For example, a value of 100 gives "D100".
                NewDMLocation = "D" & e.Values(0)
                Console.WriteLine("NewDMLocation " & NewDMLocation)
                RaiseEvent AfterReadDone(NewDMLocation)

            Case NewDMLocation
                Dim newmsg = ""
                ' Joins the sixteen values in order, which requires at least sixteen entries in
                ' e.Values.
                For i As Integer = 0 To 15
                    newmsg = newmsg & e.Values(i)
                Next
                ' Both labels receive the same full string, and each one takes its own half.
                Invoke(ProcessReadingsNow, New Object() {Display1, newmsg})
                Invoke(ProcessReadingsNow, New Object() {Display2, newmsg})
        End Select

        Return
    End Sub

    Private Sub CP1LKeypad_AfterReadDone(ByVal Address As String) Handles Me.AfterReadDone
        DisplayTextLCD(NewDMLocation)
    End Sub

    Private Sub CP1LKeypad_WriteDone(ByVal Address As String) Handles Me.WriteDone
        Select Case Address
            Case "0201"
                Reset()
                DisplayLCD()
        End Select
    End Sub

    Private Sub btnRescan_Click(sender As Object, e As EventArgs) Handles btnRescan.Click
        DisplayLCD()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Disabling the timer first makes each arming cause a single rescan.
        Timer1.Enabled = False
        Me.Invoke(DoDisplayLCD)
    End Sub

End Class

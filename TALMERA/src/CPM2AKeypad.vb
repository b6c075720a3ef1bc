''' <summary>
''' Mirrors a PLC keypad and its two-line text display on a form, talking to the PLC on the port
''' number taken from settings. Each button writes a code to IR word 0201. When that write
''' completes, the word is written back to 0 and the display is refreshed. A refresh reads DM 0020,
''' whose value names the DM address of the text, then reads 16 words from that address and splits
''' the returned string into two 16-character lines. The PLC's completion events drive this chain,
''' and the handlers share Vals, ResetBits and NewDMLocation.
''' </summary>
Public Class CPM2AKeypad
#Region " Globals "
    Private PortNumber As Integer = CInt(My.Settings.Comm)
    ''' <summary>
    ''' Single-element buffer reused by every write to IR 0201; its one value is the word sent.
    ''' </summary>
    Dim Vals(0) As Integer
    ''' <summary>
    ''' True only while the write of 0 is under way, so AfterWriteDone does not start another reset
    ''' when that write completes.
    ''' </summary>
    Dim ResetBits As Boolean = False
    ''' <summary>
    ''' DM address of the display text, read from DM 0020 as plain digits (e.g. "100") and padded to
    ''' four digits before the text read.
    ''' </summary>
    Dim NewDMLocation As String = ""
#End Region

#Region " PLC "

    Private WithEvents mPLC As TALMERA.PLC

    ''' <summary>
    ''' Called from Load; a failed open leaves mPLC Nothing through ClosePLC, and Load checks for
    ''' that.
    ''' </summary>
    Friend Sub LoadPLC()
        mPLC = Nothing
        mPLC = New PLC(PortNumber, 65000)
        Try
            ' If the open fails, a balloon is shown and mPLC is released.
            mPLC.Open()

        Catch ex As Exception
            common.doBalloon(ml_string(1490, "Connection Failed, Check Settings and Try Again"), 5)
            ClosePLC()
        End Try
    End Sub
    Private Sub ClosePLC()
        ' Any exception is swallowed, including when mPLC is already Nothing after a failed open,
        ' so closing the form does not throw here.
        Try
            mPLC.Close()
            mPLC.Dispose()
            mPLC = Nothing
        Catch ex As Exception

        End Try
        System.Threading.Thread.Sleep(250)
    End Sub

#End Region

#Region "Form"
    Private Sub CPM2AKeypad_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ClosePLC()
    End Sub
    Private Sub CPM2AKeypad_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadPLC()
        ' A failed LoadPLC leaves mPLC Nothing, so the form closes without reading the display.
        If mPLC Is Nothing Then
            Me.Close()
            Return
        End If
        Me.Invoke(DoDisplayLCD)
    End Sub
#End Region

#Region "Keypad"

    Private Sub btnMenu_Click(sender As Object, e As EventArgs) Handles btnMenu.Click
        ResetBits = False
        ' Every button writes its own code to the same word; the write-completion handler then
        ' writes 0, so the word returns to 0 after each press.
        Vals(0) = 1
        mPLC.Write(PLC.MemoryType.IR, "0201", Vals)
    End Sub
    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        ' Stops any pending re-read that a space-filled first line started.
        Timer1.Enabled = False
        ResetBits = False
        Vals(0) = 2
        mPLC.Write(PLC.MemoryType.IR, "0201", Vals)

    End Sub
    Private Sub btnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click
        ResetBits = False
        Vals(0) = 4
        mPLC.Write(PLC.MemoryType.IR, "0201", Vals)
    End Sub
    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click
        ResetBits = False
        Vals(0) = 8
        mPLC.Write(PLC.MemoryType.IR, "0201", Vals)

    End Sub
    Private Sub btnEnter_Click(sender As Object, e As EventArgs) Handles btnEnter.Click
        ResetBits = False
        Vals(0) = 10
        mPLC.Write(PLC.MemoryType.IR, "0201", Vals)
    End Sub
    Private Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset.Click
        ResetBits = False
        Vals(0) = 20
        mPLC.Write(PLC.MemoryType.IR, "0201", Vals)
    End Sub
    Private Sub ResetBitsProc()
        'reset bits
        ResetBits = True
        ' ResetBits is set before the write, so the completion of this 0 write refreshes the
        ' display without writing 0 again.
        Vals(0) = 0
        mPLC.Write(PLC.MemoryType.IR, "0201", Vals)
    End Sub


    Private Delegate Sub delDisplayLCD()
    Dim DoDisplayLCD As New delDisplayLCD(AddressOf DisplayLCD)
    Private Sub DisplayLCD()
        ' The result arrives through ReadDone and AfterReadDone with Initial "0020".
        mPLC.Read(PLC.MemoryType.DM, "0020", 1)
    End Sub
    Private Sub DisplayTextLCD(ByVal NewLocation As String)
        mPLC.Read(PLC.MemoryType.DM, NewLocation, 16)
    End Sub
    Private Sub mPLC_AfterReadDone(ByVal type As TALMERA.PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone
        Select Case Initial
            Case "0020"
                ' Pads to four digits, e.g. "100" becomes "0100", the form ReadDone gives the
                ' read's Initial, so the text read can be matched there.
                Select Case Len(NewDMLocation)
                    Case 0
                        NewDMLocation = "0000"
                    Case 1
                        NewDMLocation = "000" & NewDMLocation
                    Case 2
                        NewDMLocation = "00" & NewDMLocation
                    Case 3
                        NewDMLocation = "0" & NewDMLocation
                    Case Else
                        NewDMLocation = NewDMLocation
                End Select
                DisplayTextLCD(NewDMLocation)
        End Select
    End Sub
    Private Function SpacesCount(ByVal Text As String) As Integer
        Dim SpacesCnt As Integer = 0
        For LtrIdx As Integer = 1 To Len(Text)
            If Mid(Text, LtrIdx, 1) = " " Then
                SpacesCnt = SpacesCnt + 1
            End If
        Next
        Return SpacesCnt
    End Function
    Private Sub mPLC_AfterWriteDone(ByVal type As TALMERA.PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone
        Select Case Initial
            Case "0201"
                ' A button write triggers the 0 write and a refresh. That 0 write completes here
                ' too, skips the reset, and refreshes again, so each press reads the display
                ' twice.
                If Not ResetBits Then
                    ResetBitsProc()
                End If
                DisplayLCD()
        End Select

    End Sub
    Private Delegate Sub DoProcessReadings(ByVal lbl As Label, ByVal txt As String)
    Dim ProcessReadingsNow As New DoProcessReadings(AddressOf DisplayKeypadText)
    Private Sub DisplayKeypadText(ByVal lbl As Label, ByVal msg As String)
        Console.WriteLine("msg " & msg.Length.ToString)
        Select Case lbl.Name
            Case "Display1"
                ' msg needs at least 16 characters for Display1 and 32 for Display2, or Substring
                ' throws.
                lbl.Text = msg.Substring(0, 16)
                ' DoEvents lets the label repaint before its text is checked.
                Application.DoEvents()
                ' More than three spaces inside the trimmed first line (e.g. "A B C D E" has four)
                ' starts Timer1 for a later re-read.
                If SpacesCount(Trim(Display1.Text)) > 3 Then
                    Timer1.Enabled = True
                End If
            Case "Display2"
                lbl.Text = msg.Substring(16, 16)
        End Select
    End Sub
    Private Sub mPLC_ReadDone(ByVal type As TALMERA.PLC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal valuesBCD() As Integer, ByVal stringValue As String) Handles mPLC.ReadDone
        Dim DMLocationReading As String = Initial
        ' Same four-digit padding as AfterReadDone, so "20" becomes "0020".
        Select Case Len(DMLocationReading)
            Case 0
                DMLocationReading = "0000"
            Case 1
                DMLocationReading = "000" & DMLocationReading
            Case 2
                DMLocationReading = "00" & DMLocationReading
            Case 3
                DMLocationReading = "0" & DMLocationReading
            Case Else
                DMLocationReading = DMLocationReading
        End Select
        Select Case DMLocationReading
            Case "0020"
                NewDMLocation = values(0).ToString
                Console.WriteLine("NewDMLocation " & NewDMLocation)
            ' A location equal to "0020" matches the first case instead, so text is shown only
            ' from other addresses.
            Case NewDMLocation
                ' Both labels get the whole string; DisplayKeypadText picks each label's slice by
                ' its Name.
                Dim Args(1) As Object
                Args(0) = Display1
                Args(1) = stringValue
                ' Invoke runs the label update on the form's thread, which owns the labels.
                Me.Invoke(ProcessReadingsNow, Args)

                Args(0) = Display2
                Args(1) = stringValue
                Me.Invoke(ProcessReadingsNow, Args)
        End Select

    End Sub

    Private Sub btnRescan_Click(sender As Object, e As EventArgs) Handles btnRescan.Click
        DisplayLCD()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Disabled first, so each tick gives a single re-read; another follows only if the first
        ' line still has more than three spaces.
        Timer1.Enabled = False
        Me.Invoke(DoDisplayLCD)
    End Sub
#End Region
End Class

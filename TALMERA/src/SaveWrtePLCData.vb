''' <summary>
''' Copies a PLC's data memory to a CSV file and writes such a file back, exchanging Host Link
''' frames over the serial port named in settings. A save or write button sends the first frame
''' through ReadDM or WriteDM, which reset the shared block counter and set the ReadingDM or
''' WritingDM flag. Each reply then arrives in SerialPort1_DataReceived, which stores or sends one
''' 128-word block and requests the next until the counter reaches its limit. Blocks live in DMValue
''' between steps: reads fill it and SaveFile saves it, or ReadFileForWriting fills it before a
''' write. Replies arrive on the serial port's thread, so UI updates and the save dialog are
''' marshalled through Invoke.
''' </summary>
Public Class SaveWrtePLCData

#Region "Variables"
    ''' <summary>
    ''' One hex string per 128-word block; indexes 0 to 255 are read and saved, though the
    ''' declaration gives 257 slots, which ReadFileForWriting uses as its read bound.
    ''' </summary>
    Private DMValue(256) As String
    ''' <summary>
    ''' Index of the block the latest frame refers to, shared by the read and write sequences; this
    ''' value times 128 gives the block's start address.
    ''' </summary>
    Private DMLoopCounter As Integer
    ''' <summary>
    ''' Flags set by ReadDM and WriteDM that tell SerialPort1_DataReceived how to handle the next
    ''' reply.
    ''' </summary>
    Private ReadingDM As Boolean
    Private WritingDM As Boolean
    Private mMachine As Machine = Nothing
    Private PortNumber As Integer
    Private Delegate Sub delSaveFile()
#End Region
#Region "Thread Variables"
    ''' <summary>
    ''' Delegate for SaveFile, invoked onto the form's thread from the serial receive handler so the
    ''' save dialog runs on the UI thread.
    ''' </summary>
    Private SaveDMFile As New delSaveFile(AddressOf SaveFile)

    Delegate Sub SetTextCallback(ByVal [text] As String)
    Delegate Sub SetLabelText(ByVal [text] As String)
#End Region

    ''' <summary>
    ''' Marshals an Enabled change onto the form's thread through common.SetButtonState, passing the
    ''' control first and the flag second.
    ''' </summary>
    Private Sub SetButtonStates(ByVal C As Control, ByVal Enable As Boolean)
        Dim args(1) As Object
        args(0) = C
        args(1) = Enable
        Invoke(common.SetButtonState, args)
    End Sub
    ''' <summary>
    ''' Maps the configured machine type to the text shown on screen and stored in settings; any
    ''' value not listed gives an empty string.
    ''' </summary>
    Private Function MachineTextFromKOSISettings() As String
        Select Case mMachine
            Case Machine.WalkerTC
                Return "Walker Touch Screen for KUSTODIAN"
            Case Machine.IONTC
                Return "ION Touch Screen for KUSTODIAN"
            Case Machine.Kustodian
                Return "KUSTODIAN"
            Case Machine.KustodianPlus
                Return "KUSTODIAN PLUS"
            Case Machine.KustodianION
                Return "KUSTODIAN ION"
            Case Machine.KustodianWalker
                Return "KUSTODIAN WALKER"
            Case Machine.PhoenixSModelB
                Return "PHONENIX S MODEL B"
            Case Machine.PhoenixSModelC
                Return "PHONENIX S MODEL C"
            Case Machine.Standard
                Return "STANDARD"
        End Select
        Return ""
    End Function
    Private Sub SaveWrtePLCData_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If SerialPort1.IsOpen Then
            SerialPort1.Close()
        End If
        Threading.Thread.Sleep(250)
    End Sub

    Private Sub SaveWrtePLCData_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'Open Connection to PLC
        lblAlert.Text = MLString.ml_string(1651, "PLC Software file written MUST MATCH what is in Lane Machine!!") & vbCr _
                        & MLString.ml_string(1656, "Example: If you read a M30 file you can only write a M30 file.")
        ' A failure at any step here, from setting the port name to opening it, skips the
        ' remaining steps, so the file and machine labels keep their designer text and the write
        ' button state is unchanged.
        Try
            PortNumber = My.Settings.Comm
            Dim CommPort As String = "COM" & PortNumber
            SerialPort1.PortName = CommPort
            SerialPort1.Open()
            mMachine = Jalmeria.Machines.GetMachine(My.Settings.MT)
            'Set Button states and Display what is in the Folder.
            If System.IO.File.Exists(common.AppPath() & "soft\SetupData.csv") Then
                ' The write button is enabled only when a saved data file already exists in the
                ' soft folder.
                btnWriteData.Enabled = True
                lblFileExists.Text = MLString.ml_string(1657, "PLC Data File Last Date Saved ") & My.Settings.SetupDataDate.ToShortDateString & " : " & My.Settings.MachineDataSaved
            Else
                lblFileExists.Text = MLString.ml_string(1658, "PLC Data has not been read and saved")
            End If
            lblMachine.Text = MLString.ml_string(1653, "KOSI Settings is set for: ") & MachineTextFromKOSISettings() & MLString.ml_string(1654, " : IS THIS CORRECT?")
        Catch ex As Exception
            common.doBalloon(MLString.ml_string(1659, "Com Port setting may be incorrect"), AlertType.Information)
        End Try
    End Sub

    Private Function CalcFCS(ByVal Command As String) As String
        ' to calculate the Frame Check Sequence for the command
        Dim FCS As String = "0"
        Dim i As Short

        For i = 1 To Len(Command)
            ' FCS holds the running value as text and is converted back to Long on each pass.
            FCS = CType(FCS, Long) Xor Asc(Mid(Command, i, 1))
        Next i

        FCS = Hex(FCS)
        ' Left-pads a single hex digit with a zero so the check is always two characters.
        FCS = Microsoft.VisualBasic.Strings.Right("00" & FCS, 2)

        CalcFCS = FCS

    End Function

    Private Sub HostLink_Abort()
        Dim Command As String = Nothing
        Dim FCS As String = Nothing

        ' Frame built from the XZ command and the current block's value, then closed with the
        ' check characters, "*" and a carriage return like the other frames.
        Command = "@00XZ" & DMValue(DMLoopCounter)
        FCS = CalcFCS(Command)
        Command = Command & FCS & "*"
        SerialPort1.Write(Command & vbCr)

    End Sub

    Private Sub ReadDM()
        Try
            Dim Command As String = Nothing
            Dim FCS As String = Nothing

            ' First read request, for the block at address 0000; SerialPort1_DataReceived sends
            ' the same frame with the address field replaced for each later block.
            Command = "@00FA0800002000000000000000101820000000080"
            FCS = CalcFCS(Command)
            Command = Command & FCS & "*"

            ' The counter and flag are set before the frame goes out, so the handler treats the
            ' first reply as block 0.
            DMLoopCounter = 0
            ReadingDM = True
            SerialPort1.Write(Command & vbCr)
        Catch ex As Exception
            common.doBalloon(MLString.ml_string(1660, "Connection Error Check Com Port"), AlertType.Information)
        End Try
    End Sub
    Private Sub WriteDM()
        Dim Command As String = Nothing
        Dim FCS As String = Nothing
        DMLoopCounter = 0
        ' Sends block 0 with its data appended; each acknowledgement then makes
        ' SerialPort1_DataReceived send the next block, so the whole write is driven by replies.
        Command = "@00FA0800002000000000000000102820000000080" & DMValue(DMLoopCounter)
        FCS = CalcFCS(Command)
        Command = Command & FCS & "*"
        WritingDM = True
        Try
            SerialPort1.Write(Command & vbCr)
        Catch ex As Exception
            common.doBalloon(MLString.ml_string(1528, "No connection check Port"), AlertType.Critical)
        End Try


    End Sub
    Private Sub SerialPort1_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        Dim Command As String = Nothing
        Dim WriteCommand As String = Nothing
        Dim newline As String = Nothing
        Dim FCS As String
        Dim x As String = Nothing

        If SerialPort1.BytesToRead > 0 Then
            ' Reads one byte at a time until a carriage return has arrived, so the whole reply is
            ' collected within one event; ReadByte waits for bytes that have not yet come.
            Do Until (InStr(x, vbCr))
                x = x & Chr(SerialPort1.ReadByte)
            Loop
            If ReadingDM Then
                ' The reply that arrives with the counter at 255 is the last block. It is stored
                ' before the read ends, so blocks 0 through 255 are kept.
                If DMLoopCounter >= 255 Then
                    ' The data field is the 512 characters starting at position 36 of the reply,
                    ' which is 128 words of four hex digits each.
                    DMValue(DMLoopCounter) = Mid(x, 36, 512)
                    ReadingDM = False
                    ' Invoke runs SaveFile on the form's thread and waits for it to return, so the
                    ' settings below are saved after the dialog closes.
                    Invoke(SaveDMFile)
                    My.Settings.SetupDataDate = DateAndTime.Today.ToShortDateString
                    SetLabel(MLString.ml_string(1657, "PLC Data File Last Date Saved ") & My.Settings.SetupDataDate.ToShortDateString & " : " & MachineTextFromKOSISettings())
                    My.Settings.MachineDataSaved = MachineTextFromKOSISettings()
                    My.Settings.Save()
                    Exit Sub
                End If
                ' Data
                DMValue(DMLoopCounter) = Mid(x, 36, 512)
                DMLoopCounter = DMLoopCounter + 1


                ' Start address of the next block in hex, padded to four digits: block 1 gives
                ' 128, which becomes "0080", and block 255 gives 32640, which is "7F80".
                newline = Hex(DMLoopCounter * 128)
                Select Case Len(newline)
                    Case 0
                        newline = "0000"
                    Case 1
                        newline = "000" & newline
                    Case 2
                        newline = "00" & newline
                    Case 3
                        newline = "0" & newline
                    Case Else
                        newline = newline
                End Select

                ' Same read frame as in ReadDM, with the new address in place of 0000; the "*"
                ' terminator is added in the Write call below.
                Command = "@00FA080000200000000000000010182" & newline & "000080"
                FCS = CalcFCS(Command)
                Command = Command & FCS
                SerialPort1.Write(Command & "*" & vbCr)
                ' Progress goes through SetText, which marshals the update to the form's thread.
                SetText(DMLoopCounter.ToString)

            End If
            If WritingDM Then
                'Danger Memory Section is being altered in the PLC.
                'Writing up to 256 sets of 128 word blocks.
                If DMLoopCounter >= 254 Then
                    WritingDM = False
                    common.doBalloon(MLString.ml_string(1661, "PLC Data Memory Refresh Complete"), AlertType.Critical)
                    Exit Sub
                End If
                'Data
                DMLoopCounter = DMLoopCounter + 1
                newline = Hex(DMLoopCounter * 128)
                Select Case Len(newline)
                    Case 0
                        newline = "0000"
                    Case 1
                        newline = "000" & newline
                    Case 2
                        newline = "00" & newline
                    Case 3
                        newline = "0" & newline
                    Case Else
                        newline = newline
                End Select
                ' Write frame for the new address, carrying that block's stored value as its data.
                WriteCommand = "@00FA080000200000000000000010282" & newline & "000080" & DMValue(DMLoopCounter)
                FCS = CalcFCS(WriteCommand)
                WriteCommand = WriteCommand & FCS
                SerialPort1.Write(WriteCommand & "*" & vbCr)

                SetText(DMLoopCounter.ToString)

            End If
        End If
    End Sub
    Private Sub SaveFile()
        Dim strFilePath As String = Nothing 'This will hold the name of the file you save with
        Dim mySFD As New SaveFileDialog    'Define the dialog
        Dim i As Integer = 0
        'Defines a filter for the type of files to save.
        mySFD.Filter = "Comma Separated Variable|*.csv"
        mySFD.Title = "Save a Data File"
        mySFD.InitialDirectory = common.AppPath()
        mySFD.ShowDialog()  'This shows the dialog 
        ' A cancelled dialog leaves FileName empty and skips the writing; the close, balloon and
        ' button steps below run either way.
        If mySFD.FileName <> "" Then  'Makes sure you are not trying to save a blank file
            strFilePath = mySFD.FileName
            If System.IO.File.Exists(strFilePath) Then System.IO.File.Delete(strFilePath)
            FileOpen(100, strFilePath, OpenMode.Output)
            For i = 0 To 255
                ' WriteLine puts each value in quotes on its own line, giving 256 lines; the
                ' parser in ReadFileForWriting reads them back as one field per line with the
                ' quotes removed.
                WriteLine(100, DMValue(i))
            Next i



        End If
        FileClose(100)
        common.doBalloon(MLString.ml_string(1662, "PLC DATA has been Successfully Saved"), AlertType.OK)
        SetButtonStates(btnWriteData, True)

    End Sub
    Private Function ReadFileForWriting() As Boolean
        'Returns false if no file is selected, or if it does not hold the 256 values SaveFile writes.
        Dim strFilePath As String = Nothing
        Dim mySFD As New OpenFileDialog

        'sets up the file dialog box to identify the type of files
        mySFD.Filter = "Comma Separated Variable|*.csv"

        'Text on the dialog box 
        mySFD.Title = MLString.ml_string(1663, "Open PLC Data File f or Writing  to Lane Machine?")

        'Shows the open dialog
        If mySFD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            strFilePath = mySFD.FileName
        Else
            Return False
        End If

        Dim currentRow As String()
        Dim k As Integer

        'Loop through the fields in the file.
        'If any lines are corrupt, report an error and continue parsing.
        Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(strFilePath)
            MyReader.TextFieldType = FileIO.FieldType.Delimited
            MyReader.SetDelimiters(",")
            k = 0
            ' Reads at most DMValue.Length values, which is 257, and keeps only the first field of
            ' each row; a file with more than 256 rows fills 257 slots and fails the count check
            ' below.
            While Not MyReader.EndOfData And k < DMValue.Length
                Try
                    currentRow = MyReader.ReadFields()
                    'Parse the DataLine 
                    'Build the data array
                    DMValue(k) = currentRow(0)
                    k = k + 1

                Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                    ' A skipped line does not advance k, so the file then holds too few values.
                    MsgBox(MLString.ml_string(1664, "Line ") & ex.Message & MLString.ml_string(1665, "is not valid and will be skipped."))
                End Try
            End While
        End Using
        ' Exactly 256 stored values are required, matching the 256 lines SaveFile writes.
        Return k = 256
    End Function
    ''' <summary>
    ''' Called from the serial handler's thread, it re-invokes itself on the form's thread, then
    ''' shows the block count and moves the progress bar to the same number.
    ''' </summary>
    Private Sub SetText(ByVal [text] As String)

        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If Me.TextBox1.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf SetText)
            Invoke(d, [text])
        Else
            TextBox1.Text = [text]
            ProgressBar1.Value = Val(TextBox1.Text)
        End If
    End Sub
    ''' <summary>
    ''' Same marshalling as SetText, applied to the file status label.
    ''' </summary>
    Private Sub SetLabel(ByVal [text] As String)
        If lblFileExists.InvokeRequired Then
            Dim d As New SetLabelText(AddressOf SetLabel)
            Invoke(d, [text])
        Else
            lblFileExists.Text = [text]
        End If
    End Sub
    Private Sub btnSavePLCData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSavePLCData.Click
        Dim dr As New DialogResult
        dr = common.DoQuestionBalloon(MLString.ml_string(1666, "Save All PLC Data to a File?"))
        ' Any answer other than No or Cancel starts the read.
        If dr = DialogResult.No Or dr = DialogResult.Cancel Then
            Exit Sub
        Else
            ReadDM()
        End If
    End Sub
    Private Sub btnWriteData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteData.Click
        Dim dr As New DialogResult
        dr = common.DoQuestionBalloon(MLString.ml_string(1667, "Write PLC Data to Lane Machine?") & vbCr _
                                       & MLString.ml_string(1668, "This will overwrite all Data in PLC!"))
        If dr = DialogResult.No Or dr = DialogResult.Cancel Then Exit Sub
        'Read File For Write Operation
        If ReadFileForWriting() Then
            WriteDM()
        End If
    End Sub
End Class

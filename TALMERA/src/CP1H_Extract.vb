''' <summary>
''' Pulls two things off a PLC on the configured COM port: data memory, which is read block by block
''' with framed text commands on SerialPort1, and the program, which is read through a PLCSoftwareX
''' downloader. On the data path, btnExtractData opens the port and sends an abort frame.
''' StartReadDM then requests block 0, and each reply handled in DataReceived stores its payload in
''' DMValue and requests the next block until the last one arrives. The port is then closed and the
''' CSV is saved on the UI thread. On the program path, OpenDownloader and ReadProgram start the
''' read, progress and completion arrive as events, and the finished list is written to a text file.
''' Opening either channel disables both extract buttons, and closing it enables them again.
''' </summary>
Public Class CP1H_Extract
    ''' <summary>
    ''' ReadingDM and WritingDM tell DataReceived what an incoming reply answers. Each is set before
    ''' its first request is written and cleared once its block limit is reached.
    ''' </summary>
    Private ReadingDM As Boolean
    Private WritingDM As Boolean
    ''' <summary>
    ''' One string per block, indexed by the value DMLoopCounter had when the reply arrived. A full
    ''' read fills indices 0 to 255, which are the entries SaveMemories writes.
    ''' </summary>
    Private DMValue(0 To 256) As String
    ''' <summary>
    ''' Number of the block whose reply is awaited. It is shared by the read and write sequences and
    ''' reset to 0 when either starts.
    ''' </summary>
    Private DMLoopCounter As Integer
    ''' <summary>
    ''' Read once when the form is built. The same number names SerialPort1 and is passed to the
    ''' downloader, and CInt throws if the setting is not numeric.
    ''' </summary>
    Private PortNumber As Integer = CInt(My.Settings.Comm)

    Private WithEvents mDownloader As PLCSoftwareX
    Private cProgram As New ArrayList

    ''' <summary>
    ''' These delegates let handlers running off the UI thread run the save routines on it through
    ''' BeginInvoke or Invoke.
    ''' </summary>
    Private RunDelSaveDM As New delSaveDM(AddressOf SaveDMFile)
    Private Delegate Sub delSaveDM()

    Private RunDelSaveProgram As New delSaveProgram(AddressOf SaveProgramFile)
    Private Delegate Sub delSaveProgram()

    '***********************************************************************
    Private Sub SetButtonStates(ByVal C As Control, ByVal Enable As Boolean)

        ' BeginInvoke queues the call on the UI thread without waiting for it. It is needed because this is
        ' also called from DataReceived and from downloader events.
        Me.BeginInvoke(SetButtonState, C, Enable)
    End Sub

    Private Sub HostLink_Abort()

        Dim Command As String = Nothing
        Dim FCS As String = Nothing

        Command = "@00XZ" & DMValue(DMLoopCounter)
        FCS = CalcFCS(Command)
        Command = Command & FCS & "*"
        SerialPort1.Write(Command & vbCr)

    End Sub
    ''' <summary>
    ''' XORs the character codes of the whole command and returns the result as two hex digits. For
    ''' example, "AB" gives 65 Xor 66 = 3, which becomes "03". Between iterations the running value
    ''' is kept as a decimal string, and CLng parses it back.
    ''' </summary>
    Private Function CalcFCS(Command As String) As String

        Dim X As Short
        Dim Result As String = "0"
        For X = 1 To Len(Command)
            Result = CStr(CLng(Result) Xor Asc(Mid$(Command, X, 1)))
        Next
        Result = Hex(Result)
        ' Left-pads a single hex digit to two; a result longer than two digits would be cut to its
        ' last two.
        Result = Strings.Right("00" & Result, 2)
        CalcFCS = Result

    End Function
    ''' <summary>
    ''' Called from DataReceived and from downloader events, so when needed it re-posts itself to
    ''' the UI thread instead of touching the textbox directly.
    ''' </summary>
    Private Sub SetText(ByVal [text] As String)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If txtBlockCounter.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf SetText)
            Me.BeginInvoke(d, New Object() {[text]})
        Else
            txtBlockCounter.Text = [text]
        End If
    End Sub

    ''' <summary>
    ''' Closes both channels so neither stays open when the user switches tabs.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs)
        CloseCP1HPort()
        CloseDownloader()

    End Sub

    ''' <summary>
    ''' Releases the serial port and the downloader before the form goes away.
    ''' </summary>
    Private Sub CP1H_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseCP1HPort()
        CloseDownloader()

    End Sub

    ''' <summary>
    ''' Makes sure the Software folder exists, then shows each saved file's path or the placeholder
    ''' "Path", which btnEmail checks for. The closing calls put the buttons back into their enabled
    ''' state.
    ''' </summary>
    Private Sub CP1H_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not System.IO.Directory.Exists(AppPath() & "Software") Then
            ' Create it 
            System.IO.Directory.CreateDirectory(AppPath() & "Software")
        End If
        If System.IO.File.Exists(AppPath() & "Software\MyData.csv") Then
            lblDataFilePath.Text = AppPath() & "Software\MyData.csv"
        Else
            lblDataFilePath.Text = "Path"
        End If
        If System.IO.File.Exists(AppPath() & "Software\MyProgram.txt") Then
            lblProgramFilePath.Text = AppPath() & "Software\MyProgram.txt"
        Else
            lblProgramFilePath.Text = "Path"
        End If
        lblDataInfo.Text = "When EXTRACT DATA is done the Data file will be saved in the data path below." & vbCr & vbCr & "If you wish to save it to another location you can Click on Save Data."
        lblProgramInfo.Text = "When EXTRACT PROGRAM is done the Program file will be saved in the program path below." & vbCr & vbCr & "If you wish to save it to another location you can Click on Save Program."
        CloseCP1HPort()
        CloseDownloader()

    End Sub
    ''' <summary>
    ''' Seven data bits, even parity, two stop bits at 115200 baud. If Open throws, the abort frame
    ''' is not sent and the buttons are not disabled.
    ''' </summary>
    Private Sub OpenCP1HPort()
        With SerialPort1
            .Encoding = System.Text.Encoding.Default
            .PortName = "COM" & PortNumber

            .DataBits = 7
            .Parity = IO.Ports.Parity.Even
            .StopBits = IO.Ports.StopBits.Two
            .BaudRate = 115200
            .Open()
            HostLink_Abort()
            SetButtonStates(btnExtractData, False)
            SetButtonStates(btnExtractProgram, False)
        End With

    End Sub

    ''' <summary>
    ''' Buttons are enabled again only when the port was actually open.
    ''' </summary>
    Private Sub CloseCP1HPort()
        If SerialPort1.IsOpen Then
            SerialPort1.Close()
            SetButtonStates(btnExtractData, True)
            SetButtonStates(btnExtractProgram, True)
        End If

    End Sub
    ''' <summary>
    ''' Runs on a serial worker thread. Each complete reply triggers exactly one next request, so
    ''' the PLC and this handler move in lockstep, one block at a time.
    ''' </summary>
    Private Sub SerialPort1_DataReceived(sender As Object, e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived

        Dim Command As String = Nothing
        Dim Command2 As String = Nothing
        Dim FCS As String = Nothing
        Dim ReadBuffer As String = Nothing

        ' Retrieve number of unread bytes in the serial port buffer
        If SerialPort1.BytesToRead > 0 Then


            ' InStr on Nothing returns 0, so the loop always runs and reads one byte at a time
            ' until a carriage return arrives. ReadByte blocks while the buffer is empty.
            Do Until InStr(ReadBuffer, vbCr) <> 0
                ReadBuffer = ReadBuffer & Chr(SerialPort1.ReadByte)

            Loop


            ' Keeps 512 characters starting at position 36 of the reply as the block's payload.
            If ReadingDM Then
                'Process the results of automatic DM transmission
                If DMLoopCounter >= 255 Then
                    ' The reply that arrives when the counter is 255 is the last block. It is
                    ' stored here before the read ends, so DMValue holds blocks 0 to 255.
                    DMValue(DMLoopCounter) = Mid(ReadBuffer, 36, 512)
                    ' Cleared before the port closes so no further request is sent from this
                    ' branch.
                    ReadingDM = False
                    doBalloon(ml_string(1513, "Data Memory Read Finished"), 4)
                    CloseCP1HPort()
                    ' SaveDMFile sets a label, so it must run on the UI thread. BeginInvoke queues
                    ' it there without waiting. ReadingDM is already False, so late bytes are not
                    ' treated as data.
                    Me.BeginInvoke(RunDelSaveDM)
                    Return
                End If
                DMValue(DMLoopCounter) = Mid(ReadBuffer, 36, 512)
                'Make sure that Data Memory is increased with every loop
                DMLoopCounter = DMLoopCounter + 1
                ' The block's start address is counter times 128, padded to four hex digits. For
                ' example, block 3 gives 384 = &H180, which becomes "0180". The largest value
                ' sent, 255 * 128 = &H7F80, still fits in four digits.
                Command2 = Hex(DMLoopCounter * 128)
                Select Case Len(Command2)
                    Case 0
                        Command2 = "0000"
                    Case 1
                        Command2 = "000" & (Command2)
                    Case 2
                        Command2 = "00" & (Command2)
                    Case 3
                        Command2 = "0" & (Command2)
                    Case Else
                        Command2 = Command2
                End Select
                ' Read request: a fixed prefix, the four-digit start address and "000080",
                ' followed by the checksum, "*" and a carriage return.
                Command = "@00FA080000200000000000000010182" & Command2 & "000080"
                FCS = CalcFCS(Command)
                Command = Command & FCS
                SerialPort1.Write(Command & "*" & vbCr)
                ' The text shows the block just requested, not the one just stored.
                SetText(ml_string(1514, "Reading DM Block ") & DMLoopCounter.ToString)

            End If

            ' Each reply here acknowledges the previous write. The next block is sent until the
            ' counter reaches 254, and at that point no further frame is written.
            If WritingDM Then
                'Process the results of automatic DM transmission
                If DMLoopCounter >= 254 Then
                    WritingDM = False
                    doBalloon(ml_string(1515, "Data Memory Refresh Complete"), 3)
                    Exit Sub
                End If
                DMLoopCounter = DMLoopCounter + 1
                Command2 = Hex(DMLoopCounter * 128)
                Select Case Len(Command2)
                    Case 0
                        Command2 = "0000"
                    Case 1
                        Command2 = "000" & (Command2)
                    Case 2
                        Command2 = "00" & (Command2)
                    Case 3
                        Command2 = "0" & (Command2)
                    Case Else
                        Command2 = Command2
                End Select

                ' Same layout as the read request but with the digits after the prefix changed,
                ' and the stored block text appended as the data to write.
                Command = "@00FA080000200000000000000010282" & Command2 & "000080" & DMValue(DMLoopCounter)
                FCS = CalcFCS(Command)
                Command = Command & FCS
                SerialPort1.Write(Command & "*" & vbCr)
                SetText("Writing DM Block " & DMLoopCounter.ToString)

            End If

        End If


    End Sub
    ''' <summary>
    ''' Pauses a second after the abort frame, then requests block 0 at address 0000. The counter
    ''' and ReadingDM are set before Write so that even a fast reply is stored as block 0.
    ''' </summary>
    Private Sub StartReadDM()
        System.Threading.Thread.Sleep(1000)
        Dim Command As String = Nothing
        Dim FCS As String = Nothing

        Command = "@00FA0800002000000000000000101820000000080"

        FCS = CalcFCS(Command)
        Command = Command & FCS & "*"

        DMLoopCounter = 0
        ReadingDM = True

        SerialPort1.Write(Command & vbCr)

    End Sub

    ''' <summary>
    ''' Same sequence as StartReadDM: block 0 request, counter reset, ReadingDM set.
    ''' </summary>
    Private Sub ReadDM_Click(sender As Object, e As EventArgs)
        System.Threading.Thread.Sleep(1000)
        Dim Command As String = Nothing
        Dim FCS As String = Nothing

        Command = "@00FA0800002000000000000000101820000000080"

        FCS = CalcFCS(Command)
        Command = Command & FCS & "*"

        DMLoopCounter = 0
        ReadingDM = True

        SerialPort1.Write(Command & vbCr)


    End Sub

    ''' <summary>
    ''' Sends block 0 with its stored data. WritingDM is set before Write, so the reply advances the
    ''' write branch of DataReceived.
    ''' </summary>
    Private Sub WriteDM_Click(sender As Object, e As EventArgs)
        System.Threading.Thread.Sleep(1000)
        Dim Command As String = Nothing
        Dim FCS As String = Nothing

        DMLoopCounter = 0

        Command = "@00FA0800002000000000000000102820000000080" & DMValue(DMLoopCounter)

        FCS = CalcFCS(Command)
        Command = Command & FCS & "*"

        WritingDM = True

        SerialPort1.Write(Command & vbCr)


    End Sub
    ''' <summary>
    ''' Reached through BeginInvoke from DataReceived, so the label update runs on the UI thread.
    ''' The old file is deleted first so it is fully rewritten.
    ''' </summary>
    Private Sub SaveDMFile()
        If System.IO.File.Exists(AppPath() & "Software\MyData.csv") Then
            System.IO.File.Delete(AppPath() & "Software\MyData.csv")
        End If
        SaveMemories(AppPath() & "Software\MyData.csv")
        lblDataFilePath.Text = AppPath() & "Software\MyData.csv"

    End Sub

    ''' <summary>
    ''' Copies the fixed MyData.csv to a place the user picks. The label then points at the copy,
    ''' which btnEmail passes on.
    ''' </summary>
    Private Sub btnSaveData_Click(sender As Object, e As EventArgs) Handles btnSaveData.Click
        Dim SourceFilePath As String
        Dim DestinationFilePath As String
        If Not System.IO.File.Exists(AppPath() & "Software\MyData.csv") Then
            doBalloon("MyData.csv file does not exist, Click on Extract Data and try again.", 3)
            Exit Sub
        Else
            Dim SaveFileDialog1 As SaveFileDialog = New SaveFileDialog()

            With SaveFileDialog1
                .Filter = "csv|*.csv"
                .Title = "Save Data File"
                .InitialDirectory = AppPath() & "Software"
                SourceFilePath = AppPath() & "Software\MyData.csv"
                If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                    DestinationFilePath = .FileName.ToString
                    ' Copy the file (overwrite allowed)
                    System.IO.File.Copy(SourceFilePath, DestinationFilePath, True)
                    lblDataFilePath.Text = .FileName.ToString

                End If

            End With
            SaveFileDialog1 = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Uses legacy VB file number 100. WriteLine writes each block as a quoted string on its own
    ''' line, 256 lines in all.
    ''' </summary>
    Private Sub SaveMemories(ByVal filepath As String)

        FileOpen(100, filepath, OpenMode.Output)

        For i As Integer = 0 To 255

            WriteLine(100, DMValue(i))

        Next
        FileClose(100)


    End Sub


    ''' <summary>
    ''' Progress event from the downloader, shown through SetText because it may arrive off the UI
    ''' thread.
    ''' </summary>
    Private Sub mDownloader_ReadingProgram(counter As Integer) Handles mDownloader.ReadingProgram
        SetText(ml_string(1516, " READING PROGRAM ( Position ") & counter & ")")

    End Sub
    ''' <summary>
    ''' The fixed program file is deleted and rewritten from cProgram, then its path is shown.
    ''' </summary>
    Private Sub SaveProgramFile()

        If System.IO.File.Exists(AppPath() & "Software\MyProgram.txt") Then
            System.IO.File.Delete(AppPath() & "Software\MyProgram.txt")
        End If
        SaveProgramTC(AppPath() & "Software\MyProgram.txt")
        lblProgramFilePath.Text = AppPath() & "Software\MyProgram.txt"

    End Sub
    Private Sub btnSaveProgram_Click(sender As Object, e As EventArgs) Handles btnSaveProgram.Click
        Dim SourceFilePath As String
        Dim DestinationFilePath As String
        If Not System.IO.File.Exists(AppPath() & "Software\MyProgram.txt") Then
            doBalloon("MyProgram.txt file does not exist, Click on Extract Program and try again.", 3)
            Exit Sub
        Else
            Dim SaveFileDialog1 As SaveFileDialog = New SaveFileDialog()

            With SaveFileDialog1
                .Filter = "txt|*.txt"
                .Title = "Save Program File"
                .InitialDirectory = AppPath() & "Software"
                SourceFilePath = AppPath() & "Software\MyProgram.txt"
                If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                    DestinationFilePath = .FileName.ToString
                    ' Copy the file (overwrite allowed)
                    System.IO.File.Copy(SourceFilePath, DestinationFilePath, True)
                    lblProgramFilePath.Text = .FileName.ToString
                End If
            End With
            SaveFileDialog1 = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Invoke waits until the UI thread has finished writing the file, so the save completes before
    ''' the downloader is closed.
    ''' </summary>
    Private Sub mDownloader_ReadingProgramDone(Program As ArrayList) Handles mDownloader.ReadingProgramDone
        doBalloon(ml_string(1517, "Program Read Finished"), 4)
        cProgram = Program

        System.Threading.Thread.Sleep(100)
        Me.Invoke(RunDelSaveProgram)
        System.Threading.Thread.Sleep(100)

        CloseDownloader()

    End Sub
    ''' <summary>
    ''' Writes one line per list element. An empty list leaves an empty file and returns False, and
    ''' Finally closes the writer in both cases.
    ''' </summary>
    Private Function SaveProgramTC(ByVal filePath As String) As Boolean

        Dim sw As System.IO.StreamWriter
        sw = New System.IO.StreamWriter(filePath)
        Try
            If cProgram.Count > 0 Then
                For X As Integer = 0 To cProgram.Count - 1
                    sw.WriteLine(cProgram(X))
                Next

                Return True
            Else
                Return False
            End If
        Finally
            sw.Close()
        End Try

    End Function

    ''' <summary>
    ''' Buttons are enabled again only when a downloader existed. The 250 ms pause runs either way.
    ''' </summary>
    Private Sub CloseDownloader()
        If mDownloader IsNot Nothing Then
            mDownloader.Close()
            mDownloader = Nothing
            SetButtonStates(btnExtractData, True)
            SetButtonStates(btnExtractProgram, True)

        End If
        System.Threading.Thread.Sleep(250)

    End Sub

    ''' <summary>
    ''' Creates a new downloader on the configured port and opens it. Opening a second one without
    ''' closing the first would replace the handled reference.
    ''' </summary>
    Private Sub OpenDownloader()

        mDownloader = New PLCSoftwareX(PortNumber, True)
        mDownloader.Open()
        SetButtonStates(btnExtractData, False)
        SetButtonStates(btnExtractProgram, False)

    End Sub

    Private Sub btnExtractData_Click(sender As Object, e As EventArgs) Handles btnExtractData.Click
        OpenCP1HPort()
        System.Threading.Thread.Sleep(200)
        StartReadDM()

    End Sub

    ''' <summary>
    ''' DoEvents lets the queued button-state changes take effect before ReadProgram starts. The
    ''' result comes back through the ReadingProgramDone event.
    ''' </summary>
    Private Sub btnExtractProgram_Click(sender As Object, e As EventArgs) Handles btnExtractProgram.Click

        OpenDownloader()
        Application.DoEvents()
        System.Threading.Thread.Sleep(100)
        mDownloader.ReadProgram()


    End Sub

    ''' <summary>
    ''' Does nothing only when both labels still show "Path". Otherwise both labels go to SendEmail,
    ''' and one of them may still be the placeholder.
    ''' </summary>
    Private Sub btnEmail_Click(sender As Object, e As EventArgs) Handles btnEmail.Click

        If lblDataFilePath.Text = "Path" And lblProgramFilePath.Text = "Path" Then
            Exit Sub
        Else
            Dim SE As New SendEmail(lblDataFilePath.Text, lblProgramFilePath.Text)

            SE.ShowDialog()
        End If

    End Sub

End Class

' Windows form that pulls data memory and the program from a PLC through the configured port and
' saves each as XML under the application's Software folder. Data extraction goes through mPLC:
' each ReadDone adds one message to cMemmory, and each AfterReadDone either requests the next
' 20-word DM block or, once 300 entries exist, closes the port and runs SaveDMFile on the form
' thread. Program extraction goes through mDownloader, whose ReadingProgramDone saves the program
' and then closes the downloader. The two path labels hold either a saved file path or the
' placeholder text "Path", which the email button checks.
Imports System.Threading
Imports System.IO
Public Class CPM2A_C200_Extract

    Public Delegate Sub SetTextCallback(ByVal [text] As String)
    Private WithEvents mPLC As PLCX

    ''' <summary>
    ''' DM start address, as a number, of the block last requested; it steps by 20 on each read.
    ''' </summary>
    Private messageCnt As Integer = 0
    Private ds As New DataSet
    Dim PortNumber As Integer = My.Settings.Comm
    ''' <summary>
    ''' Holds one entry per ReadDone message; AfterReadDone treats 300 entries as the end of the
    ''' read, and SaveMemories turns them into rows.
    ''' </summary>
    Dim cMemmory As New ArrayList
    Dim cProgram As New ArrayList

    Private WithEvents mDownloader As PLCSoftwareX

    Private dsDM As New DataSet
    Private WithEvents mTimeOut As Timers.Timer = New Timers.Timer
    Private TooLong As Boolean = False
    Private WriteProg As Integer '1= Yes 0 = No
    Private WriteDM As Integer '1= Yes 0 = No
    Private AN As String
    Private a As String
    Private b As String
    Private C As String = ""
    Private C1 As String = ""
    Private Abort As Integer
    Private dsPG As New DataSet
    Private WriteDMIndex As Integer = 0

    Private Delegate Sub delSaveDM()
    Private Delegate Sub delSaveProgram()

    ''' <summary>
    ''' These are run through Me.Invoke so the file writes and label updates happen on the form's
    ''' thread.
    ''' </summary>
    Private RunDelSaveProgram As New delSaveProgram(AddressOf SaveProgramFile)
    Private RunDelSaveDM As New delSaveDM(AddressOf SaveDMFile)

    ''' <summary>
    ''' Packs the control and the flag into the argument array that common.SetButtonState takes, and
    ''' runs it through Me.Invoke, which waits until the form thread has applied it.
    ''' </summary>
    Private Sub SetButtonStates(ByVal C As Control, ByVal Enable As Boolean)
        Dim at(1) As Object
        at(0) = C
        at(1) = Enable
        Me.Invoke(common.SetButtonState, at)
    End Sub


    Private Sub CPM2A_C200_Extract_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        CloseDownloader()
        ClosePLC()
    End Sub

    Private Sub CPM2A_C200_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not Directory.Exists(common.AppPath & "Software") Then
            Directory.CreateDirectory(common.AppPath & "Software")
        End If

        ' A label text of "Path" marks that no file exists yet; btnEmail_Click tests for that
        ' exact text.
        If File.Exists(common.AppPath & "Software\MyData.xml") Then
            lblDataFilePath.Text = common.AppPath & "Software\MyData.xml"
        Else
            lblDataFilePath.Text = "Path"
        End If

        If File.Exists(common.AppPath & "Software\MyProgram.xml") Then
            lblProgramFilePath.Text = common.AppPath & "Software\MyProgram.xml"
        Else
            lblProgramFilePath.Text = "Path"
        End If

        lblDataInfo.Text = "When EXTRACT DATA is done the Data file will be saved in the data path below." & vbCr & vbCr & "If you wish to save it to another location you can Click on Save Data."
        lblProgramInfo.Text = "When EXTRACT PROGRAM is done the Program file will be saved in the program path below." & vbCr & vbCr & "If you wish to save it to another location you can Click on Save Program."


    End Sub

    Private Sub SetText(ByVal [text] As String)
        ' InvokeRequired compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If Me.txtBlockCounter.InvokeRequired Then
            ' Re-enters SetText on the form's thread, where InvokeRequired is false and the text
            ' is assigned.
            Dim d As New SetTextCallback(AddressOf SetText)
            Me.Invoke(d, New Object() {[text]})

        Else
            Me.txtBlockCounter.Text = [text]
        End If
    End Sub



#Region "PLC MODE FUNCTIONS "


    Friend Sub LoadPLC()
        mPLC = Nothing
        ' A fresh PLCX replaces any earlier one each time extraction starts.
        mPLC = New PLCX(PortNumber, 4000)
        Try
            mPLC.Open()
            ' Buttons are disabled only when Open succeeds; on failure they stay enabled and the
            ' caller sees IsPortOpen as false.
            SetButtonStates(btnExtractData, False)
            SetButtonStates(btnExtractProgram, False)
        Catch ex As Exception
            MsgBox("Connection Failed, Check Settings and Try Again")
        End Try
    End Sub

    Private Sub ClosePLC()
        If Not mPLC Is Nothing Then
            If mPLC.IsPortOpen Then

                ' Buttons come back and mPLC is cleared only if Close and Dispose succeed; any
                ' exception is swallowed and the object is kept.
                Try
                    mPLC.Close()
                    mPLC.Dispose()
                    mPLC = Nothing
                    SetButtonStates(btnExtractData, True)
                    SetButtonStates(btnExtractProgram, True)
                Catch ex As Exception

                End Try

            End If
            ' The 250 ms pause runs whenever an mPLC object exists, even if its port was already
            ' closed.
            Thread.Sleep(250)
        End If
    End Sub


    ''' <summary>
    ''' Starts the DM read chain at address 0000 with an empty buffer; mPLC must already be open
    ''' here.
    ''' </summary>
    Private Sub btnReadDM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        messageCnt = 0
        cMemmory.Clear()
        mPLC.Read(PLCX.MemoryType.DM, "0000", 20)

    End Sub


    Private Sub mPLC_AfterReadDone(ByVal type As PLCX.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone
        If cMemmory.Count = 300 Then
            common.doBalloon(MLString.ml_string(1513, "Data Memory Read Finished"), 4)
            ' The port is closed before the save, since the save only reads cMemmory.
            ClosePLC()
            Me.Invoke(RunDelSaveDM)

        Else

            ' Addresses are sent as four digits: 20 becomes "0020", 340 becomes "0340", and 1000
            ' or more is sent unchanged. A one-digit value cannot occur, since the count is at
            ' least 20 here.
            messageCnt += 20
            Dim paddedString As String = messageCnt.ToString
            Select Case paddedString.Length
                Case 2
                    paddedString = "00" & messageCnt
                Case 3
                    paddedString = "0" & messageCnt
            End Select
            SetText(MLString.ml_string(1518, " READING MEMORIES ( DM ") & messageCnt & ")")
            mPLC.Read(PLCX.MemoryType.DM, paddedString, 20)

        End If
    End Sub

    Private Sub mPLC_ReadDone(ByVal type As PLCX.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal valuesBCD() As Integer, ByVal stringValue As String) Handles mPLC.ReadDone
        cMemmory.Add(message)
    End Sub


    ''' <summary>
    ''' Rebuilds the "Data" table and writes it: one blank leading row, one row per cMemmory entry
    ''' in the Values column, then one blank trailing row, so 3 entries give 5 rows. Blank rows
    ''' leave Values unset. Returns False and writes nothing when cMemmory is empty.
    ''' </summary>
    Function SaveMemories(ByVal filePath As String) As Boolean
        ' The old table is removed first because adding a second table named "Data" to the same
        ' DataSet would throw.
        If ds.Tables.Count > 0 Then ds.Tables.Remove("Data")

        ds.Tables.Add("Data")
        Dim dt As DataTable = ds.Tables(0)

        dt.Columns.Add("Values", GetType(String))
        dt.Columns.Add("Values1", GetType(String))
        dt.Columns.Add("Values2", GetType(String))
        dt.Columns.Add("Values3", GetType(String))

        If cMemmory.Count > 0 Then

            ' The loop runs Count+1 times; index 0 is the leading blank row, so entry i-1 lands in
            ' row i.
            For i As Integer = 0 To cMemmory.Count
                If i = 0 Then
                    Dim dr1 As DataRow = ds.Tables(0).NewRow

                    dr1.Item("Values1") = ""
                    dr1.Item("Values2") = ""
                    dr1.Item("Values3") = ""
                    ds.Tables(0).Rows.Add(dr1)

                Else
                    Dim dr As DataRow = ds.Tables(0).NewRow
                    dr.Item("Values") = cMemmory(i - 1)

                    dr.Item("Values1") = ""
                    dr.Item("Values2") = ""
                    dr.Item("Values3") = ""
                    ds.Tables(0).Rows.Add(dr)
                End If

            Next
            Dim drEnd As DataRow = ds.Tables(0).NewRow
            drEnd.Item("Values1") = ""
            drEnd.Item("Values2") = ""
            drEnd.Item("Values3") = ""
            ds.Tables(0).Rows.Add(drEnd)
            ds.WriteXml(filePath)
            Return True
        Else
            Return False
        End If

    End Function
#End Region

#Region "PLC SOFTWARE FUNCTIONS"
    ''' <summary>
    ''' Does nothing when no downloader is open, so it can run from the close handler and from the
    ''' completion events alike.
    ''' </summary>
    Private Sub CloseDownloader()
        If Not mDownloader Is Nothing Then
            mDownloader.Close()
            mDownloader = Nothing
            SetButtonStates(btnExtractData, True)
            SetButtonStates(btnExtractProgram, True)
        End If
    End Sub

    Private Sub OpenDownloader()
        mDownloader = New PLCSoftwareX(PortNumber, False)
        mDownloader.Open()

        SetButtonStates(btnExtractData, False)
        SetButtonStates(btnExtractProgram, False)
    End Sub

    Private Sub mDownloader_ReadingProgram(ByVal counter As Integer) Handles mDownloader.ReadingProgram
        SetText(" READING PROGRAM ( Position " & counter & ")")
    End Sub

    ''' <summary>
    ''' Me.Invoke waits for SaveProgramFile to finish, which matters because that method calls
    ''' mDownloader and CloseDownloader then sets mDownloader to Nothing.
    ''' </summary>
    Private Sub mDownloader_ReadingProgramDone(ByVal Program As System.Collections.ArrayList) Handles mDownloader.ReadingProgramDone
        common.doBalloon("Program Read Finished", 4)
        cProgram = Program
        Thread.Sleep(100)
        Me.Invoke(RunDelSaveProgram)
        Thread.Sleep(100)

        CloseDownloader()

    End Sub

    Private Sub SaveProgramFile()
        ' The old file is deleted before the downloader writes the new one at the same path.
        If File.Exists(common.AppPath & "Software\MyProgram.xml") Then File.Delete(common.AppPath & "Software\MyProgram.xml")
        mDownloader.SaveProgramCPM2A_C200(common.AppPath & "Software\MyProgram.xml")
        lblProgramFilePath.Text = common.AppPath & "Software\MyProgram.xml"
    End Sub


    Private Sub btnSaveProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveProgram.Click
        ' Copies only the default file; afterwards the label points to the copy, which
        ' btnEmail_Click passes on.
        If Not File.Exists(common.AppPath & "Software\MyProgram.xml") Then
            common.doBalloon("MyProgram.xml file does not exist, Click on Extract Program and try again.", 3)
            Exit Sub
        End If
        Dim saveFileDialog1 As New SaveFileDialog()

        With saveFileDialog1
            .Filter = "XML|*.xml"
            .Title = "Save Program File"
            .InitialDirectory = common.AppPath & "Software"
        End With
        Dim FileName As String = common.AppPath & "Software\MyProgram.xml"
        If (saveFileDialog1.ShowDialog() = DialogResult.OK) Then
            File.Copy(FileName, saveFileDialog1.FileName, True)
            lblProgramFilePath.Text = saveFileDialog1.FileName
        End If
    End Sub

    Private Sub SaveDMFile()
        If File.Exists(common.AppPath & "Software\MyData.xml") Then File.Delete(common.AppPath & "Software\MyData.xml")
        SaveMemories(common.AppPath & "Software\MyData.xml")
        lblDataFilePath.Text = common.AppPath & "Software\MyData.xml"
    End Sub

    Private Sub btnSaveData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveData.Click
        If Not File.Exists(common.AppPath & "Software\MyData.xml") Then
            common.doBalloon("MyData.xml file does not exist, Click on Extract Data and try again.", 3)
            Exit Sub
        End If
        Dim saveFileDialog1 As New SaveFileDialog()

        With saveFileDialog1
            .Filter = "XML|*.xml"
            .Title = "Save Data File"
            .InitialDirectory = common.AppPath & "Software"
        End With
        Dim FileName As String = common.AppPath & "Software\MyData.xml"
        If (saveFileDialog1.ShowDialog() = DialogResult.OK) Then
            File.Copy(FileName, saveFileDialog1.FileName, True)
            lblDataFilePath.Text = saveFileDialog1.FileName
        End If
    End Sub

    Private Sub mDownloader_WritingProgram(ByVal counter As Integer) Handles mDownloader.WritingProgram
        txtBlockCounter.Text = MLString.ml_string(1519, " WRITING PROGRAM ( Position ") & counter & ")"
    End Sub

    Private Sub mDownloader_WritingProgramDone() Handles mDownloader.WritingProgramDone
        MessageBox.Show(MLString.ml_string(1520, "Program Written to the PLC"), "PLC Extractor", MessageBoxButtons.OK, MessageBoxIcon.Warning)

    End Sub

    ''' <summary>
    ''' Closes the downloader opened by btnWriteData_Click once the memory write has finished.
    ''' </summary>
    Private Sub mDownloader_WritingMemoriesDone() Handles mDownloader.WritingMemoriesDone
        CloseDownloader()
    End Sub

    Private Sub btnWriteProgram_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        mDownloader.WriteProgram()
    End Sub


    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CloseDownloader()
        ClosePLC()


    End Sub
#End Region


    Private Sub btnExtractData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExtractData.Click
        LoadPLC()
        ' LoadPLC already reports a failed Open; this check only keeps the read chain from
        ' starting.
        If Not mPLC.IsPortOpen Then Exit Sub
        Thread.Sleep(500)
        ' Resets the address counter and the buffer, then requests the first block at DM 0000;
        ' every later block is requested from mPLC_AfterReadDone.
        messageCnt = 0
        cMemmory.Clear()
        mPLC.Read(PLCX.MemoryType.DM, "0000", 20)
    End Sub

    Private Sub btnExtractProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExtractProgram.Click
        OpenDownloader()
        ' DoEvents lets the form process pending messages, including the button changes, before
        ' the short pause and the read request.
        System.Windows.Forms.Application.DoEvents()
        Thread.Sleep(100)
        mDownloader.ReadProgram()
    End Sub

    Private Sub btnEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmail.Click

        ' Stops only when both labels still show the placeholder; if just one file exists, the
        ' other label's "Path" text is passed along as well.
        If lblDataFilePath.Text = "Path" And lblProgramFilePath.Text = "Path" Then Exit Sub

        Dim frmSendEmail As New SendEmail(lblDataFilePath.Text, lblProgramFilePath.Text)
        frmSendEmail.ShowDialog()

    End Sub


    Private Sub btnWriteData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteData.Click
        OpenDownloader()
        System.Windows.Forms.Application.DoEvents()
        Thread.Sleep(100)
        ' Loads memory values from S3008.xml in the Software folder. On failure the downloader is
        ' closed at once; otherwise WritingMemoriesDone closes it after WriteMemories.
        If Not mDownloader.LoadMemoriesCPM2A_C200(common.AppPath & "Software\S3008.xml") Then CloseDownloader() : Exit Sub

        Thread.Sleep(500)

        mDownloader.WriteMemories()
    End Sub

End Class

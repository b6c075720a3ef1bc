Imports System.Text
Imports OpenNETCF.IO.Serial

''' <summary>
''' Reads and writes the PLC's user program and writes its data memory back, for the PLC extractors,
''' over the same serial Port as PLCX. New(port, False), CPM2A/C200: Host Link C-mode at 9600, program
''' read RP, program write WP (in PROGRAM mode, set with SC) and data memory write WD. New(port, True),
''' CP1H/CP1L, which have no RP: the program is read with FINS PROGRAM AREA READ (0306) in Host Link FA
''' frames at 115200, the way CP1H_Extract reads data memory. Replies arrive on the port's thread, and
''' the events are raised there.
''' </summary>
Public Class PLCSoftwareX
    Implements IDisposable

    Private WithEvents mPort As Port
    Private mCP1H As Boolean
    Private mAction As CurrentAction = CurrentAction.None
    ''' <summary>Text received after the last CR.</summary>
    Private mReply As String = ""
    ''' <summary>The program as read: the data of one reply frame an item, hex text.</summary>
    Private mProgram As New ArrayList
    ''' <summary>Data memory to write: start DM and its words (4 hex digits each).</summary>
    Private mMemories As New List(Of KeyValuePair(Of Integer, String))
    ''' <summary>The frame or memory block being written; for a FINS read, the next program word.</summary>
    Private mIndex As Integer

    Private Enum CurrentAction
        None
        ReadingProgram
        ProgramMode
        WritingProgram
        MonitorMode
        WritingMemories
    End Enum

    Public Event ReadingProgram(ByVal counter As Integer)
    Public Event ReadingProgramDone(ByVal Program As ArrayList)
    Public Event WritingProgram(ByVal counter As Integer)
    Public Event WritingProgramDone()
    Public Event WritingMemoriesDone()

    Public Sub New(ByVal portNumber As Integer, ByVal CP1H As Boolean)
        mCP1H = CP1H
        mPort = New Port("\\.\COM" & portNumber, New HandshakeNone)
        mPort.Settings.BaudRate = If(CP1H, CType(115200, BaudRates), BaudRates.CBR_9600)
        mPort.Settings.Parity = Parity.even
        mPort.Settings.ByteSize = 7
        mPort.Settings.StopBits = StopBits.two
    End Sub

    ''' <summary>False when the port cannot be opened; a read or write then only shows a balloon.</summary>
    Public Function Open() As Boolean
        Try
            Return mPort.Open
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function Close() As Boolean
        mAction = CurrentAction.None
        Return mPort.Close
    End Function

    ''' <summary>
    ''' Reads the whole program: ReadingProgram reports each frame received, ReadingProgramDone the
    ''' program. The C-mode reply comes in frames ended by CR alone until the last ("*" CR); a CR
    ''' sent back asks for the next one. FINS reads 128 bytes a request until the reply's count has
    ''' its last-data bit (bit 15).
    ''' </summary>
    Public Sub ReadProgram()
        mProgram.Clear()
        mIndex = 0
        mAction = CurrentAction.ReadingProgram
        If mCP1H Then
            SendFinsRead()
        Else
            Send("@00RP", True)
        End If
    End Sub

    ''' <summary>
    ''' Writes the program read last back in C-mode, one WP frame for each frame read: the PLC is put
    ''' in PROGRAM mode first and back in MONITOR mode after. WritingProgram reports each frame,
    ''' WritingProgramDone the end.
    ''' </summary>
    Public Sub WriteProgram()
        If mProgram.Count = 0 Then
            common.doBalloon("No program has been read.", 3)
            Exit Sub
        End If
        mIndex = 0
        mAction = CurrentAction.ProgramMode
        Send("@00SC00", True)
    End Sub

    ''' <summary>Writes the data memory LoadMemoriesCPM2A_C200 loaded, a WD frame a block; WritingMemoriesDone reports the end.</summary>
    Public Sub WriteMemories()
        If mMemories.Count = 0 Then Exit Sub
        mIndex = 0
        mAction = CurrentAction.WritingMemories
        SendMemoryBlock()
    End Sub

    ''' <summary>
    ''' Loads data memory as CPM2A_C200_Extract saves it: a "Values" column of DM read replies
    ''' ("@00RD00" and the words), in order from DM 0000; other rows are skipped.
    ''' </summary>
    Public Function LoadMemoriesCPM2A_C200(ByVal filePath As String) As Boolean
        mMemories.Clear()
        If Not IO.File.Exists(filePath) Then
            common.doBalloon(filePath & " does not exist.", 3)
            Return False
        End If
        Dim ds As New DataSet
        ds.ReadXml(filePath)
        If ds.Tables.Count = 0 OrElse Not ds.Tables(0).Columns.Contains("Values") Then Return False
        Dim start As Integer = 0
        For Each row As DataRow In ds.Tables(0).Rows
            Dim reply As String = row("Values").ToString
            Dim star As Integer = reply.IndexOf("*")
            If reply.StartsWith("@00RD00") AndAlso star > 9 Then
                mMemories.Add(New KeyValuePair(Of Integer, String)(start, reply.Substring(7, star - 9)))
                start += (star - 9) \ 4
            End If
        Next
        Return mMemories.Count > 0
    End Function

    ''' <summary>Saves the program read as XML: a "Program" table, one row ("Values") a frame.</summary>
    Public Function SaveProgramCPM2A_C200(ByVal filePath As String) As Boolean
        If mProgram.Count = 0 Then Return False
        Dim ds As New DataSet
        Dim dt As DataTable = ds.Tables.Add("Program")
        dt.Columns.Add("Values", GetType(String))
        For Each frame As String In mProgram
            dt.Rows.Add(frame)
        Next
        ds.WriteXml(filePath)
        Return True
    End Function

    ''' <summary>Sends text with its FCS, then "*" CR when it is the last frame of a command, else CR.</summary>
    Private Sub Send(ByVal text As String, ByVal last As Boolean)
        If Not mPort.IsOpen Then
            mAction = CurrentAction.None
            common.doBalloon(ml_string(1490, "Connection Failed, Check Settings and Try Again"), 3)
            Exit Sub
        End If
        mPort.Output = Encoding.ASCII.GetBytes(text & Fcs(text) & If(last, "*", "") & vbCr)
    End Sub

    ''' <summary>FINS 0306 through FA: program FFFF, from byte mIndex, 128 bytes.</summary>
    Private Sub SendFinsRead()
        Send("@00FA0800002000000000000000306FFFF" & mIndex.ToString("X8") & "0080", True)
    End Sub

    Private Sub SendProgramFrame()
        Send(If(mIndex = 0, "@00WP", "") & CStr(mProgram(mIndex)), mIndex = mProgram.Count - 1)
        RaiseEvent WritingProgram(mIndex + 1)
    End Sub

    Private Sub SendMemoryBlock()
        Send("@00WD" & mMemories(mIndex).Key.ToString("0000") & mMemories(mIndex).Value, True)
    End Sub

    ''' <summary>The frame check sequence: every character XORed, as two hex digits.</summary>
    Private Shared Function Fcs(ByVal text As String) As String
        Dim x As Integer = 0
        For Each c As Char In text
            x = x Xor AscW(c)
        Next
        Return (x And &HFF).ToString("X2")
    End Function

    Private Sub mPort_DataReceived() Handles mPort.DataReceived
        mReply &= Encoding.ASCII.GetString(mPort.Input)
        Dim cr As Integer = mReply.IndexOf(vbCr)
        Do While cr >= 0
            Dim frame As String = mReply.Substring(0, cr)
            mReply = mReply.Substring(cr + 1)
            ProcessFrame(frame)
            cr = mReply.IndexOf(vbCr)
        Loop
    End Sub

    ''' <summary>
    ''' One frame received (without its CR): checks its FCS and end code and takes the next step. Any
    ''' fault ends the job with a balloon showing the frame.
    ''' </summary>
    Private Sub ProcessFrame(ByVal frame As String)
        If mAction = CurrentAction.None Then Exit Sub
        Dim last As Boolean = frame.EndsWith("*")
        Dim body As String = frame.Substring(0, frame.Length - If(last, 1, 0))
        If body <> "" Then
            If body.Length < 2 OrElse Fcs(body.Substring(0, body.Length - 2)) <> body.Substring(body.Length - 2) Then
                Fail(frame)
                Exit Sub
            End If
            body = body.Substring(0, body.Length - 2)
        End If
        Select Case mAction
            Case CurrentAction.ReadingProgram
                If mCP1H Then
                    If Not Accepted(body, "FA") OrElse body.Length < 51 OrElse body.Substring(31, 4) <> "0000" Then Fail(frame) : Exit Sub
                    Dim count As Integer = Convert.ToInt32(body.Substring(47, 4), 16)
                    mProgram.Add(body.Substring(51))
                    mIndex += count And &H7FFF
                    last = (count And &H8000) <> 0 OrElse (count And &H7FFF) = 0
                ElseIf mProgram.Count = 0 Then
                    If Not Accepted(body, "RP") Then Fail(frame) : Exit Sub
                    mProgram.Add(body.Substring(7))
                Else
                    mProgram.Add(body)
                End If
                RaiseEvent ReadingProgram(mProgram.Count)
                If last Then
                    mAction = CurrentAction.None
                    RaiseEvent ReadingProgramDone(mProgram)
                ElseIf mCP1H Then
                    SendFinsRead()
                Else
                    mPort.Output = Encoding.ASCII.GetBytes(vbCr)
                End If
            Case CurrentAction.ProgramMode
                If Not Accepted(body, "SC") Then Fail(frame) : Exit Sub
                mAction = CurrentAction.WritingProgram
                SendProgramFrame()
            Case CurrentAction.WritingProgram
                If frame = "" AndAlso mIndex < mProgram.Count - 1 Then
                    mIndex += 1
                    SendProgramFrame()
                ElseIf Accepted(body, "WP") Then
                    mAction = CurrentAction.MonitorMode
                    Send("@00SC02", True)
                Else
                    Fail(frame)
                End If
            Case CurrentAction.MonitorMode
                If Not Accepted(body, "SC") Then Fail(frame) : Exit Sub
                mAction = CurrentAction.None
                RaiseEvent WritingProgramDone()
            Case CurrentAction.WritingMemories
                If Not Accepted(body, "WD") Then Fail(frame) : Exit Sub
                mIndex += 1
                If mIndex < mMemories.Count Then
                    SendMemoryBlock()
                Else
                    mAction = CurrentAction.None
                    common.doBalloon(ml_string(1502, "Data Write Complete"), 5)
                    RaiseEvent WritingMemoriesDone()
                End If
        End Select
    End Sub

    ''' <summary>True for a reply to header with end code 00 (normal completion).</summary>
    Private Shared Function Accepted(ByVal body As String, ByVal header As String) As Boolean
        Return body.Length >= 7 AndAlso body.Substring(3, 2) = header AndAlso body.Substring(5, 2) = "00"
    End Function

    Private Sub Fail(ByVal frame As String)
        mAction = CurrentAction.None
        common.doBalloon("The PLC did not accept the command: " & frame, 5)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If mPort IsNot Nothing Then
            mPort.Dispose()
            mPort = Nothing
        End If
    End Sub

End Class

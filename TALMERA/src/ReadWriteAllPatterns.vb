' Copies all 30 pattern slots between an Omron PLC and one XML file over a FINS Host Link serial
' link. Reading is an event-driven chain: ReadPatterns requests a slot's first data-memory block,
' mOmron_DataReceived stores each reply in that slot's column of the shared "Data" table, and
' AfterReadDone requests the next block. After the pattern-name block the file is saved and
' GotPattern moves on to the next slot. Writing follows the same block order through
' WritePatterns, AfterWriteDone and PatternsSent, taking values back out of the table by row. Both
' directions share mSlot, mRow and the per-slot block addresses, so a read and a write must not
' overlap, and the table's row order must match the block order.
Imports OmronDriver131

Public Class ReadWriteAllPatterns

    ''' <summary>
    ''' Created once by InitializeDriver and disposed when the form closes; WithEvents lets
    ''' mOmron_DataReceived drive the read chain.
    ''' </summary>
    Private WithEvents mOmron As Omron.FINSHostLinkCom
    ''' <summary>
    ''' Holds one "Data" table with columns Slot1 to Slot30 and one row per PLC word, in block
    ''' order. A full pattern is 190 rows (60+30+30+30+20+20) when every reply holds the requested
    ''' count.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' Slot being read or written, 1 to 30; it picks both the table column and the block addresses.
    ''' </summary>
    Dim mSlot As Integer = 1
    Private Sub InitializeDriver()

        ' Guarded so the serial settings are applied only on first creation; the port number comes
        ' from application settings.
        If IsNothing(mOmron) Then
            mOmron = New Omron.FINSHostLinkCom

            mOmron.BaudRate = 115200
            mOmron.DataBits = 7
            mOmron.Parity = System.IO.Ports.Parity.Even
            mOmron.StopBits = System.IO.Ports.StopBits.Two

            mOmron.PortName = "COM" & My.Settings.Comm
            mOmron.TreatDataAsHex = True
            mOmron.AsyncMode = True
        End If

    End Sub

    ''' <summary>
    ''' Starting DM addresses of the six blocks for the current slot. These defaults are slot 1's,
    ''' and ReadPatterns and WritePatterns recalculate them.
    ''' </summary>
    Dim Two2Two As Integer = 2700
    Dim Distance As Integer = 4700
    Dim Loads As Integer = 5750
    Dim Speed As Integer = 6800
    Dim Sys As Integer = 1940
    Dim PatternName As Integer = 15000
    Dim Two2TwoDM As Integer = 2700
    Dim DistanceDM As Integer = 4700
    Dim SpeedDM As Integer = 6800
    Dim SysDM As Integer = 1940

    Private Sub ReadWriteAllPatterns_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        mOmron.Dispose()
        mOmron = Nothing
    End Sub

    Private Sub ReadWriteAllPatterns_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The driver and the table must exist before either button can start a read or write.
        InitializeDriver()
        MakeTable()
        HelpText()
    End Sub

    Private Sub HelpText()
        lblHelp.Text = "This screen is used to Read all Patterns to a single file. This is useful when upgrading to a newer PLC program. " & vbCr &
            vbCr &
            "Read: Read Patterns to a file and Save with a meaningful name." & vbCr &
            "Write: Open Saved file and write." & vbCr &
            vbCr &
            "The grid is displayed with data only to show you that you have data opened to write."
    End Sub
    ''' <summary>
    ''' These private events chain the steps: each handler issues the next PLC request or advances
    ''' the slot, so the sequence continues without a loop.
    ''' </summary>
    Private Event AfterReadDone(ByVal Initial As String)
    Private Event AfterWriteDone(ByVal Initial As String)
    Private Event PatternsWriteDone()
    Private Event GotPattern(ByVal PatternNumber As Integer, ByVal File As String)
    Private Event PatternsSent(ByVal PatternNumber As Integer)
    Private Sub ReadPatterns(ByVal Slot As Integer)

        mSlot = Slot

        ' mRow restarts at 0 because slots after the first fill existing rows from the top of
        ' their column.
        mRow = 0
        ' Each block has a fixed stride per slot: 60 words for the first, 30 for the next three
        ' and 20 for the last two. Slot 3 gives D2820, D4760, D5810, D6860, D1980 and D15040.
        Two2Two = 2700 + ((mSlot - 1) * 60)     '&H0A8C
        Distance = 4700 + ((mSlot - 1) * 30)    '&H125C
        Loads = 5750 + ((mSlot - 1) * 30)       '&H1676
        Speed = 6800 + ((mSlot - 1) * 30)       '&H1A90
        Sys = 1940 + ((mSlot - 1) * 20)         '&H0794
        PatternName = 15000 + ((mSlot - 1) * 20)

        ' Only the first block is requested here; the rest follow from AfterReadDone once each
        ' reply has been stored.
        mOmron.ReadAny("D" & Two2Two.ToString, 60)
    End Sub
    ''' <summary>
    ''' Next table row to fill or send. It runs across all six blocks, so the blocks end at rows 60,
    ''' 90, 120, 150, 170 and 190.
    ''' </summary>
    Dim mRow As Integer = 0
    Private Sub WritePatterns(ByVal Slot As Integer)
        mRow = 0
        mSlot = Slot

        Two2Two = 2700 + ((mSlot - 1) * 60)     '&H0A8C
        Distance = 4700 + ((mSlot - 1) * 30)    '&H125C
        Loads = 5750 + ((mSlot - 1) * 30)       '&H1676
        Speed = 6800 + ((mSlot - 1) * 30)       '&H1A90
        Sys = 1940 + ((mSlot - 1) * 20)         '&H0794
        PatternName = 15000 + ((mSlot - 1) * 20)

        '2 to 2
        Dim vals(59) As String
        ' Rows 0-59 of this slot's column feed the first block; a table with fewer rows throws
        ' here on the row index.
        For e = 0 To 59
            vals(e) = ds.Tables("Data").Rows(mRow).Item("Slot" & mSlot.ToString)
            mRow += 1
        Next
        Dim Addr As Omron.OmronPlcAddress
        Addr = New Omron.OmronPlcAddress("D" & Two2Two.ToString, vals.Length)
        mOmron.WriteData(Addr, vals)
        ' Passing the block's address lets AfterWriteDone tell which block was just written.
        RaiseEvent AfterWriteDone(Two2Two.ToString)

    End Sub

    ''' <summary>
    ''' Each case matches the block just written, sends the next block from where mRow stopped, and
    ''' raises the event again with the new address. The next write is issued as soon as WriteData
    ''' returns, without waiting for any driver event.
    ''' </summary>
    Private Sub ReadWriteAllPatterns_AfterWriteDone(Initial As String) Handles Me.AfterWriteDone

        Select Case CDbl(Initial)
            Case Two2Two
                Dim vals(29) As String
                For e = 0 To 29
                    vals(e) = ds.Tables("Data").Rows(mRow).Item("Slot" & mSlot.ToString)
                    mRow += 1
                Next
                Dim Addr As Omron.OmronPlcAddress
                Addr = New Omron.OmronPlcAddress("D" & Distance.ToString, vals.Length)
                mOmron.WriteData(Addr, vals)
                RaiseEvent AfterWriteDone(Distance.ToString)
            Case Distance
                Dim vals(29) As String
                For e = 0 To 29
                    vals(e) = ds.Tables("Data").Rows(mRow).Item("Slot" & mSlot.ToString)
                    mRow += 1
                Next
                Dim Addr As Omron.OmronPlcAddress
                Addr = New Omron.OmronPlcAddress("D" & Loads.ToString, vals.Length)
                mOmron.WriteData(Addr, vals)
                RaiseEvent AfterWriteDone(Loads.ToString)
            Case Loads
                Dim vals(29) As String
                For e = 0 To 29
                    vals(e) = ds.Tables("Data").Rows(mRow).Item("Slot" & mSlot.ToString)
                    mRow += 1
                Next
                Dim Addr As Omron.OmronPlcAddress
                Addr = New Omron.OmronPlcAddress("D" & Speed.ToString, vals.Length)
                mOmron.WriteData(Addr, vals)
                RaiseEvent AfterWriteDone(Speed.ToString)
            Case Speed
                Dim vals(19) As String
                For e = 0 To 19
                    vals(e) = ds.Tables("Data").Rows(mRow).Item("Slot" & mSlot.ToString)
                    mRow += 1
                Next
                Dim Addr As Omron.OmronPlcAddress
                Addr = New Omron.OmronPlcAddress("D" & Sys.ToString, vals.Length)
                mOmron.WriteData(Addr, vals)
                RaiseEvent AfterWriteDone(Sys.ToString)
            Case Sys
                Dim vals(19) As String
                For e = 0 To 19
                    vals(e) = ds.Tables("Data").Rows(mRow).Item("Slot" & mSlot.ToString)
                    mRow += 1
                Next
                Dim Addr As Omron.OmronPlcAddress
                Addr = New Omron.OmronPlcAddress("D" & PatternName.ToString, vals.Length)
                mOmron.WriteData(Addr, vals)
                RaiseEvent AfterWriteDone(PatternName.ToString)
            ' All six blocks of this slot have been sent, so PatternsSent takes over to advance
            ' the slot.
            Case PatternName

                RaiseEvent PatternsSent(mSlot)

        End Select
    End Sub
    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
        If DoQuestionBalloon("Read Pattern All Patterns and Save to a single file?") <> vbNo Then
            ' Clearing is required because slot 1 appends rows while later slots overwrite from
            ' row 0. Leftover rows would misalign the columns.
            ds.Tables("Data").Rows.Clear()
            ReadPatterns(1)
        End If
    End Sub
    ''' <summary>
    ''' Builds the empty schema once at load; btnOpen replaces it with whatever the opened file
    ''' contains.
    ''' </summary>
    Private Sub MakeTable()
        Dim i As Integer = 1
        Dim dt = ds.Tables.Add("Data")

        For e = 0 To 29
            dt.Columns.Add("Slot" & i.ToString)
            i += 1
        Next

        dt = Nothing
    End Sub

    Private Sub mOmron_DataReceived(sender As Object, e As OmronDriver131.Common.PlcComEventArgs) Handles mOmron.DataReceived
        ' Strips the leading "D" so the address can be compared as a number, e.g. "D2760" gives
        ' 2760 for slot 2's first block.
        Dim DM As String = e.PlcAddress.Remove(0, 1)

        Select Case CDbl(DM)

            ' The first block is matched as a range and the others as single addresses. Slot 1
            ' adds a new row per word, building the rows that later slots fill by index through
            ' mRow.
            Case Two2Two To Two2Two + 60
                For Ctr = 0 To e.Values.Count - 1
                    If mSlot = 1 Then
                        Dim row = ds.Tables("Data").NewRow()
                        row("Slot" & mSlot.ToString) = e.Values(Ctr)
                        ds.Tables("Data").Rows.Add(row)
                    Else
                        ds.Tables("Data").Rows(mRow).Item("Slot" & mSlot.ToString) = e.Values(Ctr)
                        mRow += 1
                    End If
                Next
            Case Distance To Distance
                For Ctr = 0 To e.Values.Count - 1
                    If mSlot = 1 Then
                        Dim row = ds.Tables("Data").NewRow()
                        row("Slot" & mSlot.ToString) = e.Values(Ctr)
                        ds.Tables("Data").Rows.Add(row)
                    Else
                        ds.Tables("Data").Rows(mRow).Item("Slot" & mSlot.ToString) = e.Values(Ctr)
                        mRow += 1
                    End If
                Next
            Case Loads To Loads

                For Ctr = 0 To e.Values.Count - 1
                    If mSlot = 1 Then
                        Dim row = ds.Tables("Data").NewRow()
                        row("Slot" & mSlot.ToString) = e.Values(Ctr)
                        ds.Tables("Data").Rows.Add(row)
                    Else
                        ds.Tables("Data").Rows(mRow).Item("Slot" & mSlot.ToString) = e.Values(Ctr)
                        mRow += 1
                    End If
                Next

            Case Speed To Speed
                For Ctr = 0 To e.Values.Count - 1
                    If mSlot = 1 Then
                        Dim row = ds.Tables("Data").NewRow()
                        row("Slot" & mSlot.ToString) = e.Values(Ctr)
                        ds.Tables("Data").Rows.Add(row)
                    Else
                        ds.Tables("Data").Rows(mRow).Item("Slot" & mSlot.ToString) = e.Values(Ctr)
                        mRow += 1
                    End If
                Next
            Case Sys To Sys
                For Ctr = 0 To e.Values.Count - 1
                    If mSlot = 1 Then
                        Dim row = ds.Tables("Data").NewRow()
                        row("Slot" & mSlot.ToString) = e.Values(Ctr)
                        ds.Tables("Data").Rows.Add(row)
                    Else
                        ds.Tables("Data").Rows(mRow).Item("Slot" & mSlot.ToString) = e.Values(Ctr)
                        mRow += 1
                    End If
                Next
            Case PatternName To PatternName
                For Ctr = 0 To e.Values.Count - 1
                    If mSlot = 1 Then
                        Dim row = ds.Tables("Data").NewRow()
                        row("Slot" & mSlot.ToString) = e.Values(Ctr)
                        ds.Tables("Data").Rows.Add(row)
                    Else
                        ds.Tables("Data").Rows(mRow).Item("Slot" & mSlot.ToString) = e.Values(Ctr)
                        mRow += 1
                    End If
                Next
                ' The whole dataset is rewritten after every slot, so this file always holds every
                ' slot read so far.
                ds.WriteXml(AppPath() & "AllPatterns.pat")
                RaiseEvent GotPattern(mSlot, AppPath() & "AllPatterns.pat")
        End Select

        ' After a pattern-name block this raise issues nothing. AfterReadDone has no pattern-name
        ' case, and that address lies above every other block's range for slots 1 to 30.
        RaiseEvent AfterReadDone(DM)
    End Sub
    ''' <summary>
    ''' Requests the block after the one just stored. The word counts must match the strides in
    ''' ReadPatterns and the row counts in WritePatterns.
    ''' </summary>
    Private Sub ReadWriteAllPatterns_AfterReadDone(Initial As String) Handles Me.AfterReadDone

        Select Case CDbl(Initial)
            Case Two2Two To Two2Two + 60

                mOmron.ReadAny("D" & Distance.ToString, 30)
            Case Distance To Distance

                mOmron.ReadAny("D" & Loads.ToString, 30)
            Case Loads To Loads

                mOmron.ReadAny("D" & Speed.ToString, 30)

            Case Speed To Speed

                mOmron.ReadAny("D" & Sys.ToString, 20)
            Case Sys To Sys

                mOmron.ReadAny("D" & PatternName.ToString, 20)
        End Select
    End Sub

    Private Sub ReadWriteAllPatterns_GotPattern(PatternNumber As Integer, File As String) Handles Me.GotPattern
        ' Me.Invoke runs the UI work on the form's thread, whatever thread raised the event.
        Me.Invoke(Sub() lblPatNum.Text = "Reading " & PatternNumber.ToString)

        ' Slot 30 is the last: the handler shows the table, sizes its columns and offers a named
        ' save. Any other slot starts the read of the next one.
        If PatternNumber = 30 Then
            Me.Invoke(Sub()
                          grd.Sheets(0).DataSource = ds.Tables("Data")
                      End Sub)
            Me.Invoke(Sub()
                          SetColWidth()
                      End Sub)
            Me.Invoke(Sub()
                          SaveFile()
                      End Sub)
        Else
            PatternNumber += 1
            ReadPatterns(PatternNumber)
        End If
    End Sub

    Private Sub ReadWriteAllPatterns_PatternsSent(PatternNumber As Integer) Handles Me.PatternsSent
        Me.Invoke(Sub() lblPatNum.Text = "Writing " & PatternNumber.ToString)
        Application.DoEvents()
        ' After slot 30 the handler only reports. Between slots it pauses 500 ms and then starts
        ' the next slot's write.
        If PatternNumber = 30 Then
            doBalloon(30 & " Patterns Written back  to PLC", 3)
        Else
            Threading.Thread.Sleep(500)
            PatternNumber += 1
            WritePatterns(PatternNumber)
        End If
    End Sub
    Private Sub ReadWriteAllPatterns_PatternsWriteDone() Handles Me.PatternsWriteDone

    End Sub
    Private Sub SaveFile()
        Dim dlg As New SaveFileDialog
        dlg.Filter = "Pattern Files (*.pat)|*.pat|All Files|*.*"
        dlg.DefaultExt = "pat"
        dlg.FileName = "AllPatterns"
        dlg.AddExtension = True
        Dim res As DialogResult = dlg.ShowDialog()
        ' If the dialog is cancelled, only the automatic copy written after each slot remains; the
        ' Write button is enabled either way.
        If dlg.FileName <> "" And res = vbOK Then
            ds.WriteXml(dlg.FileName)
        End If
        btnWrite.Enabled = True
    End Sub
    Private Sub btnOpen_Click(sender As Object, e As EventArgs) Handles btnOpen.Click
        Dim dlg As New OpenFileDialog
        dlg.Filter = "Pattern Files (*.pat)|*.pat"
        dlg.RestoreDirectory = True
        If dlg.ShowDialog() = vbOK Then
            ' Clearing the tables lets ReadXml load the file's own schema, so the grid shows
            ' exactly the columns stored in the file.
            ds.Clear()
            ds.Tables.Clear()
            ds.ReadXml(dlg.FileName)
            grd.Sheets(0).DataSource = ds.Tables("Data")
            SetColWidth()
            btnWrite.Enabled = True
        End If

    End Sub
    Private Sub SetColWidth()
        ' Sets widths for the 30 slot columns that MakeTable creates.
        For p = 0 To 29
            grd.ActiveSheet.Columns(p).Width = 50
        Next
    End Sub

    Private Sub btnWrite_Click(sender As Object, e As EventArgs) Handles btnWrite.Click
        If DoQuestionBalloon("Write All Patterns from saved file to PLC?") <> vbNo Then
            ' An empty first cell is taken to mean no data is loaded. Otherwise the write starts
            ' at slot 1 and chains through slot 30.
            If grd.Sheets(0).GetText(0, 0) = "" Then
                doBalloon("Must Open or Read Pattern before writing", 3)
                Exit Sub
            Else
                WritePatterns(1)
            End If
        End If
    End Sub

End Class

' Lets the user edit a grid of controller settings, read them and a second grid of monitored
' values from a PLC, send them back, print them or load defaults. Grid rows come from two XML
' files: one hidden column holds each row's memory address, and another holds a resource id that
' becomes the label text on load. Reads and writes are chained one address at a time. Each
' completion event issues the next request, with DMIndex as the shared cursor and BarIndex driving
' the progress bar. PLC event handlers reach controls only through Invoke, and a finished run
' re-enables buttons and hides the bar.
Imports System.Math
Imports NineRays.Win.Widgets

Public Class SSPXSMB

    Private Delegate Sub delSetGridValuesAfterRead()
    Private Delegate Sub delSetGridMonitoredValuesAfterRead()
    Private Delegate Sub delLevelBar(ByVal value As Integer, ByVal State As Boolean)

    ''' <summary>
    ''' Created by LoadPLC; its completion and error events drive the read and write chains below.
    ''' </summary>
    Private WithEvents mPLC As PLC
    Private PortNumber As Integer = My.Settings.Comm
    Private mCheckMachine As Boolean
    Private mPassword As Boolean
    Private mCurrentMemory As Integer
    Private mRead As Boolean
    Private mMachine As MachineAndModel
    Private ds As New DataSet
    ''' <summary>
    ''' Holds one value per settings row. Its length, not the grid's row count, bounds the read,
    ''' send and copy loops, so grd must have at least 13 rows.
    ''' </summary>
    Private GridValue(12) As String
    ''' <summary>
    ''' Address for each settings row, copied from grid column 1; btnRead_Click and btnSend_Click
    ''' re-dimension it before each run.
    ''' </summary>
    Private DMValue(13) As String
    ''' <summary>
    ''' Same role as GridValue for the 14 monitored rows, whose addresses are held in DMValueMon.
    ''' </summary>
    Private GridValueMon(13) As String
    Private DMValueMon(13) As String
    ''' <summary>
    ''' Row last entered in grd; cboValue_SelectedIndexChanged writes the chosen value back to this
    ''' row.
    ''' </summary>
    Private r As Integer
    ''' <summary>
    ''' Cursor shared by the read and write chains: it names the entry whose request is outstanding
    ''' or next to be issued.
    ''' </summary>
    Private DMIndex As Integer = 0
    ''' <summary>
    ''' Delegate instances are kept so the PLC event handlers can pass them to Control.Invoke and
    ''' update the grids and bar on the UI thread.
    ''' </summary>
    Dim SetGridValuesAfterReadSub As New delSetGridValuesAfterRead(AddressOf SetGridValuesAfterRead)
    Dim SetGridMonitoredValuesAfterReadSub As New delSetGridMonitoredValuesAfterRead(AddressOf SetGridMonitoredValuesAfterRead)
    Private BarIndex As Integer = 0
    Dim SetLevelBar As New delLevelBar(AddressOf IndexLevelBar)

    ''' <summary>
    ''' Shows the bar at the given value, or hides it. Hiding also resets both the bar and BarIndex
    ''' to 0, ready for the next run.
    ''' </summary>
    Private Sub IndexLevelBar(ByVal value As Integer, ByVal State As Boolean)
        LevelBar1.Value = value
        LevelBar1.Visible = State

        If State = False Then
            LevelBar1.Value = 0
            BarIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' The port comes from settings. If Open throws, the user is told and Read is disabled, so no
    ''' read chain starts on a closed link.
    ''' </summary>
    Friend Sub LoadPLC()

        mPLC = Nothing

        mPLC = New PLC(PortNumber, 4000)
        Try
            mPLC.Open()
        Catch ex As Exception
            doBalloon(ml_string(1490, "Connection Failed, Check Settings and Try Again"), 5)
            btnRead.Enabled = False
        End Try
    End Sub
    ''' <summary>
    ''' Any exception during shutdown, including mPLC being Nothing, is swallowed so the form always
    ''' closes.
    ''' </summary>
    Private Sub SSPXSMB_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            mPLC.Close()
            mPLC.Dispose()
            mPLC = Nothing
        Catch ex As Exception

        End Try
        System.Threading.Thread.Sleep(250)
    End Sub
    ''' <summary>
    ''' Clears the value buffers, binds both grids, localizes their labels, opens the PLC and sizes
    ''' the progress bar.
    ''' </summary>
    Private Sub SSPXSMB_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        mMachine = My.Settings.MT
        For i = 0 To 12
            GridValue(i) = ""
        Next

        For i = 0 To 13
            GridValueMon(i) = ""

        Next
        Dim dsSSPXSMB As New DataSet
        ' Columns are used by position everywhere: 0 label, 1 address, 2 resource id, 3 value, so
        ' the XML tables must keep that order.
        dsSSPXSMB.ReadXml(AppPath() & "dsSSPXSMB.xml")
        grd.DataSource = Nothing
        grd.DataSource = dsSSPXSMB.Tables(0)
        grd.Columns(0).Width = 200
        grd.Columns(1).Visible = False
        grd.Columns(2).Visible = False
        grd.Columns(3).Width = 50

        Dim dsSSMONPXSMB As New DataSet
        dsSSMONPXSMB.ReadXml(AppPath() & "dsSSMONPXSMB.xml")
        grdMonitored.DataSource = Nothing
        grdMonitored.DataSource = dsSSMONPXSMB.Tables(0)
        grdMonitored.Columns(0).Width = 200
        grdMonitored.Columns(1).Visible = False
        grdMonitored.Columns(2).Visible = False
        grdMonitored.Columns(3).Width = 50

        mCheckMachine = False
        mPassword = False
        mRead = False
        Try
            ' Each row's resource id in column 2 is looked up and written into column 0. The grid
            ' is bound to this table, so the localized text shows directly.
            For i = 0 To dsSSPXSMB.Tables(0).Rows.Count - 1
                Dim value = MLString.ml_resource(dsSSPXSMB.Tables(0).Rows(i).Item(2))
                dsSSPXSMB.Tables(0).Rows(i).Item(0) = value
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


        Try
            For i = 0 To dsSSMONPXSMB.Tables(0).Rows.Count - 1
                Dim value2 = MLString.ml_resource(dsSSMONPXSMB.Tables(0).Rows(i).Item(2))
                dsSSMONPXSMB.Tables(0).Rows(i).Item(0) = value2
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        LoadPLC()

        ' A read walks both grids, so the bar's range covers both row counts; btnSend_Click
        ' narrows it to grd alone.
        LevelBar1.Maximum = grd.Rows.Count + grdMonitored.Rows.Count

    End Sub
    ''' <summary>
    ''' Marshals the enable change through Invoke, since it is called from PLC event handlers.
    ''' </summary>
    Private Sub SetButtonStates(ByVal C As Control, ByVal Enable As Boolean)
        Dim param(1) As Object
        param(0) = C
        param(1) = Enable
        Me.Invoke(SetButtonState, param)
    End Sub
    ''' <summary>
    ''' Each completed write issues the next one, so a send runs as a chain. A WriteError stops it,
    ''' because no further write is issued.
    ''' </summary>
    Private Sub mPLC_AfterWriteDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone

        Dim param(1) As Object
        Dim value(0) As Integer
        ' When the write for address "0022" completes, row 12 is sent as well. Its "No"/"Yes" text
        ' becomes 0 or 2000 and goes to HR "0099". Any other text sends 0. DMIndex is advanced
        ' here so the normal DM write skips one index. The handler then returns, and the HR write's
        ' own completion issues the next DM write.
        Select Case Initial
            Case "0022"
                Dim BSValue(0) As Integer
                Dim BSLevel As String = grd.Item(3, 12).Value
                If BSLevel = "No" Then
                    BSValue(0) = 0
                End If
                If BSLevel = "Yes" Then
                    BSValue(0) = 2000
                End If
                DMIndex += 1
                System.Threading.Thread.Sleep(50)
                mPLC.Write(PLC.MemoryType.HR, "0099", BSValue)
                Exit Sub
        End Select
        Dim len, lenMon As Integer
        len = GridValue.GetLength(0) - 1
        console.writeline(DMIndex & "  " & len)
        ' Example: after row 12's write completes, DMIndex is 13, which is above len 12. The chain
        ' ends with the completion balloon, Send is re-enabled and the bar is hidden.
        If DMIndex > len Then
            doBalloon(ml_resource(1474), 4)
            SetButtonStates(btnSend, True)
            BarIndex = 0
            param(0) = BarIndex
            param(1) = False
            LevelBar1.Invoke(SetLevelBar, param)
        Else
            ' The string is converted to Integer on assignment, so a non-numeric cell throws here.
            value(0) = GridValue(DMIndex)
            mPLC.Write(PLC.MemoryType.DM, DMValue(DMIndex), value)
            DMIndex += 1
            BarIndex += 1
            param(0) = BarIndex
            param(1) = True
            LevelBar1.Invoke(SetLevelBar, param)
        End If
        

    End Sub

    ''' <summary>
    ''' Issues the next read after each completion, choosing the next address by which case the
    ''' finished address matches. An address matching no case ends the chain with no further read.
    ''' </summary>
    Private Sub mPLC_AfterReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone
        Dim len, lenmon As Integer

        Select Case Initial

            ' Cases are tested in order and the first match wins. Entry 11 is therefore caught
            ' here, and entry 12 is read from HR memory rather than DM.
            Case DMValue(11)
                DMIndex += 1
                mPLC.Read(PLC.MemoryType.HR, DMValue(DMIndex), 1)
            Case DMValue(DMIndex)
                DMIndex += 1
                len = GridValue.GetLength(0) - 1
                ' Example: after entry 12 completes, DMIndex becomes 13, above len 12. Both grids
                ' are then filled from the buffers and the buttons are re-enabled.
                If DMIndex > len Then
                    doBalloon(ml_resource(841), 4)
                    mRead = True
                    SetButtonStates(btnSend, True)
                    SetButtonStates(btnPrint, True)
                    SetButtonStates(btnRead, True)
                    grdMonitored.Invoke(SetGridMonitoredValuesAfterReadSub)
                    grd.Invoke(SetGridValuesAfterReadSub)
                    BarIndex = 0
                    Dim param(1) As Object
                    param(0) = BarIndex
                    param(1) = False
                    LevelBar1.Invoke(SetLevelBar, param)
                Else
                    mPLC.Read(PLC.MemoryType.DM, DMValue(DMIndex), 1)
                End If
            ' Example: after monitored entry 13, DMIndex becomes 14, above lenmon 13. It wraps to
            ' 0 and the chain moves on to the settings addresses, starting at DMValue(0).
            Case DMValueMon(DMIndex)
                DMIndex += 1
                lenmon = GridValueMon.GetLength(0) - 1
                If DMIndex > lenmon Then
                    DMIndex = 0
                    mPLC.Read(PLC.MemoryType.DM, DMValue(DMIndex), 1)
                Else
                    mPLC.Read(PLC.MemoryType.DM, DMValueMon(DMIndex), 1)

                End If

        End Select

    End Sub
    ''' <summary>
    ''' Stores the first returned word in the buffer slot DMIndex points to, then advances the bar.
    ''' AfterReadDone then moves the cursor.
    ''' </summary>
    Private Sub mPLC_ReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal valuesBCD() As Integer, ByVal stringValue As String) Handles mPLC.ReadDone
        Select Case Initial
            Case DMValue(12)
                ' Entry 12 is mapped back from 0/2000 to "No"/"Yes". Any other value leaves the
                ' previous text in place.
                If values(0) = 0 Then
                    GridValue(12) = "No"
                End If
                If values(0) = 2000 Then
                    GridValue(12) = "Yes"
                End If
            Case DMValue(DMIndex)
                GridValue(DMIndex) = values(0)
            Case DMValueMon(DMIndex)
                GridValueMon(DMIndex) = values(0)
        End Select
        BarIndex += 1
            Dim param(1) As Object
            param(0) = BarIndex
            param(1) = True
            LevelBar1.Invoke(SetLevelBar, param)

    End Sub
    ''' <summary>
    ''' Only Read is re-enabled. The chain stops because AfterReadDone is not raised for the failed
    ''' address.
    ''' </summary>
    Private Sub mPLC_ReadError(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.ReadError
        doBalloon(ml_string(1472, "Read Timed Out"), 3)
        SetButtonStates(btnRead, True)


    End Sub
    Private Sub mPLC_WriteError(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.WriteError
        doBalloon(ml_string(1473, "Write Timed Out"), 3)
        SetButtonStates(btnSend, True)
    End Sub
    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
        btnRead.Enabled = False
        cboValue.Enabled = True
        ' ReDim gives 14 slots, but only 0 to 12 are filled from the grid.
        ReDim DMValue(13)
        DMIndex = 0
        For i = 0 To GridValue.GetLength(0) - 1
            DMValue(i) = grd.Item(1, i).Value
        Next
        For i = 0 To GridValueMon.GetLength(0) - 1
            DMValueMon(i) = grdMonitored.Item(1, i).Value
        Next
        ' This first HR read starts the chain. It continues only if "0025" matches one of the
        ' cases in mPLC_AfterReadDone.
        mPLC.Read(PLC.MemoryType.HR, "0025", 1)

    End Sub
    Private Sub btnSend_Click(sender As Object, e As EventArgs) Handles btnSend.Click
        btnSend.Enabled = False

        ' The bar counts only settings rows during a send.
        LevelBar1.Maximum = grd.Rows.Count

        ReDim DMValue(12)
        For i = 0 To GridValue.GetLength(0) - 1
            GridValue(i) = grd.Item(3, i).Value
            DMValue(i) = grd.Item(1, i).Value
        Next
        Dim value(0) As Integer
        ' Row 0 is written to a fixed address, and DMIndex starts at 1 so the chain in
        ' mPLC_AfterWriteDone continues with row 1.
        value(0) = grd.Item(3, 0).Value
        DMIndex = 1
        mPLC.Write(PLC.MemoryType.DM, "0072", value)
    End Sub
    ''' <summary>
    ''' Runs on the UI thread through grd.Invoke once a read has finished, copying the buffer into
    ''' the value column.
    ''' </summary>
    Private Sub SetGridValuesAfterRead()
        For i = 0 To GridValue.GetLength(0) - 1

            grd.Item(3, i).Value = GridValue(i)
        Next
    End Sub
    Private Sub SetGridMonitoredValuesAfterRead()
        For i = 0 To GridValueMon.GetLength(0) - 1

            grdMonitored.Item(3, i).Value = GridValueMon(i)

        Next
    End Sub
    ''' <summary>
    ''' Overwrites a text file in the application folder with one "label = value" line per settings
    ''' row, then opens it with the shell's default handler.
    ''' </summary>
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click

        Dim prnSSPXS As String
        prnSSPXS = "PhoenixSModelBSettings.txt"
        Dim sw As New System.IO.StreamWriter(AppPath() & prnSSPXS)

        For i = 0 To grd.Rows.Count - 1

            sw.WriteLine(grd.Item(0, i).Value & " = " & grd.Item(3, i).Value)

        Next
        sw.Close()


        System.Diagnostics.Process.Start(AppPath() & prnSSPXS)
    End Sub
    ''' <summary>
    ''' Assigns one line of the defaults file to each row in order. If the file has fewer lines,
    ''' ReadLine returns Nothing for the rest. Send and Print are enabled only if reading finishes
    ''' without an exception.
    ''' </summary>
    Private Sub btnDisplayDefaultSettings_Click(sender As Object, e As EventArgs) Handles btnDisplayDefaultSettings.Click
        'Phoenix
        cboValue.Enabled = True
        Try
            Dim sr As New System.IO.StreamReader(AppPath() & "DefaultPXSMBSettings.txt")

            For i = 0 To grd.Rows.Count - 1
                grd.Item(3, i).Value = sr.ReadLine
            Next


            sr.Close()
            btnSend.Enabled = True
            btnPrint.Enabled = True
        Catch ex As Exception
            doBalloon(ml_string(1676, "Cannot find Default File"), 3)

        End Try


    End Sub

    ''' <summary>
    ''' Fills cboValue with the allowed values for the entered row, then shows the row's current
    ''' value. Rows past 12 match no case and keep the previous list.
    ''' </summary>
    Private Sub grd_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles grd.RowEnter
        r = e.RowIndex
        lblProperty.Text = ml_string(1677, "Select Value for: ") & grd.Item(0, r).Value
        Select Case r
            Case 0
                '1~25
                cboValue.Items.Clear()
                cboValue.Visible = True
                Dim x As Integer
                For x = 1 To 25
                    cboValue.Items.Add(x)
                Next
            Case 1
                '30~144
                cboValue.Items.Clear()
                cboValue.Visible = True
                Dim x As Integer
                For x = 30 To 144
                    cboValue.Items.Add(x)
                Next
            Case 2
                '1~680
                cboValue.Items.Clear()
                cboValue.Visible = True
                Dim x As Integer
                For x = 1 To 680
                    cboValue.Items.Add(x)
                Next
            Case 3
                '0~99
                cboValue.Items.Clear()
                cboValue.Visible = True
                Dim x As Integer
                For x = 0 To 99
                    cboValue.Items.Add(x)
                Next
            Case 4
                '1~30
                cboValue.Items.Clear()
                cboValue.Visible = True
                Dim x As Integer
                For x = 1 To 30

                    cboValue.Items.Add(x)
                Next
            Case 5
                '1~12
                cboValue.Items.Clear()
                cboValue.Visible = True
                Dim x As Integer
                For x = 1 To 12
                    cboValue.Items.Add(x)
                Next

            Case 6
                '0~20
                cboValue.Items.Clear()
                cboValue.Visible = True
                Dim x As Integer
                For x = 0 To 20
                    cboValue.Items.Add(x)
                Next

            Case 7
                '0~25
                cboValue.Items.Clear()
                cboValue.Visible = True
                Dim x As Integer
                For x = 0 To 25
                    cboValue.Items.Add(x)
                Next

            Case 8
                '12~84
                cboValue.Items.Clear()
                cboValue.Visible = True
                Dim x As Integer
                For x = 12 To 84
                    cboValue.Items.Add(x)
                Next


            Case 9
                '7~25
                cboValue.Items.Clear()
                cboValue.Visible = True
                Dim x As Integer
                For x = 7 To 25
                    cboValue.Items.Add(x)
                Next

            Case 10
                '7~25
                cboValue.Items.Clear()
                cboValue.Visible = True
                Dim x As Integer
                For x = 7 To 25
                    cboValue.Items.Add(x)
                Next

            Case 11
                '200~600
                cboValue.Items.Clear()
                cboValue.Visible = True
                Dim x As Integer
                For x = 200 To 600
                    cboValue.Items.Add(x)
                Next

            Case 12
                '0/2000 -- NO/YES
                cboValue.Items.Clear()
                cboValue.Visible = True

                cboValue.Items.Add("No")
                cboValue.Items.Add("Yes")

        End Select
        ' Shows the cell's current value in the combo box.
        cboValue.Text = grd.Item(3, r).Value


    End Sub

    ''' <summary>
    ''' Writes the choice to both the grid cell and GridValue. btnSend_Click recopies from the grid
    ''' anyway, so the grid is what gets sent.
    ''' </summary>
    Private Sub cboValue_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboValue.SelectedIndexChanged
        grd.Item(3, r).Value = cboValue.Text
        GridValue(r) = cboValue.Text
    End Sub
End Class

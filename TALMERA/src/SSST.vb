' Lets an operator view, edit, read back and send a table of fourteen PLC settings, and read a
' second table of monitored values. Both grids are loaded from XML files in which column 1 holds a
' DM address and column 3 holds the value. Read and Send copy those columns into parallel arrays
' and start a chain of single-word PLC calls. Each PLC completion event issues the next call, with
' DMIndex as the shared cursor, and the chain ends once the index passes 13. Those events change
' the form through Invoke and the delegate fields.
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.IO.Ports
Imports System.Data
Imports System.Data.SqlClient
Imports System.Xml

Public Class SSST

#Region "properties & Variables"
    ''' <summary>
    ''' Declared WithEvents so that the Handles clauses below receive its completion and error
    ''' events; LoadPLC replaces the instance.
    ''' </summary>
    Private WithEvents mPLC As PLC
    Dim PortNumber As Integer = CInt(My.Settings.Comm)
    Private mCheckMachine As Boolean
    Private mPassword As Boolean
    Private mCurrentMemory As Integer
    Private mRead As Boolean
    Private mMachine As MachineAndModel
    Private ds As New DataSet
    ''' <summary>
    ''' GridValue and DMValue are parallel: slot i holds the value and DM address of settings row i.
    ''' The bound of 13 gives 14 slots, so each grid needs at least 14 rows for the copy loops.
    ''' </summary>
    Private GridValue(13) As String
    Private DMValue(13) As String
    ''' <summary>
    ''' The same pairing, for the monitored grid.
    ''' </summary>
    Private GridValueMon(13) As String
    Private DMValueMon(13) As String
    ''' <summary>
    ''' Row last entered in grd; cboValue writes its choice back to this row.
    ''' </summary>
    Private r As Integer
    ''' <summary>
    ''' Cursor shared by the read and write chains; each completion event advances it.
    ''' </summary>
    Private DMIndex As Integer = 0
    Private Delegate Sub delSetGridValuesAfterRead()
    ''' <summary>
    ''' Delegate instances passed to Invoke, which runs the grid and bar updates on the thread that
    ''' owns those controls.
    ''' </summary>
    Private SetGridValuesAfterReadSub As New delSetGridValuesAfterRead(AddressOf SetGridValuesAfterRead)
    Private Delegate Sub delSetGridMonitoredValuesAfterRead()
    Private SetGridMonitoredValuesAfterReadSub As New delSetGridMonitoredValuesAfterRead(AddressOf SetGridMonitoredValuesAfterRead)
    ''' <summary>
    ''' Progress count shown on LevelBar1 during a read or send.
    ''' </summary>
    Private BarIndex As Integer = 0
    Private Delegate Sub delLevelBar(ByVal value As Integer, ByVal State As Boolean)
    Private SetLevelBar As New delLevelBar(AddressOf IndexLevelBar)
#End Region

    ''' <summary>
    ''' In a single-line If, every statement after Then is conditional, so hiding the bar also
    ''' resets its value and BarIndex to 0 for the next run.
    ''' </summary>
    Private Sub IndexLevelBar(ByVal value As Integer, ByVal State As Boolean)
        LevelBar1.Value = value
        LevelBar1.Visible = State
        If State = False Then LevelBar1.Value = 0 : BarIndex = 0
    End Sub

    ''' <summary>
    ''' Builds a new PLC on the port from settings and opens it. If Open throws, a balloon is shown
    ''' and Read is disabled, but mPLC stays assigned.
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

    Private Sub SSST_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Errors are ignored so the form still closes when mPLC is Nothing or already closed.
        Try
            mPLC.Close()
            mPLC.Dispose()
            mPLC = Nothing
        Catch ex As Exception

        End Try
        Threading.Thread.Sleep(250)
    End Sub

    Private Sub SSST_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim i As Integer
        'get the machine type and model
        mMachine = CType(My.Settings.MT, MachineAndModel)  'Load current machine data


        ' This local ds hides the ds field, so the field is not filled here.
        Dim ds As DataSet
        For i = 0 To 13
            GridValue(i) = ""
            GridValueMon(i) = ""
        Next
        ds = New DataSet()
        ' Column 0 is the label, 1 the DM address, 2 a resource id and 3 the value; the address
        ' and id columns are hidden below.
        ds.ReadXml(AppPath() + "dsSSST.xml")

        grd.DataSource = Nothing
        grd.DataSource = ds.Tables(0)
        grd.Columns(0).Width = 200
        grd.Columns(1).Visible = False
        grd.Columns(2).Visible = False
        grd.Columns(3).Width = 50

        Dim dsMonitor As DataSet
        dsMonitor = New DataSet()
        dsMonitor.ReadXml(AppPath() + "dsSSMONST.xml")

        grdMonitored.DataSource = Nothing
        grdMonitored.DataSource = dsMonitor.Tables(0)
        grdMonitored.Columns(0).Width = 200
        grdMonitored.Columns(1).Visible = False
        grdMonitored.Columns(2).Visible = False
        grdMonitored.Columns(3).Width = 50

        mCheckMachine = False
        mPassword = False
        mRead = False
        Try
            Dim r As Integer
            ' Replaces each label with the translated text for the resource id in column 2; the
            ' grid shows the change because it is bound to this table. An exception stops
            ' translation of the remaining rows.
            For r = 0 To ds.Tables(0).Rows.Count - 1
                Dim MLStr As String = ml_resource(ds.Tables(0).Rows(r).Item(2))

                ds.Tables(0).Rows(r).Item(0) = MLStr
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Try
            Dim r As Integer
            For r = 0 To dsMonitor.Tables(0).Rows.Count - 1
                Dim MLStr As String = ml_resource(dsMonitor.Tables(0).Rows(r).Item(2))

                dsMonitor.Tables(0).Rows(r).Item(0) = MLStr
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        LoadPLC()
        ' A full read visits every row of both grids, so the bar's maximum is their combined
        ' count.
        LevelBar1.Maximum = grd.Rows.Count + grdMonitored.Rows.Count

    End Sub

#Region "Grind Delegates"

    ''' <summary>
    ''' Packs the control and flag into an argument array and runs SetButtonState through Me.Invoke,
    ''' so the PLC event handlers can change buttons.
    ''' </summary>
    Private Sub SetButtonStates(ByVal C As Control, ByVal Enable As Boolean)
        Dim args(1) As Object
        args(0) = C
        args(1) = Enable
        Me.Invoke(SetButtonState, args)
    End Sub

#End Region

#Region "PLC"

    ''' <summary>
    ''' Each finished write starts the next one. btnSend writes row 0 to 0072 and sets DMIndex to 1,
    ''' so the 0072 branch writes row 1 to DMValue(1), and later completions take the Else branch
    ''' for rows 2 to 13. After row 13 is written, DMIndex is 14, which is above 13, so the next
    ''' completion ends the chain, making 14 writes in all.
    ''' </summary>
    Private Sub mPLC_AfterWriteDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone
        Dim myArgs(0) As Integer
        Dim args(1) As Object
        Select Case Initial
            Case "0072"
                myArgs(0) = CInt(GridValue(DMIndex))
                Dim dm As String = DMValue(DMIndex)

                mPLC.Write(PLC.MemoryType.DM, dm, myArgs)
                DMIndex += 1
            Case Else
                If DMIndex > GridValue.GetLength(0) - 1 Then
                    doBalloon(ml_resource(1474), 4)
                    SetButtonStates(btnSend, True)
                    BarIndex = 0
                    args(0) = BarIndex : args(1) = False
                    LevelBar1.Invoke(SetLevelBar, args)
                    Exit Sub
                Else
                    myArgs(0) = CInt(GridValue(DMIndex))
                    Dim dm As String = DMValue(DMIndex)

                    mPLC.Write(PLC.MemoryType.DM, dm, myArgs)
                    DMIndex += 1
                End If
        End Select
        ' Reached only after a new write has been issued; the finishing path exits before this
        ' point.
        BarIndex += 1
        args(0) = BarIndex : args(1) = True
        LevelBar1.Invoke(SetLevelBar, args)
    End Sub

    ''' <summary>
    ''' Drives the read chain by comparing the completed address with the current entry of each
    ''' list. The DMValue case is tested first, so if both lists hold the same address at the
    ''' current index, the settings branch runs. A completion that matches neither list does
    ''' nothing, and no further read is issued.
    ''' </summary>
    Private Sub mPLC_AfterReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone
        Select Case Initial
            Case DMValue(DMIndex)
                DMIndex += 1
                ' After the 14th settings read, DMIndex is 14 and the read is complete: the stored
                ' values are copied into both grids and the buttons are re-enabled.
                If DMIndex > GridValue.GetLength(0) - 1 Then
                    doBalloon(ml_resource(841), 4)
                    mRead = True
                    SetButtonStates(btnSend, True)
                    SetButtonStates(btnPrint, True)
                    SetButtonStates(btnRead, True)
                    grdMonitored.Invoke(SetGridMonitoredValuesAfterReadSub)
                    grd.Invoke(SetGridValuesAfterReadSub)
                    BarIndex = 0
                    Dim args(1) As Object
                    args(0) = BarIndex : args(1) = False
                    LevelBar1.Invoke(SetLevelBar, args)
                    Exit Sub
                End If
                mPLC.Read(PLC.MemoryType.DM, DMValue(DMIndex), 1)
                Exit Sub
            ' The monitored list is walked first. Once past its last slot, DMIndex resets to 0 and
            ' the settings list starts at DMValue(0).
            Case DMValueMon(DMIndex)
                DMIndex += 1
                If DMIndex > GridValueMon.GetLength(0) - 1 Then 'end of test starts plc read
                    DMIndex = 0
                    mPLC.Read(PLC.MemoryType.DM, DMValue(DMIndex), 1)
                Else
                    mPLC.Read(PLC.MemoryType.DM, DMValueMon(DMIndex), 1)
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Stores the first returned word at the current DMIndex. It lands in the right slot only if
    ''' this event comes before AfterReadDone advances the index for the same address.
    ''' </summary>
    Private Sub mPLC_ReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal valuesBCD() As Integer, ByVal stringValue As String) Handles mPLC.ReadDone
        Select Case Initial
            Case DMValue(DMIndex)
                GridValue(DMIndex) = values(0)
            Case DMValueMon(DMIndex)
                GridValueMon(DMIndex) = values(0)
        End Select
        BarIndex += 1
        Dim args(1) As Object
        args(0) = BarIndex : args(1) = True
        LevelBar1.Invoke(SetLevelBar, args)
    End Sub

    ''' <summary>
    ''' Ends a read on timeout by re-enabling Read and hiding the bar. DMIndex stays where it
    ''' stopped; the next Read resets it to 0.
    ''' </summary>
    Private Sub mPLC_ReadError(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.ReadError
        doBalloon(ml_string(1472, "Read Timed Out"), 3)
        SetButtonStates(btnRead, True)
        Dim args(1) As Object
        args(0) = 0 : args(1) = False
        LevelBar1.Invoke(SetLevelBar, args)
    End Sub

    ''' <summary>
    ''' Ends a send on timeout. The next Send recopies the grid and restarts from row 0.
    ''' </summary>
    Private Sub mPLC_WriteError(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.WriteError
        doBalloon(ml_string(1473, "Write Timed Out"), 3)
        SetButtonStates(btnSend, True)
        Dim args(1) As Object
        args(0) = 0 : args(1) = False
        LevelBar1.Invoke(SetLevelBar, args)
    End Sub

#End Region

#Region "Read Write Buttons"

    ''' <summary>
    ''' Takes the DM addresses from column 1 of both grids and starts with a one-word HR read of
    ''' 0025. The chain then continues in AfterReadDone, which acts only on completions whose
    ''' address matches the current list entry.
    ''' </summary>
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim i As Integer
        btnRead.Enabled = False
        cboValue.Enabled = True
        DMIndex = 0
        For i = 0 To GridValue.GetLength(0) - 1
            DMValue(i) = grd.Item(1, i).Value
        Next
        For i = 0 To GridValueMon.GetLength(0) - 1
            DMValueMon(i) = grdMonitored.Item(1, i).Value
        Next

        mPLC.Read(PLC.MemoryType.HR, "0025", 1)

    End Sub

    ''' <summary>
    ''' Copies the values and addresses of the first 14 rows, then sends row 0 straight to DM 0072.
    ''' DMIndex starts at 1 because row 0 is already written. The bar's maximum here is the settings
    ''' row count only.
    ''' </summary>
    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        btnSend.Enabled = False
        LevelBar1.Maximum = grd.Rows.Count
        Dim i As Integer
        For i = 0 To GridValue.GetLength(0) - 1
            GridValue(i) = grd.Item(3, i).Value
            DMValue(i) = grd.Item(1, i).Value
        Next
        Dim myArgs(0) As Integer
        ' CInt throws if the cell text is not numeric.
        myArgs(0) = CInt(grd.Item(3, 0).Value)
        DMIndex = 1
        mPLC.Write(PLC.MemoryType.DM, "0072", myArgs)

    End Sub

    ''' <summary>
    ''' Run through grd.Invoke at the end of a read to copy the values read into column 3.
    ''' </summary>
    Private Sub SetGridValuesAfterRead()
        Dim i As Integer
        For i = 0 To GridValue.GetLength(0) - 1
            grd.Item(3, i).Value = GridValue(i)
        Next
    End Sub

    Private Sub SetGridMonitoredValuesAfterRead()
        Dim i As Integer
        For i = 0 To GridValueMon.GetLength(0) - 1
            grdMonitored.Item(3, i).Value = GridValueMon(i)
        Next
    End Sub

    ''' <summary>
    ''' Writes one "label = value" line per settings row to a file in the application folder,
    ''' overwriting any earlier file. It then opens the file with the program the system associates
    ''' with it. The six listed Phoenix models use their own file name; every other model uses
    ''' StandardSettings.txt.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Dim FileName As String = "StandardSettings.txt"
        Select Case mMachine
            Case MachineAndModel.DetPhoenix_S1_A, MachineAndModel.DetPhoenix_S1_B, MachineAndModel.DetPhoenix_S1_C, MachineAndModel.DetPhoenix_S1_D, MachineAndModel.DetPhoenix_S2_C, MachineAndModel.DetPhoenix_S2_D
                FileName = "PhoenixSModelCSettings.txt"
        End Select

        Dim outfile As New StreamWriter(AppPath() + FileName)
        Dim i As Integer
        For i = 0 To grd.Rows.Count - 1
            outfile.WriteLine(grd.Item(0, i).Value & " = " & grd.Item(3, i).Value)
        Next
        outfile.Close()
        System.Diagnostics.Process.Start(AppPath() + FileName)

    End Sub

    ''' <summary>
    ''' Fills column 3 one line per row from the defaults file; if the file has fewer lines than
    ''' rows, ReadLine returns Nothing for the rest. Send and Print are enabled only when the read
    ''' succeeds.
    ''' </summary>
    Private Sub btnDisplayDefaultSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplayDefaultSettings.Click
        Dim i As Integer
        cboValue.Enabled = True
        Try
            Dim infile As New StreamReader(AppPath() + "DefaultSTPXSMCSettings.txt")
            For i = 0 To grd.Rows.Count - 1
                grd.Item(3, i).Value = infile.ReadLine
            Next
            infile.Close()

            btnSend.Enabled = True
            btnPrint.Enabled = True
        Catch ex As Exception
            doBalloon(ml_string(1676, "Cannot find Default File"), 3)
        End Try

    End Sub

    ''' <summary>
    ''' Lists only the allowed range for the entered row; for example, row 2 offers 15 to 45 and row
    ''' 13 offers 100 to 600. Rows past 13 keep the previous list, and the combo text is then set to
    ''' the row's current value.
    ''' </summary>
    Private Sub grd_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grd.RowEnter
        r = e.RowIndex
        lblProperty.Text = ml_string(1677, "Select Value for: ") & grd.Item(0, r).Value
        Dim i As Integer
        Select Case r
            Case 0
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 3 To 25
                    cboValue.Items.Add(i)
                Next
            Case 1
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 3 To 25
                    cboValue.Items.Add(i)
                Next
            Case 2
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 15 To 45
                    cboValue.Items.Add(i)
                Next
            Case 3
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 10 To 57
                    cboValue.Items.Add(i)
                Next
            Case 4
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 1 To 99
                    cboValue.Items.Add(i)
                Next
            Case 5
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 1 To 50
                    cboValue.Items.Add(i)
                Next
            Case 6
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 0 To 99
                    cboValue.Items.Add(i)
                Next
            Case 7
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 1 To 30
                    cboValue.Items.Add(i)
                Next
            Case 8
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 0 To 20
                    cboValue.Items.Add(i)
                Next
            Case 9
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 0 To 25
                    cboValue.Items.Add(i)
                Next
            Case 10
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 1 To 84
                    cboValue.Items.Add(i)
                Next
            Case 11
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 7 To 30
                    cboValue.Items.Add(i)
                Next
            Case 12
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 7 To 30
                    cboValue.Items.Add(i)
                Next
            Case 13
                cboValue.Items.Clear()
                cboValue.Visible = True
                For i = 100 To 600
                    cboValue.Items.Add(i)
                Next
        End Select
        cboValue.Text = grd.Item(3, r).Value
    End Sub

    ''' <summary>
    ''' Writes the choice to both the grid and GridValue at row r. btnSend later rereads column 3,
    ''' so the grid is what gets sent.
    ''' </summary>
    Private Sub cboValue_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboValue.SelectedIndexChanged
        grd.Item(3, r).Value = cboValue.Text
        GridValue(r) = cboValue.Text
    End Sub

#End Region

End Class

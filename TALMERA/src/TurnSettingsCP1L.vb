' Edits eight turn settings held in PLC data memory. The grid is filled from TurnSettings.xml,
' where a hidden column gives each row's DM address and column 3 holds its value. A read first
' checks address 0585. The ReadDone and AfterReadDone handlers then chain one single-word read per
' row, and DMIndex names the row in flight. A send is chained the same way through AfterWriteDone.
' GridValue and DMValue are the buffers shared by the button handlers and the PLC callbacks, and
' the callbacks reach the controls only through Invoke.
Option Explicit On
Imports System.IO
Imports System.Xml
Imports Pantheon.Software.Core
Imports TALMERA.Jalmeria


Public Class TurnSettingsCP1L
    Dim PortNumber As Integer = My.Settings.Comm
    Dim mCheckMachine As Boolean
    Dim mPassword As Boolean
    Dim mCurrentMemory As Integer
    Dim mRead As Boolean
    Dim WithEvents mPLC As PLCTC
    Dim ds As New DataSet
    ''' <summary>
    ''' Buffers for the eight rows that a read or send walks through: GridValue holds the values and
    ''' DMValue holds each row's DM address. Indexes run 0 to 7, so the grid needs at least eight
    ''' rows.
    ''' </summary>
    Dim GridValue(7) As String
    Dim DMValue(7) As String
    Private r As Integer
    Private mMachine As Machine
    Private mModel As MachineAndModel

    ''' <summary>
    ''' Lets the read callback run SetGridValuesAfterRead through grd.Invoke, on the thread that
    ''' owns the grid.
    ''' </summary>
    Private SetGridValuesAfterReadSub As delSetGridValuesAfterRead = AddressOf SetGridValuesAfterRead
    Private Delegate Sub delSetGridValuesAfterRead()
    ''' <summary>
    ''' Row of the read or write in flight. It is -1 during a read's 0585 check and 1 right after
    ''' the first write of a send.
    ''' </summary>
    Private DMIndex As Integer = 0

    ''' <summary>
    ''' Packs the control and flag into an argument array and runs SetButtonState through Me.Invoke,
    ''' which executes it on the thread owning the form, so the PLC callbacks can re-enable buttons.
    ''' </summary>
    Private Sub SetButtonStates(ByVal C As Control, ByVal Enable As Boolean)
        Dim args(1) As Object
        args(0) = C
        args(1) = Enable
        Me.Invoke(SetButtonState, args)
    End Sub

    ''' <summary>
    ''' Any exception from closing or disposing the link is caught and ignored; the 250 ms pause
    ''' follows in every case.
    ''' </summary>
    Private Sub TurnSettings42_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            mPLC.Close()
            mPLC.Dispose()
            mPLC = Nothing
        Catch ex As Exception

        End Try
        Threading.Thread.Sleep(250)
    End Sub

    Private Sub TurnSettings42_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        mMachine = Jalmeria.Machines.GetMachine(My.Settings.MT)
        mModel = My.Settings.MT

        For i As Integer = 0 To 7
            GridValue(i) = ""
        Next
        ' Combo values run from 100 to 200, widened to 320 only for the two listed KustodianWalker
        ' models.
        Dim MaxAllowed As Integer = 200
        Select Case mMachine

            Case Machine.KustodianWalker
                Select Case mModel
                    Case MachineAndModel.LMD319GTS, MachineAndModel.LMD319RTL
                        MaxAllowed = 320
                End Select
        End Select
        For x As Integer = 100 To MaxAllowed

            cboValue.Items.Add(x)
        Next
        Dim dsread As DataSet = New DataSet
        ' Column 0 is the setting name, column 1 the DM address and column 3 the value; columns 1
        ' and 2 are hidden.
        dsread.ReadXml(AppPath() & "TurnSettings.xml")
        grd.DataSource = Nothing
        grd.DataSource = dsread.Tables(0)
        grd.Columns(0).Width = 200
        grd.Columns(1).Visible = False
        grd.Columns(2).Visible = False
        grd.Columns(3).Width = 50
        mCheckMachine = False
        mPassword = False
        mRead = False
        LoadPLC()

    End Sub
    ''' <summary>
    ''' If Open throws, the user is told and mPLC stays as the unopened object, so later Read and
    ''' Write calls still go to it.
    ''' </summary>
    Friend Sub LoadPLC()
        mPLC = Nothing
        mPLC = New PLCTC(PortNumber)
        Try
            mPLC.Open()
        Catch ex As Exception
            MsgBox(ml_string(1490, "Connection Failed, Check Settings and Try Again"), MsgBoxStyle.Information, "KOSI")
        End Try
    End Sub

    ''' <summary>
    ''' Drives a send after its first write. After the 0757 write it writes row 1 and sets DMIndex
    ''' to 2; after each later write it writes the next row. Trace: 0757 gets row 0, then rows 1 to
    ''' 7 go to their DMValue addresses, then DMIndex 8 ends the send with a balloon and re-enables
    ''' btnSend.
    ''' </summary>
    Private Sub mPLC_AfterWriteDone(ByVal type As PLCTC.MemoryType,
                                ByVal Initial As String) Handles mPLC.AfterWriteDone
        Dim values(0) As Integer
        Select Case Initial
            Case "0757"
                values(0) = GridValue(DMIndex)
                Dim str As String = DMValue(DMIndex)
                mPLC.Write(PLCTC.MemoryType.DM, str, 1, values)
                DMIndex += 1
                Exit Sub
        End Select

        If (DMIndex > GridValue.GetLength(0) - 1) Then
            doBalloon(ml_resource(1474), 4)
            SetButtonStates(btnSend, True)
            Exit Sub
        End If
        values(0) = GridValue(DMIndex)
        Dim newstr As String = DMValue(DMIndex)
        mPLC.Write(PLCTC.MemoryType.DM, newstr, 1, values)
        DMIndex += 1
    End Sub
    
    ''' <summary>
    ''' Unless ReadDone accepted the 0585 reply, the sequence stops here. After 0585, DMIndex goes
    ''' from -1 to 0 and row 0's address is read. After each row read, whose value ReadDone has
    ''' already stored, DMIndex advances and the next row is read. At index 8 the buffer is copied
    ''' into the grid and the buttons are re-enabled.
    ''' </summary>
    Private Sub mPLC_AfterReadDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone
        If Not mCheckMachine Then
            MessageBox.Show(ml_string(966, "This is not the correct lane machine"))
            SetButtonStates(btnRead, True)
            Exit Sub
        End If

        Select Case Initial
            Case "0585"
                DMIndex += 1
                Me.mPLC.Read(PLCTC.MemoryType.DM, DMValue(DMIndex), 1)
                Exit Sub
        End Select
        DMIndex += 1
        If (DMIndex > GridValue.GetLength(0) - 1) Then
            doBalloon(ml_resource(841), 4)
            mRead = True
            SetButtonStates(btnSend, True)
            SetButtonStates(btnPrint, True)
            SetButtonStates(btnRead, True)
            grd.Invoke(SetGridValuesAfterReadSub)
            Exit Sub
        End If
        Me.mPLC.Read(PLCTC.MemoryType.DM, DMValue(DMIndex), 1)
    End Sub

    Private Sub mPLC_ReadDone(ByVal type As PLCTC.MemoryType,
                                  ByVal Initial As String, ByVal message As String,
                                  ByVal values() As Integer, ByVal stringValue() As String) Handles mPLC.ReadDone

        ' A 0585 reply only sets or clears the model flag; any other reply is stored in the row
        ' DMIndex points at.
        Select Case Initial
            Case "0585"
                mCheckMachine = False
                Select Case stringValue(0)
                    Case "48"
                        mCheckMachine = True
                End Select
            Case Else
                GridValue(DMIndex) = values(0)
        End Select

    End Sub


    Private Sub mPLC_ReadError(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.ReadError
        MessageBox.Show(ml_string(1472, "Read Timed Out"))
        SetButtonStates(btnRead, True)
    End Sub

    Private Sub mPLC_WriteError(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.WriteError
        MessageBox.Show(ml_string(1473, "Write Timed Out"))
        SetButtonStates(btnSend, True)
    End Sub

    ''' <summary>
    ''' Copies the addresses from hidden column 1 for rows 0 to 7, then starts with the 0585 check.
    ''' DMIndex is -1, so the check's AfterReadDone step lands on row 0.
    ''' </summary>
    Private Sub btnRead_Click(sender As Object, e As System.EventArgs) Handles btnRead.Click
        btnRead.Enabled = False
        DMIndex = -1
        For i As Integer = 0 To GridValue.GetLength(0) - 1
            DMValue(i) = grd.Item(1, i).Value
        Next

        Me.mPLC.Read(PLCTC.MemoryType.DM, "0585", 1)
    End Sub

    ''' <summary>
    ''' Row 0's value is written to address 0757 rather than to DMValue(0). DMIndex starts at 1 so
    ''' that AfterWriteDone continues with row 1.
    ''' </summary>
    Private Sub btnSend_Click(sender As Object, e As System.EventArgs) Handles btnSend.Click
        btnSend.Enabled = False
        For i As Integer = 0 To GridValue.GetLength(0) - 1
            GridValue(i) = grd.Item(3, i).Value
            DMValue(i) = grd.Item(1, i).Value
        Next
        Dim values(0) As Integer
        values(0) = grd.Item(3, 0).Value
        DMIndex = 1
        mPLC.Write(PLCTC.MemoryType.DM, "0757", 1, values)
    End Sub

    ''' <summary>
    ''' Runs on the grid's thread through grd.Invoke and copies the eight read values into column 3.
    ''' </summary>
    Private Sub SetGridValuesAfterRead()
        For i As Integer = 0 To GridValue.GetLength(0) - 1
            grd.Item(3, i).Value = GridValue(i)
        Next
    End Sub

    ''' <summary>
    ''' Puts the chosen value into the value cell of row r, the row last entered in grd_RowEnter.
    ''' </summary>
    Private Sub cboValue_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cboValue.SelectedIndexChanged
        grd.Item(3, r).Value = cboValue.Text
    End Sub

    ''' <summary>
    ''' Header clicks have RowIndex -1 and are ignored; otherwise the combo shows the clicked row's
    ''' value.
    ''' </summary>
    Private Sub grd_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grd.CellClick
        If e.RowIndex < 0 Then Exit Sub
        cboValue.Text = grd.Item(3, e.RowIndex).Value
    End Sub

    Private Sub Grd_Click(sender As Object, e As System.EventArgs) Handles grd.Click

    End Sub

    ''' <summary>
    ''' Writes one "name = value" line per grid row, and the Finally block closes the writer even if
    ''' a line fails.
    ''' </summary>
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        Dim sw As New IO.StreamWriter(AppPath() & "TurnSettings.txt")
        Try
            For i As Integer = 0 To grd.Rows.Count - 1
                sw.WriteLine(CStr(grd.Item(0, i).Value) & " = " & CStr(grd.Item(3, i).Value))
            Next
        Finally
            sw.Close()
        End Try
        ' Process.Start with a file path opens the file in the program the shell associates with
        ' its type.
        System.Diagnostics.Process.Start(AppPath() & "TurnSettings.txt")
    End Sub

    ''' <summary>
    ''' Keeps the current row in r for cboValue and shows that row's setting name in lblProperty.
    ''' </summary>
    Private Sub grd_RowEnter(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grd.RowEnter
        r = e.RowIndex
        lblProperty.Text = grd.Item(0, r).Value
    End Sub

End Class

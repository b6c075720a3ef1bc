' This form reads ten speed values from a PLC's DM memory into a grid and writes edited values
' back. A read first checks address 0585. The ReadDone reply sets mCheckMachine, and each
' AfterReadDone reply then requests the next row's address until all ten are read, after which the
' grid is filled on the GUI thread. A send writes row 0 to 0681, and each AfterWriteDone reply
' writes the next row. Both chains are stepped by the shared DMIndex, with row labels and
' addresses loaded from an XML file.
Option Explicit On

Imports System.IO
Imports System.ComponentModel

Public Class SpeedSettings

#Region "Local Vars"
    ' pointer to our communication object with the PLC
    Private WithEvents mPLC As PLC

    ' PortNumber as defined in My.Settings.Comm
    Private PortNumber As Integer = CInt(My.Settings.Comm)
    ''' <summary>
    ''' Set by ReadDone when address 0585 returns a value from 36 to 47; while False, every read
    ''' reply aborts the read chain.
    ''' </summary>
    Private mCheckMachine As Boolean
    Private mPassword As Boolean
    Private mCurrentMemory As Integer
    Private mRead As Boolean

    Dim ds As New DataSet

    ''' <summary>
    ''' GridValue holds the value column (grid column 3) and DMValue the DM address text (grid
    ''' column 1); each index equals a grid row, so the grid needs at least ten rows.
    ''' </summary>
    Dim GridValue(9) As String
    Dim DMValue(9) As String
    ''' <summary>
    ''' Row last entered in the grid, used by the combo box to know which row's value to change.
    ''' </summary>
    Dim r As Integer

#End Region

    ' PLC events are raised on the PLC thread, so grid updates are marshalled to the GUI thread with Invoke.
    Private Delegate Sub delSetGridValuesAfterRead()
    Dim SetGridValuesAfterReadSub As New delSetGridValuesAfterRead(AddressOf SetGridValuesAfterRead)


#Region "PLC_Scripts"
#End Region

#Region "Misc Subs"
    ''' <summary>
    ''' Position in the current read or write chain; each PLC reply handler moves it forward by one.
    ''' </summary>
    Dim DMIndex As Integer = 0

#End Region

    Private Sub SetButtonStates(ByVal C As Control, ByVal Enable As Boolean)
        ' Button states are changed from the PLC thread, so the change
        ' is invoked on the GUI thread through common.SetButtonState.

        Me.Invoke(SetButtonState, New Object() {C, Enable})
    End Sub

#Region "Form Events"
    ''' <summary>
    ''' Any error while closing or disposing the connection is ignored so the form still closes.
    ''' </summary>
    Private Sub SpeedSettings_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Try
            ' close our PLC connection
            mPLC.Close()
            mPLC.Dispose()
            mPLC = Nothing
        Catch ex As Exception

        End Try

        ' short delay to let the PLC thread settle down before the form closes
        Threading.Thread.Sleep(250)

    End Sub

    Private Sub SpeedSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For i As Integer = 0 To 9
            GridValue(i) = ""
        Next

        Dim j As Integer
        ' These items are replaced as soon as a grid row is entered, because RowEnter clears and
        ' refills the list.
        For j = 100 To 200
            cboValue.Items.Add(j)
        Next

        Dim ds As New DataSet
        ds.ReadXml(AppPath() & "SpeedSettingsKW.xml")

        grd.DataSource = Nothing
        ' Column 0 holds the label, 1 the DM address, 2 a resource id and 3 the speed value.
        grd.DataSource = ds.Tables(0)
        grd.Columns(0).Width = 200
        grd.Columns(1).Visible = False
        grd.Columns(2).Visible = False
        grd.Columns(3).Width = 50

        mCheckMachine = False
        mPassword = False
        mRead = False


        Try
            ' Each label is replaced by the localized text for its resource id; a bad id stops the
            ' loop, shows the error and leaves later rows untranslated.
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                Dim msg As String = ml_resource(CInt(ds.Tables(0).Rows(i).Item(2)))
                ds.Tables(0).Rows(i).Item(0) = msg
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        LoadPLC()

    End Sub

    Friend Sub LoadPLC()

        mPLC = Nothing

        ' connect our Form to the PLC machine..
        mPLC = New PLC(PortNumber, 4000)

        Try
            ' connect to the PLC
            mPLC.Open()

        Catch ex As Exception

            ' Only the Read button is disabled on a failed connection.
            MsgBox(ml_string(1490, "Connection Failed, Check Settings and Try Again"), MsgBoxStyle.Information, "KOSI")
            btnRead.Enabled = False
        End Try
    End Sub

    ''' <summary>
    ''' Row 1 is written after the 0681 reply with DMIndex at 1, and then each reply writes the next
    ''' row. After row 9's reply DMIndex is 10, which is past the end, so the chain stops and Send
    ''' is re-enabled.
    ''' </summary>
    Private Sub mPLC_AfterWriteDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone
        Dim Values(0) As Integer
        Dim DM As String
        Select Case Initial
            Case "0681"
                Values(0) = CInt(GridValue(DMIndex))
                DM = DMValue(DMIndex)
                mPLC.Write(PLC.MemoryType.DM, DM, Values)
                DMIndex += 1
            Case Else
                If DMIndex > GridValue.GetLength(0) - 1 Then
                    doBalloon(ml_resource(1474), 4)
                    SetButtonStates(btnSend, True)
                Else
                    Values(0) = CInt(GridValue(DMIndex))
                    DM = DMValue(DMIndex)
                    mPLC.Write(PLC.MemoryType.DM, DM, Values)
                    DMIndex += 1

                End If
        End Select
    End Sub


    ''' <summary>
    ''' This handler needs ReadDone for a read to arrive before its AfterReadDone, because ReadDone
    ''' stores the value at DMIndex before it is advanced here. For example, -1 becomes 0 after the
    ''' 0585 reply, and 10 after row 9's reply, which ends the chain.
    ''' </summary>
    Private Sub mPLC_AfterReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone
        ' Runs on every reply, but mCheckMachine only changes on the 0585 reply.
        If mCheckMachine = False Then MessageBox.Show(ml_string(966, "This is not the correct lane machine")) : SetButtonStates(btnRead, True) : Exit Sub

        If Initial = "0585" Then
            DMIndex += 1
            mPLC.Read(PLC.MemoryType.DM, DMValue(DMIndex), 1)

        Else
            DMIndex += 1
            If DMIndex > GridValue.GetLength(0) - 1 Then
                doBalloon(ml_resource(841), 3)
                mRead = True
                SetButtonStates(btnSend, True)
                SetButtonStates(btnPrint, True)
                SetButtonStates(btnRead, True)
                ' The grid is filled through Invoke, since this runs on the PLC thread.
                grd.Invoke(SetGridValuesAfterReadSub)
            Else
                mPLC.Read(PLC.MemoryType.DM, DMValue(DMIndex), 1)
            End If
        End If
    End Sub

    ' This triggers when any of the Read<xxx> routines have completed
    Private Sub mPLC_ReadDone(ByVal type As PLC.MemoryType, _
                ByVal Initial As String, _
                ByVal message As String, _
                ByVal values() As Integer, ByVal valuesBCD() As Integer, _
                ByVal stringValue As String _
                ) Handles mPLC.ReadDone
        Select Case Initial
            Case "0585"
                mCheckMachine = False
                Select Case stringValue
                    Case "36", "37", "38", "39", "40", "41", "42", "43", "44", "45", "46", "47"
                        mCheckMachine = True
                End Select
            Case Else
                ' Stores the value in the slot for the row just read.
                GridValue(DMIndex) = CStr(values(0))
        End Select

    End Sub

    Private Sub mPLC_ReadError(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.ReadError
        doBalloon(ml_string(1472, "Read Timed Out"), 3)
        SetButtonStates(btnRead, True)
    End Sub

    Private Sub mPLC_WriteError(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.WriteError
        doBalloon(ml_string(1473, "Write Timed Out"), 3)
        SetButtonStates(btnSend, True)
    End Sub

#End Region

    Private Sub mnuRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Me.btnRead.Enabled = False

        ' Starts at -1 so the increment after the 0585 check reply gives row 0.
        DMIndex = -1
        For i As Integer = 0 To GridValue.GetLength(0) - 1
            DMValue(i) = CStr(grd.Item(1, i).Value)
        Next

        mPLC.Read(PLC.MemoryType.DM, "0585", 1)

    End Sub

    Private Sub mnuSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click

        Me.btnSend.Enabled = False

        For i As Integer = 0 To GridValue.GetLength(0) - 1
            GridValue(i) = CStr(grd.Item(3, i).Value)
            DMValue(i) = CStr(grd.Item(1, i).Value)
        Next

        Dim Values(0) As Integer
        ' CInt throws if row 0's value is empty or not numeric, and in that case Send stays
        ' disabled.
        Values(0) = CInt(grd.Item(3, 0).Value)

        ' Row 0's value always goes to address 0681, whatever address its column 1 holds.
        ' Row 0 is sent here, so the AfterWriteDone chain continues from row 1; set first, as the reply can come at once.
        DMIndex = 1
        mPLC.Write(PLC.MemoryType.DM, "0681", Values)

    End Sub

    Private Sub SetGridValuesAfterRead()
        For i As Integer = 0 To GridValue.GetLength(0) - 1

            grd.Item(3, i).Value = GridValue(i)

        Next
    End Sub

    Private Sub cboValue_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboValue.SelectedIndexChanged

        ' Writes the chosen text into the value column of the row last entered.
        grd.Item(3, r).Value = cboValue.Text

    End Sub

    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' Writes one "label = value" line per row and then opens the file with its default
        ' program.
        Dim sw As New StreamWriter(AppPath() & "SpeedSettings.txt")

        For i As Integer = 0 To grd.Rows.Count - 1
            sw.WriteLine(CStr(grd.Item(0, i).Value) & " = " & CStr(grd.Item(3, i).Value))
        Next

        sw.Close()
        Process.Start(AppPath() & "SpeedSettings.txt")

    End Sub

    'changes the item in the middle of the panel
    Private Sub grd_RowEnter(ByVal sender As Object, _
  ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grd.RowEnter
        r = e.RowIndex
        lblProperty.Text = CStr(grd.Item(0, r).Value)
        cboValue.Items.Clear()
        ' Rows 0–6 offer 25–110, rows 7–8 offer 25–80 and row 9 offers 80–120; any other row gets
        ' an empty list.
        Select Case r
            Case 0 To 6
                For i As Integer = 25 To 110
                    cboValue.Items.Add(i)
                Next
            Case 7 To 8
                For i As Integer = 25 To 80
                    cboValue.Items.Add(i)
                Next
            Case 9
                For i As Integer = 80 To 120
                    cboValue.Items.Add(i)
                Next

        End Select
    End Sub

End Class

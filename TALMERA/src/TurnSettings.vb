' Lets the user read and write eight turn-setting values on a lane machine's PLC, shown in a grid
' loaded from TurnSettings.xml. Reading and writing are both chains driven by PLC events: a button
' sends the first request, and each completion handler sends the next one, with DMIndex as the
' shared cursor over GridValue and DMValue. A read starts by asking for the machine's model code
' at DM 0585 before it reads any grid address. When a read ends, the values are copied back to the
' grid on the grid's own thread. The grid can also be edited through the combo box or printed to a
' text file.
Imports TALMERA.PLC
Imports System.ComponentModel

Public Class TurnSettings
  Dim WithEvents mPLC As PLC
  Dim PortNumber As Integer = My.Settings.Comm
  Dim mCheckMachine As Boolean
  Dim mPassword As Boolean
  Dim mCurrentMemory As Integer
  Dim mRead As Boolean
  Dim ds As New DataSet
  ''' <summary>
  ''' Eight slots, indices 0 to 7, one per grid row. Every loop runs to GetLength(0) - 1, so the
  ''' grid needs at least eight rows. GridValue holds the column 3 values and DMValue the column 1
  ''' addresses.
  ''' </summary>
  Dim GridValue(7) As String
  Dim DMValue(7) As String
  Dim r As Integer
  Dim mMachine As Machine
  Dim mModel As MachineAndModel

  Dim SetGridValuesAfterReadSub As New delSetGridValuesAfterRead(AddressOf SetGridValuesAfterRead)
  ''' <summary>
  ''' Cursor shared by the read and write chains: the row whose value is read or written next.
  ''' </summary>
  Dim DMIndex As Integer = 0

  Private Sub SetButtonStates(ByVal C As Control, ByVal Enable As Boolean)
    ' Goes through Invoke so the change runs on the form's thread, since the PLC event handlers
    ' call this.
    Invoke(TALMERA.common.SetButtonState, C, Enable)
  End Sub

  Private Sub TurnSettings42_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
    ' Any failure while closing or disposing the PLC is swallowed, so the form still closes.
    Try
      mPLC.Close()
      mPLC.Dispose()
      mPLC = Nothing
    Catch ex As Exception
    End Try
    System.Threading.Thread.Sleep(250)
  End Sub

    'current memory DM0585
    'commandcode  DM0757

  Private Sub TurnSettings42_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    mMachine = Jalmeria.Machines.GetMachine(My.Settings.MT)
        mModel = My.Settings.MT
    Dim ix As Integer
    For ix = 0 To 7
      GridValue(ix) = ""
    Next

    ' The list runs 100 to 200, or 100 to 320 only for the KustodianWalkerZTR47 model of a
    ' KustodianWalker machine.
    Dim LastItem As Integer = 200
        If mMachine = Machine.KustodianWalker Then
            If mModel = MachineAndModel.KustodianWalkerZTR47 Then LastItem = 320
        End If
        For i As Integer = 100 To LastItem Step 1
      cboValue.Items.Add(i)
    Next

    Dim dss As New DataSet
    dss.ReadXml(TALMERA.common.AppPath & "TurnSettings.xml")

    grd.DataSource = Nothing
    ' Column 0 is the setting name, column 1 its DM address and column 3 its value; columns 1 and
    ' 2 are hidden below.
    grd.DataSource = dss.Tables(0)

    grd.Columns(0).Width = 200
    grd.Columns(1).Visible = False
    grd.Columns(2).Visible = False
    grd.Columns(3).Width = 50

    mCheckMachine = False
    mPassword = False
    mRead = False

    LoadPLC()


    'current memory DM0585
    'commandcode  DM0757
  End Sub

  Friend Sub LoadPLC()
    mPLC = Nothing
    mPLC = New PLC(PortNumber, 4000)
    Try
      ' A failed open only shows a message; mPLC stays set, so later Read and Write calls still go
      ' to it.
      mPLC.Open()
    Catch Ex As Exception
            MsgBox(MLString.ml_string(1490, "Connection Failed, Check Settings and Try Again"), MsgBoxStyle.Information, "KOSI")
    End Try
  End Sub

  Private Sub mPLC_AfterWriteDone(ByVal type As TALMERA.PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone
    Dim mWriteValues(0) As Integer
    Select Case Initial
      ' Runs after the row 0 value has gone to DM 0757. It writes row DMIndex (1 on the first
      ' pass) and advances the cursor.
      Case "0757"
        mWriteValues(0) = GridValue(DMIndex)
        Dim mDataAddress As String
        mDataAddress = DMValue(DMIndex)
        Me.mPLC.Write(PLC.MemoryType.DM, mDataAddress, mWriteValues)
        DMIndex += 1
        Return
      Case Else
        ' Example: after row 7 is written DMIndex is 8, so the next completion ends the chain and
        ' enables Send again.
        If DMIndex > GridValue.GetLength(0) - 1 Then
          common.doBalloon(MLString.ml_resource(1474), 4)
          Me.SetButtonStates(btnSend, True)
          Return
        End If

        mWriteValues(0) = GridValue(DMIndex)
        Dim mDataAddress As String
        mDataAddress = DMValue(DMIndex)
        Me.mPLC.Write(PLC.MemoryType.DM, mDataAddress, mWriteValues)
        DMIndex += 1

    End Select
  End Sub

  Private Sub mPLC_AfterReadDone(ByVal type As TALMERA.PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone
    ' This check runs after every read, so if the 0585 check failed, the chain stops at that step
    ' and Read is enabled again.
    If mCheckMachine = False Then
      MessageBox.Show(MLString.ml_string(966, "This is not the correct lane machine"))
      Me.SetButtonStates(btnRead, True)
      Return
    End If
    Select Case Initial
      Case "0585"
        ' DMIndex was -1, so this read asks for the row 0 address.
        DMIndex += 1
        Me.mPLC.Read(PLC.MemoryType.DM, DMValue(DMIndex), 1)
        Return
      Case Else
        ' ReadDone has already stored the value at the old DMIndex, so the cursor moves only here.
        ' After row 7 it reaches 8 and the chain ends.
        DMIndex += 1
        If DMIndex > GridValue.GetLength(0) - 1 Then
          common.doBalloon(MLString.ml_resource(841), 4)
          mRead = True
          Me.SetButtonStates(btnSend, True)
          Me.SetButtonStates(btnPrint, True)
          Me.SetButtonStates(btnRead, True)
          ' Copies GridValue into the grid through grd.Invoke, on the grid's thread.
          grd.Invoke(SetGridValuesAfterReadSub)
          Return
        End If
        Me.mPLC.Read(PLC.MemoryType.DM, DMValue(DMIndex), 1)
    End Select
  End Sub

  Private Sub mPLC_ReadDone(ByVal type As TALMERA.PLC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal valuesBCD() As Integer, ByVal stringValue As String) Handles mPLC.ReadDone
    Select Case Initial
      Case "0585"
        mCheckMachine = False
        ' Accepts only the exact strings "36" through "47". mCheckMachine is cleared on every model
        ' reply, so each read goes on only when its own check passes.
        If stringValue = "36" Or stringValue = "37" Or stringValue = "38" Or stringValue = "39" Or stringValue = "40" Or stringValue = "41" Or stringValue = "42" _
          Or stringValue = "43" Or stringValue = "44" Or stringValue = "45" Or stringValue = "46" Or stringValue = "47" Then
          mCheckMachine = True
        End If
      Case Else
        ' values(0) goes into the string slot of the row being read; DMIndex moves on in
        ' AfterReadDone.
        GridValue(DMIndex) = values(0)
    End Select

  End Sub

  Private Sub mPLC_ReadError(ByVal type As TALMERA.PLC.MemoryType, ByVal Initial As String) Handles mPLC.ReadError
    MessageBox.Show(MLString.ml_string(1472, "Read Timed Out"))
    Me.SetButtonStates(btnRead, True)
  End Sub

  Private Sub mPLC_WriteError(ByVal type As TALMERA.PLC.MemoryType, ByVal Initial As String) Handles mPLC.WriteError
    MessageBox.Show(MLString.ml_string(1473, "Write Timed Out"))
    Me.SetButtonStates(btnSend, True)
  End Sub

  Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
    btnRead.Enabled = False
    ' Set to -1 so that the first increment after the 0585 reply points at row 0.
    DMIndex = -1
    Dim i As Integer
    For i = 0 To GridValue.GetLength(0) - 1
      DMValue(i) = grd.Item(1, i).Value
    Next

    ' The chain begins with the model check at DM 0585; the grid addresses are read only from
    ' AfterReadDone.
    mPLC.Read(PLC.MemoryType.DM, "0585", 1)
  End Sub

  Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
    btnSend.Enabled = False
    Dim i As Integer
    For i = 0 To GridValue.GetLength(0) - 1
      GridValue(i) = grd.Item(3, i).Value
      DMValue(i) = grd.Item(1, i).Value
    Next

    Dim mWriteValues(0) As Integer
    Dim mDataAddress As String
    mDataAddress = "0757"
    ' Row 0's value goes to DM 0757, not to its own column 1 address.
    mWriteValues(0) = grd.Item(3, 0).Value
    ' Row 0 is sent here, so the chain continues at row 1 and ends once DMIndex passes 7.
    DMIndex = 1
    Me.mPLC.Write(PLC.MemoryType.DM, mDataAddress, mWriteValues)

  End Sub

  Private Delegate Sub delSetGridValuesAfterRead()
  Private Sub SetGridValuesAfterRead()
    Dim i As Integer
    For i = 0 To GridValue.GetLength(0) - 1
      grd.Item(3, i).Value = GridValue(i)
    Next

  End Sub


  Private Sub cboValue_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboValue.SelectedIndexChanged
    ' r is the row last entered, set in grd_RowEnter.
    grd.Item(3, r).Value = cboValue.Text
  End Sub

  Private Sub grd_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grd.CellClick
    If e.RowIndex < 0 Then Return
    ' Setting the text can also change the selected item, which writes the same value back through
    ' cboValue_SelectedIndexChanged.
    cboValue.Text = grd.Item(3, e.RowIndex).Value

  End Sub

  Private Sub Grd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grd.Click
  End Sub

  Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
    ' Overwrites TurnSettings.txt with one "name = value" line per grid row, then opens the file
    ' with the shell's default program.
    Dim sw As New IO.StreamWriter(TALMERA.common.AppPath & "TurnSettings.txt")
    For i As Integer = 0 To grd.Rows.Count - 1
      sw.WriteLine(grd.Item(0, i).Value & " = " & grd.Item(3, i).Value)
    Next
    sw.Close()
    Process.Start(TALMERA.common.AppPath & "TurnSettings.txt")
  End Sub

  Private Sub grd_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grd.RowEnter
    ' Keeps this row as the target for combo box edits.
    r = e.RowIndex
    lblProperty.Text = grd.Item(0, r).Value
  End Sub
End Class

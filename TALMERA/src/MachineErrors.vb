''' <summary>
''' Shows a machine error list from an XML file in a grid, reads each row's PLC data-memory value,
''' and shows the results. The read button reads only the first address. Each AfterReadDone event
''' starts the next read until every row is done. ReadDone stores each value at the shared DMIndex,
''' and the grid is filled on the form's thread. Print writes name and value pairs to a text file
''' and opens it.
''' </summary>
Public Class MachineErrors

  ''' <summary>
  ''' WithEvents lets the ReadDone and AfterReadDone handlers bind to whatever instance LoadPLC
  ''' assigns.
  ''' </summary>
  Private WithEvents mPLC As PLCTC
  Dim PortNumber As Integer = My.Settings.Comm
  ''' <summary>
  ''' Both arrays have 19 slots, indices 0 to 18, one per grid row: DMValue holds addresses from
  ''' column 1 and GridValue the read results for column 3.
  ''' </summary>
  Dim GridValue(18) As String
  Dim DMValue(18) As String
  Dim r As Integer
  Private Delegate Sub delSetGridValuesAfterRead()
  Private SetGridValuesAfterReadSub As New delSetGridValuesAfterRead(AddressOf SetGridValuesAfterRead)
  Private Delegate Sub delGrid42(d As DataSet, Mapname As String)
  Private GridDataSource42 As New delGrid42(AddressOf SetGridDataSource42)
  Dim mRead As Boolean = True
  ''' <summary>
  ''' Position in the read chain: ReadDone writes at this index and AfterReadDone then advances it.
  ''' </summary>
  Dim DMIndex% = 0
  Dim mMachine As Machine
  Private Sub SetButtonStates(ByVal C As Control, ByVal Enable As Boolean)
    ' Goes through Invoke so the PLC event handlers can change buttons on the form's thread.
    Invoke(common.SetButtonState, New Object() {C, Enable})
  End Sub

  Private Sub SetGridValuesAfterRead()
    For i = 0 To GridValue.GetLength(0) - 1
      ' Writes all 19 values into column 3, so the grid needs at least 19 rows.
      grd2.Sheets(0).SetText(i, 3, GridValue(i))
    Next
  End Sub

  Sub SetGridDataSource42(ByVal d As DataSet, ByVal Mapname As String)
    grd2.Sheets(0).DataSource = Nothing
    grd2.Sheets(0).DataSource = d.Tables(0)
    grd2.Sheets(0).Columns(0).Width = 200
    grd2.Sheets(0).Columns(1).Visible = False
    grd2.Sheets(0).Columns(2).Visible = False
    grd2.Sheets(0).Columns(3).Width = 50
  End Sub

  Friend Sub LoadPLC()

    mPLC = Nothing
    mPLC = New PLCTC(PortNumber)
    Try
      mPLC.Open()
    Catch ex As Exception
      common.doBalloon("Connection Failed, Check Settings and Try Again", 5)
      ' Disabling Read stops reads on a port that did not open.
      btnRead.Enabled = False
    End Try

  End Sub

  Private Sub MachineErrors_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

    Try
      mPLC.Close()
      mPLC.Dispose()
      mPLC = Nothing
    Catch ex As Exception

    End Try

    Threading.Thread.Sleep(250)

  End Sub

  Private Sub MachineErrors_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    For i = 0 To 18
      GridValue(i) = ""
    Next

    mMachine = Jalmeria.Machines.GetMachine(My.Settings.MT)

    Dim dsinfo As New DataSet
    dsinfo.ReadXml(common.AppPath() + "dsMachineErrorsTC.xml")

    grd2.Sheets(0).DataSource = dsinfo.Tables(0)
    grd2.Sheets(0).Columns(0).Width = 200
    grd2.Sheets(0).Columns(1).Visible = False
    grd2.Sheets(0).Columns(2).Visible = False
    grd2.Sheets(0).Columns(3).Width = 50

    ' For IONTC, rows 0 to 3, 15 and 16 are hidden; btnPrint_Click skips the same rows.
    If mMachine = Machine.IONTC Then
      For i = 0 To 16
        Select Case i
          Case 0, 1, 2, 3, 15, 16
            grd2.Sheets(0).Rows(i).Visible = False
        End Select
      Next
    End If

    LoadPLC()

  End Sub

  Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click

    btnRead.Enabled = False

    ' The index is reset and the addresses are copied before the first read.
    DMIndex = 0
    For i = 0 To GridValue.GetLength(0) - 1
      DMValue(i) = grd2.Sheets(0).GetText(i, 1)
    Next

    mPLC.Read(PLCTC.MemoryType.DM, DMValue(0), 1)

  End Sub

  Private Sub mPLC_AfterReadDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone

    ' After slot 0 finishes, DMIndex becomes 1 and DMValue(1) is read. After slot 18 it becomes
    ' 19, which is past the end, so the chain stops.
    DMIndex += 1

    If DMIndex > GridValue.GetLength(0) - 1 Then
      common.doBalloon(MLString.ml_resource(841), 5)
      mRead = True
      SetButtonStates(btnPrint, True)
      SetButtonStates(btnRead, True)
      Me.grd2.Invoke(SetGridValuesAfterReadSub)
    Else
      mPLC.Read(PLCTC.MemoryType.DM, DMValue(DMIndex), 1)
    End If

  End Sub

  Private Sub mPLC_ReadDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal stringValue() As String) Handles mPLC.ReadDone

    ' Only values(0) is used, since each read asks for one word.
    GridValue(DMIndex) = CStr(values(0))

  End Sub

  Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click

    ' Overwrites the file each time; machine types other than WalkerTC and IONTC give an empty
    ' file.
    Dim sw As New System.IO.StreamWriter(common.AppPath() & "MachineErrors.txt")

    Select Case mMachine
      Case Machine.WalkerTC

        For i As Integer = 0 To grd2.Sheets(0).Rows.Count - 1
          sw.WriteLine(grd2.Sheets(0).GetText(i, 0) & " = " & grd2.Sheets(0).GetText(i, 3))
        Next
      Case Machine.IONTC
        For i = 0 To grd2.Sheets(0).Rows.Count - 1
          Select Case i
            Case 0, 1, 2, 3, 15, 16
            Case Else
              sw.WriteLine(grd2.Sheets(0).GetText(i, 0) & " = " & grd2.Sheets(0).GetText(i, 3))
          End Select
        Next
    End Select

    sw.Close()

    Process.Start(common.AppPath() & "MachineErrors.txt")

  End Sub

End Class

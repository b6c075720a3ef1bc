' Reads nine DM memory words from the PLC and shows them beside labelled rows loaded from an XML
' file, and can write the list to a text file. A click on Read walks the DM addresses held in grid
' column 1, one at a time. Each ReadDone event stores the returned value in GridValue at the
' current DMIndex. Each AfterReadDone event then advances DMIndex and starts the next read. After
' the ninth read, the values are copied into grid column 3 on the UI thread and the buttons are
' enabled again.
Imports System.Data.OleDb
Imports System.Threading
Imports System.IO

Public Class LanesMileHours
    Private WithEvents mPLC As PLCTC
    Dim PortNumber As Integer = My.Settings.Comm

    ''' <summary>
    ''' Nine slots, 0 to 8, both indexed by grid row: GridValue holds read results and DMValue holds
    ''' the addresses.
    ''' </summary>
    Dim GridValue(8) As String
    Dim DMValue(8) As String
    Dim r As Integer
    Private Delegate Sub delSetGridValuesAfterRead()
    Private SetGridValuesAfterReadSub As delSetGridValuesAfterRead = AddressOf SetGridValuesAfterRead
    Private Delegate Sub delGrid42(ByVal d As DataSet, ByVal Mapname As String)
    Private GridDataSource42 As delGrid42 = AddressOf SetGridDataSource42
    Private mRead As Boolean = True
    Dim DMIndex As Integer = 0

    Private Sub SetButtonStates(ByVal C As Control, ByVal Enable As Boolean)
        Invoke(common.SetButtonState, New System.Object() {C, Enable})
    End Sub

    Private Sub SetGridValuesAfterRead()
        Dim r As Integer
        ' The limit is taken once, while r is 0, so GetLength(0) gives 9 and the loop covers rows
        ' 0 to 8; the grid needs at least nine rows.
        For r = 0 To GridValue.GetLength(r) - 1
            grd.Item(3, r).Value = GridValue(r)
        Next
    End Sub

    Public Sub SetGridDataSource42(ByVal d As DataSet, ByVal Mapname As String)
        grd.DataSource = Nothing
        grd.DataSource = d.Tables(0)
        grd.Columns(0).Width = 150
        grd.Columns(1).Width = 0
        grd.Columns(2).Width = 0
        grd.Columns(3).Width = 50
    End Sub
    Friend Sub LoadPLC()
        mPLC = Nothing
        mPLC = New PLCTC(PortNumber)
        Try
            ' On failure, Read is disabled so no read can start on an unopened port.
            mPLC.Open()
        Catch ex As Exception
            common.doBalloon(MLString.ml_string(1490, "Connection Failed, Check Settings and Try Again"), 5)
            btnRead.Enabled = False
        End Try
    End Sub
    Private Sub LanesMileHours_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            mPLC.Close()
            mPLC.Dispose()
            mPLC = Nothing
        Catch ex As Exception

        End Try
        Threading.Thread.Sleep(250)
    End Sub
    Private Sub LanesMileHours_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim rs As DataSet
        For i = 0 To 8
            GridValue(i) = ""
        Next
        rs = New DataSet
        Dim mystring As String = common.AppPath() & "dsLanesMilesHoursTC.xml"
        rs.ReadXml(mystring)
        grd.DataSource = Nothing
        grd.DataSource = rs.Tables(0)
        grd.Columns(0).Width = 200
        grd.Columns(1).Visible = False
        grd.Columns(2).Visible = False
        grd.Columns(3).Width = 50
        Try
            ' Column 2 holds a resource number whose localized text replaces the label in column
            ' 0; any error ends the loop and leaves the later rows untranslated.
            For i = 0 To rs.Tables(0).Rows.Count - 1
                Dim value As Integer = CInt(rs.Tables(0).Rows(i).Item(2))
                Dim tekst As String = MLString.ml_resource(value)
                rs.Tables(0).Rows(i).Item(0) = tekst
            Next
        Catch ex As Exception

        End Try
        LoadPLC()
    End Sub
    Private Sub btnRead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim r As Integer
        btnRead.Enabled = False

        ' DMIndex must restart at 0 because the event handlers use it to pick both the next
        ' address and the slot for each value.
        DMIndex = 0
        For r = 0 To GridValue.GetLength(r) - 1
            DMValue(r) = CStr(grd.Item(1, r).Value)
        Next
        mPLC.Read(PLCTC.MemoryType.DM, DMValue(0), 1)
    End Sub
    Private Sub mPLC_AfterReadDone(ByVal type As TALMERA.PLCTC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone
        Dim r As Integer

        DMIndex += 1
        ' r is always 0 here, so this branch runs once DMIndex passes 8, that is after the ninth
        ' read.
        If DMIndex > GridValue.GetLength(r) - 1 Then
            common.doBalloon(MLString.ml_resource(841), 5)
            mRead = True

            ' Control changes go through Invoke, which runs them on the form's UI thread.
            SetButtonStates(btnPrint, True)
            SetButtonStates(btnRead, True)
            grd.Invoke(SetGridValuesAfterReadSub)
            Exit Sub
        End If
        mPLC.Read(PLCTC.MemoryType.DM, DMValue(DMIndex), 1)
    End Sub
    Private Sub mPLC_ReadDone(ByVal type As PLCTC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal stringValue() As String) Handles mPLC.ReadDone
        ' The value is stored at the current DMIndex, so it lands in the right slot only if
        ' ReadDone comes before AfterReadDone advances the index.
        GridValue(DMIndex) = CStr(values(0))
    End Sub
    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Dim r As Integer
        ' The file is overwritten on each print and then opened with the program associated with
        ' .txt files.
        Dim f As New IO.StreamWriter(common.AppPath() & "LanesMilesHours.txt")
        For r = 0 To grd.Rows.Count - 1
            f.WriteLine(CStr(grd.Item(0, r).Value) & " = " & CStr(grd.Item(3, r).Value))
        Next
        f.Close()
        Diagnostics.Process.Start(common.AppPath() & "LanesMilesHours.txt")
    End Sub

End Class

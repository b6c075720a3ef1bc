' Reads and writes single Data Memory words on a PLC through PLCTC, using the port number from the
' Comm setting. Loading the form opens the connection and closing the form closes it. Read and
' Write first check that the typed text is numeric and then call PLCTC. Results come back through
' the ReadDone and AfterWriteDone events. For a write, the value and address texts are kept in
' fields so the completion balloon can show them.
Imports OmronDriver131

Public Class DMCheckerT
    Private WithEvents mPLC As PLCTC
    Private PortNumber As Integer
    Private mWriteValueText As String
    Private mWriteAddressText As String

    Public Sub New()
        PortNumber = CInt(My.Settings.Comm)
        ' This call is required by the designer.
        InitializeComponent()
    End Sub
    Friend Sub LoadPLC()

        mPLC = Nothing
        mPLC = New PLCTC(PortNumber)
        Try
            mPLC.Open()
        Catch ex As Exception
            doBalloon(MLString.ml_string(1490, "Connection Failed, Check Settings and Try Again"), 5)
            ' If Open throws, both buttons are disabled, so no Read or Write can be issued on a
            ' connection that failed to open.
            btnRead.Enabled = False
            btnWrite.Enabled = False
        End Try
    End Sub
    Private Sub ClosePLC()
        Try
            ' Any exception from Close or Dispose, or from mPLC being Nothing, is swallowed, so
            ' closing the form does not fail here.
            mPLC.Close()
            mPLC.Dispose()
            mPLC = Nothing
        Catch ex As Exception

        End Try
        Threading.Thread.Sleep(250)
    End Sub

    Private Sub DMCheckerT_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ClosePLC()
        Threading.Thread.Sleep(250)
    End Sub

    Private Sub DMCheckerT_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadPLC()
    End Sub

    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
        Try
            ' CInt only validates here; Read receives the raw text, not startAddress.
            Dim startAddress As Integer = CInt(txtStartAddress.Text)
        Catch ex As Exception
            doBalloon(MLString.ml_string(1577, "Starting Address Must Be A Number"), 4)
            Exit Sub
        End Try

        ' Requests one DM word; the text box is updated only when ReadDone is raised.
        mPLC.Read(PLCTC.MemoryType.DM, txtStartAddress.Text, 1)


    End Sub

    Private Sub mPLC_AfterWriteDone(type As PLCTC.MemoryType, Initial As String) Handles mPLC.AfterWriteDone
        ' The value and address shown are those captured when Write was clicked.
        doBalloon(MLString.ml_string(1578, "Value of ") & mWriteValueText & MLString.ml_string(1579, " was written  to Data Memory ") & mWriteAddressText, 3)

    End Sub

    Private Sub mPLC_ReadDone(type As PLCTC.MemoryType, Initial As String, message As String, values() As Integer, stringValue() As String) Handles mPLC.ReadDone
        ' Invoke runs the update on the form's thread; only values(0) is shown, matching the count
        ' of 1 requested.
        Invoke(Sub()
                   Me.txtReadValue.Text = values(0)
               End Sub)


    End Sub

    Private Sub btnWrite_Click(sender As Object, e As EventArgs) Handles btnWrite.Click
        Dim mDataValues(0) As Integer

        Try
            mDataValues(0) = CInt(txtValue.Text)
        Catch ex As Exception
            doBalloon(MLString.ml_string(1580, "Write Value must be a number"), 4)
            Exit Sub
        End Try
        '  Check to make sure that the starting address is a number

        Try
            Dim writeAddress As Integer = CInt(txtWriteAddress.Text)
        Catch ex As Exception

            doBalloon(MLString.ml_string(1581, "Write Address Mus Be A Number"), 4)
            Exit Sub

        End Try

        ' Kept for AfterWriteDone; a second Write before that event overwrites them.
        mWriteValueText = txtValue.Text
        mWriteAddressText = txtWriteAddress.Text
        mPLC.Write(PLCTC.MemoryType.DM, mWriteAddressText, 1, mDataValues)

    End Sub
End Class

' A test form that connects to a PLC over Ethernet and reads or writes DM values, using the start
' address and count typed into text boxes. Every call goes through the single mPLC field, which
' OpenOmronIP replaces on each connect. Read results come back through the ReadDone event.
Imports KOSICOMM

Public Class TestEthernet
    Public HostIP As String = "192.168.1.237"
    Public ClientIP As String = "192.168.1.101"

    ''' <summary>
    ''' Declared WithEvents, so assigning a new instance moves the ReadDone handler to that
    ''' instance.
    ''' </summary>
    Private WithEvents mPLC As PLC_EthernetCP1W_CIF41

    Private Sub OpenOmronIP(ByVal IP As String)
        If mPLC Is Nothing Then
            Try

                mPLC = New PLC_EthernetCP1W_CIF41(HostIP, IP)
                If mPLC.TestConnectionDM Then
                    lblIPCnn.Text = IP & " Connection OK"
                Else
                    lblIPCnn.Text = IP & " Connection Failed "
                End If
            Catch ex As OutOfMemoryException
                lblIPCnn.Text = IP & " Connection Failed "

            End Try
        Else
            mPLC = Nothing
            Try
                mPLC = New PLC_EthernetCP1W_CIF41(HostIP, IP)
                If mPLC.TestConnectionDM Then
                    lblIPCnn.Text = IP & " Connection OK"
                Else
                    lblIPCnn.Text = IP & " Connection Failed "
                End If
            Catch ex As OutOfMemoryException
                lblIPCnn.Text = IP & " Connection Failed "

            End Try
        End If
    End Sub

    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click

        ' Needs a connection from OpenOmronIP first; CInt throws if the count text is not numeric.
        Me.mPLC.ReadDM(Me.txtVal.Text, CInt(Me.txtNum.Text))

    End Sub

    Private Sub mPLC_ReadDone(Initial As String, values As String()) Handles mPLC.ReadDone

        For i As Integer = 0 To values.Length - 1
            ' Values are appended and separated by spaces, and the box is never cleared, so
            ' successive reads accumulate.
            Me.txtRead.Text &= values(i) & " "
        Next
    End Sub

    Private Sub TestEthernet_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call OpenOmronIP(Me.ClientIP)
        Call OpenOmronIP(Me.ClientIP)
    End Sub

    Private Sub btncnn_Click(sender As Object, e As EventArgs) Handles btncnn.Click
        Call OpenOmronIP(Me.ClientIP)
    End Sub

    Private Sub btnWrite_Click(sender As Object, e As EventArgs) Handles btnWrite.Click
        ' A one-element array, so only the single value from txtWrite is passed.
        Dim arr(0) As Integer
        arr(0) = CInt(Me.txtWrite.Text)
        mPLC.WriteDM(Me.txtVal.Text, CInt(Me.txtNum.Text), arr)
    End Sub
End Class

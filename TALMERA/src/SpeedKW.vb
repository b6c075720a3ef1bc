' Lets the user view and change a set of speed values held in a PLC's DM memory over a serial
' port. Reading is a chain of events: a one-word read at "0585" must pass the machine check before
' ten words at "0681" are read into the combo boxes. Sending runs the other way: ten values are
' written at "0681", and only when that write finishes is one derived value written at "0692".
' mControls holds the combos in register order, which ties each read word to its box.
Option Strict On
Public Class SpeedKW

#Region "Constructor Defaults and Declarations"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Lets SettingCombos run SetReadValue through Me.Invoke, so the control text is set on the
    ''' form's UI thread.
    ''' </summary>
    Private Delegate Sub SetReadValuesToControl(ByVal C As System.Windows.Forms.Control, ByVal value As String)

#End Region

#Region "Variables"
    Private PortNumber As Integer
    Private mCheckMachine As Boolean
    ''' <summary>
    ''' mNextDM and DM are never touched by the code here.
    ''' </summary>
    Private mNextDM As Integer = 0
    Private DM(11) As String
    Dim SetupCombos As delLoadCombos = AddressOf LoadCombos
    Dim mControls As New ArrayList()
    Private Delegate Sub delLoadCombos()
    Private WithEvents mPLC As PLC
    Dim mSetReadValues As SetReadValuesToControl = AddressOf SetReadValue
    ''' <summary>
    ''' Only element 0 is used; Send fills it and the "0681" write-done handler sends it on to
    ''' "0692".
    ''' </summary>
    Dim mControlsToWrite(11) As Integer
#End Region

#Region "General Functions"
    ''' <summary>
    ''' Items start at 25 even though the loop starts at 20. The first seven combos get 25 to 110
    ''' (86 items) and the last three get 25 to 80 (56 items). cboRamp and cboFastTurning are not
    ''' filled here.
    ''' </summary>
    Private Sub LoadCombos()
        For a = 20 To 110
            If a >= 25 And a <= 110 Then cbo10ips.Items.Add(a)
            If a >= 25 And a <= 110 Then cbo14ips.Items.Add(a)
            If a >= 25 And a <= 110 Then cbo18ips.Items.Add(a)
            If a >= 25 And a <= 110 Then cbo22ips.Items.Add(a)
            If a >= 25 And a <= 110 Then cbo26ips.Items.Add(a)
            If a >= 25 And a <= 110 Then cbo30ips.Items.Add(a)
            If a >= 25 And a <= 110 Then cboHigh.Items.Add(a)
            If a >= 25 And a <= 80 Then cboLowOntoLane.Items.Add(a)
            If a >= 25 And a <= 80 Then cboTurning.Items.Add(a)
            If a >= 25 And a <= 80 Then cboOut.Items.Add(a)
        Next
    End Sub

    ''' <summary>
    ''' The order matters: index i receives DM word i of the "0681" read. The first ten entries
    ''' follow the same order as value(0..9) in Send.
    ''' </summary>
    Private Sub LoadControlArrayList()
        mControls.Add(cbo10ips)
        mControls.Add(cbo14ips)
        mControls.Add(cbo18ips)
        mControls.Add(cbo22ips)
        mControls.Add(cbo26ips)
        mControls.Add(cbo30ips)
        mControls.Add(cboHigh)
        mControls.Add(cboLowOntoLane)
        mControls.Add(cboTurning)
        mControls.Add(cboOut)
        mControls.Add(cboRamp)
        mControls.Add(cboFastTurning)
    End Sub

    Private Sub SetButtonStates(ByVal C As System.Windows.Forms.Control, ByVal Enable As Boolean)
        Dim args(1) As Object
        args(0) = C
        args(1) = Enable
        Me.Invoke(common.SetButtonState, args)
    End Sub

    ''' <summary>
    ''' Only ComboBox and Label controls are updated; any other control is left unchanged.
    ''' </summary>
    Public Sub SetReadValue(ByVal C As System.Windows.Forms.Control, ByVal value As String)
        If TypeOf C Is ComboBox Then C.Text = value : Exit Sub
        If TypeOf C Is Label Then C.Text = value : Exit Sub

    End Sub

    Private Sub SettingCombos(ByVal c As Control, ByVal V As String)
        Dim args(1) As Object
        args(0) = c
        args(1) = V
        Me.Invoke(mSetReadValues, args)
    End Sub


    Private Sub SpeedKW_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The control list and PortNumber are set before LoadPLC, which opens the port number read
        ' from My.Settings.Comm.
        LoadControlArrayList()
        PortNumber = CInt(My.Settings.Comm)
        SetupCombos()
        LoadPLC()
    End Sub

    Private Sub SpeedKW_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Any failure while closing is ignored, so the form always closes.
        Try
            mPLC.Close()
            mPLC.Dispose()
            mPLC = Nothing
        Catch ex As Exception
        End Try
        Threading.Thread.Sleep(250)
    End Sub

    Friend Sub LoadPLC()
        mPLC = Nothing
        mPLC = New PLC(PortNumber, 4000)
        Try
            ' If Open fails, mPLC is still assigned, and Read then stops at its IsPortOpen check.
            mPLC.Open()
        Catch ex As Exception
            common.doBalloon(MLString.ml_string(1490, "Connection Failed, Check Settings and Try Again"), 3)
        End Try
    End Sub


#End Region

#Region "MenuStrip Code"
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Read()
    End Sub

    Private Sub Read()
        If Not mPLC.IsPortOpen Then Exit Sub
        ' Reads one word; the reply's handling starts the read chain.
        mPLC.Read(PLC.MemoryType.DM, "0585", 1)
    End Sub

    Private Sub Send()
        Dim value(9) As Integer
        Try
            ' Any blank or non-numeric box makes CInt throw. Send then exits without writing
            ' anything.
            value(0) = CInt(cbo10ips.Text)
            value(1) = CInt(cbo14ips.Text)
            value(2) = CInt(cbo18ips.Text)
            value(3) = CInt(cbo22ips.Text)
            value(4) = CInt(cbo26ips.Text)
            value(5) = CInt(cbo30ips.Text)
            value(6) = CInt(cboHigh.Text)
            value(7) = CInt(cboLowOntoLane.Text)
            value(8) = CInt(cboTurning.Text)
            value(9) = CInt(cboOut.Text)

            ' For example, a LowOntoLane value of 40 gives 52, which is written to "0692" after
            ' the main write completes.
            mControlsToWrite(0) = (CInt(cboLowOntoLane.Text) + 12)
        Catch ex As Exception
            Exit Sub
        End Try

        mPLC.Write(PLC.MemoryType.DM, "0681", value)

    End Sub

#End Region

#Region "PLC Code"
    Private Sub mPLC_ReadDone(ByVal type As TALMERA.PLC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal valuesBCD() As Integer, ByVal stringValue As String) Handles mPLC.ReadDone
        Dim d(9) As Object

        Select Case Initial

            Case ("0585")
                mCheckMachine = False
                ' The check passes only when the one-word reply text is one of "39" through "47";
                ' any other reply leaves mCheckMachine False.
                If Not (stringValue = "39" Or stringValue = "40" Or stringValue = "41" Or stringValue = "42" Or stringValue = "43" Or stringValue = "44" Or stringValue = "45" Or stringValue = "46" Or stringValue = "47") Then Exit Sub

                mCheckMachine = True

            Case ("0681")
                ' The reply needs at least ten values. Each value becomes the text of the combo at
                ' the same index in mControls.
                For i = 0 To 9
                    d(i) = values(i)
                    Call SettingCombos(CType(mControls(i), Control), CStr(values(i)))
                Next

        End Select
    End Sub

    Private Sub mPLC_AfterReadDone(ByVal type As TALMERA.PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone
        ' mCheckMachine is cleared and set again on every model reply, so each read goes on only
        ' when its own check passes.
        If mCheckMachine = False Then common.doBalloon(MLString.ml_string(969, "This is not a the correct lane machine"), 3) : Exit Sub

        ' The "0681" read is started only after a "0585" reply passes the check. The "0681" reply
        ' does not change the flag, so it keeps the result of that check.
        If Initial = "0585" Then
            mPLC.Read(PLC.MemoryType.DM, "0681", 10)
            Exit Sub
        End If
        If Initial = "0681" Then
            common.doBalloon(MLString.ml_string(841, "Read Successful"), 3)
            ' Goes through Invoke, so the Send button is enabled on the UI thread.
            SetButtonStates(btnSend, True)
        End If
    End Sub

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        Send()
    End Sub

    Private Sub mPLC_AfterWriteDone(ByVal type As TALMERA.PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone
        Select Case Initial
            Case ("0681")
                Dim values(0) As Integer

                values(0) = mControlsToWrite(0)
                ' Writing "0692" only after "0681" finishes keeps the two writes in order.
                mPLC.Write(PLC.MemoryType.DM, "0692", values)

            Case ("0692")

                common.doBalloon(MLString.ml_string(1474, "Download Complete!"), 3)
        End Select
    End Sub

    Private Sub mPLC_ReadError(ByVal type As TALMERA.PLC.MemoryType, ByVal Initial As String) Handles mPLC.ReadError
        ' Also fires when a read in the chain times out, and the chain then stops.
        common.doBalloon(MLString.ml_string(1011, "Read Timed Out - Check Connection"), 3)
    End Sub

    Private Sub mPLC_WriteError(ByVal type As TALMERA.PLC.MemoryType, ByVal Initial As String) Handles mPLC.WriteError
        common.doBalloon(MLString.ml_string(1012, "Write Timed Out - Check Connection"), 3)
    End Sub

#End Region


End Class

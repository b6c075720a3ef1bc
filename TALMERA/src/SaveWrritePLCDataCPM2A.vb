' Drives a form that copies a PLC's DM memory to and from a grid of 300 rows by 20 columns. On
' load it builds a table of 300 four-digit DM start addresses, spaced 20 words apart, and opens
' the serial PLC link. Reading and writing run as event chains. A button sends the first 20-word
' block, and each AfterReadDone or AfterWriteDone handler sends the next one, with grdIndex as the
' shared row and address cursor until it reaches 300. Read words are shown as four hex digits per
' cell, and the grid can be saved to or reloaded from an XML file before it is written back.
Option Strict Off
Option Explicit On

Imports System.IO
Imports OpenNETCF.IO.Ports

Public Class SaveWrritePLCDataCPM2A

#Region "Varibles"

    Private C As String = ""
    Private C1 As String = ""
    Private Abort As Integer
    Private AN As String
    Private a As String
    Private b As String
    Private WriteProg As Integer
    Private WriteDM As Integer
    Private ReadProg As Integer
    Private ReadDM As Integer
    Private mMachine As Machine = New Machine
    Private mModel As MachineAndModel
    Private SaveMe As Boolean = True
    Private WithEvents mPLC As PLC
    ''' <summary>
    ''' The Comm setting goes through CInt, so it must hold a numeric port number or the form fails
    ''' to construct.
    ''' </summary>
    Private PortNumber As Integer = CInt(My.Settings.Comm)
    ''' <summary>
    ''' Start addresses of the 300 DM blocks, one per grid row, filled in the Load handler as
    ''' zero-padded strings from 0000 to 5980.
    ''' </summary>
    Private DM(299) As String
    ''' <summary>
    ''' Row cursor shared by the read and write chains. It picks both the grid row and the
    ''' DM(grdIndex) address, and the value 300 ends a chain.
    ''' </summary>
    Private grdIndex As Integer = 0
    ''' <summary>
    ''' Used with Invoke so the PLC event handlers run IndexLevelBar on the thread that owns
    ''' LevelBar1.
    ''' </summary>
    Private SetLevelBar As New delLevelBar(AddressOf IndexLevelBar)
    Private BarIndex As Integer = 0

#End Region

#Region "Delegates"
    Private Delegate Sub delLevelBar(ByVal value As Integer, ByVal State As Boolean)
#End Region


    ''' <summary>
    ''' Shows the progress bar at the given value. Hiding it also resets the bar and BarIndex to
    ''' zero.
    ''' </summary>
    Private Sub IndexLevelBar(ByVal value As Integer, ByVal State As Boolean)

        LevelBar1.Value = value
        LevelBar1.Visible = State

        If State = False Then
            LevelBar1.Value = 0
            BarIndex = 0
        End If

    End Sub


#Region "PLC METHODS"

    Friend Sub LoadPLC()
        mPLC = Nothing
        ' Any previous PLC instance is dropped before a new one is built on the configured port.
        mPLC = New PLC(PortNumber, 65000)
        Try
            mPLC.Open()
        Catch ex As Exception
            ' If the port cannot open, reading and writing stay disabled for this form, while file
            ' load and save remain usable.
            doBalloon(ml_string(1490, "Connection Failed, Check Settings and Try Again"), 5)
            btnReadSave.Enabled = False
            btnWrite.Enabled = False
        End Try
    End Sub

    Private Sub ClosePLC()
        ' Every exception is swallowed, so closing with no open PLC (mPLC Nothing) simply moves on
        ' to the pause.
        Try
            mPLC.Close()
            mPLC.Dispose()
            mPLC = Nothing
        Catch ex As Exception

        End Try
        System.Threading.Thread.Sleep(250)
    End Sub

#End Region

#Region "Code"
    ''' <summary>
    ''' Maps the current machine to the label text shown on load. Machines without a listed case
    ''' yield an empty string.
    ''' </summary>
    Private Function MachineTextFromKOSISettings() As String

        Select Case mMachine
            Case Machine.WalkerTC
                Return "Walker Touch Screen for KUSTODIAN"
            Case Machine.IONTC
                Return "ION Touch Screen for KUSTODIAN"
            Case Machine.Kustodian
                Return "KUSTODIAN"
            Case Machine.KustodianPlus
                Return "KUSTODIAN PLUS"
            Case Machine.KustodianION
                Return "KUSTODIAN ION"
            Case Machine.KustodianWalker
                Return "KUSTODIAN WALKER"
            Case Machine.PhoenixSModelB
                Return "PHOENIX S MODEL B"
            Case Machine.PhoenixSModelC
                Return "PHOENIX S MODEL C"
            Case Machine.Standard
                Return "STANDARD"
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Every branch, and the fall-through Return, yields an empty string whatever the machine and
    ''' model.
    ''' </summary>
    Private Function WhatMachineAndModel() As String

        Select Case mMachine
            Case Machine.Kustodian, Machine.KustodianPlus, Machine.KustodianION
                Select Case mModel
                    Case MachineAndModel.Kustodian7P, MachineAndModel.Kustodian8L, MachineAndModel.Kustodian8K, MachineAndModel.Kustodian7R, MachineAndModel.Kustodian8R, MachineAndModel.Kustodian9A
                        Return ""

                    Case MachineAndModel.Kustodian9E, MachineAndModel.Kustodian9F, MachineAndModel.Kustodian9G, MachineAndModel.Kustodian9H
                        Return ""

                    Case MachineAndModel.KustodianPlus9W, MachineAndModel.KustodianPlus9X, _
                    MachineAndModel.KustodianPlus9Y, MachineAndModel.KustodianPlus9Z, MachineAndModel.KustodianPlusA1
                        Return ""

                    Case MachineAndModel.KustodianIONI20, MachineAndModel.KustodianIONI21, MachineAndModel.KustodianIONI22
                        Return ""
                End Select

            Case Machine.Standard, Machine.PhoenixSModelB, Machine.PhoenixSModelC
                Select Case mModel
                    Case MachineAndModel.StandardS9, MachineAndModel.StandardS10, MachineAndModel.PhoenixSB11, MachineAndModel.PhoenixSB12, _
                    MachineAndModel.PhoenixSC1, MachineAndModel.PhoenixSC12
                        Return ""
                    Case Else

                        Return ""
                End Select

            Case Machine.KustodianWalker
                Select Case mModel

                End Select

        End Select

        Return ""

    End Function

    Private Sub SaveWrritePLCDataCPM2A_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        ClosePLC()

        ' Together with the pause inside ClosePLC, form closing waits about half a second.
        System.Threading.Thread.Sleep(250)

    End Sub

    Private Sub SaveWrritePLCDataCPM2A_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        lblAlert.Text = ml_string(1651, "PLC Software file written MUST MATCH what is in Lane Machine!!") & _
            ControlChars.Cr & ml_string(1652, "Example: If you read a 9A file you can only write a 9A file.")

        mMachine = Jalmeria.Machines.GetMachine(CInt(My.Settings.MT))


        ' The same MT setting is cast straight to MachineAndModel, while the machine comes from
        ' GetMachine.
        mModel = CType(CInt(My.Settings.MT), MachineAndModel)

        lblMachine.Text = ml_string(1653, "KOSI Settings is set for: ") & MachineTextFromKOSISettings() & _
            ml_string(1654, " : IS THIS CORRECT?")

        ' Addresses advance by 20 words per row because each read or write moves 20 words, e.g. i
        ' = 7 gives 140. Under Option Strict Off the numbers convert to strings implicitly.
        For i As Integer = 0 To 299
            If i = 0 Then
                DM(i) = 0
            Else
                DM(i) = 20 * i
            End If

        Next

        ' Left-pads to four digits, e.g. "140" becomes "0140" and "0" becomes "0000". From i = 50
        ' on ("1000") no padding is needed.
        For i As Integer = 0 To 299

            Select Case DM(i).Length
                Case 1
                    DM(i) = "000" & DM(i)
                Case 2
                    DM(i) = "00" & DM(i)
                Case 3
                    DM(i) = "0" & DM(i)
            End Select

        Next i


        For i As Integer = 0 To 19
            grd.Sheets(0).Columns(i).Width = 45
        Next

        ' The PLC is opened last, after the address table exists, since the button and event
        ' handlers index DM.
        LoadPLC()

    End Sub

    ''' <summary>
    ''' Formats a 0–65535 word as four hex digits by repeated division by 4096, 256, 16 and 1.
    ''' Example: 4660 gives 1 (rest 564), 2 (rest 52), 3 (rest 4), 4, so "1234".
    ''' </summary>
    Private Function BCDtoHex(ByVal value As Integer) As String
        ' Values above one 16-bit word return an empty string, which leaves that grid cell blank.
        If value > 65535 Then Return ""

        Dim val As Single = 4096
        Dim newVal As String = ""
        Dim s As String = ""
        For valIndex As Integer = 1 To 4
            s = Int(value / val).ToString()
            ' Removes the digit just emitted, so the next, smaller place value works on the
            ' remainder.
            value -= val * CInt(s)
            If s = "15" Then s = "F"
            If s = "14" Then s = "E"
            If s = "13" Then s = "D"
            If s = "12" Then s = "C"
            If s = "11" Then s = "B"
            If s = "10" Then s = "A"
            newVal = newVal & s

            val /= 16
        Next

        Return newVal
    End Function

    ''' <summary>
    ''' Parses hex text in four-character groups, each as place values 4096, 256, 16, 1. Example:
    ''' "1A2F" = 4096 + 2560 + 32 + 15 = 6703.
    ''' </summary>
    Private Function HexToBCD(ByVal response As String) As Integer
        Dim hexValues As Integer
        Dim Value As Single
        Dim Val, newVal As Single
        Dim s, y As String


        ' The length must be a multiple of four or Substring throws. Each group restarts newVal,
        ' so only the last group's value is returned.
        For hexValues = 0 To response.Length - 1 Step 4
            Dim hexString As String = response.Substring(hexValues, 4)
            Val = 4096
            newVal = 0
            'This for loop reads the HEX string and
            'converts it into decimal and sorts out the
            'letters that are returned from hex i.e A,B,C,D,E,F
            For valIndex As Integer = 1 To 4
                y = Mid(hexString, valIndex, 1)
                s = Mid(hexString, valIndex, 1)
                ' Only uppercase A–F are mapped here. Digit characters stay as strings and are
                ' converted implicitly in the multiplication below.
                If y = "A" Then s = 10
                If y = "B" Then s = 11
                If y = "C" Then s = 12
                If y = "D" Then s = 13
                If y = "E" Then s = 14
                If y = "F" Then s = 15
                newVal = newVal + (s * Val)
                Val = Val / 16
                Value = newVal
            Next
        Next
        Return Value

    End Function

    ''' <summary>
    ''' Gives all 20 columns a text cell type, so the cells hold the hex strings as text.
    ''' </summary>
    Private Sub SetTextCellType()

        Dim t As New FarPoint.Win.Spread.CellType.TextCellType

        For i As Integer = 0 To 19
            grd.ActiveSheet.Columns(i).CellType = t
        Next

    End Sub
#End Region

#Region "Buttons"

    ''' <summary>
    ''' Clears every cell, then starts a read chain from row 0. Rows 1–299 are requested by
    ''' mPLC_AfterReadDone.
    ''' </summary>
    Private Sub btnReadSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadSave.Click


        For i As Integer = 0 To 299
            For j As Integer = 0 To 19

                grd.Sheets(0).SetText(i, j, "")


            Next
        Next


        SetTextCellType()

        grdIndex = 0
        BarIndex = 0

        ' Requests the first 20 words at DM(0). The response arrives through ReadDone, which fills
        ' row 0.
        mPLC.Read(PLC.MemoryType.DM, DM(0), 20)

    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click

        grdIndex = 0
        BarIndex = 0

        ' With an empty first cell there is nothing to write, so the chain never starts.
        If grd.Sheets(0).GetText(0, 0) = "" Then
            Exit Sub
        End If


        Dim s As String()
        ReDim s(19)

        For i As Integer = 0 To 19
            s(i) = grd.Sheets(0).GetText(grdIndex, i)
        Next

        ' Echoes the target DM address to the console.
        Console.WriteLine(DM(grdIndex))

        mPLC.WriteStringInHex(PLC.MemoryType.DM, DM(grdIndex), 20, s)

        ' Row 0 has been sent, so the cursor moves to row 1, where mPLC_AfterWriteDone continues.
        grdIndex = 1

    End Sub

    Private Sub btnSaveFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveFile.Click

        If grd.Sheets(0).GetText(0, 0) = "" Then
            Exit Sub
        End If

        Dim saveFileDialog1 As New System.Windows.Forms.SaveFileDialog()

        saveFileDialog1.InitialDirectory = AppPath() & "Software\"
        saveFileDialog1.Filter = "xml Files (*.xml)|*.xml"

        saveFileDialog1.ShowDialog()
        Dim newFile As String = Nothing

        ' A cancelled dialog leaves FileName empty, so nothing is saved.
        If saveFileDialog1.FileName <> "" Then newFile = saveFileDialog1.FileName

        If newFile <> "" Then
            grd.Save(newFile, True)
        End If

    End Sub

    ''' <summary>
    ''' The grid is cleared before the dialog opens, so cancelling leaves it empty.
    ''' </summary>
    Private Sub btnLoadData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadData.Click

        For i As Integer = 0 To 299
            For j As Integer = 0 To 19

                grd.Sheets(0).SetText(i, j, "")


            Next
        Next

        Dim filename As String = Nothing

        Dim fileDlg As New OpenFileDialog
        fileDlg.Filter = "xml File|*.xml"
        fileDlg.Title = ml_string(1655, "Open PLC Data File for Writing  to Lane Machine?")

        If fileDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            filename = fileDlg.FileName
            grd.Open(filename)
            ' The cell type is set again after Open, which may replace the sheet's column
            ' settings.
            SetTextCellType()
        End If

    End Sub

#End Region


    ''' <summary>
    ''' Writes the 20 returned words into the current row as hex text, then advances the cursor. The
    ''' chain relies on this running before AfterReadDone for the same block.
    ''' </summary>
    Private Sub mPLC_ReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal valuesBCD() As Integer, ByVal stringValue As String) Handles mPLC.ReadDone

        For i As Integer = 0 To 19
            grd.Sheets(0).SetText(grdIndex, i, BCDtoHex(valuesBCD(i)))
        Next i

        grdIndex += 1

    End Sub

    ''' <summary>
    ''' Either finishes at row 300 or requests the next block. Trace: ReadDone fills row 299 and
    ''' sets grdIndex to 300, so the next call here shows success instead of reading.
    ''' </summary>
    Private Sub mPLC_AfterReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterReadDone

        If grdIndex = 300 Then
            doBalloon(ml_string(841, "Read Successful"), 3)
        Else
            mPLC.Read(PLC.MemoryType.DM, DM(grdIndex), 20)
            BarIndex += 1
            ' The handler may run off the UI thread, so the bar update is marshalled through
            ' Invoke.
            Me.LevelBar1.Invoke(SetLevelBar, BarIndex, True)
        End If
    End Sub

    ''' <summary>
    ''' Each completed write sends the row at the cursor and then advances it. btnWrite leaves it at
    ''' 1, so rows 1–299 go out here, and the call after row 299 sees 300 and reports completion.
    ''' </summary>
    Private Sub mPLC_AfterWriteDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mPLC.AfterWriteDone
        If grdIndex = 300 Then
            doBalloon(ml_string(1502, "Data Write Complete"), 5)
        Else
            Dim s As String()
            ReDim s(19)

            For i As Integer = 0 To 19
                s(i) = grd.Sheets(0).GetText(grdIndex, i)
            Next

            Console.WriteLine(DM(grdIndex))

            mPLC.WriteStringInHex(PLC.MemoryType.DM, DM(grdIndex), 20, s)

            grdIndex += 1
            BarIndex += 1
            Me.LevelBar1.Invoke(SetLevelBar, BarIndex, True)
        End If
    End Sub

End Class

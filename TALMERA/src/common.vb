' Holds helpers the forms call from anywhere: hex and text conversions that turn controller words
' into pattern names, delimiter-based substring helpers, tooltip markup and message balloons. It
' also keeps a history of downloaded patterns in dsP, saved as Patterns.xml beside the executable.
' OpenPatternsDataset loads or creates that file, and AddDownloadedPattern appends a row and
' rewrites the whole file, so loading must come first or the saved history is replaced by only the
' new rows. Module fields such as dsP and the status flags are one shared state for the whole
' program.
Imports System.Data.SqlClient
Imports System.Net
Imports System.IO
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports FarPoint
Imports System.Globalization
Imports System.Threading


Module common
    Public Thoughtware As String
    Public CurrentThoughtware As String
    Public MachineThoughtware As String
    Public CurrentMachine As String

    Public LoginSucceeded As Boolean = False
    Public SelectedCulture As CultureInfo
    Public ReadingPattern As Boolean = False
    ''' <summary>
    ''' Takes the text after the last backslash and cuts it at its last dot, so C:\Pat\ABC.pat gives
    ''' ABC; a name with no dot makes Remove(-1) throw.
    ''' </summary>
    Public Function GetOnlyPatternNameFromFilePath(ByVal FilePath As String) As String
        Dim startindex As Integer = (FilePath.LastIndexOf("\")) + 1
        Dim EndIndex As Integer = FilePath.LastIndexOf(".") + 1
        Dim Extension As String = FilePath.Substring(EndIndex)
        Dim OnlyfileName As String = FilePath.Substring(startindex)
        EndIndex = OnlyfileName.LastIndexOf(".")
        Return OnlyfileName.Remove(EndIndex)
    End Function
    ''' <summary>
    ''' Left-pads with zeros up to len, so ("7", 3) gives "007"; longer input comes back unchanged.
    ''' </summary>
    Public Function FillZeroBefore(ByVal strInput As String, ByVal len As Int16) As String
        Dim resultString As String = strInput
        While resultString.Length < len
            resultString = "0" & resultString
        End While

        Return resultString
    End Function

    ''' <summary>
    ''' Text/Value pair for list controls; ToString returns Text, so a Nothing Text throws when
    ''' displayed.
    ''' </summary>
    Friend Class MyObject
        Public Text As String
        Public Value As Long

        Public Sub New(ByVal text As String, ByVal value As Long)
            Me.Text = text
            Me.Value = value
        End Sub

        Public Overrides Function ToString() As String
            Return Text.ToString
        End Function
    End Class

    Public Function DisplayMachineName() As String
        Jalmeria.Machines.GetMachine(My.Settings.MT)
        Return Jalmeria.Machines.EnumToMachineAndModelString(My.Settings.MT)
    End Function

    ''' <summary>
    ''' Blocks until a response arrives; GetResponse raises WebException for error statuses and
    ''' failed connections, and every exception maps to False.
    ''' </summary>
    Public Function GotInternet() As Boolean
        Dim Result As Boolean = False

        Try
            Dim WebReq As HttpWebRequest
            WebReq = WebRequest.Create("http://www.google.com")

            Dim WebRes As HttpWebResponse
            WebRes = WebReq.GetResponse()

            WebReq.Abort()

            If WebRes.StatusCode = HttpStatusCode.OK Then
                Result = True
            End If

        Catch ex As WebException
            Result = False
        Catch ex As Exception
            Result = False
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' These delegate fields point at the control and message routines below so they can be passed
    ''' as values.
    ''' </summary>
    Public RunMsg As delMsg = AddressOf RunMessageBox
    Public SetButtonState As delButtons = AddressOf EnableDisableButtons
    Public SetButtonVisibleState As delControlsVisible = AddressOf VisibleInvisbleControls
    Public Delegate Sub delMsg(ByVal ID As Integer, ByVal txt As String)
    Public Delegate Sub delButtons(ByVal C As Control, ByVal Enable As Boolean)
    Public Delegate Sub delControlsVisible(ByVal C As Control, ByVal Visible As Boolean)

    ''' <summary>
    ''' One dataset for the downloaded-pattern history, shared by OpenPatternsDataset and
    ''' AddDownloadedPattern.
    ''' </summary>
    Public dsP As New dsPatterns
    Public pOpendsPatterns As Boolean = False
    Public DownloadSlot As String = ""
    Public Lang As String = ""
    Public manualsfound As Boolean = False
    Public Sub UpdateLabelText(ByVal L As Label, ByVal msg As String)
        ' The type test fails only when L is Nothing, so a null label is skipped.
        If (TypeOf L Is Label) Then
            L.Text = msg
        End If
    End Sub

    ''' <summary>
    ''' Joins 1 to 4 body lines with &lt;br&gt; under the title; any other Lines value gives an
    ''' empty string, and text goes in as-is, so markup in it is kept.
    ''' </summary>
    Public Function GetToolTipStuff(ByVal Lines As Integer, ByVal Title As String, ByVal Line1 As String, Optional ByVal Line2 As String = "", Optional ByVal Line3 As String = "", Optional ByVal Line4 As String = "") As String
        Dim T As String
        Select Case Lines
            Case 1
                T = "<table><tr><td><parm><img src='res://jalmeria_ICON_32.gif'></parm></td><td><b><parm>" & Title & "</parm></b></td></tr></table><parm></parm><div style='margin:1 12'><parm>" & Line1 & "</parm></div><parm></parm><table><tr><td><parm></parm></td><td><b><parm></parm></b></td></tr></table>"
            Case 2
                T = "<table><tr><td><parm><img src='res://jalmeria_ICON_32.gif'></parm></td><td><b><parm>" & Title & "</parm></b></td></tr></table><parm></parm><div style='margin:1 12'><parm>" & Line1 & "<br>" & Line2 & "</parm></div><parm></parm><table><tr><td><parm></parm></td><td><b><parm></parm></b></td></tr></table>"
            Case 3
                T = "<table><tr><td><parm><img src='res://jalmeria_ICON_32.gif'></parm></td><td><b><parm>" & Title & "</parm></b></td></tr></table><parm></parm><div style='margin:1 12'><parm>" & Line1 & "<br>" & Line2 & "<br>" & Line3 & "</parm></div><parm></parm><table><tr><td><parm></parm></td><td><b><parm></parm></b></td></tr></table>"
            Case 4
                T = "<table><tr><td><parm><img src='res://jalmeria_ICON_32.gif'></parm></td><td><b><parm>" & Title & "</parm></b></td></tr></table><parm></parm><div style='margin:1 12'><parm>" & Line1 & "<br>" & Line2 & "<br>" & Line3 & "<br>" & Line4 & "</parm></div><parm></parm><table><tr><td><parm></parm></td><td><b><parm></parm></b></td></tr></table>"
            Case Else
                T = ""
        End Select
        Return T
    End Function

    ''' <summary>
    ''' Only adds 0.05, so 1.26 returns 1.31; nothing is rounded here.
    ''' </summary>
    Public Function RoundUp(ByVal num As Single) As Single
        Return (num + 0.05)
    End Function

    Public Capping As Integer = 227
    Public Rail As Integer = 197

    ''' <summary>
    ''' Mod keeps the sign, so -3 Mod 2 is -1 and negatives count as odd.
    ''' </summary>
    Public Function IsOdd(ByVal lngNumber As Long) As Boolean
        Return (lngNumber Mod 2) <> 0
    End Function

    ''' <summary>
    ''' Needs at least 20 entries, each a hex string whose digit pairs are character codes, so
    ''' "4142" becomes "AB". Walking back from the last entry, entries equal to zero are blanked
    ''' until one greater than zero is met; a string that is not a valid number, such as 41A2,
    ''' throws in that compare and also ends the walk. Pieces holding a double quote are blanked,
    ''' dots become spaces, and the result is padded to at least 40 characters.
    ''' </summary>
    Public Function GetPatternName(ByVal values As System.Collections.ObjectModel.Collection(Of String)) As String
        Dim PatName As String = ""
        Dim names(19) As String
        Dim totl As Integer
        For i As Integer = 0 To 19
            names(i) = HexToString(values(i))
        Next
        For i As Integer = 19 To 0 Step -1
            Try
                If (values(i) > 0) Then
                    Exit For
                ElseIf values(i) = 0 Then
                    ' "0000" decodes to two NUL characters, so trailing zero words are swapped for
                    ' visible spaces.
                    names(i) = "  "
                End If
            Catch ex As Exception
                Exit For
            End Try
        Next
        For p As Integer = 0 To 19
            If names(p).Contains("""") Then
                names(p) = "  "
            End If
            PatName = PatName & names(p)
        Next
        totl = PatName.Length
        PatName = PatName.Replace(".", " ")
        totl = PatName.Length
        While totl < 40
            PatName = PatName & " "
            totl = PatName.Length
        End While
        Return PatName
    End Function

    '------------------------------------------------------------
    ' Gets a string in between two string or char delimeters
    '------------------------------------------------------------
    Public Function GetStringInBetween(ByVal s As String, ByVal t As Char, ByVal n1 As Integer, ByVal n2 As Integer) As String
        Dim index1, index2 As Integer
        Dim Result As String = ""
        ' Only characters strictly between the two found positions are kept: ("a,b,c", ",", 1, 2)
        ' gives "b".
        index1 = GetNthIndex(s, t, n1)
        index2 = GetNthIndex(s, t, n2)
        For i As Integer = 0 To (s.Length - 1)
            If i > index1 And i < index2 Then
                Result &= s(i)
            End If
        Next
        Return Result
    End Function
    ''' <summary>
    ''' Returns the zero-based index of the nth t; with fewer than n it returns how many were found,
    ''' so ("a,b", ",", 3) gives 1.
    ''' </summary>
    Public Function GetNthIndex(ByVal s As String, ByVal t As Char, ByVal n As Integer) As Integer
        Dim count As Integer = 0
        For i As Integer = 0 To (s.Length - 1)
            If s(i) = t Then
                count += 1
                If count = n Then
                    Return i
                End If
            End If
        Next
        Return count
    End Function
    ''' <summary>
    ''' Counts positions before the nth t, which equals its index: ("ab,c", ",", 1) gives 2.
    ''' </summary>
    Public Function GetCharacterCountToACharacter(ByVal s As String, ByVal t As Char, ByVal n As Integer) As Integer
        Dim count As Integer = 0
        Dim n1 As Integer
        n1 = GetNthIndex(s, t, n)
        For i As Integer = 0 To (s.Length - 1)
            If i < n1 Then
                count += 1
            End If
        Next
        Return count
    End Function
    ''' <summary>
    ''' Starts at 1 and adds each position after the nth t, so ("ab,c", ",", 1) gives 2.
    ''' </summary>
    Public Function GetCharacterCountAfterACharacter(ByVal s As String, ByVal t As Char, ByVal n As Integer) As Integer
        Dim count As Integer = 1
        Dim n1 As Integer
        n1 = GetNthIndex(s, t, n)
        For i As Integer = 0 To (s.Length - 1)
            If i > n1 Then
                count += 1
            End If
        Next
        Return count
    End Function
    ''' <summary>
    ''' Decodes two hex digits per character until Data is empty; an odd length or a non-hex pair
    ''' throws and the literal "00" is returned, while empty input gives an empty string.
    ''' </summary>
    Public Function HexToString(ByVal Data As String) As String
        Try
            Dim TempChr As String = ""
            Dim TempVal As String = ""
            While (Data.Length > 0)
                TempChr = Convert.ToChar(Convert.ToUInt32(Data.Substring(0, 2), 16)).ToString
                Data = Data.Substring(2, Data.Length - 2)
                TempVal = TempVal & TempChr
            End While
            Return TempVal
        Catch ex As Exception
            Return "00"
        End Try
    End Function

    ''' <summary>
    ''' Hex adds no leading zero, so a character code below 16 yields one digit instead of a pair.
    ''' </summary>
    Public Function StringToHex(ByVal Data As String) As String
        Dim TempChr As String = ""
        Dim TempVal As String = ""

        While (Data.Length > 0)
            TempChr = Hex(Asc(Data.Substring(0, 1).ToString))
            Data = Data.Substring(1, Data.Length - 1)
            TempVal = TempVal & TempChr
        End While

        Return TempVal
    End Function


    ''' <summary>
    ''' Drops characters from the right until four remain, then parses as hex: "12345" becomes
    ''' "1234", which is 4660.
    ''' </summary>
    Public Function HexToInteger(ByVal HexVal As String) As Integer
        While HexVal.Length > 4
            HexVal = HexVal.Remove(HexVal.Length - 1, 1)
        End While
        Return CInt("&H" & HexVal)
    End Function



    Public FillDataGrid As delFillGrid = AddressOf FillGrid
    Public Delegate Sub delFillGrid(ByVal g As FpSpread, ByVal dt As DataTable)
    ''' <summary>
    ''' Clears DataSource before binding dt; any failure is shown in a message box instead of being
    ''' thrown.
    ''' </summary>
    Public Sub FillGrid(ByVal g As FpSpread, ByVal dt As DataTable)
        Try
            g.Sheets(0).DataSource = Nothing
            g.Sheets(0).DataSource = dt
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Windows counts Hide and Show calls, so each Hide needs a matching Cursor.Show to bring the
    ''' cursor back.
    ''' </summary>
    Public Sub HideCursor()
        Cursor.Current = Cursors.Default
        Cursor.Hide()
    End Sub
    ''' <summary>
    ''' A missing key or value gives Nothing, which CStr turns into an empty string and so False;
    ''' any registry error is also False.
    ''' </summary>
    Public Function isAcvtiveSyncInstalled() As Boolean
        Try
            If CStr(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows CE Services", "MajorVersion", Nothing)) = "" Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public mThoughtwareMatched As Boolean = False

    ''' <summary>
    ''' Clears before reading so repeat calls don't double the rows; when the file is absent the
    ''' current dsP is written to create it.
    ''' </summary>
    Public Sub OpenPatternsDataset()
        If File.Exists(AppPath() & "Patterns.xml") Then
            dsP.Clear()
            dsP.ReadXml(AppPath() & "Patterns.xml")
        Else
            dsP.WriteXml(AppPath() & "Patterns.xml")
        End If
    End Sub

    Public ReadOnly Property PatternsDataset() As dsPatterns
        Get
            Return dsP
        End Get
    End Property

    ''' <summary>
    ''' The date is stored as a short-date string in the current culture.
    ''' </summary>
    Public Sub AddDownloadedPattern(ByVal Program As String, ByVal Name As String, ByVal dDate As DateTime)
        Dim newRow As dsPatterns.dtPatternsRow = PatternsDataset.dtPatterns.NewdtPatternsRow

        newRow.Programs = Program
        newRow.Name = Name
        newRow._Date = dDate.ToShortDateString
        PatternsDataset.dtPatterns.AdddtPatternsRow(newRow)
        PatternsDataset.WriteXml(AppPath() & "Patterns.xml")
    End Sub
    Public SetLabelText As delLabelText = AddressOf UpdateLabelText
    Public Delegate Sub delLabelText(ByVal L As Label, ByVal msg As String)

    ''' <summary>
    ''' Only Buttons change; other control types are left alone.
    ''' </summary>
    Public Sub EnableDisableButtons(ByVal C As Control, ByVal Enable As Boolean)
        If (TypeOf C Is Button) Then
            C.Enabled = Enable
        End If
    End Sub

    ''' <summary>
    ''' The type test fails only for Nothing, so a null control is ignored.
    ''' </summary>
    Public Sub VisibleInvisbleControls(ByVal C As Control, ByVal Visible As Boolean)
        If (TypeOf C Is Control) Then
            C.Visible = Visible
        End If
    End Sub

    ''' <summary>
    ''' Looks up the text by ID through MLString; ID 722 passes a timeout of -1 instead of 5.
    ''' </summary>
    Public Sub RunMessageBox(ByVal ID As Integer, ByVal txt As String)
        Dim msg As String = MLString.ml_string(ID, txt)
        Dim Timeout As Integer = 5
        Select Case ID
            Case 722
                Timeout = -1
        End Select
        doBalloon(msg, Timeout)
    End Sub
    ''' <summary>
    ''' An Integer second argument binds here rather than to the AlertType overload, since an exact
    ''' Integer match beats the narrowing conversion to an enum.
    ''' </summary>
    Public Sub doBalloon(ByVal msg As String, ByVal TimeOut As Integer)
        MessageBoxEx.Show(msg, "", MessageBoxButtons.OK, MessageBoxIcon.Information,
                       MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, TimeOut, "")
    End Sub
    ''' <summary>The icon a balloon shows; each value is the MessageBoxIcon it stands for.</summary>
    Public Enum AlertType
        OK = MessageBoxIcon.None
        Information = MessageBoxIcon.Information
        Warning = MessageBoxIcon.Warning
        Critical = MessageBoxIcon.Error
    End Enum
    ''' <summary>Shows msg with the given icon for 5 seconds.</summary>
    Public Sub doBalloon(ByVal msg As String, Optional ByVal icon As AlertType = AlertType.Information)
        MessageBoxEx.Show(msg, "", MessageBoxButtons.OK, CType(icon, MessageBoxIcon),
                       MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
    End Sub
    ''' <summary>
    ''' Offers Yes, No and Cancel with Yes preselected, passing -1 as the timeout, and returns the
    ''' button chosen.
    ''' </summary>
    Public Function DoQuestionBalloon(ByVal msg As String) As DialogResult
        Return MessageBoxEx.Show(msg, "", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, _
                                 MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, -1, "")
    End Function
    ''' <summary>
    ''' Ends with a backslash so callers append bare file names.
    ''' </summary>
    Function AppPath() As String
        Return Application.StartupPath & "\"
    End Function
    Private Sub ReadEmbeddedXML()
        Dim objDataSet As DataSet = New DataSet()
        Dim objStream As Stream = _
           [Assembly].GetExecutingAssembly.GetManifestResourceStream("TALMERA.InitialPatternSettingsStandardPXSMC.xml")
        objDataSet.ReadXml(objStream)
    End Sub
    Public Sub PlayBeep()
        Dim SoundPlayer As New sound
        SoundPlayer.PlaySoundFile(AppPath() & "\beep1.wav")
    End Sub
End Module

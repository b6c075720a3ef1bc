' Edits and stores the program's machine settings in My.Settings: machine type, firmware entry,
' COM port, transfer brush, update checks, default microliters and graph colouring. On load, the
' combos are filled and the saved values shown while FormIsLoading blocks saving. After that,
' picking a machine refills the firmware list, and picking a firmware entry saves at once and
' refreshes the model label, window title and main menus. A separate import path reads pattern
' rows from an earlier program's Jet database, copies each row into the shared ExportPattern array
' and writes it out as a text file, while a wait dialog runs on its own thread; names that fail to
' write collect in mErrors and are reported at the end.
Imports System.Data.OleDb
Imports System.Threading

Public Class frmKosiSettings
    ''' <summary>
    ''' True only while the Load handler runs; drpThoughtware_SelectedIndexChanged checks it so that
    ''' filling controls during load does not trigger SaveData with half-set values.
    ''' </summary>
    Dim FormIsLoading As Boolean = False
    Private mMachine As Machine
    Private PatternName As String = ""
    ''' <summary>
    ''' Has 227 slots (indexes 0 to 226), one per column of a pattern row.
    ''' ConvertAccessPatternsToText fills it for one row at a time and WritePattern writes it out,
    ''' so the two calls must alternate row by row.
    ''' </summary>
    Private ExportPattern(226) As String
    ''' <summary>
    ''' Background thread that shows the modal wait box during pattern conversion; it is started and
    ''' aborted only inside ConvertAccessPatternsToText.
    ''' </summary>
    Private mWait As Thread
    ''' <summary>
    ''' Line-feed separated names of patterns whose file could not be written; reset at the start of
    ''' each conversion and read afterwards to choose between the success balloon and the warning
    ''' dialog.
    ''' </summary>
    Private mErrors As String
    ''' <summary>
    ''' Shared buffer for the text of the confirmation question and the conversion warning.
    ''' </summary>
    Dim msg As String = ""


    ''' <summary>
    ''' Saves on every close, so whatever the controls hold at that moment becomes the stored
    ''' settings.
    ''' </summary>
    Private Sub frmKosiSettings_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Call SaveData()
    End Sub



    Private Sub frmMachineSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' ShowData sets drpMachine, whose handler refills drpThoughtware and selects item 0; that
        ' selection raises drpThoughtware_SelectedIndexChanged, which must see this flag and skip
        ' saving.
        FormIsLoading = True

        Call DisplayMachineName()
        Call LoadComboNumbers()
        ' Must come after LoadComboNumbers, because ShowData picks the COM port by item position
        ' and needs drpComm already filled.
        Call ShowData()

        FormIsLoading = False
    End Sub
    '==========================================================================
    ' Purpose: wait box
    ' Used by: ConvertAccessPatternsToText
    '==========================================================================
    Private Sub DoWait()
        ' Runs on the mWait thread, so ShowDialog blocks only that thread while the conversion
        ' loop keeps working on the UI thread; the box goes away when ConvertAccessPatternsToText
        ' aborts the thread.
        Dim frm As New Wait
        frm.CustomText = MLString.ml_string(897, "Converting Patterns... (it may take a few minutes) ")
        frm.ShowDialog()
    End Sub

    '==========================================================================
    ' Purpose: display the machine model according to the settings
    ' Used by: frmMachineSettings_Load, cmdApply_Click,
    '          drpThoughtware_SelectedIndexChanged
    '==========================================================================
    Private Sub DisplayMachineName()
        ' Maps the stored MT code to a Machine value and sets the model label from it; a value
        ' with no case leaves the label text unchanged.
        Dim currentMachine As Machine = Jalmeria.Machines.GetMachine(My.Settings.MT)


        Dim tempMachine As Integer = My.Settings.MT
        Select Case currentMachine
            Case Machine.IONTC
                lblModel.Text = "IONTC for KUSTODIAN ION Touch Screen"
            Case Machine.WalkerTC
                lblModel.Text = "WalkerTC for KUSTODIAN Walker Touch Screen"
            Case Machine.Kustodian
                lblModel.Text = "for KUSTODIAN"
            Case Machine.KustodianPlus
                lblModel.Text = "for KUSTODIAN PLUS"

            Case Machine.KustodianION
                ' For these two machine types, the brush setting is forced to "Y" and saved
                ' immediately, even before the user presses Apply or OK.
                chkBrush.Checked = True
                My.Settings.Brush = "Y"
                My.Settings.Save()
                lblModel.Text = "for KUSTODIAN ION"
            Case Machine.KustodianWalker
                chkBrush.Checked = True
                My.Settings.Brush = "Y"
                My.Settings.Save()
                lblModel.Text = "for KUSTODIAN WALKER"
            Case Machine.PhoenixSModelB
                lblModel.Text = "for PHONENIX S MODEL B"
            Case Machine.PhoenixSModelC
                lblModel.Text = "for PHONENIX S MODEL C"
            Case Machine.Standard
                lblModel.Text = "for STANDARD"
        End Select
        ' The window title is built from the raw MT code rather than from the mapped enum, and the
        ' version label comes from the assembly version.
        MdiMain.Text = "Jalmeria KOSI 2011 - " & Jalmeria.Machines.EnumToMachineAndModelString(tempMachine)
        lblApplicationVersion.Text = MLString.ml_string(905, "version ") & My.Application.Info.Version.ToString

    End Sub

    '==========================================================================
    ' Purpose: Load Combo Boxes
    '==========================================================================
    Private Sub LoadComboNumbers()
        Dim n As Integer

        ' Ports 1 to 50 occupy indexes 0 to 49, which is why ShowData selects port n with index n
        ' - 1; for example, a stored Comm of "3" selects index 2.
        For n = 1 To 50
            Me.drpComm.Items.Add(n)
        Next
        Try
            drpComm.Text = My.Settings.Comm
        Catch ex As Exception

        End Try


        ' Adds the nine values 20, 25, ..., 60.
        For n = 20 To 60 Step 5
            cboDefaultMicroliters.Items.Add(n)
        Next
        Try
            ' If the stored value cannot be converted to an integer, the catch stores 50, saves it
            ' and shows 50, so a bad setting is repaired on the first load.
            cboDefaultMicroliters.Text = CInt(My.Settings.DefaultMicroliters)
        Catch ex As Exception


            ' Default of 50, the same fallback that SaveData uses when the box is empty.
            My.Settings.DefaultMicroliters = 50
            My.Settings.Save()
            cboDefaultMicroliters.Text = 50

        End Try


    End Sub


    '==========================================================================
    ' Purpose: show data according to machine selected
    ' Used by: frmMachineSettings_Load, drpThoughtware_SelectedIndexChanged
    '==========================================================================
    Private Sub ShowData()

        ' Machine must be set before TW, because changing the machine index clears and refills
        ' drpThoughtware; setting TW first would point the saved index into the old list.
        drpMachine.SelectedIndex = My.Settings.Machine
        drpThoughtware.SelectedIndex = My.Settings.TW

        If My.Settings.Brush = "Y" Then
            chkBrush.Checked = True
        Else
            chkBrush.Checked = False
        End If

        ' Only the exact string "0" clears the box; any other stored value checks it.
        If My.Settings.CheckForUpdate = "0" Then
            chkUpdate.Checked = False
        Else
            chkUpdate.Checked = True
        End If

        If My.Settings.CheckForWebUpdate = "0" Then
            chkWebContent.Checked = False
        Else
            chkWebContent.Checked = True
        End If

        'Get COM Number
        drpComm.SelectedIndex = CInt(My.Settings.Comm) - 1
        ' Converts through CInt, so a stored value that cannot be converted throws here;
        ' LoadComboNumbers has already replaced such a value with 50 earlier in the same load.
        cboDefaultMicroliters.Text = CInt(My.Settings.DefaultMicroliters)
        If My.Settings.ApplyBlueGradient = True Then
            cboApplyBlue.Text = "Yes"
        Else
            cboApplyBlue.Text = "No"
        End If

    End Sub
    '==========================================================================
    ' Purpose: save entry screen data
    ' Used by: frmKosiSettings_FormClosing, cmdOK_Click, cmdApply_Click,
    '          drpThoughtware_SelectedIndexChanged
    '==========================================================================
    Private Sub SaveData()
        Dim currentMachine As Machine
        ' Both combo indexes are stored by position, so they stay valid only while the item order
        ' in drpMachine and in each firmware list stays the same.
        My.Settings.Machine = Me.drpMachine.SelectedIndex
        My.Settings.TW = Me.drpThoughtware.SelectedIndex

        ' Requires a firmware item to be selected; MT receives that item's numeric code. For
        ' example, "9K" under the second machine entry stores 15.
        My.Settings.MT = CType(drpThoughtware.SelectedItem, common.MyObject).Value
        My.Settings.Comm = drpComm.Text
        ' Stores the firmware name as hex character codes, built by ConvertThoughtwareTextToAscii.
        My.Settings.Thoughtware = ConvertThoughtwareTextToAscii(drpThoughtware.Text)

        ' The brush box decides whether the pattern wizard and interactive designer menus are
        ' shown.
        If chkBrush.Checked Then
            My.Settings.Brush = "Y"
            MdiMain.mnuPatternWizard.Visible = True
            MdiMain.mnuInterActiveDesigner.Visible = True
        Else
            My.Settings.Brush = "N"
            MdiMain.mnuPatternWizard.Visible = False
            MdiMain.mnuInterActiveDesigner.Visible = False
        End If

        currentMachine = Jalmeria.Machines.GetMachine(My.Settings.MT)   ' 3/4/09
        Select Case currentMachine
            ' Overrides the brush choice above: for these two machine types, both menus stay
            ' hidden even with the brush checked.
            Case Machine.WalkerTC, Machine.IONTC
                MdiMain.mnuPatternWizard.Visible = False
                MdiMain.mnuInterActiveDesigner.Visible = False
        End Select
        ' 12/12/12
        If chkUpdate.Checked Then
            My.Settings.CheckForUpdate = "1"
        Else
            My.Settings.CheckForUpdate = "0"
        End If


        If chkWebContent.Checked Then
            My.Settings.CheckForWebUpdate = "1"
        Else
            My.Settings.CheckForWebUpdate = "0"
        End If

        ' An empty box stores 50; any other text is assigned as it stands.
        If cboDefaultMicroliters.Text = "" Then
            My.Settings.DefaultMicroliters = 50
        Else
            My.Settings.DefaultMicroliters = cboDefaultMicroliters.Text
        End If

        If cboApplyBlue.Text = "Yes" Then
            My.Settings.ApplyBlueGradient = True
        Else
            My.Settings.ApplyBlueGradient = False
        End If


        ' Settings are persisted before DoSystemMenu runs, so the main window rebuilds its menu
        ' from the values just written.
        My.Settings.Save()

        MdiMain.DoSystemMenu()   '2/17/09

    End Sub
    '=============================================================
    'Purpose: writes ExportPattern to a pattern text file
    'Used By: ConvertAccessPatternsToText
    '=============================================================
    Private Sub WritePattern(ByVal PatternName As String)
        Dim f As String
        Dim fnum As Integer

        ' Writes to <AppPath>Patterns\<name>.txt; the Patterns folder is created by the caller
        ' before the first write.
        f = common.AppPath() & "Patterns\" & PatternName & ".txt"
        ' An existing file of the same name is removed first, so each conversion replaces earlier
        ' output instead of adding to it.
        If System.IO.File.Exists(f) Then
            System.IO.File.Delete(f)
        End If
        Try
            ' Writes one line per slot, always 227 lines; an empty slot becomes an empty line.
            Dim writer As New IO.StreamWriter(f, False)
            For fnum = 0 To 226
                writer.WriteLine(ExportPattern(fnum))
            Next fnum
            writer.Close()
        Catch ex As Exception
            ' Any failure to write only records the pattern name, so the remaining rows are still
            ' converted.
            If mErrors = "" Then
                mErrors = PatternName
            Else
                mErrors += vbLf & PatternName
            End If
        End Try

    End Sub
    '==========================================================================
    'Purpose: Convert 5.x Patterns To Text
    'Used by: btnGetPatterns_Click
    'HISTORY: Created 7/15/06
    '==========================================================================
    Private Sub ConvertAccessPatternsToText()
        Dim i, j As Integer
        ' Cleared on every run, so the final report lists failures from this conversion only.
        mErrors = ""
        Dim pats As DataTable = GetAccessPatterns()
        ' Nothing is returned when reading the database throws; the conversion stops before any
        ' folder, thread or file is touched.
        If pats Is Nothing Then
            common.doBalloon(MLString.ml_string(1496, "Failed to connect to KOSI database"), 3)
            Exit Sub
        End If

        If Not System.IO.Directory.Exists(common.AppPath() & "Patterns\") Then
            System.IO.Directory.CreateDirectory(common.AppPath() & "Patterns\")
        End If
        ' The wait box is started only after the database has been read, so it covers just the
        ' conversion and file writing.
        mWait = New Thread(AddressOf DoWait)
        mWait.Start()
        Try

        ' make pattern_name the primary key
        Dim cols(0) As DataColumn
        ' Column 0 becomes the primary key so that Rows.Find can look rows up by their first
        ' value; setting the key requires those values to be unique and non-null.
        cols(0) = pats.Columns(0)
        pats.PrimaryKey = cols
        Dim num As Integer = pats.Rows.Count - 1
        Dim RowName As String
        Dim row As DataRow
        ' index from 0 for consistency
        For i = 0 To 226
            ExportPattern(i) = ""
        Next
        For i = 0 To num
            ' Takes the key of row i and then finds that same row through the primary key.
            RowName = pats.Rows(i).Item(0)
            row = pats.Rows.Find(RowName)
            For j = 0 To 226
                ' Each column is read inside its own Try, so a table with fewer than 227 columns
                ' leaves the missing slots empty instead of ending the loop; DBNull values also
                ' become empty strings.
                Try
                    If row(j) Is DBNull.Value Then
                        ExportPattern(j) = ""
                    Else
                        ExportPattern(j) = row(j)
                    End If
                Catch ex As Exception
                    ExportPattern(j) = ""
                End Try
            Next

            ' Column 1 supplies the file name for this row; this assigns the form field, while
            ' WritePattern receives it as its own parameter.
            PatternName = ExportPattern(1)
            Call WritePattern(PatternName)

        Next

        Finally
        ' Runs even when the loop throws, so the wait box never stays open after the conversion
        ' ends.
        mWait.Abort()
        End Try

        ' With no recorded failures a short balloon is shown; otherwise a warning dialog lists
        ' each failed name on its own line.
        If mErrors = "" Then
            common.doBalloon(MLString.ml_string(906, "Pattern retrieval from previous version completed."), 3)
        Else
            msg = MLString.ml_string(906, "Pattern retrieval from previous version completed.") & vbLf
            msg = msg & MLString.ml_string(907, "The Following Patterns were not converted") & vbLf
            msg = msg & mErrors & vbLf
            msg = msg & MLString.ml_string(908, "Try exporting them manually from the older version.")
            MessageBoxEx.Show(msg, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
        End If


    End Sub
    Private Function GetAccessPatterns() As DataTable
        Dim str As String
        Dim db As String = ""
        Dim ds As New DataSet
        Dim name As String
        ' The chosen previous-machine name is compared with the localised strings, so the combo
        ' items must match exactly what ml_string returns for each case.
        name = cboPrevious.Text

        Select Case name
            Case MLString.ml_string(975, "Kustodian")
                db = "C:\Kustodian\Kustodian2.mdb"
            Case MLString.ml_string(976, "Kustodian Plus")
                db = "C:\Kustodian+\Kustodian2.mdb"
            Case MLString.ml_string(977, "PhoenixS Model B")
                db = "C:\PhoenixSO\Kustodian2.mdb"
            Case MLString.ml_string(979, "PhoenixS Model C")
                db = "C:\PhoenixS\Kustodian2.mdb"
            Case MLString.ml_string(980, "Standard")
                db = "C:\Standard\Kustodian2.mdb"
            Case MLString.ml_string(981, "Kustodian ION")
                db = "C:\Kustodian\Kustodian2.mdb"
        End Select

        Try
            ' Opens the file with the Jet 4.0 OLE DB provider, which reads only .mdb databases.
            str = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
            "Data source=" & db

            Dim conn As OleDbConnection = New OleDbConnection(str)
            Dim sql As String = "Select * From CenterH"

            Dim adt As OleDbDataAdapter = New OleDbDataAdapter
            adt.SelectCommand = New OleDbCommand(sql, conn)
            ' Fill opens and closes the connection itself; any exception here, such as a missing
            ' file or table, makes the function return Nothing.
            adt.Fill(ds)
        Catch ex As Exception
            Return Nothing
        End Try

        ' Every column of table CenterH arrives in the first table of the DataSet, in the table's
        ' own column order; ConvertAccessPatternsToText relies on that order.
        Return ds.Tables(0)

    End Function

    Private Function ConvertThoughtwareTextToAscii(ByVal val As String) As String
        'S3002 -> 5333303032 = 0x53 0x33 0x30 0x30 0x32
        Dim n As Integer
        ' Each character becomes its code in upper-case hex with no separators; for example, "9K"
        ' gives 57 -> "39" and 75 -> "4B", so the result is "394B".
        ConvertThoughtwareTextToAscii = ""
        For n = 0 To val.Length - 1
            ConvertThoughtwareTextToAscii = ConvertThoughtwareTextToAscii & Hex(Asc(val(n)))
        Next

    End Function

    ''' <summary>
    ''' Rebuilds the firmware list for the chosen machine; the case numbers are the item positions
    ''' in drpMachine, which is also what SaveData stores as Machine.
    ''' </summary>
    Private Sub drpMachine_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles drpMachine.SelectedIndexChanged
        'Nothing selected.

        If Me.drpMachine.SelectedIndex = -1 Then
            Exit Sub
        End If

        ' Item order defines the TW index kept in settings, so inserting or reordering items makes
        ' saved indexes point at a different firmware. The same name can carry different codes per
        ' machine, for example S3002 is 325 on Standard and 141 on Phoenix S Model C.
        Me.drpThoughtware.Items.Clear()
        ' The brush box first returns to the saved setting, so switching away from a machine that
        ' forced it on restores the user's stored choice.
        If My.Settings.Brush = "Y" Then
            chkBrush.Checked = True
        Else
            chkBrush.Checked = False
        End If
        ' Each entry pairs a display name with the code that SaveData stores in MT; codes do not
        ' follow list order (for example, "7R" is 3 while "8K" is 2).
        Select Case Me.drpMachine.SelectedIndex
            Case 0  'KUSTODIAN

                drpThoughtware.Items.Add(New common.MyObject("7P", 0))
                drpThoughtware.Items.Add(New common.MyObject("7R", 3))
                drpThoughtware.Items.Add(New common.MyObject("8K", 2))
                drpThoughtware.Items.Add(New common.MyObject("8L", 1))
                drpThoughtware.Items.Add(New common.MyObject("8R", 4))
                drpThoughtware.Items.Add(New common.MyObject("9A", 5))
                drpThoughtware.Items.Add(New common.MyObject("9D", 6))
                drpThoughtware.Items.Add(New common.MyObject("9E", 7))
                drpThoughtware.Items.Add(New common.MyObject("9F", 8))
                drpThoughtware.Items.Add(New common.MyObject("9G", 9))
                drpThoughtware.Items.Add(New common.MyObject("9H", 10))
                drpThoughtware.Items.Add(New common.MyObject("9K", 11))
                drpThoughtware.Items.Add(New common.MyObject("9L", 12))
            Case 1  'KUSTODIAN PLUS
                drpThoughtware.Items.Add(New common.MyObject("9K", 15))
                drpThoughtware.Items.Add(New common.MyObject("9L", 16))
                drpThoughtware.Items.Add(New common.MyObject("9M", 17))

                drpThoughtware.Items.Add(New common.MyObject("9S", 23))
                drpThoughtware.Items.Add(New common.MyObject("9T", 24))
                drpThoughtware.Items.Add(New common.MyObject("9U", 25))
                drpThoughtware.Items.Add(New common.MyObject("9W", 26))
                drpThoughtware.Items.Add(New common.MyObject("9X", 27))
                drpThoughtware.Items.Add(New common.MyObject("9Y", 28))
                drpThoughtware.Items.Add(New common.MyObject("9Z", 29))
                drpThoughtware.Items.Add(New common.MyObject("A1", 30))
                drpThoughtware.Items.Add(New common.MyObject("A2", 31))
                drpThoughtware.Items.Add(New common.MyObject("A3", 32))
                ' For this machine, and for each later case that repeats this line, the brush box
                ' is forced on after the list is filled.
                chkBrush.Checked = True

            Case 2  'ION 
                drpThoughtware.Items.Add(New common.MyObject("I16", 160))
                drpThoughtware.Items.Add(New common.MyObject("I17", 161))
                drpThoughtware.Items.Add(New common.MyObject("I18", 162))
                drpThoughtware.Items.Add(New common.MyObject("I19", 163))
                drpThoughtware.Items.Add(New common.MyObject("I20", 164))
                drpThoughtware.Items.Add(New common.MyObject("I21", 165))
                drpThoughtware.Items.Add(New common.MyObject("I22", 166))
                drpThoughtware.Items.Add(New common.MyObject("I23", 167))
                drpThoughtware.Items.Add(New common.MyObject("I24", 168))


                chkBrush.Checked = True

            Case 3 'STANDARD
                drpThoughtware.Items.Add(New common.MyObject("S3002", 325))
                drpThoughtware.Items.Add(New common.MyObject("S3003", 300))
                drpThoughtware.Items.Add(New common.MyObject("S3004", 301))
                drpThoughtware.Items.Add(New common.MyObject("S3005", 302))
                drpThoughtware.Items.Add(New common.MyObject("S3006", 303))
                drpThoughtware.Items.Add(New common.MyObject("S3007", 315))
                drpThoughtware.Items.Add(New common.MyObject("S3008", 320))

                drpThoughtware.Items.Add(New common.MyObject("E1001", 350))
                drpThoughtware.Items.Add(New common.MyObject("E1002", 351))
                drpThoughtware.Items.Add(New common.MyObject("E1003", 304))
                drpThoughtware.Items.Add(New common.MyObject("E1004", 305))
                drpThoughtware.Items.Add(New common.MyObject("E1005", 306))
                drpThoughtware.Items.Add(New common.MyObject("E1007", 307))
                drpThoughtware.Items.Add(New common.MyObject("E1008", 316))
                drpThoughtware.Items.Add(New common.MyObject("E1009", 319))
                drpThoughtware.Items.Add(New common.MyObject("E1010", 322))
                drpThoughtware.Items.Add(New common.MyObject("E1105", 308))
                drpThoughtware.Items.Add(New common.MyObject("E1106", 312))
                drpThoughtware.Items.Add(New common.MyObject("E1107", 313))
                drpThoughtware.Items.Add(New common.MyObject("E1108", 314))
                drpThoughtware.Items.Add(New common.MyObject("E1109", 317))
                drpThoughtware.Items.Add(New common.MyObject("E1110", 318))
                drpThoughtware.Items.Add(New common.MyObject("E1111", 321))

                drpThoughtware.Items.Add(New common.MyObject("SE903", 353))
                drpThoughtware.Items.Add(New common.MyObject("SE904", 354))
                drpThoughtware.Items.Add(New common.MyObject("SE905", 355))
                drpThoughtware.Items.Add(New common.MyObject("SE907", 356))
                drpThoughtware.Items.Add(New common.MyObject("SE908", 357))
                drpThoughtware.Items.Add(New common.MyObject("SE909", 358))
                drpThoughtware.Items.Add(New common.MyObject("SE918", 310))
                drpThoughtware.Items.Add(New common.MyObject("SE919", 311))

                drpThoughtware.Items.Add(New common.MyObject("VB803", 359))
                drpThoughtware.Items.Add(New common.MyObject("VB804", 360))
                drpThoughtware.Items.Add(New common.MyObject("VB805", 361))
                drpThoughtware.Items.Add(New common.MyObject("VB806", 362))
                drpThoughtware.Items.Add(New common.MyObject("VB807", 363))
                drpThoughtware.Items.Add(New common.MyObject("VB808", 364))

                drpThoughtware.Items.Add(New common.MyObject("VB818", 309))
            Case 4 'PHOENIX S MODEL B
                drpThoughtware.Items.Add(New common.MyObject("ST991", 100))
                drpThoughtware.Items.Add(New common.MyObject("ST992", 101))
                drpThoughtware.Items.Add(New common.MyObject("ST993", 102))
                drpThoughtware.Items.Add(New common.MyObject("ST2000", 103))
                drpThoughtware.Items.Add(New common.MyObject("ST2001", 104))
                drpThoughtware.Items.Add(New common.MyObject("ST2002", 105))
                drpThoughtware.Items.Add(New common.MyObject("ST2003", 106))
                drpThoughtware.Items.Add(New common.MyObject("ST2004", 80))
                drpThoughtware.Items.Add(New common.MyObject("ST2005", 81))
                drpThoughtware.Items.Add(New common.MyObject("ST2006", 82))
                drpThoughtware.Items.Add(New common.MyObject("ST2007", 83))
                drpThoughtware.Items.Add(New common.MyObject("ST2008", 84))
                drpThoughtware.Items.Add(New common.MyObject("ST2009", 85))
            Case 5 'PHOENIX S MODEL C
                drpThoughtware.Items.Add(New common.MyObject("S3001", 140))
                drpThoughtware.Items.Add(New common.MyObject("S3002", 141))
                drpThoughtware.Items.Add(New common.MyObject("S3003", 120))
                drpThoughtware.Items.Add(New common.MyObject("S3004", 121))
                drpThoughtware.Items.Add(New common.MyObject("S3005", 122))
                drpThoughtware.Items.Add(New common.MyObject("S3006", 123))
                drpThoughtware.Items.Add(New common.MyObject("S3007", 124))
                drpThoughtware.Items.Add(New common.MyObject("S3008", 125))
            Case 6 'KUSTODIAN WALKER
                drpThoughtware.Items.Add(New common.MyObject("ZTR39", 183))
                drpThoughtware.Items.Add(New common.MyObject("ZTR40", 180))
                drpThoughtware.Items.Add(New common.MyObject("ZTR41", 181))
                drpThoughtware.Items.Add(New common.MyObject("ZTR42", 182))
                drpThoughtware.Items.Add(New common.MyObject("ZTR43", 184))
                drpThoughtware.Items.Add(New common.MyObject("ZTR44", 185))
                drpThoughtware.Items.Add(New common.MyObject("ZTR45", 186))
                drpThoughtware.Items.Add(New common.MyObject("ZTR46", 187))
                drpThoughtware.Items.Add(New common.MyObject("ZTR47", 188))
                drpThoughtware.Items.Add(New common.MyObject("ZTR48", 189))
                drpThoughtware.Items.Add(New common.MyObject("ZTR49", 190))
                chkBrush.Checked = True

            Case 7 'WalkerTC
                drpThoughtware.Items.Add(New common.MyObject("M28", 200))
                drpThoughtware.Items.Add(New common.MyObject("M29", 201))
                drpThoughtware.Items.Add(New common.MyObject("M30", 202))
                drpThoughtware.Items.Add(New common.MyObject("M31", 203))
                drpThoughtware.Items.Add(New common.MyObject("M32", 206))
                drpThoughtware.Items.Add(New common.MyObject("M33", 207))
                drpThoughtware.Items.Add(New common.MyObject("M33A", 208))
                chkBrush.Checked = True

            Case 8 'IONTC
                drpThoughtware.Items.Add(New common.MyObject("M28", 250))
                drpThoughtware.Items.Add(New common.MyObject("M29", 251))
                drpThoughtware.Items.Add(New common.MyObject("M30", 252))
                drpThoughtware.Items.Add(New common.MyObject("M31", 253))
                drpThoughtware.Items.Add(New common.MyObject("M32", 255))
                drpThoughtware.Items.Add(New common.MyObject("M33", 256))
                drpThoughtware.Items.Add(New common.MyObject("M33A", 257))
                chkBrush.Checked = True

        End Select
        ' Selecting the first entry raises drpThoughtware_SelectedIndexChanged; outside of load,
        ' this saves the new machine, TW = 0 and that entry's code immediately.
        drpThoughtware.SelectedIndex = 0   '4/27/09



    End Sub

    '==========================================================================
    ' Purpose: Convert previous KOSI database patterns into text files
    '==========================================================================
    Private Sub btnGetPatterns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetPatterns.Click
        Dim result As DialogResult


        ' Conversion needs a previous machine chosen, because GetAccessPatterns takes the database
        ' path from that choice.
        If cboPrevious.Text = "" Then
            common.doBalloon(MLString.ml_string(1497, "Select Previous Machine to Import Patterns"), 3)
            Exit Sub
        End If

        msg = MLString.ml_string(909, "You are about to retrieve patterns from a previous Version of KOSI ") & cboPrevious.Text & MLString.ml_string(910, " Are you sure you want to do this?")
        msg = msg & MLString.ml_string(911, " They will be copied to the Patterns folder of your main application folder.")
        result = common.DoQuestionBalloon(msg)
        ' Converts only after the user confirms the question balloon.
        If result = DialogResult.Yes Then
            Call ConvertAccessPatternsToText()
        End If
    End Sub

    Private Sub cmdDeviceManager_Click(sender As Object, e As EventArgs) Handles cmdDeviceManager.Click
        ' Opens the system Device Manager console so the user can look up the COM port number to
        ' enter in drpComm.
        Process.Start("devmgmt.msc")
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Saves before hiding and then opens a new Home form in the main window.
        SaveData()
        Me.Hide()
        MdiMain.openfromIntance(New Home)
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Hides without the SaveData call that cmdOK makes, then opens Home the same way.
        Me.Hide()
        MdiMain.openfromIntance(New Home)
    End Sub

    Private Sub cmdApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApply.Click
        ' Saves first, so DisplayMachineName reads the MT value just stored.
        Call SaveData()
        Call DisplayMachineName()
        common.doBalloon(MLString.ml_string(1489, "Information Saved"), 3)

    End Sub

    Private Sub btnUpdates_Click(sender As Object, e As EventArgs) Handles btnUpdates.Click
        ' Manual update check, triggered only by this button.
        UpdateController1.UpdateInteractive(Me)
    End Sub

    Private Sub btnDownloadFiullVersion_Click(sender As Object, e As EventArgs) Handles btnDownloadFiullVersion.Click
        ' Opens the download location through the shell's default handler for that URL.
        Process.Start("ftp://lanemachines.example/talmera/setup.exe")
    End Sub

    Private Sub cmdDeviceManager_MouseHover(sender As Object, e As EventArgs) Handles cmdDeviceManager.MouseHover

    End Sub

    Private Sub MachineInfoBox_MouseHover(sender As Object, e As EventArgs) Handles MachineInfoBox.MouseHover
        Dim result As String
        ' In every tooltip call in this form, the first argument equals the number of non-empty
        ' text lines that follow.
        result = common.GetToolTipStuff(3, MLString.ml_string(1588, "KOSI Settings"), MLString.ml_string(1592, "1. Select your Lane Machine Type"), MLString.ml_string(1593, "2. Select your Thoughtware in your Lane Machine PLC"), MLString.ml_string(1594, "3. If you have a Transfer Brush, Check the box "), "")
        C1SuperTooltip.SetToolTip(MachineInfoBox, result)


    End Sub

    Private Sub ImportFrom5xBox_MouseHover(sender As Object, e As EventArgs) Handles ImportFrom5xBox.MouseHover
        Dim result As String
        result = common.GetToolTipStuff(2, MLString.ml_string(1588, "KOSI Settings"), MLString.ml_string(1595, "1. Import patterns from a 5.x version of KOSI"), MLString.ml_string(1596, "2. A 5.x version of KOSI must be on your computer"), "", "")
        C1SuperTooltip.SetToolTip(ImportFrom5xBox, result)

    End Sub

    Private Sub cboDefaultMicroliters_MouseHover(sender As Object, e As EventArgs) Handles cboDefaultMicroliters.MouseHover
        Dim result As String
        result = common.GetToolTipStuff(4, MLString.ml_string(1588, "KOSI Settings"), MLString.ml_string(1597, "1. Set this to your pump settings"), MLString.ml_string(1598, "2. It has no affect on your Lane Machine"), MLString.ml_string(1599, "3. It is for calculating oil volumes only "), MLString.ml_string(1600, "4. ONLY TOUCH SCREEN WALKERS AND IONS ARE AFFECTED"))
        C1SuperTooltip.SetToolTip(cboDefaultMicroliters, result)

    End Sub

    Private Sub FraComm_MouseHover(sender As Object, e As EventArgs) Handles FraComm.MouseHover
        Dim result As String
        result = common.GetToolTipStuff(4, MLString.ml_string(1588, "KOSI Settings"), MLString.ml_string(1601, "1. Opens Device manager"), MLString.ml_string(1602, "2. Look for the Ports Entry"), MLString.ml_string(1603, "3. Click on the + sign to expand"), MLString.ml_string(1604, "4. Set com port number"))
        C1SuperTooltip.SetToolTip(FraComm, result)

    End Sub

    Private Sub cboApplyBlue_MouseHover(sender As Object, e As EventArgs) Handles cboApplyBlue.MouseHover
        Dim result As String
        result = common.GetToolTipStuff(1, MLString.ml_string(1588, "KOSI Settings"), MLString.ml_string(1605, "1. Yes = Blue gradient, No = Standard Blue Red Green graph colors"), "", "", "")
        C1SuperTooltip.SetToolTip(cboApplyBlue, result)
    End Sub

    Private Sub btnDownloadFiullVersion_MouseHover(sender As Object, e As EventArgs) Handles btnDownloadFiullVersion.MouseHover
        Dim result As String
        result = common.GetToolTipStuff(1, MLString.ml_string(1588, "KOSI Settings"), MLString.ml_string(1606, "1. Download latest full version installation file"), "", "", "")
        C1SuperTooltip.SetToolTip(btnDownloadFiullVersion, result)

    End Sub


    Private Sub btnCableQuestions_Click(sender As Object, e As EventArgs) Handles btnCableQuestions.Click
        ' Opens one topic of the compiled help file in the application folder; both the file name
        ' and the topic name pass through ml_string.
        Help.ShowHelp(Me, common.AppPath() & MLString.ml_string(1607, "KOSIHelp.chm"), HelpNavigator.Topic, MLString.ml_string(1608, "CableQuestions.html"))
    End Sub

    Private Sub btnUpdates_MouseHover(sender As Object, e As EventArgs) Handles btnUpdates.MouseHover
        Dim result As String
        result = common.GetToolTipStuff(1, MLString.ml_string(1588, "KOSI Settings"), MLString.ml_string(1609, "1. Check for Updates manually"), "", "", "")
        C1SuperTooltip.SetToolTip(btnUpdates, result)
    End Sub

    Private Sub drpThoughtware_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drpThoughtware.SelectedIndexChanged
        ' Skips saving while the form is loading (see FormIsLoading).
        If FormIsLoading Then
            Exit Sub
        End If

        ' Every firmware change after load, including the automatic first-item selection after a
        ' machine change, is saved at once.
        Call SaveData()  ' update the new machine type setting
        ' Lets pending window messages run before the label, title and controls are refreshed.
        Application.DoEvents()
        DisplayMachineName()
        ' Puts the just-saved values back into the controls, so the form shows exactly what was
        ' stored, including a brush setting forced by DisplayMachineName.
        ShowData()
        MdiMain.DoSystemMenu()

    End Sub

    Private Sub chkUpdate_CheckedChanged(sender As Object, e As EventArgs) Handles chkUpdate.CheckedChanged

    End Sub
End Class

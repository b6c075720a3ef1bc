''' <summary>
''' A form that saves a pattern under a name the user types. The pattern can go to the Patterns
''' folder or the PatternArchive folder under the application path, or to a file chosen in a save
''' dialog. The OK handler checks which of three radio buttons is set and sends the work to
''' SavePatternAs or SavePatternSomewhereElse. It then closes the form whatever the outcome. Both
''' save routes write only when the pattern's Validate returns an empty string, and they report
''' results through balloons.
''' </summary>
Public Class SaveAs

    ''' <summary>
    ''' Pattern handed to the constructor; both save routes validate and write this object.
    ''' </summary>
    Private WithEvents mPattern As Jalmeria.Pattern
    Private mPath As String
    Private mName As String

    Public Sub New(ByVal pName As String, ByVal Path As String, ByVal pPattern As Jalmeria.Pattern)
        ' Llamada necesaria para el Diseñador 
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        txtName.Text = pName
        mPattern = pPattern
        mPath = Path  '-- La ruta por defecto...
        mName = pName

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        common.doBalloon("Save As Canceled.", 3)
        Me.Close()
    End Sub


    ''' <summary>
    ''' The checks are separate Ifs, but the radio click handlers keep one button set, so one save
    ''' route runs. The form closes even after a failed save or a validation error.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim pFold As String = ""
        If Me.rdPatterns.Checked Then
            pFold = "Patterns"
            SavePatternAs(txtName.Text, pFold, mPath, mPattern)
        End If
        If Me.rdArchive.Checked Then
            pFold = "PatternArchive"
            SavePatternAs(txtName.Text, pFold, mPath, mPattern)
        End If
        If Me.rdSomewhereElse.Checked Then
            SavePatternSomewhereElse()
        End If

        Me.Close()
    End Sub

    '-- Para guardes los motivos...
    Private Function SavePatternAs(ByVal Name As String, ByVal Folder As String, ByVal Path As String, ByVal pPattern As Jalmeria.Pattern) As Boolean

        ' btnOK_Click passes mPattern here, so the typed name becomes the pattern's own name
        ' before Validate and the save both read it.
        pPattern.Pattern = Name

        If mPattern.Validate() = "" Then
            Try
                ' The incoming Path is replaced by AppPath plus folder plus name plus ".txt", e.g.
                ' name Star in Patterns gives AppPath() & "Patterns\Star.txt". A Folder matching
                ' neither case writes nothing but still reaches the success balloon.
                Select Case Folder
                    Case "Patterns"
                        Path = AppPath() & "Patterns\" & Name & ".txt"
                        mPattern.SaveAsTC(Path, CurrentMachine)
                    Case "PatternArchive"
                        Path = AppPath() & "PatternArchive\" & Name & ".txt"
                        mPattern.SaveAsTC(Path, CurrentMachine)
                End Select
                common.doBalloon("Pattern Saved", 5)
                Return True
            Catch ex As Exception
                common.doBalloon("Pattern couldn't be saved", 5)
                Return False
            End Try
        Else
            common.doBalloon("Pattern Design Error", 5)
            Return False
        End If

    End Function

    Private Sub SavePatternSomewhereElse()
        ' Validation runs first, and its message decides below whether the dialog appears at all
        ' or an error box is shown instead.
        Dim Messg As String = mPattern.Validate()
        Dim diag As New SaveFileDialog
        diag.Filter = "Pattern Files (*.txt)|*.txt|All Files|*.*"
        diag.DefaultExt = "txt"

        With My.Settings
            diag.InitialDirectory = .InitialDirectory
            ' An empty remembered directory, or the PreLoaded folder, is replaced by the Patterns
            ' folder and saved to settings, so later dialogs start there too.
            Select Case .InitialDirectory
                Case "", common.AppPath() & "PreLoaded"
                    diag.InitialDirectory = common.AppPath() & "Patterns"
                    My.Settings.InitialDirectory = common.AppPath() & "Patterns"
                    My.Settings.Save()
            End Select
        End With

        If Messg = "" Then
            diag.FileName = Me.txtName.Text
            diag.AddExtension = True
            Dim dlg As DialogResult = diag.ShowDialog()
            If diag.FileName <> "" And dlg = Windows.Forms.DialogResult.OK Then
                Try
                    Dim pInfo As New System.IO.FileInfo(diag.FileName)
                    ' Both sides are upper-cased for a case-insensitive match, which assumes
                    ' AppPath ends with a separator. A file in the preloaded folder is refused
                    ' without writing.
                    If pInfo.DirectoryName.ToUpper() = AppPath().ToUpper() & "PRELOADED" Then
                        doBalloon(ml_string(1486, "Patterns can't be saved in the preloaded patterns folder"), 3)
                        Exit Sub
                    Else
                        mPattern.SaveAsTC(diag.FileName, CurrentMachine)
                        ' After a successful write, the chosen folder becomes the next start
                        ' directory and the file is remembered as the last pattern opened.
                        My.Settings.InitialDirectory = pInfo.DirectoryName
                        My.Settings.LastPatternOpened = diag.FileName
                        My.Settings.Save()

                        doBalloon(ml_string(1476, "Pattern Saved"), 3)
                    End If
                Catch ex As Exception
                    doBalloon(ml_string(1477, "Pattern couldn't be saved"), 3)
                End Try
            End If
        Else
            MessageBoxEx.Show(Messg, ml_string(1297, "Pattern Error"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
        End If
    End Sub

    ''' <summary>
    ''' Each radio click sets its own button and clears the other two, so btnOK_Click sees a single
    ''' target.
    ''' </summary>
    Private Sub rdArchive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdArchive.Click
        Me.rdArchive.Checked = True
        Me.rdPatterns.Checked = False
        Me.rdSomewhereElse.Checked = False
    End Sub

    Private Sub rdPatterns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdPatterns.Click
        Me.rdArchive.Checked = False
        Me.rdPatterns.Checked = True
        Me.rdSomewhereElse.Checked = False
    End Sub

    Private Sub rdSomewhereElse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdSomewhereElse.Click
        Me.rdArchive.Checked = False
        Me.rdPatterns.Checked = False
        Me.rdSomewhereElse.Checked = True
    End Sub


End Class

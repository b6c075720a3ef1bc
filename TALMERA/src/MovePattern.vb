''' <summary>
''' Lets the user move one pattern file between the "Patterns" and "PatternArchive" folders under
''' common.AppPath, or into a folder picked in a dialog. The constructor records where each
''' backslash sits in the source path and shows the file name. It also hides the option for the
''' folder the file is already in. btnOK_Click works out the target path from the selected option,
''' refuses to overwrite an existing file, moves the file and stores the new path in MovePath before
''' closing.
''' </summary>
Public Class MovePattern
    Private mSource As String
    ''' <summary>
    ''' Stays "" unless a move succeeds, so a caller can tell a cancelled or refused move from a
    ''' completed one.
    ''' </summary>
    Public MovePath As String = ""

    Public Sub New(Source As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mSource = Source.Replace(IO.Path.DirectorySeparatorChar, "\"c) ' Folders are split at "\" below.
        ' Holds the character index of each backslash, so list.Count is the number of path
        ' separators.
        Dim list As New ArrayList
        Dim index As Integer = 0
        For Each i As Char In mSource
            If i = "\"c Then list.Add(index)
            index += 1
        Next

        Dim Pos = common.GetNthIndex(mSource, "\"c, list.Count - 1) + 1
        lblSource.Text = mSource.Substring(Pos)

        ' The text between the last two backslashes is the file's parent folder, which decides
        ' which option is hidden.
        Select Case common.GetStringInBetween(mSource, "\"c, list.Count - 1, list.Count)
            Case "Patterns"
                rdPatterns.Visible = False
                rdArchive.Checked = True
            Case "PatternArchive"
                rdArchive.Visible = False
                rdPatterns.Checked = True
        End Select

    End Sub

    Private Sub rdArchive_Click(sender As Object, e As EventArgs) Handles rdArchive.Click
        rdArchive.Checked = True
        rdPatterns.Checked = False
    End Sub

    Private Sub rdPatterns_Click(sender As Object, e As EventArgs) Handles rdPatterns.Click
        rdArchive.Checked = False
        rdPatterns.Checked = True
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim list As New ArrayList
        Dim index As Integer = 0
        For Each i As Char In mSource
            If i = "\"c Then list.Add(index)
            index += 1
        Next

        Dim GoAhead As Boolean = False
        Dim DestPath As String = ""
        ' These checks run one after another, so if more than one option is checked the later one
        ' wins.
        If rdPatterns.Checked Then DestPath = "Patterns" : GoAhead = True
        If rdArchive.Checked Then DestPath = "PatternArchive" : GoAhead = True

        Dim DestPath2 As String = ""
        If rdSomewhereElse.Checked Then
            Dim fbd As New FolderBrowserDialog
            fbd.Description = "Select Pattern Location"
            If fbd.ShowDialog = DialogResult.OK Then
                DestPath2 = fbd.SelectedPath
                DestPath = DestPath2
                GoAhead = True
            End If
        End If

        If GoAhead Then
            ' Needs at least two backslashes in mSource, or these lookups fail.
            Dim BeforeStartPos As Integer = list.Item(list.Count - 2)
            Dim StartPos As Integer = list.Item(list.Count - 1)

            Dim BeforeEndPos = common.GetCharacterCountToACharacter(mSource, "\"c, list.Count - 1)
            Dim EndPos = common.GetCharacterCountAfterACharacter(mSource, "\"c, list.Count)

            Dim sBefore As String = mSource.Substring(0, BeforeEndPos)
            Dim Middle As String = DestPath
            ' Starts at the last backslash, so the name keeps its leading separator and can be
            ' appended directly to a folder path.
            Dim returnFileName As String = mSource.Substring(StartPos, EndPos)
            Dim sAfter As String = sBefore + "\" + Middle + returnFileName

            Select Case Middle
                Case "Patterns"
                    sAfter = common.AppPath + "Patterns" + returnFileName
                Case "PatternArchive"
                    sAfter = common.AppPath + "PatternArchive" + returnFileName
                Case DestPath2
                    sAfter = DestPath2 + returnFileName
            End Select

            ' On a name clash the form stays open so another location can be chosen.
            If IO.File.Exists(sAfter) Then
                common.doBalloon("This file already exists in selected location!", 3)
                Exit Sub
            End If

            IO.File.Move(mSource, sAfter)

            MovePath = sAfter
            common.doBalloon("Pattern Moved.", 3)
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Closes without moving anything, so MovePath stays "".
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class

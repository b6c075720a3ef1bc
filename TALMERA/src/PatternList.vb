' A file-picker form lists the files in one folder whose extension matches a given value as
' touch-list items, and records their full paths in a parallel array. Loading the form fills the
' list. Open stores the selected item's path in FilePath and closes the form; Cancel clears it and
' closes, so the caller reads FilePath after the form closes.
Imports mirabyte.Mobile.TouchControls2

Public Class PatternList
    ''' <summary>
    ''' Holds full paths in the same order as the list items, so a list index maps directly to a
    ''' path.
    ''' </summary>
    Dim Patterns(499) As String
    ''' <summary>
    ''' Counts the matching files, and is the next free slot in Patterns.
    ''' </summary>
    Dim index As Integer = 0
    Dim mFilePath As String = ""
    Dim mFolderPath As String = ""
    Dim mExtension As String = ""
    Public Sub New(FolderPath As String, extension As String)

        ' This call is required by the designer.
        InitializeComponent()
        mFolderPath = FolderPath
        mExtension = extension
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Property FilePath() As String
        Get
            Return mFilePath
        End Get
        Set(ByVal Value As String)
            mFilePath = Value
        End Set
    End Property
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.BackgroundImage = My.Resources.GrayGradient1
        ListPatterns(mExtension)
    End Sub

    Private Sub ListPatterns(extension As String)
        Dim FileName As String
        Dim Dirs() As String
        Dim fpos1 As Integer
        Dim fpos2 As Integer


        lstPatterns.Items.Clear()
        Try

            Dirs = IO.Directory.GetFiles(mFolderPath)
            For Each fFile As String In Dirs
                Dim tmlistItem = New TouchListDefaultItem(lstPatterns)
                ' Grows the array on demand: when index reaches 500, the upper bound becomes 1000.
                If index > Patterns.GetUpperBound(0) Then ReDim Preserve Patterns(index * 2)
                ' Files that don't match are overwritten here by the next file, because index only
                ' advances on a match.
                Patterns(index) = fFile
                fpos1 = fFile.LastIndexOf("\") + 1
                ' For "C:\p\a.pat" this gives "pat"; the comparison is case-sensitive and expects
                ' the extension without a dot, and with no dot the whole path is compared.
                fpos2 = fFile.LastIndexOf(".") + 1
                If fFile.Substring(fpos2) = extension Then
                    FileName = fFile.Substring(fpos1)
                    tmlistItem.Height = 70

                    tmlistItem.Text = FileName
                    tmlistItem.BackgroundColorSelected = Color.Yellow
                    tmlistItem.BackgroundColorSelected2 = Color.Yellow
                    tmlistItem.TextFont = New Font("Segoe UI", 12, FontStyle.Bold)
                    tmlistItem.TextFontSelected = New Font("Segoe UI", 14, FontStyle.Bold)
                    tmlistItem.TextFontColorSelected = Color.Black
                    tmlistItem.TextPosition.LeftSpace = 0
                    tmlistItem.TextPosition.RightSpace = 0
                    tmlistItem.TextPosition.HorizontalAlignment = StringAlignment.Near
                    tmlistItem.BackgroundColor = Color.Silver
                    lstPatterns.Items.Add(tmlistItem)
                    index += 1
                End If
            Next
            ' update the list and let me see it
            lstPatterns.UpdateList()
        Catch ex As Exception
            ' Still shows any items added before the failure.
            lstPatterns.UpdateList()
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnOpen_Click(sender As Object, e As EventArgs) Handles btnOpen.Click
        Call PlayBeep()
        ' Nothing is selected, so the form stays open and FilePath is unchanged.
        If lstPatterns.SelectedIndex = -1 Then Exit Sub
        mFilePath = Patterns(lstPatterns.SelectedIndex)
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Call PlayBeep()
        mFilePath = ""
        Me.Close()

    End Sub

    Private Sub lstPatterns_Click(sender As Object, e As EventArgs) Handles lstPatterns.Click
        Call PlayBeep()
    End Sub
End Class

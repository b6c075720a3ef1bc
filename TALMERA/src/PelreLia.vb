Public Class PelreLia
    Dim PatternCnt As Integer = 0
    Dim Patterns(499) As String
    Dim bf(499) As String
    Dim index As Integer = 0

    '  Description:    Lists the directory files into patterns selection box
    '  Inputs:         String Folder      - path specified by the file extension specified
    '                  String Extension   - file extension of files to list
    '  Returns:        None
    '  Called by:      Sub PelreLia_Load
    Private Sub ListPatterns(ByVal Folder As String, ByVal Extension As String)


        Dim paths() As String
        Dim path As String
        Dim fileStart As Integer
        Dim fileName1 As String
        Dim extStart As Integer
        Dim i, j As Integer


        PatternList.Items.Clear()
        index = 0
        j = 0
        ' Set file search path to folder specified by the UI
        paths = System.IO.Directory.GetFiles(AppPath() & Folder)
        ' Extract just the file name and load list box with the matching file names
        For Each path In paths
            fileStart = path.LastIndexOfAny({"\"c, "/"c}) + 1
            extStart = path.LastIndexOf(".") + 1
            ' The text after the last dot must equal Extension exactly, case included.
            If path.Substring(extStart) = Extension Then
                fileName1 = path.Substring(fileStart)
                ' j stays 0, so this is the count of names read from JalmeriaReports.txt.
                For i = 0 To Patterns.GetLength(j) - 1
                    If Patterns(i) = fileName1 Then
                        ' Full paths go into bf in list order, so list box item n and bf(n) name
                        ' the same report; btnReport_Click relies on this.
                        bf(index) = path
                        PatternList.Items.Add(fileName1)
                        index += 1
                    End If
                Next i
            End If
        Next path

    End Sub

    Private Sub PelreLia_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PatternCnt = 0
        index = 0
        Dim StrRead As New System.IO.StreamReader(AppPath() & "JalmeriaReports.txt")
        Dim strLine As String

        ' First pass only counts lines.
        Do
            strLine = StrRead.ReadLine()
            If strLine Is Nothing Then
                Exit Do
            Else
                PatternCnt += 1
            End If
        Loop While strLine IsNot Nothing
        StrRead.Close()

        ' Sized from the first pass's line count so the second pass fills it exactly; an empty
        ' list file gives an empty array and lists nothing.
        ReDim Patterns(0 To PatternCnt - 1)

        StrRead = New System.IO.StreamReader(AppPath() & "JalmeriaReports.txt")
        Do
            strLine = StrRead.ReadLine()
            If strLine Is Nothing Then
                Exit Do
            Else
                Patterns(index) = strLine
                index += 1
            End If
        Loop While strLine IsNot Nothing
        StrRead.Close()
        ListPatterns("Reports", "pdf")

    End Sub

    Private Sub btnReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReport.Click
        If PatternList.SelectedIndex >= 0 Then
            ' Opens the file with the program the system associates with it.
            System.Diagnostics.Process.Start(bf(PatternList.SelectedIndex))
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class

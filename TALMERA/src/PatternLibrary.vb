Public Class PatternLibrary
    Private WithEvents FD As New Pantheon.Software.Networking.FileDownloader
    Private Event LoadCompleted()

    Private Sub PatternLibrary_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        lblInfo.Text = "Patterns are downloaded straight to Patterns folder in Kosi" & Chr(13) & "They will be available in the Patterns drop down box on the designer screen." & Chr(13) & "PDFs are downloaded to the PDF folder in Kosi and will open after download is complete."
        ' Check to see if the PDF folder exists and if not create it.
        ' Download location = path of app + \PDF\

        If Not IO.Directory.Exists(AppPath() & "PDF") Then
            IO.Directory.CreateDirectory(AppPath() & "PDF")
        End If

        ' This fires at the end of Load, after the PDF folder exists. Only the PDF folder is
        ' created; the Patterns folder must already exist.
        RaiseEvent LoadCompleted()

    End Sub

    Private Sub PatternLibrary_LoadCompleted() Handles Me.LoadCompleted

        Dim KWS As New JalmeriaWebService.KV3WSHub

        CatList.DisplayMember = "Name"
        CatList.ValueMember = "ID"
        ' DataSource is set last so the members are in place. Binding selects the first category,
        ' which fills the pattern list.
        CatList.DataSource = KWS.PatternCategories
    End Sub

    Private Sub CatList_SelectedValueChanged(sender As Object, e As EventArgs) Handles CatList.SelectedValueChanged
        Dim KWS As New JalmeriaWebService.KV3WSHub
        ' get a pattern
        Dim WSP As New JalmeriaWebService.PatternCategory
        PatList.DisplayMember = "Name"
        PatList.ValueMember = "ID"
        Dim catid As Integer
        catid = CatList.SelectedValue
        PatList.DataSource = KWS.Patterns(catid)


    End Sub

    Private Sub PatList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles PatList.SelectedIndexChanged
        Dim P As JalmeriaWebService.Pattern = PatList.SelectedItem
        ' Nothing is selected when a category has no patterns.
        If P Is Nothing Then Exit Sub

        lblName.Text = P.Name
        lblForwardDistanceValue.Text = P.ForwardDistance.ToString
        lblReverseDistanceValue.Text = P.ReverseDistance.ToString
        lblOilPerBoardValue.Text = P.OilPerBoard.ToString
        lblForwardOilValue.Text = P.ForwardOil.ToString
        lblReverseOilValue.Text = P.ReverseOil.ToString
        ' The ratio is shown to two decimals, so 2.5 shows as "2.50".
        lblRatioValue.Text = FormatNumber(P.Ratio, 2)
        lblTotalOilValue.Text = P.TotalOil.ToString
        lblNotes.Text = P.Notes
        Dim KWS As New JalmeriaWebService.KV3WSHub

    End Sub

    Private Sub btnDownloadTxtFile_Click(sender As Object, e As EventArgs) Handles btnDownloadTxtFile.Click
        Dim P As JalmeriaWebService.Pattern = PatList.SelectedItem
        If P Is Nothing Then Exit Sub
        Dim ServerFileName As String = P.BRADATIXFileName
        Dim PName As String = P.Name
        Dim UriS As String = "http://www.patternsource.example/v3/desen/" & ServerFileName

        ' all downloads go to the patterns folder in Kosi
        Dim KosiPatternPath As String = AppPath() & "Patterns\"

        ' Both the server file name and the rename target are joined to the folder, so both must
        ' stay inside it before anything is downloaded.
        If Not IsInsideFolder(KosiPatternPath, ServerFileName) OrElse Not IsInsideFolder(KosiPatternPath, PName & ".txt") Then
            doBalloon(PName & " is not available from this screen." & Chr(13) & "ry our web site www.patternsource.example", 4)
            Exit Sub
        End If


        Try
            If DoQuestionBalloon("Download " & PName & " ?") = DialogResult.No Then
                Exit Sub
            End If
            PBar.Visible = True
            FD.Download(UriS, KosiPatternPath)

        Catch ex As Exception

            doBalloon(PName & " is not available from this screen." & Chr(13) & "ry our web site www.patternsource.example", 4)

            Exit Sub
        End Try

        '  download is complete, so download event set PBar to false
        'File comes down with the kosi file name from web server.  change it to pattern name so the will be in Kosi for choosing in designer.
        ' if file name already there, delete the downloaded file (it will be same file)
        If String.Equals(ServerFileName, PName & ".txt", StringComparison.OrdinalIgnoreCase) Then
            ' The server file already carries the pattern's name, so there is nothing to rename.
        ElseIf IO.File.Exists(KosiPatternPath & PName & ".txt") Then
            MsgBox("File Already exists")
            ' The existing file named after the pattern is kept, and only the freshly downloaded
            ' copy is removed.
            IO.File.Delete(KosiPatternPath & ServerFileName)
        Else
            ' RenameFile takes only a new name, not a path, so the file stays in the Patterns
            ' folder under the pattern's name.
            My.Computer.FileSystem.RenameFile(KosiPatternPath & ServerFileName, PName & ".txt")

        End If
    End Sub

    Private Sub btnDownloadPDF_Click(sender As Object, e As EventArgs) Handles btnDownloadPDF.Click
        Dim P As JalmeriaWebService.Pattern = PatList.SelectedItem
        If P Is Nothing Then Exit Sub
        Dim ServerFileName As String = P.PDFFileName
        Dim PName As String = P.Name
        Dim UriS As String = "http://www.patternsource.example/v3/desen/" & ServerFileName

        ' all PDF downloads go to the PDF folder in Kosi
        Dim PDFPath As String = AppPath() & "PDF\"

        If Not IsInsideFolder(PDFPath, ServerFileName) OrElse Not IsInsideFolder(PDFPath, PName & ".pdf") Then
            doBalloon(PName & " is not available from this screen, try our web site www.patternsource.example", 4)
            Exit Sub
        End If

        Try
            If DoQuestionBalloon("Download " & PName & " PDF ?") = DialogResult.No Then
                Exit Sub
            End If
            PBar.Visible = True
            FD.Download(UriS, PDFPath)

        Catch ex As Exception

            doBalloon(PName & " is not available from this screen, try our web site www.patternsource.example", 4)

            Exit Sub
        End Try

        ' download is complete, so download event set PBar to false
        ' File comes down with the kosi file name from web server.  change it to pattern name.
        ' if file name already there, delete the downloaded file
        If String.Equals(ServerFileName, PName & ".pdf", StringComparison.OrdinalIgnoreCase) Then
            ' The server file already carries the pattern's name, so there is nothing to rename.
        ElseIf IO.File.Exists(PDFPath & PName & ".pdf") Then
            MsgBox("File Already exists")
            IO.File.Delete(PDFPath & ServerFileName)
            ' When a same-named PDF already exists, it is not opened.
            Exit Sub
        Else
            My.Computer.FileSystem.RenameFile(PDFPath & ServerFileName, PName & ".pdf")
        End If

        ' activate the PDf after download if PDF downloading.

        Dim pth As String
        pth = AppPath() & "PDF\" & PName & ".pdf"
        ' Starting a document path opens it with the viewer Windows associates with .pdf.
        System.Diagnostics.Process.Start(pth)

    End Sub

    ''' <summary>
    ''' Resolves the combined path and accepts it only if it lands strictly below the folder. A file
    ''' name with "..", a rooted path or invalid characters gives False, as does an empty name.
    ''' </summary>
    Private Shared Function IsInsideFolder(folder As String, fileName As String) As Boolean
        If String.IsNullOrEmpty(fileName) Then Return False
        Try
            Dim baseFull As String = IO.Path.GetFullPath(folder)
            ' The trailing separator stops a sibling folder such as "PatternsX" from matching
            ' "Patterns" as a prefix.
            If Not baseFull.EndsWith(IO.Path.DirectorySeparatorChar.ToString()) Then baseFull &= IO.Path.DirectorySeparatorChar
            Dim full As String = IO.Path.GetFullPath(IO.Path.Combine(folder, fileName))
            Return full.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase) AndAlso full.Length > baseFull.Length
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub FD_DownloadCompleted(sender As Object, e As Pantheon.Software.Networking.FileDownloadCompletedEventArgs) Handles FD.DownloadCompleted
        PBar.Visible = False
        doBalloon("Pattern Download Complete", 3)
    End Sub

    Private Sub FD_DownloadProgressChanged(sender As Object, e As Pantheon.Software.Networking.FileDownloadProgressChangedEventArgs) Handles FD.DownloadProgressChanged
        ' The percentage goes straight into Value, so it must stay within the bar's range or the
        ' setter throws.
        PBar.Value = e.ProgressPercentage
    End Sub


End Class

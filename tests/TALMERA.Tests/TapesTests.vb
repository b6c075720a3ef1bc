Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports TALMERA
Imports TALMERA.Jalmeria
Imports Xunit

''' <summary>Tape readings and the pattern download history, kept in XML files.</summary>
Public Class TapesTests

    <Fact>
    Public Sub ReadXMLGivesBackTheReadingsWriteXMLWrote()
        Dim written As New LMReadings
        ' One reading that sets every kind of field, so a round trip checks each column.
        Dim reading As New LMReadings.LMReading With {.Id = 7, .CenterName = "Main Lanes", .LaneNumber = 12,
            .TapeDate = New Date(2024, 3, 5), .Distance = 40, .LaneUsage = 3, .PatternName = "House", .AvgUnits = 12.5F, .Board2 = "2"}
        ' The default indexer sets the board values: board 1 gets 1.5 and board 39 gets 58.5.
        For board As Integer = 1 To 39
            reading(board) = board * 1.5F
        Next
        written.Add(reading)
        Dim file As String = Path.Combine(Path.GetTempPath(), "TapesTests.xml")
        ' WriteXML reads schema.xml beside the assembly, which xunit runs from a shadow copy.
        Dim AssemblyDir As String = Path.GetDirectoryName(GetType(LMReadings).Assembly.Location)
        ' The copy overwrites, so an older schema.xml beside the assembly is replaced.
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "schema.xml"), Path.Combine(AssemblyDir, "schema.xml"), True)
        Assert.True(written.WriteXML(file))

        Dim read As New LMReadings
        Assert.True(read.ReadXML(file))
        ' Comparing the whole ItemArray of row 0 checks every column, the boards included.
        Assert.Equal(written.GetDataTable().Rows(0).ItemArray, read.GetDataTable().Rows(0).ItemArray)
        ' A reader set for the RE-n layout does not take this file.
        Assert.False(New LMReadings(20).ReadXML(file))
    End Sub

    <Fact>
    Public Sub TestAndAdjustDatesPutsAYearFirstDateInTheCulturesOrder()
        Dim readings As New LMReadings
        readings.Add(New LMReadings.LMReading With {.TapeDate = New Date(2024, 5, 20)})
        Dim file As String = Path.Combine(Path.GetTempPath(), "TapesTestsDates.xml")
        ' SaveFile fills the private dataset; the file is deleted at once, because only the
        ' in-memory row is used after this.
        Assert.True(readings.SaveFile(file))
        IO.File.Delete(file)
        ' The private field ds is read through reflection, so the test can set the TapeDate cell
        ' directly in table "Data".
        Dim row = CType(GetType(LMReadings).GetField("ds", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(readings), DataSet).Tables("Data").Rows(0)
        ' The thread's culture is kept and put back in Finally, so the tests that follow run under
        ' their own culture.
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Try
            ' Year 2024, day 20, month 05.
            For Each c In {({"en-GB", "20/05/2024"}), ({"en-US", "05/20/2024"})}
                ' The cell is reset on each pass, because TestAndAdjustDates rewrites it in place.
                row("TapeDate") = "2024/20/05"
                Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(c(0))
                readings.TestAndAdjustDates()
                ' en-GB gives day/month/year and en-US gives month/day/year from the same
                ' year-first text.
                Assert.Equal(c(1), CStr(row("TapeDate")))
            Next
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Fact>
    Public Sub DownloadedPatternSurvivesSaveAndReload()
        ' AppPath is the test host's folder here; the history file is removed again at the end.
        Dim file As String = common.AppPath() & "Patterns.xml"
        ' The history file is deleted first, so OpenPatternsDataset starts with no file.
        IO.File.Delete(file)
        Try
            ' dsP is shared module state, so rows left by an earlier test are cleared before the
            ' load.
            common.dsP.Clear()
            common.OpenPatternsDataset()
            ' Program "3" with its name and date goes into dsP and into Patterns.xml, which the
            ' reload below reads.
            common.AddDownloadedPattern("3", "House Shot", New Date(2024, 3, 5))

            ' As at a restart: the program reloads the file and PatternHistory reads it untyped.
            common.dsP.Clear()
            common.OpenPatternsDataset()
            ' Read as a typed row, the first row keeps the name.
            Assert.Equal("House Shot", CType(common.dsP.dtPatterns.Rows(0), dsPatterns.dtPatternsRow).Name)
            Dim shown As New DataSet
            ' A plain DataSet reads the same file with no schema, and the Programs column still
            ' holds "3".
            shown.ReadXml(file)
            Assert.Equal("3", shown.Tables(0).Rows(0)("Programs"))
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    ''' <summary>Writes count tapes, ids from firstId, each at its own distance, as LMReadings.WriteXML does.</summary>
    Private Shared Function WriteTapes(file As String, firstId As Integer, count As Integer) As String
        ' With firstId 1 and count 3 this writes ids 1 to 3, dated 1 to 3 March 2024, with
        ' distances 31 to 33; the PatternDistance of 40 is asserted later in the extractor's grid.
        Dim readings As New LMReadings
        For id = firstId To firstId + count - 1
            Dim reading As New LMReadings.LMReading With {.Id = id, .CenterName = "Main Lanes", .LaneNumber = id, .TapeDate = New Date(2024, 3, id),
                .Distance = 30 + id, .PatternName = "House", .AvgUnits = 12.5F, .Board2 = "2", .PatternDistance = 40}
            For board = 1 To 39
                ' Board b of tape id gets b + id/2, so board 1 of tape 1 is 1.5 and board 1 of
                ' tape 4 is 3.
                reading(board) = board + id / 2.0F
            Next
            readings.Add(reading)
        Next
        ' WriteXML reads schema.xml beside the program's assembly, and keeps it open until it is collected.
        GC.Collect() : GC.WaitForPendingFinalizers()
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "schema.xml"), Path.Combine(Path.GetDirectoryName(GetType(LMReadings).Assembly.Location), "schema.xml"), True)
        Assert.True(readings.WriteXML(file))
        ' Collecting again after the write releases schema.xml before the next copy overwrites it.
        GC.Collect() : GC.WaitForPendingFinalizers()
        Return file
    End Function

    ''' <summary>While the returned timer runs, each file dialog that shows is answered with the next file, typed into its name box.</summary>
    Private Shared Function AnswerFileDialogs(ParamArray files As String()) As IDisposable
        ' Answers are handed out in order; a dialog that shows after the queue is empty makes
        ' Dequeue throw inside the tick.
        Dim answers As New Queue(Of String)(files)
        ' The timer ticks every 50 ms while a dialog stays open, and seen makes sure each dialog
        ' window is answered only once.
        Dim seen As New HashSet(Of Form)
        Dim tmr As New Timer With {.Interval = 50, .Enabled = True}
        AddHandler tmr.Tick, Sub()
                                 ' A file dialog shows as a visible form whose type is named
                                 ' DialogForm, and its field owner holds the FileDialog.
                                 For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.GetType().Name = "DialogForm" AndAlso seen.Add(x)).ToList()
                                     Dim dialog = f.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                                     Dim part = Function(name As String) GetType(FileDialog).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog)
                                     ' The name goes into the dialog's own name box, and its
                                     ' open/save button is pressed, as a user would do.
                                     CType(part("fileNameComboBox"), ComboBox).Text = answers.Dequeue()
                                     CType(part("openSaveButton"), Button).PerformClick()
                                 Next
                             End Sub
        ' The timer is returned as IDisposable, so a Using block stops it at the end.
        Return tmr
    End Function

    ''' <summary>The rows of a tape grid as text, a line a tape.</summary>
    Private Shared Function Tapes(grid As FarPoint.Win.Spread.FpSpread) As String()
        Dim s = grid.Sheets(0)
        ' Each row becomes its cells' text from every column, joined by commas, so whole grids can
        ' be compared as string arrays.
        Return Enumerable.Range(0, s.RowCount).Select(Function(r) String.Join(",", Enumerable.Range(0, s.ColumnCount).Select(Function(c) s.GetText(r, c)))).ToArray()
    End Function

    <Fact>
    Public Sub TapesSavedByExtractTapesOpenAgainInExtractAndCompareTapes()
        ' CreateDirectory returns the folder whether or not it already exists, so both tests can
        ' use it.
        Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "TapesTests")).FullName
        Dim saved = Path.Combine(folder, "selected.xml")
        ' The saved file is deleted so that the save in this test makes it again.
        IO.File.Delete(saved)
        ' InitialDirectory is kept so it can be written back and saved at the end.
        Dim settings = Global.TALMERA.My.MySettings.Default, oldFolder = settings.InitialDirectory
        Dim picked As String()
        ' Compare Tapes reads PelreLia.txt and lists the Tapes folder of the program's folder (the test host's here).
        Dim app = common.AppPath(), made = {"PelreLia.txt", "Tapes"}.Where(Function(n) Not File.Exists(app & n) AndAlso Not Directory.Exists(app & n)).ToList()
        Directory.CreateDirectory(app & "Tapes")
        If made.Contains("PelreLia.txt") Then IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PelreLia.txt"), app & "PelreLia.txt")
        Using closer As New DialogCloser, extractor As New TapeExtractor,
              answers = AnswerFileDialogs(WriteTapes(Path.Combine(folder, "three.xml"), 1, 3), WriteTapes(Path.Combine(folder, "two.xml"), 4, 2), saved, saved, saved)
            extractor.Show()
            extractor.mnuOpenXML.PerformClick()
            extractor.mnuOpenXML.PerformClick()
            ' The second open adds to the grid: 3 tapes plus 2 make 5 rows.
            Assert.Equal(5, extractor.grd.Sheets(0).RowCount)
            ' Tapes 2 and 5 selected as Ctrl+clicks on their rows select them, and the selection change handled.
            extractor.grd.Sheets(0).AddSelection(1, -1, 1, -1)
            extractor.grd.Sheets(0).AddSelection(4, -1, 1, -1)
            ' The selection handler is private and is called through reflection with the grid as
            ' sender and no event arguments.
            GetType(TapeExtractor).GetMethod("grd_SelectionChanged", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(extractor, {extractor.grd, Nothing})
            ' The picked rows are captured before the save, to be compared with the grid after the
            ' reopen.
            picked = Tapes(extractor.grdList)
            extractor.btnSave.PerformClick()
            Assert.Equal({"File Saved: " & vbCr & saved}, closer.Messages)

            extractor.mnuClearSelectionGrid.PerformClick()
            extractor.mnuOpenXML.PerformClick()
            ' Reopening the saved file after clearing gives exactly the rows that were picked.
            Assert.Equal(picked, Tapes(extractor.grd))

            Using compare As New CompareTapes
                compare.Show()
                compare.mnuOpenXML.PerformClick()
                ' Column 0 of the compare grid holds the ids, so it shows tapes 2 and 5 from the
                ' saved file.
                Assert.Equal({"2", "5"}, Enumerable.Range(0, compare.grd.Sheets(0).RowCount).Select(Function(r) compare.grd.Sheets(0).GetText(r, 0)))
                ' Opening the file in CompareTapes adds no box to the one left by the save.
                Assert.Equal({"File Saved: " & vbCr & saved}, closer.Messages)
            End Using
        End Using
        settings.InitialDirectory = oldFolder
        settings.Save()
        If made.Contains("Tapes") Then Directory.Delete(app & "Tapes", True)
        If made.Contains("PelreLia.txt") Then IO.File.Delete(app & "PelreLia.txt")
    End Sub

    <Fact>
    Public Sub ExtractTapesKeepsThePatternDistanceOfAPickedTape()
        Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "TapesTests")).FullName
        Dim settings = Global.TALMERA.My.MySettings.Default, oldFolder = settings.InitialDirectory
        ' The same folder and three.xml are written again, so this test does not depend on the
        ' test above.
        Using closer As New DialogCloser, extractor As New TapeExtractor, answers = AnswerFileDialogs(WriteTapes(Path.Combine(folder, "three.xml"), 1, 3))
            extractor.Show()
            extractor.mnuOpenXML.PerformClick()
            ' Row 1 is tape 2, with Distance 32 and PatternDistance 40.
            extractor.grd.Sheets(0).AddSelection(1, -1, 1, -1)
            GetType(TapeExtractor).GetMethod("grd_SelectionChanged", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(extractor, {extractor.grd, Nothing})
            ' Column 73 shows 40, which is the pattern distance and not the tape's Distance of 32.
            Assert.Equal("40", extractor.grdList.Sheets(0).GetText(0, 73))
        End Using
        settings.InitialDirectory = oldFolder
        settings.Save()
    End Sub

    <Fact>
    Public Sub SaveFileTakesTheLayoutOfANewTapeSampleSize()
        Dim readings As New LMReadings
        readings.Add(New LMReadings.LMReading With {.TapeDate = New Date(2024, 5, 20)})
        Dim file As String = Path.Combine(Path.GetTempPath(), "TapesTestsLayout.xml")
        ' The first save uses the default layout.
        Assert.True(readings.SaveFile(file))
        readings.TapeSampleSize = 20
        ' The second save, after the sample size changes to 20, replaces the file.
        Assert.True(readings.SaveFile(file))
        Dim saved As New DataSet
        saved.ReadXml(file)
        IO.File.Delete(file)
        ' Only the new layout's columns are in the file: RE-20 is there and R1 is not.
        Assert.True(saved.Tables(0).Columns.Contains("RE-20"))
        Assert.False(saved.Tables(0).Columns.Contains("R1"))
    End Sub
End Class

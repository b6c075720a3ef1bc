Imports System.IO
Imports TALMERA.Jalmeria
Imports Xunit

''' <summary>Tape readings and the pattern download history, kept in XML files.</summary>
Public Class TapesTests

    <Fact>
    Public Sub ReadXMLGivesBackTheReadingsWriteXMLWrote()
        Dim written As New LMReadings
        Dim reading As New LMReadings.LMReading With {.Id = 7, .CenterName = "Main Lanes", .LaneNumber = 12,
            .TapeDate = New Date(2024, 3, 5), .Distance = 40, .LaneUsage = 3, .PatternName = "House", .AvgUnits = 12.5F, .Board2 = "2"}
        For board As Integer = 1 To 39
            reading(board) = board * 1.5F
        Next
        written.Add(reading)
        Dim file As String = Path.Combine(Path.GetTempPath(), "TapesTests.xml")
        ' WriteXML reads schema.xml beside the assembly, which xunit runs from a shadow copy.
        Dim AssemblyDir As String = Path.GetDirectoryName(GetType(LMReadings).Assembly.Location)
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "schema.xml"), Path.Combine(AssemblyDir, "schema.xml"), True)
        Assert.True(written.WriteXML(file))

        Dim read As New LMReadings
        Assert.True(read.ReadXML(file))
        Assert.Equal(written.GetDataTable().Rows(0).ItemArray, read.GetDataTable().Rows(0).ItemArray)
        ' A reader set for the RE-n layout does not take this file.
        Assert.False(New LMReadings(20).ReadXML(file))
    End Sub

    <Fact>
    Public Sub DownloadedPatternSurvivesSaveAndReload()
        ' AppPath is the test host's folder here; the history file is removed again at the end.
        Dim file As String = common.AppPath() & "Patterns.xml"
        IO.File.Delete(file)
        Try
            common.dsP.Clear()
            common.OpenPatternsDataset()
            common.AddDownloadedPattern("3", "House Shot", New Date(2024, 3, 5))

            ' As at a restart: the program reloads the file and PatternHistory reads it untyped.
            common.dsP.Clear()
            common.OpenPatternsDataset()
            Assert.Equal("House Shot", CType(common.dsP.dtPatterns.Rows(0), dsPatterns.dtPatternsRow).Name)
            Dim shown As New DataSet
            shown.ReadXml(file)
            Assert.Equal("3", shown.Tables(0).Rows(0)("Programs"))
        Finally
            IO.File.Delete(file)
        End Try
    End Sub
End Class

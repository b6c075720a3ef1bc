Imports System.IO
Imports System.Windows.Forms
Imports TALMERA
Imports Xunit

''' <summary>Library ▸ Electronic Manual and Tools ▸ Product Calculator ▸ Spreadsheet.</summary>
Public Class LibraryTests
    Implements IDisposable

    Private ReadOnly mSettings As Global.TALMERA.My.MySettings = Global.TALMERA.My.MySettings.Default
    Private ReadOnly mOldModel As Integer = mSettings.MT
    Private ReadOnly mOldPath As String = Environment.GetEnvironmentVariable("PATH")
    Private ReadOnly mDir As String = Path.Combine(Path.GetTempPath(), "LibraryTests")
    ''' <summary>The calculator's workbook in the program's folder (the test host's here), removed at the end when put there.</summary>
    Private ReadOnly mBook As String = Path.Combine(Application.StartupPath, "Product Calculator3.xlsx")
    Private ReadOnly mBookMade As Boolean = Not File.Exists(mBook)
    Private ReadOnly mForms As New List(Of Form)

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In mForms
            f.Dispose()
        Next
        mSettings.MT = mOldModel
        Environment.SetEnvironmentVariable("PATH", mOldPath)
        If Directory.Exists(mDir) Then Directory.Delete(mDir, True)
        If mBookMade Then File.Delete(mBook)
    End Sub

    ''' <summary>
    ''' With no manual on a disc here, the item opens the model's manual on the web. Mono runs a program
    ''' named as the address from PATH before it looks for a browser: a script there stands in for the
    ''' browser and notes the address it was opened as.
    ''' </summary>
    <Fact>
    Public Sub ElectronicManualBesideMaintenanceProceduresOpensTheModelsManual()
        mSettings.MT = MachineAndModel.Kustodian7P
        Dim browser = Path.Combine(mDir, "http:", "www.lanecare.example", "KOSI", "KOSIManuals", "Kustodian", "a", "index.htm")
        Dim opened = Path.Combine(mDir, "opened")
        Directory.CreateDirectory(Path.GetDirectoryName(browser))
        File.WriteAllText(browser, "#!/bin/sh" & vbLf & "echo ""$0"" > """ & opened & """" & vbLf)
        Process.Start("chmod", "+x """ & browser & """").WaitForExit()
        Environment.SetEnvironmentVariable("PATH", mDir & Path.PathSeparator & mOldPath)
        Dim main As New MdiMain
        mForms.Add(main)
        Dim items = main.mnuLibrary.DropDownItems
        Dim item = items(items.IndexOf(main.mnuMaintenanceProcedures) + 1)
        Assert.Equal("Electronic Manual", item.Text)
        item.PerformClick()
        Assert.True(Pump(Function() File.Exists(opened) AndAlso File.ReadAllText(opened) <> ""))
        Assert.EndsWith("http://www.lanecare.example/KOSI/KOSIManuals/Kustodian/a/index.htm", File.ReadAllText(opened).Trim())
    End Sub

    <Fact>
    Public Sub SpreadsheetComputesOilPerDayFromTypedValues()
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Product Calculator3.xlsx"), mBook, True)
        Dim calc As New ProductCalculator
        mForms.Add(calc)
        calc.Show()
        Application.DoEvents()
        Dim sheet = calc.grd.Sheets(0)
        Assert.Equal("Oil per day (ml)", sheet.GetText(5, 0))
        Assert.Equal("600", sheet.GetText(5, 1))
        sheet.SetText(3, 1, "30000")
        sheet.SetText(4, 1, "40")
        Assert.Equal("1200", sheet.GetText(5, 1))
    End Sub
End Class

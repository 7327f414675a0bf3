''' <summary>
''' These tests exercise the main window's ENTRY_Launch. One launches a real program and checks that
''' the entry's counter rises to 1. The other checks that three kinds of refusal leave the counter
''' at 0 and each add a report row. Every test starts from Entry, which gives fresh settings,
''' applies them and empties the exception list.
''' </summary>
Public Class EngineTests
    ''' <summary>
    ''' Entry returns an eight-column entry: name, shortcut, type, target, arguments, Enabled,
    ''' window state, and a launch count of "0".
    ''' </summary>
    Private Function Entry(ByVal strTarget As String) As ListViewItem
        StartTests.TempSettings()
        Settings()
        wndMain.lstvExceptions.Items.Clear()
        Return New ListViewItem({"Touch", "T", "Program", strTarget, "", "Enabled", "Hidden", "0"})
    End Function

    <Fact>
    Public Sub Launch_RunsTheTargetAndCounts()
        Dim strFile As String = Path.GetTempFileName()
        ' The file is deleted so that its appearance proves that touch ran.
        File.Delete(strFile)
        Dim lvi As ListViewItem = Entry("/usr/bin/touch")
        lvi.SubItems(4).Text = strFile
        wndMain.ENTRY_Launch(lvi)
        ' The launched process runs on its own, so the test polls up to 50 times at 100 ms, about
        ' 5 seconds in all.
        For i As Integer = 1 To 50
            If File.Exists(strFile) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.True(File.Exists(strFile))
        Assert.Equal("1", lvi.SubItems(7).Text)
    End Sub

    <Fact>
    Public Sub Launch_RefusesDisabledUnrunTypesAndRunningExceptions()
        Dim lvi As ListViewItem = Entry("/nonexistent/program")
        ' The three refusals come in order: the entry is disabled, program running is switched
        ' off, and the test's own process is listed as an enabled exception.
        lvi.SubItems(5).Text = "Disabled"
        wndMain.ENTRY_Launch(lvi)
        lvi.SubItems(5).Text = "Enabled"
        wndMain.mnuRunPrograms.Checked = False
        wndMain.ENTRY_Launch(lvi)
        wndMain.mnuRunPrograms.Checked = True
        wndMain.lstvExceptions.Items.Add(New ListViewItem({Process.GetCurrentProcess.ProcessName, "Enabled"}))
        wndMain.ENTRY_Launch(lvi)

        Assert.Equal("0", lvi.SubItems(7).Text)
        ' The last three report rows match the three calls in order, oldest first.
        Dim intLast As Integer = wndMain.lstvReports.Items.Count - 1
        Assert.Contains("disabled", wndMain.lstvReports.Items(intLast - 2).SubItems(1).Text)
        Assert.Contains("not run", wndMain.lstvReports.Items(intLast - 1).SubItems(1).Text)
        Assert.Contains("exception", wndMain.lstvReports.Items(intLast).SubItems(1).Text)
    End Sub
End Class

Imports Microsoft.Win32

Public Class WindowTests
    <Fact>
    Public Sub Toggle_KeepsItsSettingAndAppliesIt()
        StartTests.TempSettings()
        Settings()
        ' The click stores "0" and hides the toolbar at once, without running Settings.
        wndMain.mnuShowToolbar.PerformClick()
        Assert.Equal("0", oXML.Read("Settings", "ShowToolbar", ""))
        Assert.False(wndMain.tsToolbar.Visible)
        wndMain.mnuRunKeys.PerformClick()
        ' After the toggle, Settings runs again, and Run keys must stay unchecked, which shows the
        ' toggle was stored.
        Settings()
        Assert.False(wndMain.mnuRunKeys.Checked)
    End Sub

    <Fact>
    Public Sub Search_SelectsTheMatchingShortcuts()
        StartTests.TempSettings()
        wndMain.lstvShortcuts.Items.Clear()
        wndMain.lstvShortcuts.Items.AddRange({New ListViewItem("Text editor"), New ListViewItem("Browser")})
        ' Searching must be enabled before text is typed, and "EDIT" selects "Text editor"
        ' regardless of case and nothing else.
        wndMain.bEnableSearching = True
        wndMain.cbSearch.Text = "EDIT"
        Assert.Equal("Text editor", wndMain.lstvShortcuts.SelectedItems(0).Text)
        Assert.Equal(1, wndMain.lstvShortcuts.SelectedItems.Count)
    End Sub

    <Fact>
    Public Sub Learning_AddsNewProcessesOnce()
        wndMain.lstvExceptions.Items.Clear()
        wndMain.mnuStartLearning.PerformClick()
        Using p As Process = Process.Start("/bin/sleep", "5")
            ' The pause gives the new process time to appear before the ticks run.
            Threading.Thread.Sleep(300)
            wndMain.tmrExceptions_Tick(Nothing, EventArgs.Empty)
            ' A second tick while the same process is still running must not add it again, so
            ' "sleep" appears exactly once.
            wndMain.tmrExceptions_Tick(Nothing, EventArgs.Empty)
            p.Kill()
        End Using
        wndMain.mnuStopLearning.PerformClick()
        Assert.Single(From lvi As ListViewItem In wndMain.lstvExceptions.Items Where lvi.Text = "sleep")
    End Sub

    <Fact>
    Public Sub Options_WriteTheSettingsAndTheRunValue()
        StartTests.TempSettings()
        Dim wndOptions As New FrmOptions
        wndOptions.Show()
        ' The check boxes sit in the dialog's first control, and only the session box and Remember
        ' reports end up checked.
        For Each chk As CheckBox In wndOptions.Controls(0).Controls.OfType(Of CheckBox)
            chk.Checked = chk.Text = "Start with Windows session" OrElse chk.Text = "Remember reports"
        Next
        wndOptions.DialogResult = DialogResult.OK
        wndOptions.Close()
        Assert.Equal("1", oXML.Read("Settings", "RememberReports", ""))
        ' ShowSplashScreen defaults to "1", so "0" here shows that the cleared box was written.
        Assert.Equal("0", oXML.Read("StartUp", "ShowSplashScreen", ""))
        Assert.True(reg_Exists(My.Application.Info.Title))
        ' The Run value that the dialog added is removed so that the registry is left as it was.
        reg_DeleteStartup(My.Application.Info.Title)
    End Sub

    <Fact>
    Public Sub UpdateCheck_ComparesVersionAndBuild()
        ' The update file is the temporary settings file, with entries under a section named after
        ' the program's title.
        Dim oUpdate As New clsXML With {.Filename = StartTests.TempSettings()}
        Dim v As Version = My.Application.Info.Version
        oUpdate.Write(My.Application.Info.Title, "Version", v.Major & "." & v.Minor)
        oUpdate.Write(My.Application.Info.Title, "Build", "#" & v.Build)
        ' The same version with the same "#" build is not newer, and a build one higher is.
        Assert.False(wndMain.UPDATE_isNewer(oUpdate.Filename))
        oUpdate.Write(My.Application.Info.Title, "Build", "#" & v.Build + 1)
        Assert.True(wndMain.UPDATE_isNewer(oUpdate.Filename))
    End Sub
End Class

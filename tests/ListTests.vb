''' <summary>
''' These tests drive the main window's list commands through menu clicks and List_Save/List_Open on
''' a shortcut list built from pipe-separated entries. Each test calls Shortcuts first, which points
''' the settings at a fresh temporary file, applies them, sets the recent-lists maximum to 30, and
''' refills lstvShortcuts. The returned collection is the live one, so later assertions see every
''' change.
''' </summary>
Public Class ListTests
    ''' <summary>
    ''' Each entry is split at "|" into sub-items. For example,
    ''' "Editor|E|Program|/bin/sh||Enabled|Normal|0" gives eight sub-items with empty arguments.
    ''' </summary>
    Private Function Shortcuts(ByVal ParamArray strEntries() As String) As ListView.ListViewItemCollection
        StartTests.TempSettings()
        Settings()
        modRecentLists.intMAXLISTS = 30
        wndMain.lstvShortcuts.Items.Clear()
        For Each strEntry As String In strEntries
            wndMain.lstvShortcuts.Items.Add(New ListViewItem(Split(strEntry, "|")))
        Next
        Return wndMain.lstvShortcuts.Items
    End Function

    <Fact>
    Public Sub SaveThenOpen_RestoresTheListAndRemembersIt()
        Dim oItems = Shortcuts("Editor|E|Program|/bin/sh||Enabled|Normal|0")
        Dim strFile As String = Path.GetTempFileName()
        wndMain.List_Save(strFile)
        ' New must empty the list, so the open that follows can only restore the items from the
        ' file.
        wndMain.mnuNew.PerformClick()
        Assert.Equal(0, oItems.Count)
        ' Opening with True must also record the file as LastUsed and as List1 of the recent
        ' lists.
        wndMain.List_Open(strFile, True)
        Assert.Equal("/bin/sh", oItems(0).SubItems(3).Text)
        Assert.Equal(strFile, oXML.Read("Settings", "LastUsed", ""))
        Assert.Equal(strFile, oXML.Read("RecentLists", "List1", ""))
    End Sub

    <Fact>
    Public Sub DeleteDeadAndDuplicates_KeepLiveFirstEntries()
        Dim oItems = Shortcuts("Dead|A|Program|/no/such/file||Enabled|Normal|0", "Site|B|Website|/no/such/site||Enabled|Normal|0",
                               "Shell|C|Program|/bin/sh|-c|Enabled|Normal|0", "Shell 2|D|Program|/bin/sh|-c|Enabled|Normal|0", "Shell 3|F|Program|/bin/sh||Enabled|Normal|0")
        ' Dead removes the Program whose target is missing but keeps the Website with a missing
        ' target. Duplicates then removes "Shell 2", which has the same target and arguments as
        ' "Shell", and keeps "Shell 3", whose arguments differ.
        wndMain.mnuDeleteDead.PerformClick()
        wndMain.mnuDeleteDuplicates.PerformClick()
        ' The names are sorted before comparing, so only which entries are left is checked, not
        ' their order.
        Assert.Equal({"Shell", "Shell 3", "Site"}, From lvi As ListViewItem In oItems Select lvi.Text Order By Text)
    End Sub

    <Fact>
    Public Sub EnableDisableDeleteByType_ActOnThatTypeOnly()
        Dim oItems = Shortcuts("A|A|Program|/bin/sh||Enabled|Normal|0", "B|B|Custom Command|x||Enabled|Normal|0", "C|C|Command|y||Disabled|Normal|0")
        ' Disable Programs turns off only A, and Enable Commands turns on only C, the Command
        ' type.
        wndMain.mnuDisablePrograms.PerformClick()
        wndMain.mnuEnableCommands.PerformClick()
        Assert.Equal({"Disabled", "Enabled", "Enabled"}, From lvi As ListViewItem In oItems Select lvi.SubItems(5).Text)
        ' Deleting custom commands removes B alone.
        wndMain.mnuDeleteCustomCommands.PerformClick()
        Assert.Equal({"A", "C"}, From lvi As ListViewItem In oItems Select lvi.Text)
    End Sub

    <Fact>
    Public Sub CutThenPaste_MovesTheEntry()
        Dim oItems = Shortcuts("A|A|Program|/bin/sh||Enabled|Normal|0", "B|B|Program|/bin/ls||Enabled|Normal|0")
        oItems(0).Selected = True
        ' Cut removes the selected entry, and Paste brings it back, giving A then B.
        wndMain.mnuCut.PerformClick()
        Assert.Equal(1, oItems.Count)
        wndMain.mnuPaste.PerformClick()
        Assert.Equal({"A", "B"}, From lvi As ListViewItem In oItems Select lvi.Text)
    End Sub

    <Fact>
    Public Sub Closing_SavesTheExceptions()
        Shortcuts()
        wndMain.lstvExceptions.Items.Clear()
        wndMain.lstvExceptions.Items.Add(New ListViewItem({"learned", "Enabled"}))
        ' Closing must save the exceptions, and a new main window followed by Open must read them
        ' back.
        wndMain.Close()
        wndMain = New FrmMain
        Open()
        Assert.Equal("learned", wndMain.lstvExceptions.Items(0).Text)
    End Sub
End Class

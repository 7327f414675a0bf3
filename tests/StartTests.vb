Imports Microsoft.Win32

Public Class StartTests
    ''' <summary>
    ''' The shared settings object is pointed at a new temporary path, and the file is deleted so
    ''' that reads return their defaults until something is written. The main window is shown, and
    ''' the path is returned so that a caller can open a second settings object on the same file.
    ''' </summary>
    Public Shared Function TempSettings() As String
        oXML.Filename = Path.GetTempFileName()
        File.Delete(oXML.Filename)
        wndMain.Show()
        Return oXML.Filename
    End Function

    <Fact>
    Public Sub Start_AppliesSettingsAndOpensLastList()
        TempSettings()
        Dim strList As String = Path.GetTempFileName()
        ' This is a minimal list file with a single item of two sub-items. Open loads it through
        ' LastUsed.
        File.WriteAllText(strList, "<List><Item><SubItem>Notes</SubItem><SubItem>N</SubItem></Item></List>")
        oXML.Write("Settings", "LastUsed", strList)
        oXML.Write("Settings", "ShowToolbar", "0")
        ' Settings runs before Open so that ShowToolbar "0" hides the toolbar. Open then loads the
        ' list and puts the file name at the end of the window title.
        Settings()
        Open()
        Assert.False(wndMain.tsToolbar.Visible)
        Assert.Equal("Notes", wndMain.lstvShortcuts.Items(0).Text)
        Assert.EndsWith(Path.GetFileName(strList), wndMain.Text)
    End Sub

    <Fact>
    Public Sub XML_WritesThenReads()
        TempSettings()
        oXML.Write("Engine", "StartMinimized", "1")
        ' The second write must overwrite the first, and a missing key must return the default
        ' given.
        oXML.Write("Engine", "StartMinimized", "0")
        Assert.Equal("0", oXML.Read("Engine", "StartMinimized", "x"))
        Assert.Equal("x", oXML.Read("Engine", "Missing", "x"))
    End Sub

    <Fact>
    Public Sub INI_WritesThenReads()
        ' The INI class follows the same rules as the XML one: the later write wins and an unknown
        ' section gives the default.
        Dim oINI As New clsINI With {.Filename = Path.GetTempFileName()}
        oINI.Write("Section", "Key", "value")
        oINI.Write("Section", "Key", "new")
        Assert.Equal("new", oINI.Read("Section", "Key", "default"))
        Assert.Equal("default", oINI.Read("Other", "Key", "default"))
    End Sub

    <Fact>
    Public Sub ListView_WritesThenReads()
        Dim lstv As New ListView
        lstv.Items.Add(New ListViewItem({"Editor", "E", "Program"}))
        Dim oList As New clsXML_ListView With {.Filename = Path.GetTempFileName(), .List = lstv}
        oList.Write()
        ' Reading with True clears the list and reloads one item. Reading with False appends,
        ' giving two items whose second still has "Program" as its third sub-item.
        oList.Read(-1, True)
        oList.Read(-1, False)
        Assert.Equal(2, lstv.Items.Count)
        Assert.Equal("Program", lstv.Items(1).SubItems(2).Text)
    End Sub

    <Fact>
    Public Sub RecentLists_SaveRemoveCountClear()
        TempSettings()
        modRecentLists.intMAXLISTS = 30
        RecentLists_Save("a.wll")
        RecentLists_Save("b.wll")
        ' "A.wll" differs from "a.wll" only in case, and the assertion holds the count at 2.
        RecentLists_Save("A.wll")
        Assert.Equal(2, RecentLists_Count())
        ' Menu entries carry a two-digit number, such as "02 a.wll" for the second one.
        Assert.Equal("02 a.wll", wndMain.mnuRecentLists.DropDownItems(1).Text)
        ' After the removal, the first stored slot, List1, holds a.wll.
        RecentLists_Remove(1)
        Assert.Equal("a.wll", oXML.Read("RecentLists", "List1", ""))
        RecentLists_Clear()
        Assert.True(RecentLists_isClear())
    End Sub

    <Fact>
    Public Sub Registry_AddsChecksAndDeletesStartup()
        ' A test name is used, and the Run value is deleted again at the end.
        reg_AddStartup("WinlaunchTest", "/bin/true")
        Assert.True(reg_Exists("WinlaunchTest"))
        reg_DeleteStartup("WinlaunchTest")
        Assert.False(reg_Exists("WinlaunchTest"))
    End Sub
End Class

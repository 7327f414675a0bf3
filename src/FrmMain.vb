<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' GetAsyncKeyState reads the physical key state at the moment of the call, whether or not this
    ''' window has focus, so it works while the form is minimized or in the tray. Only the high bit
    ''' of the result means the key is down now. The low bit reports a press since an earlier query
    ''' and is shared with other callers, so it should not be relied on.
    ''' </summary>
    Private Declare Function GetAsyncKeyState Lib "user32" (ByVal VKEY As Integer) As Integer

    ''' <summary>
    ''' Path of the list last opened with Open or saved, set by List_Remember and cleared by New.
    ''' While it is empty, Save shows the file dialog and the title shows the program name alone.
    ''' </summary>
    Public strOpenedFilename As String
    ''' <summary>
    ''' These are plain public fields, not properties, so setting one raises no event and refreshes
    ''' no control. Any display that depends on them has to be updated by whoever changes them.
    ''' </summary>
    Public bENGINE_Running As Boolean
    Public bClosing As Boolean
    Public bMenuMessageShown As Boolean
    Public bWasMaximized As Boolean
    Public intWindows As Integer
    ''' <summary>
    ''' cbSearch_TextChanged does nothing while this is False. mnuToggle_Click copies
    ''' mnuShowSearchField.Checked into it after each toggle.
    ''' </summary>
    Public bEnableSearching As Boolean
    ''' <summary>
    ''' Stays Nothing until the first Cut or Copy, and each of these replaces it with a new list of
    ''' clones. tmrMenuText enables Paste only while it holds at least one item.
    ''' </summary>
    Private oCopied As ArrayList

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents chDescription As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuShowReportsPanel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ssReports As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pShortcuts As System.Windows.Forms.Panel
    Friend WithEvents pExceptions As System.Windows.Forms.Panel
    Friend WithEvents llNoShortcuts As System.Windows.Forms.LinkLabel
    Friend WithEvents llNoExceptions As System.Windows.Forms.LinkLabel
    Friend WithEvents llNoReports As System.Windows.Forms.LinkLabel
    Friend WithEvents cbSearch As System.Windows.Forms.ComboBox
    Friend WithEvents mnuShowSearchField As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bViewExceptions As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' A ToolStripDropDownButton has no separate button action: any click opens its menu. Learning
    ''' is therefore started or stopped only through its items.
    ''' </summary>
    Friend WithEvents bExceptionLearning As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuStartLearning As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStopLearning As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Runs only between Start learning and Stop learning. mnuStartLearning_Click switches it on
    ''' and off.
    ''' </summary>
    Friend WithEvents tmrExceptions As System.Windows.Forms.Timer
    ''' <summary>
    ''' Its ticks keep the lock state, the engine items and Paste current, so a change to mnuLock or
    ''' oCopied shows within one tick.
    ''' </summary>
    Friend WithEvents tmrMenuText As System.Windows.Forms.Timer
    Friend WithEvents mnuAddList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chLaunched As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' One ToolTip component serves every control. Each control's text is set by calling SetToolTip
    ''' on this instance.
    ''' </summary>
    Friend WithEvents ttTooltips As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRun As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuContextLine1 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Stays empty until wndInstallImages fills it and hands it to the three lists.
    ''' </summary>
    Friend WithEvents ilImages As System.Windows.Forms.ImageList
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuLock As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEnableStrings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisableStrings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteStrings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRunStrings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuInstallPrograms As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmReports As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuNewReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDeleteReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRunKeys As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEnableKeys As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisableKeys As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteKeys As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLine7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDeleteDead As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteDuplicates As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPaste As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Holds the shortcut items whose key was down with a Windows key when they were launched, and
    ''' that key has not been seen released since. This keeps a held key from launching its entry
    ''' again on every tick.
    ''' </summary>
    Private oKeysDown As New ArrayList
    ''' <summary>
    ''' Names of the processes seen since learning began. mnuStartLearning_Click replaces it, and
    ''' tmrExceptions_Tick adds to it.
    ''' </summary>
    Private oProcesses As New ArrayList

    ''' <summary>
    ''' The entry types in the order of the menus by type. A menu item by type shows the plural.
    ''' </summary>
    Public Shared ReadOnly strTypes() As String = {"Program", "Document", "Folder", "Email", "Website", "Window", "Command", "Control Applet", "Custom Command", "String", "Key"}

    ''' <summary>
    ''' Chooses how ENGINE_Start shows the window. Normal leaves the window as it is.
    ''' </summary>
    Public Enum ENGINE_HowToStart
        Normal
        Minimized
        SystemTray
    End Enum

#Region "Form Controls"

    ''' <summary>
    ''' Only the timer does the work: once tmrEngine is enabled, its ticks poll the keys and launch
    ''' entries. SystemTray hides the form, so only the tray menu (mnuOpenWnd) brings it back, and a
    ''' balloon tells the user so. Normal changes nothing about the window.
    ''' </summary>
    Public Sub ENGINE_Start(ByVal eHow As ENGINE_HowToStart, ByVal bReport As Boolean)
        bENGINE_Running = True
        tmrEngine.Enabled = True
        Call wndShowEngineState()
        If eHow = ENGINE_HowToStart.Minimized Then
            WindowState = FormWindowState.Minimized
        ElseIf eHow = ENGINE_HowToStart.SystemTray Then
            Hide()
            Call wndShowSystemTrayWarning()
        End If
        If bReport Then Report("Engine started")
    End Sub
    ''' <summary>
    ''' oKeysDown is not cleared. An entry whose key is still held when the engine restarts
    ''' therefore stays blocked until a tick sees that key released.
    ''' </summary>
    Public Sub ENGINE_Stop(ByVal bReport As Boolean)
        bENGINE_Running = False
        tmrEngine.Enabled = False
        Call wndShowEngineState()
        If bReport Then Report("Engine stopped")
    End Sub
    ''' <summary>
    ''' The start and stop controls always take opposite states, so only the valid action is
    ''' offered. The two timers also call this, so a change to the public flag made anywhere shows
    ''' within one tick.
    ''' </summary>
    Private Sub wndShowEngineState()
        bStartEngine.Enabled = Not bENGINE_Running
        mnuStart.Enabled = Not bENGINE_Running
        mnuStart2.Enabled = Not bENGINE_Running
        bStopEngine.Enabled = bENGINE_Running
        mnuStop.Enabled = bENGINE_Running
        mnuStop2.Enabled = bENGINE_Running
        ssStatus.Text = If(bENGINE_Running, "Engine running", "Engine stopped")
    End Sub

    ''' <summary>
    ''' Launches an entry once for every press of its key while a Windows key is down.
    ''' </summary>
    Private Sub tmrEngine_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrEngine.Tick
        ' The Windows key is read once per tick, so every entry in this pass sees the same state.
        Dim bWindowsKey As Boolean = isKeyDown(vbKeyWinL) OrElse isKeyDown(vbKeyWinR)
        ' ItemsOf takes a copy, so the loop walks a fixed array even if the list changes while a
        ' launch shows its confirmation dialog.
        For Each lvi As ListViewItem In ItemsOf(lstvShortcuts.Items)
            ' SubItems(1) holds the name of a Keys member, for example "F5", and its value is
            ' passed as the virtual-key code. Releasing the key drops the item, so the next press
            ' can launch it again.
            If Not isKeyDown([Enum].Parse(GetType(Keys), lvi.SubItems(1).Text)) Then
                oKeysDown.Remove(lvi)
            ElseIf bWindowsKey AndAlso Not oKeysDown.Contains(lvi) Then
                oKeysDown.Add(lvi)
                Call ENTRY_Launch(lvi)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Only the high bit is kept. A result of &amp;H8001 masks to &amp;H8000, which means down.
    ''' &amp;H0001 masks to 0, which means up.
    ''' </summary>
    Private Function isKeyDown(ByVal intKey As Integer) As Boolean
        Return (GetAsyncKeyState(intKey) And &H8000) <> 0
    End Function

    ''' <summary>
    ''' The one launch path of an entry (Name, Shortcut, Type, Target, Arguments, Status,
    ''' WindowState, Launched): the engine and Run take it. Each launch, refusal or error is reported.
    ''' </summary>
    Public Sub ENTRY_Launch(ByVal lvi As ListViewItem)
        ' The sub-items follow the layout in the summary: index 2 is the Type and index 3 is the
        ' Target.
        Dim strType As String = lvi.SubItems(2).Text, strTarget As String = lvi.SubItems(3).Text
        ' An empty string means the launch may go ahead. Because the checks form an ElseIf chain,
        ' only the first reason that applies is recorded, in this order: disabled, type not run,
        ' already running, exception running.
        Dim strRefusal As String = ""
        ' The status must read exactly "Enabled". mnuStatusEnabled_Click writes its menu item's
        ' text here, so that item must read exactly that.
        If lvi.SubItems(5).Text <> "Enabled" Then
            strRefusal = "it is disabled"
        ElseIf Not TypeItem(mnuSettings, strType).Checked Then
            strRefusal = strType & " entries are not run"
        ElseIf strType = "Program" AndAlso Not mnuEntriesAllowMultipleInstances.Checked AndAlso Process.GetProcessesByName(IO.Path.GetFileNameWithoutExtension(strTarget)).Length > 0 Then
            strRefusal = "it is already running"
        ElseIf mnuEntriesUseExceptions.Checked Then
            For Each lviException As ListViewItem In lstvExceptions.Items
                If lviException.SubItems(1).Text = "Enabled" AndAlso Process.GetProcessesByName(lviException.Text).Length > 0 Then strRefusal = "the exception " & lviException.Text & " is running"
            Next
        End If
        ' When mnuAskConfirmation has no item for the type, mnuAsk is Nothing and no confirmation
        ' is asked. The item's Tag holds "Section/Key", and element 1 is the key.
        Dim mnuAsk As ToolStripMenuItem = TypeItem(mnuAskConfirmation, strType)
        If strRefusal = "" AndAlso mnuAsk IsNot Nothing AndAlso mnuAsk.Checked Then
            Dim strKey As String = Split(mnuAsk.Tag, "/")(1)
            With New FrmMessageBox
                Call .Message("AskConfirmation", strKey, "Launch " & lvi.Text & "?", My.Application.Info.Title, "Ask before launching " & LCase(mnuAsk.Text), True, True, FrmMessageBox.ButtonTypes.YesNo)
                ' Any answer except Yes refuses the launch, including closing the dialog.
                If .ShowDialog() <> DialogResult.Yes Then strRefusal = "it was not confirmed"
            End With
            ' The menu check is reloaded from the stored setting, defaulting to "0", so it matches
            ' whatever is stored once the dialog closes.
            mnuAsk.Checked = CBool(oXML.Read("AskConfirmation", strKey, "0"))
        End If
        ' A refused launch returns here, before the Launched count is touched.
        If strRefusal <> "" Then
            Report(lvi.Text & " was not launched: " & strRefusal)
            Exit Sub
        End If

        Try
            Select Case strType
                Case "Email"
                    ' The target is a bare address, and the "mailto:" prefix hands it to the
                    ' default mail handler.
                    Process.Start("mailto:" & strTarget)
                Case "Control Applet"
                    ' The target is passed as an argument to control, for example "appwiz.cpl".
                    Process.Start("control", strTarget)
                Case "String"
                    ' SendKeys gives special meaning to + ^ % ~ ( ) { } [ ]. Wrapping each match
                    ' in braces makes it type as itself: "a+b" becomes "a{+}b".
                    SendKeys.Send(System.Text.RegularExpressions.Regex.Replace(strTarget, "[+^%~(){}[\]]", "{$0}"))
                Case "Key"
                    ' The target goes to SendKeys unchanged, so codes such as "{ENTER}" or "^c"
                    ' act as keystrokes in the active window.
                    SendKeys.Send(strTarget)
                Case Else
                    ' Every remaining type is started through the shell with its Arguments.
                    ' SubItems(6) must hold a ProcessWindowStyle member name, such as "Normal" or
                    ' "Minimized".
                    Process.Start(New ProcessStartInfo(strTarget, lvi.SubItems(4).Text) With {.WindowStyle = [Enum].Parse(GetType(ProcessWindowStyle), lvi.SubItems(6).Text)})
            End Select
            ' This runs only if the start did not throw. Val turns "" into 0, so an empty count
            ' becomes 1 and "3" becomes 4.
            lvi.SubItems(7).Text = Val(lvi.SubItems(7).Text) + 1
            Report("Launched " & lvi.Text & " (" & strType & ": " & strTarget & ")")
            ' The balloon stays for 3000 ms, and only while Show launch confirmation is checked.
            If mnuShowLaunchConfirmation.Checked Then niSystemTray.ShowBalloonTip(3000, My.Application.Info.Title, "Launched " & lvi.Text, ToolTipIcon.Info)
        Catch ex As Exception
            ' Any failure is reported here, such as a missing target or an unknown window-style
            ' name, and the count stays unchanged.
            Report(lvi.Text & " could not be launched: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a temporary item that is Enabled, Normal and has a count of 0, so these launches pass
    ''' the same type, confirmation and exception checks. The count increase is lost with the item.
    ''' </summary>
    Private Sub ENTRY_Launch(ByVal strName As String, ByVal strType As String, ByVal strTarget As String)
        Call ENTRY_Launch(New ListViewItem({strName, "", strType, strTarget, "", "Enabled", "Normal", "0"}))
    End Sub
    ''' <summary>
    ''' The item of a menu by type that stands for the type, or Nothing.
    ''' </summary>
    Private Function TypeItem(ByVal mnuParent As ToolStripMenuItem, ByVal strType As String) As ToolStripMenuItem
        ' Returns the first item whose text equals the type plus "s", for example "Websites" for
        ' "Website". The match is case-sensitive.
        For Each mnuItem As ToolStripItem In mnuParent.DropDownItems
            If mnuItem.Text = strType & "s" Then Return mnuItem
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Rows are added at the end with the local time in the current culture's format. Nothing here
    ''' trims the list.
    ''' </summary>
    Public Sub Report(ByVal strDescription As String)
        lstvReports.Items.Add(New ListViewItem({Now.ToString, strDescription}))
    End Sub
    ''' <summary>
    ''' Copies a collection into an array so callers can remove items while they loop. An empty
    ''' collection gives an array of length zero, because the upper bound is -1.
    ''' </summary>
    Private Function ItemsOf(ByVal oItems As ICollection) As ListViewItem()
        Dim lviItems(oItems.Count - 1) As ListViewItem
        oItems.CopyTo(lviItems, 0)
        Return lviItems
    End Function
    ''' <summary>
    ''' The list that is shown: shortcuts or exceptions.
    ''' </summary>
    Private Function lstvShown() As ListView
        ' The exceptions list counts as shown whenever the shortcuts view item is unchecked.
        Return If(mnuSectionViewShortcuts.Checked, lstvShortcuts, lstvExceptions)
    End Function

    ''' <summary>
    ''' Minimized takes precedence over SystemTray, and if neither is checked the engine starts
    ''' normally. mnuStartNormally_Click keeps only one of the three checked.
    ''' </summary>
    Private Sub mnuStart_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bStartEngine.ButtonClick, mnuStart.Click, mnuStart2.Click
        If mnuStartMinimized.Checked Then
            Call ENGINE_Start(ENGINE_HowToStart.Minimized, True)
        ElseIf mnuStartSystemTray.Checked Then
            Call ENGINE_Start(ENGINE_HowToStart.SystemTray, True)
        Else
            Call ENGINE_Start(ENGINE_HowToStart.Normal, True)
        End If
    End Sub
    Private Sub mnuStop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bStopEngine.Click, mnuStop.Click, mnuStop2.Click
        Call ENGINE_Stop(True)
    End Sub
    ''' <summary>
    ''' Works like a radio group. All three settings are written so the stored values never disagree
    ''' with each other.
    ''' </summary>
    Private Sub mnuStartNormally_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuStartNormally.Click, mnuStartMinimized.Click, mnuStartSystemTray.Click
        mnuStartNormally.Checked = sender Is mnuStartNormally
        mnuStartMinimized.Checked = sender Is mnuStartMinimized
        mnuStartSystemTray.Checked = sender Is mnuStartSystemTray
        oXML.Write("Engine", "StartNormally", If(mnuStartNormally.Checked, "1", "0"))
        oXML.Write("Engine", "StartMinimized", If(mnuStartMinimized.Checked, "1", "0"))
        oXML.Write("Engine", "StartSystemTray", If(mnuStartSystemTray.Checked, "1", "0"))
    End Sub
    ''' <summary>
    ''' Launches each selected shortcut in list order through every check in ENTRY_Launch. The
    ''' engine state and the Windows key play no part here.
    ''' </summary>
    Private Sub mnuRun_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRun.Click
        For Each lvi As ListViewItem In ItemsOf(lstvShortcuts.SelectedItems)
            Call ENTRY_Launch(lvi)
        Next
    End Sub

    ''' <summary>
    ''' Image indexes 0, 1 and 2 are the application, shield and information icons. Each call
    ''' appends three more images.
    ''' </summary>
    Public Sub wndInstallImages()
        ilImages.Images.AddRange({SystemIcons.Application.ToBitmap, SystemIcons.Shield.ToBitmap, SystemIcons.Information.ToBitmap})
        lstvShortcuts.SmallImageList = ilImages
        lstvExceptions.SmallImageList = ilImages
        lstvReports.SmallImageList = ilImages
    End Sub
    ''' <summary>
    ''' Column widths are kept in section Columns under each column's name.
    ''' </summary>
    Public Sub wndGetColumnSizes()
        For Each lstv As ListView In {lstvShortcuts, lstvExceptions, lstvReports}
            For Each ch As ColumnHeader In lstv.Columns
                ch.Width = CInt(oXML.Read("Columns", ch.Name, ch.Width))
            Next
        Next
    End Sub
    ''' <summary>
    ''' Writes the column widths that wndGetColumnSizes reads back. The exceptions are always
    ''' written next to the program. Reports are written only when RememberReports is "1". The
    ''' shortcut list is not written here; only List_Save writes it. The one clsXML_ListView object
    ''' is reused by setting Filename and List again before the second Write.
    ''' </summary>
    Private Sub FrmMain_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        For Each lstv As ListView In {lstvShortcuts, lstvExceptions, lstvReports}
            For Each ch As ColumnHeader In lstv.Columns
                oXML.Write("Columns", ch.Name, ch.Width)
            Next
        Next
        With New clsXML_ListView
            .Filename = My.Application.Info.DirectoryPath & "\exceptions.wle"
            .List = lstvExceptions
            Call .Write()
            If CBool(oXML.Read("Settings", "RememberReports", "0")) Then
                .Filename = My.Application.Info.DirectoryPath & "\reports.wlr"
                .List = lstvReports
                Call .Write()
            End If
        End With
    End Sub
    ''' <summary>
    ''' Places the search field in the room that Settings leaves at the bottom of the shortcuts panel.
    ''' </summary>
    Public Sub wndResize()
        ' SplitterPanel's own Height reads 0 under Mono while the window is hidden, so ClientSize is used.
        cbSearch.SetBounds(2, scMain.Panel1.ClientSize.Height - cbSearch.Height - 2, scMain.Panel1.ClientSize.Width - 4, cbSearch.Height)
    End Sub
    ''' <summary>
    ''' Sort orders the items by the list's own sorting settings.
    ''' </summary>
    Public Sub wndSortShortcuts()
        lstvShortcuts.Sort()
    End Sub
    Public Sub wndSortExceptions()
        lstvExceptions.Sort()
    End Sub
    ''' <summary>
    ''' Example: an opened file "...\Lists\home.wll" gives "Title - home.wll". Nothing compares
    ''' equal to "" in VB, so an unset name shows the title alone.
    ''' </summary>
    Public Sub wndUpdateTitle()
        Text = My.Application.Info.Title & If(strOpenedFilename <> "", " - " & IO.Path.GetFileName(strOpenedFilename), "")
    End Sub
    ''' <summary>
    ''' The balloon stays for 5000 ms. ENGINE_Start shows it after hiding the form.
    ''' </summary>
    Public Sub wndShowSystemTrayWarning()
        niSystemTray.ShowBalloonTip(5000, My.Application.Info.Title, My.Application.Info.Title & " keeps running in the system tray.", ToolTipIcon.Info)
    End Sub
    ''' <summary>
    ''' Keeps the most recent search at the top without duplicates: with the items {"a","b"} and the
    ''' text "b", the list becomes {"b","a"}. The text is set again because removing the item can
    ''' clear the edit box. The list file is saved each time focus leaves, even when nothing
    ''' changed.
    ''' </summary>
    Public Sub cbSearch_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles cbSearch.LostFocus
        Dim strText As String = cbSearch.Text
        If strText <> "" Then
            cbSearch.Items.Remove(strText)
            cbSearch.Items.Insert(0, strText)
            cbSearch.Text = strText
        End If
        Call Combo_Save(My.Application.Info.DirectoryPath & "\search.lst", cbSearch)
    End Sub
    ''' <summary>
    ''' The "no items" links appear only while their list has exactly zero items.
    ''' </summary>
    Public Sub tmrTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrTimer.Tick
        Call wndShowEngineState()
        ssShortcuts.Text = "Shortcuts: " & lstvShortcuts.Items.Count
        ssExceptions.Text = "Exceptions: " & lstvExceptions.Items.Count
        ssReports.Text = "Reports: " & lstvReports.Items.Count
        llNoShortcuts.Visible = lstvShortcuts.Items.Count = 0
        llNoExceptions.Visible = lstvExceptions.Items.Count = 0
        llNoReports.Visible = lstvReports.Items.Count = 0
    End Sub

    ''' <summary>
    ''' Reads a list file into the shortcuts: bClear opens it as the list's file, else its entries are added.
    ''' </summary>
    Public Sub List_Open(ByVal strFilename As String, ByVal bClear As Boolean)
        With New clsXML_ListView
            .Filename = strFilename
            .List = lstvShortcuts
            Call .Read(-1, bClear)
        End With
        If bClear Then Call List_Remember(strFilename)
        Call wndSortShortcuts()
    End Sub
    ''' <summary>
    ''' Writes the whole shortcut list, then makes this file the current one. That is how Save As
    ''' switches the current file.
    ''' </summary>
    Public Sub List_Save(ByVal strFilename As String)
        With New clsXML_ListView
            .Filename = strFilename
            .List = lstvShortcuts
            Call .Write()
        End With
        Call List_Remember(strFilename)
    End Sub
    ''' <summary>
    ''' The field is set before wndUpdateTitle reads it, and the name is also stored as LastUsed and
    ''' added to the recent lists.
    ''' </summary>
    Private Sub List_Remember(ByVal strFilename As String)
        strOpenedFilename = strFilename
        oXML.Write("Settings", "LastUsed", strFilename)
        Call RecentLists_Save(strFilename)
        Call wndUpdateTitle()
    End Sub

    ''' <summary>
    ''' Each toggle writes its own setting, kept as "Section/Key" in its Tag, and applies the settings again.
    ''' </summary>
    Private Sub mnuToggle_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAlwaysOnTop.Click, mnuShowToolbar.Click, mnuShowStatusBar.Click, mnuShowColumnHeaders.Click, mnuShowReportsPanel.Click, bViewReports.Click, mnuShowSearchField.Click, mnuShowLaunchConfirmation.Click, mnuLock.Click, mnuEntriesAllowMultipleInstances.Click, mnuEntriesUseExceptions.Click, mnuAC_TypeWindows.Click, mnuAC_TypeCommands.Click, mnuAC_TypeControlApplets.Click, mnuAC_TypeCustomCommands.Click, mnuRunPrograms.Click, mnuRunDocuments.Click, mnuRunFolders.Click, mnuRunEmails.Click, mnuRunWebsites.Click, mnuRunWindows.Click, mnuRunCommands.Click, mnuRunControlApplets.Click, mnuRunCustomCommands.Click, mnuRunStrings.Click, mnuRunKeys.Click
        sender.Checked = Not sender.Checked
        Dim strSetting() As String = Split(sender.Tag, "/")
        oXML.Write(strSetting(0), strSetting(1), If(sender.Checked, "1", "0"))
        Call Settings()
        bEnableSearching = mnuShowSearchField.Checked
    End Sub

    ''' <summary>
    ''' Clears only the shortcuts; exceptions and reports stay. With the file name cleared, the next
    ''' Save asks for a name.
    ''' </summary>
    Private Sub mnuNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuNew.Click
        lstvShortcuts.Items.Clear()
        strOpenedFilename = ""
        Call wndUpdateTitle()
    End Sub
    ''' <summary>
    ''' One dialog serves both items: Open replaces the list and Add list appends to it. Cancel does
    ''' nothing.
    ''' </summary>
    Private Sub mnuOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOpen.Click, mnuAddList.Click
        With New OpenFileDialog With {.Filter = "Lists (*.wll)|*.wll|All files|*.*", .InitialDirectory = My.Application.Info.DirectoryPath & "\Lists"}
            If .ShowDialog() = DialogResult.OK Then Call List_Open(.FileName, sender Is mnuOpen)
        End With
    End Sub
    ''' <summary>
    ''' Save writes straight to the current file when there is one. Save As, or Save with no current
    ''' file, goes through the dialog.
    ''' </summary>
    Private Sub mnuSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSave.Click, mnuSaveAs.Click
        If sender Is mnuSave AndAlso strOpenedFilename <> "" Then
            Call List_Save(strOpenedFilename)
            Exit Sub
        End If
        With New SaveFileDialog With {.Filter = "Lists (*.wll)|*.wll", .InitialDirectory = My.Application.Info.DirectoryPath & "\Lists"}
            If .ShowDialog() = DialogResult.OK Then Call List_Save(.FileName)
        End With
    End Sub
    ''' <summary>
    ''' Close raises FormClosing, which stores the column widths and the exceptions.
    ''' </summary>
    Private Sub mnuExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExit.Click, mnuExit2.Click
        Close()
    End Sub

    ''' <summary>
    ''' The new item uses the layout ENTRY_Launch reads: type Program, status Enabled, window
    ''' Normal, count 0. It is added only when Edit returns True.
    ''' </summary>
    Private Sub mnuAddShortcut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAddShortcut.Click, mnuAddShortcut2.Click, mnuAddShortcut3.Click
        Dim lvi As New ListViewItem({"", "", "Program", "", "", "Enabled", "Normal", "0"})
        If New FrmEntry().Edit(lvi) Then
            lstvShortcuts.Items.Add(lvi)
            Call wndSortShortcuts()
        End If
    End Sub
    ''' <summary>
    ''' InputBox returns "" on cancel, so nothing is added then. Names are not checked for
    ''' duplicates here, whereas learning does check.
    ''' </summary>
    Private Sub mnuAddException_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAddException.Click, mnuAddException2.Click, mnuAddException3.Click
        Dim strName As String = InputBox("The process name of the program:", "Add exception")
        If strName <> "" Then
            lstvExceptions.Items.Add(New ListViewItem({strName, "Enabled"}))
            Call wndSortExceptions()
        End If
    End Sub
    ''' <summary>
    ''' Only the first selected item is edited. A renamed exception is not sorted again.
    ''' </summary>
    Private Sub mnuProperties_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuProperties.Click
        If lstvShown.SelectedItems.Count = 0 Then Exit Sub
        Dim lvi As ListViewItem = lstvShown.SelectedItems(0)
        If lstvShown() Is lstvShortcuts Then
            If New FrmEntry().Edit(lvi) Then Call wndSortShortcuts()
        Else
            lvi.Text = InputBox("The process name of the program:", "Exception", lvi.Text)
        End If
    End Sub

    ''' <summary>
    ''' Each Cut or Copy replaces the previous clipboard. The clones are taken before a cut removes
    ''' the originals, and ItemsOf keeps the removals from disturbing the loop.
    ''' </summary>
    Private Sub mnuCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCut.Click, mnuCopy.Click
        oCopied = New ArrayList
        For Each lvi As ListViewItem In ItemsOf(lstvShown.SelectedItems)
            oCopied.Add(lvi.Clone())
            If sender Is mnuCut Then lvi.Remove()
        Next
    End Sub
    ''' <summary>
    ''' Cloning again makes each paste produce separate items. Items go into whichever list is shown
    ''' now, not the one they came from, and the list is not sorted afterward.
    ''' </summary>
    Private Sub mnuPaste_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPaste.Click
        For Each lvi As ListViewItem In oCopied
            lstvShown.Items.Add(lvi.Clone())
        Next
    End Sub
    Private Sub mnuDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDelete.Click, mnuDelete2.Click
        For Each lvi As ListViewItem In ItemsOf(lstvShown.SelectedItems)
            lvi.Remove()
        Next
    End Sub
    Private Sub mnuSelectAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSelectAll.Click
        For Each lvi As ListViewItem In lstvShown.Items
            lvi.Selected = True
        Next
    End Sub
    ''' <summary>
    ''' Finds the status column from its header, since the two lists keep status at different
    ''' indexes. The stored text is the menu item's own text.
    ''' </summary>
    Private Sub mnuStatusEnabled_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuStatusEnabled.Click, mnuStatusDisabled.Click
        Dim intStatus As Integer = If(lstvShown() Is lstvShortcuts, chStatus, chExStatus).Index
        For Each lvi As ListViewItem In lstvShown.SelectedItems
            lvi.SubItems(intStatus).Text = sender.Text
        Next
    End Sub
    ''' <summary>
    ''' Enable, Disable and Delete by type act on every shortcut of the type that the item shows.
    ''' </summary>
    Private Sub mnuByType_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEnablePrograms.Click, mnuEnableDocuments.Click, mnuEnableFolders.Click, mnuEnableEmails.Click, mnuEnableWebsites.Click, mnuEnableWindows.Click, mnuEnableCommands.Click, mnuEnableControlApplets.Click, mnuEnableCustomCommands.Click, mnuEnableStrings.Click, mnuEnableKeys.Click, _
            mnuDisablePrograms.Click, mnuDisableDocuments.Click, mnuDisableFolders.Click, mnuDisableEmails.Click, mnuDisableWebsites.Click, mnuDisableWindows.Click, mnuDisableCommands.Click, mnuDisableControlApplets.Click, mnuDisableCustomCommands.Click, mnuDisableStrings.Click, mnuDisableKeys.Click, _
            mnuDeletePrograms.Click, mnuDeleteDocuments.Click, mnuDeleteFolders.Click, mnuDeleteEmails.Click, mnuDeleteWebsites.Click, mnuDeleteWindows.Click, mnuDeleteCommands.Click, mnuDeleteControlApplets.Click, mnuDeleteCustomCommands.Click, mnuDeleteStrings.Click, mnuDeleteKeys.Click
        ' Works on a copy because Delete removes items. Example: for the item "Programs", every
        ' shortcut of type "Program" matches. Any owner other than the Delete or Enable submenu
        ' means Disabled.
        For Each lvi As ListViewItem In ItemsOf(lstvShortcuts.Items)
            If lvi.SubItems(2).Text & "s" = sender.Text Then
                If sender.OwnerItem Is mnuDeleteSub Then
                    lvi.Remove()
                Else
                    lvi.SubItems(5).Text = If(sender.OwnerItem Is mnuEnableSub, "Enabled", "Disabled")
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Delete dead entries drops programs, documents and folders whose target is gone; Delete duplicates
    ''' drops later entries with the Type, Target and Arguments of an earlier one.
    ''' </summary>
    Private Sub mnuDeleteDead_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDeleteDead.Click, mnuDeleteDuplicates.Click
        ' oSeen holds the Type, Target and Arguments joined with tabs. The comparison is exact and
        ' case-sensitive, so "C:\A.exe" and "c:\a.exe" count as different. Name, key and status
        ' are ignored, and the first entry in list order is kept.
        Dim oSeen As New ArrayList
        For Each lvi As ListViewItem In ItemsOf(lstvShortcuts.Items)
            Dim strType As String = lvi.SubItems(2).Text, strTarget As String = lvi.SubItems(3).Text
            Dim strEntry As String = strType & vbTab & strTarget & vbTab & lvi.SubItems(4).Text
            If sender Is mnuDeleteDuplicates Then
                If oSeen.Contains(strEntry) Then lvi.Remove() Else oSeen.Add(strEntry)
            ElseIf (strType = "Program" OrElse strType = "Document" OrElse strType = "Folder") AndAlso Not IO.File.Exists(strTarget) AndAlso Not IO.Directory.Exists(strTarget) Then
                lvi.Remove()
            End If
        Next
    End Sub
    ''' <summary>
    ''' Keeps the engine items and Paste in step with the state, and disables what changes a list while Lock list is checked.
    ''' </summary>
    Private Sub tmrMenuText_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrMenuText.Tick
        ' Unlocking enables every item in the array again.
        Call wndShowEngineState()
        For Each oItem As ToolStripItem In {mnuNew, mnuOpen, mnuAddList, mnuAddShortcut, mnuAddException, mnuAddShortcut2, mnuAddException2, bAdd, mnuCut, mnuDelete, mnuDelete2, mnuEnableSub, mnuDisableSub, mnuDeleteSub, mnuDeleteDead, mnuDeleteDuplicates, mnuStatusEnabled, mnuStatusDisabled, mnuProperties}
            oItem.Enabled = Not mnuLock.Checked
        Next
        mnuPaste.Enabled = Not mnuLock.Checked AndAlso oCopied IsNot Nothing AndAlso oCopied.Count > 0
    End Sub

    ''' <summary>
    ''' Only the shortcuts senders store "1". lstvShown reads mnuSectionViewShortcuts.Checked, so
    ''' the edit commands follow the switch only once that check matches the stored value.
    ''' </summary>
    Private Sub mnuSectionView_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSectionViewShortcuts.Click, bViewShortcuts.Click, mnuSectionViewExceptions.Click, bViewExceptions.Click
        oXML.Write("Settings", "ViewShortcuts", If(sender Is mnuSectionViewShortcuts OrElse sender Is bViewShortcuts, "1", "0"))
        Call Settings()
    End Sub
    ''' <summary>
    ''' While searching is on, selects the shortcuts whose name holds the text and shows the first.
    ''' </summary>
    Private Sub cbSearch_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbSearch.TextChanged
        ' While this is off, typing leaves the selection alone.
        If Not bEnableSearching Then Exit Sub
        ' The match is a case-insensitive substring: "note" selects both "Notepad" and "My Notes".
        ' Empty text deselects everything.
        For Each lvi As ListViewItem In lstvShortcuts.Items
            lvi.Selected = cbSearch.Text <> "" AndAlso InStr(lvi.Text, cbSearch.Text, CompareMethod.Text) > 0
        Next
        ' Scrolls to the first selected item in list order.
        If lstvShortcuts.SelectedItems.Count > 0 Then lstvShortcuts.SelectedItems(0).EnsureVisible()
    End Sub

    ''' <summary>
    ''' Learning notes the running processes; each tick adds the new ones that are not yet exceptions.
    ''' </summary>
    Private Sub mnuStartLearning_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuStartLearning.Click, mnuStopLearning.Click
        ' Taking a snapshot at the start means that processes already running are never learned,
        ' only ones started later.
        oProcesses = ProcessNames()
        ' The timer runs only when the sender is the Start item.
        tmrExceptions.Enabled = sender Is mnuStartLearning
        mnuStartLearning.Enabled = Not tmrExceptions.Enabled
        mnuStopLearning.Enabled = tmrExceptions.Enabled
    End Sub
    ''' <summary>
    ''' Each new name goes into oProcesses, so a name is considered only once per session even if
    ''' its exception is deleted later. Example: if two copies of "app" appear in one tick, the
    ''' first adds "app" and the second is skipped.
    ''' </summary>
    Public Sub tmrExceptions_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrExceptions.Tick
        For Each strName As String In ProcessNames()
            If Not oProcesses.Contains(strName) Then
                oProcesses.Add(strName)
                ' The count check comes first because FindItemWithText throws on an empty list,
                ' where start index 0 is out of range. A non-prefix search without sub-items
                ' matches only whole names.
                If lstvExceptions.Items.Count = 0 OrElse lstvExceptions.FindItemWithText(strName, False, 0, False) Is Nothing Then
                    lstvExceptions.Items.Add(New ListViewItem({strName, "Enabled"}))
                    Report("Learned the exception " & strName)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' The names carry no extension, which is the form GetProcessesByName and the exceptions list
    ''' use. Duplicates are kept.
    ''' </summary>
    Private Function ProcessNames() As ArrayList
        ProcessNames = New ArrayList
        For Each p As Process In Process.GetProcesses()
            Try
                ProcessNames.Add(p.ProcessName)
            Catch ex As InvalidOperationException
                ' The process ended while the list was read.
            End Try
        Next
    End Function

    ''' <summary>
    ''' If RememberReports is "1", closing then writes the empty list.
    ''' </summary>
    Private Sub mnuNewReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuNewReport.Click
        lstvReports.Items.Clear()
    End Sub
    Private Sub mnuDeleteReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDeleteReport.Click
        For Each lvi As ListViewItem In ItemsOf(lstvReports.SelectedItems)
            lvi.Remove()
        Next
    End Sub

    ''' <summary>
    ''' Starts another copy of the same executable with the "/new_instance" argument.
    ''' </summary>
    Private Sub mnuNewInstance_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuNewInstance.Click
        Process.Start(Application.ExecutablePath, "/new_instance")
    End Sub
    Private Sub mnuCenter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCenter.Click
        CenterToScreen()
    End Sub
    ''' <summary>
    ''' Show undoes the hiding done for the tray, Normal undoes minimizing, and Activate brings the
    ''' window to the front.
    ''' </summary>
    Private Sub mnuOpenWnd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOpenWnd.Click
        Show()
        WindowState = FormWindowState.Normal
        Activate()
    End Sub
    ''' <summary>
    ''' The dialog is modal. Nothing here applies its changes after it closes.
    ''' </summary>
    Private Sub mnuOptions_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOptions.Click, mnuOptions2.Click
        Call New FrmOptions().ShowDialog()
    End Sub
    Private Sub mnuAbout_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAbout.Click, mnuAbout2.Click
        With My.Application.Info
            MsgBox(.Title & vbNewLine & "Version " & .Version.Major & "." & .Version.Minor & ", build " & .Version.Build & vbNewLine & .Copyright, MsgBoxStyle.Information, "About " & .Title)
        End With
    End Sub
    Private Sub mnuAboutWindows_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAboutWindows.Click, mnuAboutWindows2.Click
        MsgBox(Environment.OSVersion.VersionString, MsgBoxStyle.Information, "About Windows")
    End Sub
    ''' <summary>
    ''' The link items open the address of their key in section Links as a Website entry does.
    ''' </summary>
    Private Sub mnuLink_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuReportBug.Click, mnuForum.Click, mnuHomepage.Click
        ' The Tag names the key. Because the address goes through ENTRY_Launch as a Website, it is
        ' subject to the Websites run setting and confirmation. An empty address fails in
        ' Process.Start and is reported as not launched.
        Call ENTRY_Launch(sender.Text, "Website", oXML.Read("Links", sender.Tag, ""))
    End Sub
    Private Sub mnuInstallPrograms_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuInstallPrograms.Click
        ' This goes through the usual checks, so it is refused while Control Applets are not run.
        Call ENTRY_Launch("Install programs", "Control Applet", "appwiz.cpl")
    End Sub
    Private Sub mnuCheckForUpdates_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCheckForUpdates.Click
        ' Each check downloads into the Updates folder, overwriting the previous file.
        Dim strFilename As String = My.Application.Info.DirectoryPath & "\Updates\version.xml"
        Try
            ' Any failure lands in the one Catch: no address, no network, a missing folder, or a
            ' file UPDATE_isNewer cannot parse.
            Call New Net.WebClient().DownloadFile(oXML.Read("Updates", "Address", ""), strFilename)
            If UPDATE_isNewer(strFilename) Then
                MsgBox("A newer version of " & My.Application.Info.Title & " is available.", MsgBoxStyle.Information)
            Else
                MsgBox("This is the latest version of " & My.Application.Info.Title & ".", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MsgBox("Could not check for updates: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Compares the Version and Build of a downloaded settings file ("1.2" and "#345", as Main
    ''' writes them) with the running program's.
    ''' </summary>
    Public Function UPDATE_isNewer(ByVal strFilename As String) As Boolean
        ' Both values are read from the section named after the program title.
        Dim oUpdate As New clsXML With {.Filename = strFilename}
        Dim strTitle As String = My.Application.Info.Title
        ' Example: Version "1.2" and Build "#345" give "1.2.345". Mid drops exactly one leading
        ' character, so the build needs its marker. The defaults give 0.0.0, which is never newer.
        Dim vUpdate As New Version(oUpdate.Read(strTitle, "Version", "0.0") & "." & Mid(oUpdate.Read(strTitle, "Build", "#0"), 2))
        With My.Application.Info.Version
            ' Both sides have three parts, so Revision is ignored. The comparison goes field by
            ' field: 1.10.0 is newer than 1.9.5.
            Return vUpdate > New Version(.Major, .Minor, .Build)
        End With
    End Function

#End Region

End Class

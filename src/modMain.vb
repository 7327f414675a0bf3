' Starts the application. It points the shared oXML object at settings.xml, optionally shows a
' splash screen, and then runs the private Main overload with the command-line arguments. That
' overload stops a second running copy unless multiple instances are allowed, prepares folders and
' version entries, and applies stored settings to the main form through Settings. It then loads
' lists through Open and hands control to the Windows Forms message loop with Application.Run.
' When the main form closes, Destroy releases the tray icon and the shared objects.
Option Strict On
Option Explicit On 

Imports System.IO
Imports System.Reflection

Module modMain
    ' Declarations
    Public strTestInfo As String

    ' Virtual key constants
    Public Const vbKeyWinL As Integer = &H5B                    ' Left windows key
    Public Const vbKeyWinR As Integer = &H5C                    ' Right windows key
    Public Const vbKeyAlt As Integer = &H12                     ' Alt key
    Public Const vbKeyDropMenu As Integer = &H5D                ' Drop menu key

    ' Load forms
    Public wndMain As New FrmMain
    Public wndSplash As New FrmSplash

    ' Load modules
    Public oXML As New clsXML

    ''' <summary>
    ''' Setting oXML to settings.xml beside the executable comes first, because every later step
    ''' reads from it, including the splash decision.
    ''' </summary>
    Public Sub Main()
        oXML.Filename = My.Application.Info.DirectoryPath & "\settings.xml"
        If CBool(oXML.Read("StartUp", "ShowSplashScreen", "1")) Then
            wndSplash.Show()
        End If

        strTestInfo = "RC1"

        ' Lets pending window messages run so the splash screen can paint before the longer setup
        ' in the overload begins.
        Application.DoEvents()

        ' GetCommandLineArgs puts the executable path at index 0, so the first real argument is at
        ' index 1.
        Call Main(System.Environment.GetCommandLineArgs())
    End Sub
    Private Sub Main(ByVal strArguments() As String)
        ' Check / set commandline arguments...
        Dim bCheckInstances As Boolean = True
        ' Any first argument that contains /new_instance anywhere in it turns off the
        ' single-instance check, for example "/new_instance" or "x/new_instance".
        If ((strArguments.Length > 1) AndAlso (InStr(strArguments(1), "/new_instance") > 0)) Then
            bCheckInstances = False
        End If

        ' Check other instances running
        If ((bCheckInstances) AndAlso CBool(oXML.Read("Settings", "AllowMultipleInstances", "0")) = False) Then
            ' GetProcessesByName includes this process, so an upper bound above 0 means at least
            ' two processes share the name. For example, one other copy running gives two entries
            ' and UBound 1, so this copy shows the message and ends.
            If (UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) > 0) Then
                Dim strMessage As String = "It has been detected that there is another version of this application already running." & vbNewLine & vbNewLine
                strMessage &= "This application will now be closed."
                ' End stops the process at once, so Application.Run and Destroy are never reached.
                With New FrmMessageBox
                    Call .Message("Settings", "AllowMultipleInstances", strMessage, Assembly.GetExecutingAssembly.GetName.Name & " Already Running", "Allow multiple instances of Winlaunch to be used...", True, False, FrmMessageBox.ButtonTypes.OK)
                    Call .ShowDialog()
                End With
                End
            End If
        End If

        ' Setup...
        modRecentLists.intMAXLISTS = CInt(oXML.Read("Settings", "RecentListsAllowed", "30"))

        ' Folders
        Call Directory_Create(My.Application.Info.DirectoryPath & "\Updates")
        ' The Updates, Lists and Logs folders are ensured next to the executable. intMAXLISTS is
        ' set just above because RecentLists_Open, called below, loops from slot 1 to that value,
        ' 30 by default.
        Call Directory_Create(My.Application.Info.DirectoryPath & "\Lists")
        Call Directory_Create(My.Application.Info.DirectoryPath & "\Logs")

        ' Write version info...
        oXML.Write(My.Application.Info.Title, "Version", My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor)
        ' Together with the line above, records the running version under a section named after
        ' the application title. For example, version 2.1 build 45 is stored as Version "2.1" and
        ' Build "#45".
        oXML.Write(My.Application.Info.Title, "Build", "#" & My.Application.Info.Version.Build)
        oXML.Write(My.Application.Info.Title, "BetaInformation", strTestInfo)

        ' Enable recent lists...
        modRecentLists.RecentLists_Open()

        ' Order matters here. Settings sets the start-mode check marks that the tray block below
        ' inspects, so it must run before that block.
        With wndMain
            Call .wndInstallImages()
            Call .ENGINE_Stop(False)
            Call Settings()
            Call Open()

            Call .wndGetColumnSizes()

            ' Notify icon settings
            If CBool(oXML.Read("Settings", "UseSystemTraySupport", "1")) Then
                ' With tray support on, the tray icon reuses the form's own icon.
                .niSystemTray.Icon = .Icon
                .niSystemTray.InitializeLifetimeService()
            Else
                ' Without tray support the start-in-tray choice is hidden. If Settings had checked
                ' it, a click on Start normally is simulated so that item's handler runs in place
                ' of the hidden choice.
                wndMain.mnuStartSystemTray.Visible = False
                If wndMain.mnuStartSystemTray.Checked Then
                    wndMain.mnuStartNormally.PerformClick()
                End If
            End If

            ' Testing information...
            If strTestInfo = "" Then
                ' An empty strTestInfo hides both bug report items; the "RC1" set in Main shows
                ' them.
                .mnuReportBug.Visible = False
                .mnuLineReportBug.Visible = False
            Else
                .mnuReportBug.Visible = True
                .mnuLineReportBug.Visible = True
            End If

            ' Learning...
            .mnuStartLearning.Enabled = True
            ' Learning starts off, so only Start learning can be chosen at first.
            .mnuStopLearning.Enabled = False

            ' Do simulated update(s)...
            .cbSearch_LostFocus(Nothing, New System.EventArgs())
            ' The lost-focus handler and the timer tick are called once by hand with a Nothing
            ' sender, so their work is done before the timers enabled next fire for the first
            ' time.
            .tmrTimer_Tick(Nothing, New System.EventArgs())
            .tmrTimer.Enabled = True
            .tmrMenuText.Enabled = True

            ' Searching is turned on here only when Settings checked the search-field item; this
            ' module never turns it off.
            If .mnuShowSearchField.Checked = True Then
                .bEnableSearching = True
            End If

            ' Start engine on startup...
            If CBool(oXML.Read("StartUp", "StartEngineOnStartup", "0")) Then
                ' Defaults to off, so the engine starts only when the setting is stored as 1.
                .ENGINE_Start(FrmMain.ENGINE_HowToStart.Normal, True)
            End If
        End With

        ' Close splashscreen
        If CBool(oXML.Read("StartUp", "ShowSplashScreen", "1")) Then
            ' Re-reads the same key that decided at startup whether the splash was shown, then
            ' drops the reference.
            wndSplash.Close()
            wndSplash = Nothing
        End If

        ' Load program
        If CBool(oXML.Read("StartUp", "StartWithWindowsSession", "0")) Then ' Start with windows session...
            ' With the session-start setting on, Minimized wins when both it and SystemTray are
            ' set. In tray mode the form is hidden before the message loop starts, and the tray
            ' warning is shown.
            If CBool(oXML.Read("Launching", "Minimized", "0")) Then
                wndMain.WindowState = FormWindowState.Minimized
            ElseIf CBool(oXML.Read("Launching", "SystemTray", "0")) Then
                wndMain.WindowState = FormWindowState.Minimized

                wndMain.Hide()
                wndMain.wndShowSystemTrayWarning()
            End If

            ' Application.Run blocks until the main form closes, so Destroy below runs only at
            ' shutdown. Both branches run the same loop; the session setting only changes the
            ' window state beforehand.
            Call System.Windows.Forms.Application.Run(wndMain)
        Else
            Call System.Windows.Forms.Application.Run(wndMain)
        End If

        ' Destroy
        Call Destroy()
    End Sub
    ''' <summary>
    ''' Disposing the NotifyIcon removes it from the notification area at exit. It is skipped when
    ''' tray support is off, which is the same setting Main checked.
    ''' </summary>
    Private Sub Destroy()
        If CBool(oXML.Read("Settings", "UseSystemTraySupport", "1")) Then
            wndMain.niSystemTray.Dispose()
        End If

        wndMain = Nothing
        oXML = Nothing
    End Sub
    ''' <summary>
    ''' Applies each stored on/off setting to its menu check mark and to the matching control. Main
    ''' calls it before Open and before the tray block that depends on the start-mode marks.
    ''' </summary>
    Public Sub Settings()
        With wndMain
            If CBool(oXML.Read("Settings", "AlwaysOnTop", "0")) Then
                .mnuAlwaysOnTop.Checked = True
                .TopMost = True
            Else
                .mnuAlwaysOnTop.Checked = False
                .TopMost = False
            End If

            If CBool(oXML.Read("Settings", "ShowToolbar", "1")) Then
                .mnuShowToolbar.Checked = True
                .tsToolbar.Visible = True
            Else
                .mnuShowToolbar.Checked = False
                .tsToolbar.Visible = False
            End If

            If CBool(oXML.Read("Settings", "ShowStatusBar", "1")) Then
                .mnuShowStatusBar.Checked = True
                .ssStatusBar.Visible = True
            Else
                .mnuShowStatusBar.Checked = False
                .ssStatusBar.Visible = False
            End If

            If CBool(oXML.Read("Settings", "ShowColumnHeaders", "1")) Then
                .mnuShowColumnHeaders.Checked = True
                ' When on, column headers stay visible but cannot be clicked; when off, they are
                ' hidden entirely.
                .lstvShortcuts.HeaderStyle = ColumnHeaderStyle.Nonclickable
                .lstvExceptions.HeaderStyle = ColumnHeaderStyle.Nonclickable
                .lstvReports.HeaderStyle = ColumnHeaderStyle.Nonclickable
            Else
                .mnuShowColumnHeaders.Checked = False
                .lstvShortcuts.HeaderStyle = ColumnHeaderStyle.None
                .lstvExceptions.HeaderStyle = ColumnHeaderStyle.None
                .lstvReports.HeaderStyle = ColumnHeaderStyle.None
            End If

            ' The Shortcuts and Exceptions views exclude each other: one setting picks which panel
            ' shows and keeps the menu items and toolbar buttons in step.
            If CBool(oXML.Read("Settings", "ViewShortcuts", "1")) Then
                .mnuSectionViewShortcuts.Checked = True
                .mnuSectionViewExceptions.Checked = False
                .pShortcuts.Visible = True
                .pExceptions.Visible = False
                .bViewShortcuts.Checked = True
                .bViewExceptions.Checked = False
            Else
                .mnuSectionViewShortcuts.Checked = False
                .mnuSectionViewExceptions.Checked = True
                .pShortcuts.Visible = False
                .pExceptions.Visible = True
                .bViewShortcuts.Checked = False
                .bViewExceptions.Checked = True
            End If

            ' Each Run key only ever sets its item checked. A stored 0 leaves the item in whatever
            ' state it already had.
            If CBool(oXML.Read("Run", "Programs", "1")) Then .mnuRunPrograms.Checked = True
            If CBool(oXML.Read("Run", "Documents", "1")) Then .mnuRunDocuments.Checked = True
            If CBool(oXML.Read("Run", "Folders", "1")) Then .mnuRunFolders.Checked = True
            If CBool(oXML.Read("Run", "Emails", "1")) Then .mnuRunEmails.Checked = True
            If CBool(oXML.Read("Run", "Websites", "1")) Then .mnuRunWebsites.Checked = True
            If CBool(oXML.Read("Run", "Strings", "1")) Then .mnuRunStrings.Checked = True
            If CBool(oXML.Read("Run", "Keys", "1")) Then .mnuRunKeys.Checked = True
            If CBool(oXML.Read("Run", "Commands", "1")) Then .mnuRunCommands.Checked = True
            If CBool(oXML.Read("Run", "Control Applets", "1")) Then .mnuRunControlApplets.Checked = True
            If CBool(oXML.Read("Run", "CustomCommands", "1")) Then .mnuRunCustomCommands.Checked = True
            If CBool(oXML.Read("Run", "Windows", "1")) Then .mnuRunWindows.Checked = True

            If CBool(oXML.Read("Settings", "AlwaysCheckExceptions", "1")) Then wndMain.mnuEntriesUseExceptions.Checked = True
            If CBool(oXML.Read("Settings", "AllowMultipleInstancesofEntries", "1")) Then wndMain.mnuEntriesAllowMultipleInstances.Checked = True

            If CBool(oXML.Read("AskConfirmation", "Windows", "1")) Then wndMain.mnuAC_TypeWindows.Checked = True
            If CBool(oXML.Read("AskConfirmation", "Commands", "0")) Then wndMain.mnuAC_TypeCommands.Checked = True
            If CBool(oXML.Read("AskConfirmation", "ControlApplets", "0")) Then wndMain.mnuAC_TypeControlApplets.Checked = True
            If CBool(oXML.Read("AskConfirmation", "CustomCommands", "0")) Then wndMain.mnuAC_TypeCustomCommands.Checked = True

            ' Start program
            If CBool(oXML.Read("Engine", "StartNormally", "1")) Then
                ' Only the first true key is applied. Because StartNormally defaults to 1, the
                ' minimized and tray keys matter only when StartNormally is stored as 0.
                .mnuStartNormally.Checked = True
            ElseIf CBool(oXML.Read("Engine", "StartMinimized", "0")) Then
                .mnuStartMinimized.Checked = True
            ElseIf CBool(oXML.Read("Engine", "StartSystemTray", "0")) Then
                .mnuStartSystemTray.Checked = True
            End If

            If CBool(oXML.Read("Settings", "ShowReportsPanel", "1")) Then
                .mnuShowReportsPanel.Checked = True
                .bViewReports.Checked = True
                ' Collapsing Panel2 of the split container hides the reports panel.
                .scMain.Panel2Collapsed = False
            Else
                .mnuShowReportsPanel.Checked = False
                .bViewReports.Checked = False
                .scMain.Panel2Collapsed = True
            End If

            If CBool(oXML.Read("Settings", "ShowLaunchConfirmation", "1")) Then
                .mnuShowLaunchConfirmation.Checked = True
            Else
                .mnuShowLaunchConfirmation.Checked = False
            End If

            If CBool(oXML.Read("Settings", "ShowSearchField", "0")) Then
                .mnuShowSearchField.Checked = True
                .cbSearch.Visible = True

                ' Bottom padding leaves room for the search box under the list; for example, a box
                ' 21 pixels high gives 25 pixels of padding. With the field off, the padding goes
                ' back to none.
                .scMain.Panel1.Padding = New Padding(0, 0, 0, .cbSearch.Height + 4)
            Else
                .mnuShowSearchField.Checked = False
                .cbSearch.Visible = False

                .scMain.Panel1.Padding = Padding.Empty
            End If

            If CBool(oXML.Read("Settings", "ShowToolTips", "1")) Then
                .ttTooltips.Active = True
                .tsToolbar.ShowItemToolTips = True
            Else
                .ttTooltips.Active = False
                .tsToolbar.ShowItemToolTips = False
            End If

            ' LockList only sets the check mark. wndResize runs after it, last, so the layout
            ' reflects every visibility change made above.
            If CBool(oXML.Read("Settings", "LockList", "0")) Then
                .mnuLock.Checked = True
            Else
                .mnuLock.Checked = False
            End If

            ' Resize...
            .wndResize()
        End With
    End Sub
    ''' <summary>
    ''' Loads the last used shortcut list, the exception list, saved reports and the search history.
    ''' A list that can't be read is named in a message and the rest still loads; any other
    ''' exception is swallowed, so whatever loaded before the failure stays and the rest is skipped.
    ''' </summary>
    Public Sub Open()
        Dim strFilename, strExceptionsFilename, strReportsFilename As String

        ' An empty LastUsed value means no list was open last time, so the shortcut list is
        ' skipped.
        strFilename = oXML.Read("Settings", "LastUsed", "")
        strExceptionsFilename = My.Application.Info.DirectoryPath & "\exceptions.wle"
        strReportsFilename = My.Application.Info.DirectoryPath & "\reports.wlr"

        ' Open...
        Try
            ' List of shortcuts...
            If ((strFilename <> "") AndAlso (File.Exists(strFilename) = True)) Then
                Try
                    Dim wXML As New clsXML_ListView
                    wXML.Filename = strFilename
                    wXML.List = wndMain.lstvShortcuts
                    Call wXML.Read(-1, True)
                    wXML = Nothing

                    ' Set only after the read succeeds. If Read throws, the user is told and the
                    ' exceptions and reports lists still load.
                    wndMain.strOpenedFilename = strFilename
                    Call wndMain.wndSortShortcuts()
                    Call wndMain.wndUpdateTitle()
                Catch exList As Exception
                    MsgBox("Could not open " & strFilename & ": " & exList.Message, MsgBoxStyle.Exclamation)
                End Try
            End If

            ' List of shortcut exceptions...
            If ((strExceptionsFilename <> "") AndAlso (File.Exists(strExceptionsFilename) = True)) Then
                ' The exceptions file always sits beside the executable. Unlike the shortcut list,
                ' it has no inner handler, so a read failure here goes straight to the outer
                ' catch.
                Dim wXML As New clsXML_ListView
                wXML.Filename = strExceptionsFilename
                wXML.List = wndMain.lstvExceptions
                Call wXML.Read(-1, True)
                wXML = Nothing

                Call wndMain.wndSortExceptions()
            End If

            ' Reports
            If ((strReportsFilename <> "") AndAlso (File.Exists(strReportsFilename) = True) AndAlso CBool(oXML.Read("Settings", "RememberReports", "0"))) Then
                ' Saved reports load only when RememberReports is on, which defaults to off, even
                ' if the file exists.
                Dim wXML As New clsXML_ListView
                wXML.Filename = strReportsFilename
                wXML.List = wndMain.lstvReports
                Call wXML.Read(-1, True)
                wXML = Nothing
            End If

            ' Opening...
            Const strFilename_Search As String = "search.lst"
            ' The search history in search.lst next to the executable is handed to Combo_Open
            ' together with the search box.
            If File_Exists(My.Application.Info.DirectoryPath & "\" & strFilename_Search) Then
                With wndMain
                    Call Combo_Open(My.Application.Info.DirectoryPath & "\" & strFilename_Search, .cbSearch)
                End With
            End If
        Catch ex As Exception
            ' None
        End Try
    End Sub
End Module

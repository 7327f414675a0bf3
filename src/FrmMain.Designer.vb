Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents scMain As SplitContainer
    Friend WithEvents cmContext As ContextMenuStrip
    Friend WithEvents mnuStatusEnabled As ToolStripMenuItem
    Friend WithEvents mnuStatusDisabled As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents mnuDelete2 As ToolStripMenuItem
    Friend WithEvents ssStatusBar As StatusStrip
    Friend WithEvents ssStatus As ToolStripStatusLabel
    Friend WithEvents ssShortcuts As ToolStripStatusLabel
    Friend WithEvents ssExceptions As ToolStripStatusLabel
    Friend WithEvents niSystemTray As System.Windows.Forms.NotifyIcon
    Friend WithEvents cmSysTray As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuAbout2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAboutWindows2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAddShortcut2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddException2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuStart2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStop2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuOpenWnd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuOptions2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExit2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmrEngine As System.Windows.Forms.Timer
    Friend WithEvents tsToolbar As System.Windows.Forms.ToolStrip
    Friend WithEvents bAdd As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents mnuAddShortcut3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddException3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents bStartEngine As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents mnuStartNormally As ToolStripMenuItem
    Friend WithEvents mnuStartMinimized As ToolStripMenuItem
    Friend WithEvents mnuStartSystemTray As ToolStripMenuItem
    Friend WithEvents bStopEngine As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents bViewShortcuts As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents bViewReports As System.Windows.Forms.ToolStripButton
    Friend WithEvents tmrTimer As System.Windows.Forms.Timer
    Friend WithEvents mmMainMenu As MenuStrip
    Friend WithEvents mnuFile As ToolStripMenuItem
    Friend WithEvents mnuNew As ToolStripMenuItem
    Friend WithEvents mnuLine1 As ToolStripSeparator
    Friend WithEvents mnuAddShortcut As ToolStripMenuItem
    Friend WithEvents mnuAddException As ToolStripMenuItem
    Friend WithEvents mnuLine2 As ToolStripSeparator
    Friend WithEvents mnuOpen As ToolStripMenuItem
    Friend WithEvents mnuLine3 As ToolStripSeparator
    Friend WithEvents mnuSave As ToolStripMenuItem
    Friend WithEvents mnuSaveAs As ToolStripMenuItem
    Friend WithEvents mnuLine4 As ToolStripSeparator
    Friend WithEvents mnuRecentLists As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLine5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLine6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEnableSub As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEnablePrograms As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEnableDocuments As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEnableFolders As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEnableEmails As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEnableWebsites As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEnableWindows As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEnableCommands As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEnableControlApplets As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEnableCustomCommands As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisableSub As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisablePrograms As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisableDocuments As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisableFolders As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisableEmails As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisableWebsites As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisableWindows As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisableCommands As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisableControlApplets As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisableCustomCommands As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteSub As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeletePrograms As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteDocuments As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteFolders As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteEmails As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteWebsites As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteWindows As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteCommands As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteControlApplets As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteCustomCommands As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEngine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAskConfirmation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAC_TypeWindows As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAC_TypeCommands As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAC_TypeControlApplets As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAC_TypeCustomCommands As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEntriesAllowMultipleInstances As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEntriesUseExceptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuRunPrograms As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRunDocuments As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRunFolders As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRunEmails As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRunWebsites As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRunWindows As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRunCommands As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRunControlApplets As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRunCustomCommands As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowToolbar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowStatusBar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowColumnHeaders As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowLaunchConfirmation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSectionViewShortcuts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSectionViewExceptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAlwaysOnTop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuNewInstance As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCenter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReportBug As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLineReportBug As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuForum As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHomepage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCheckForUpdates As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAboutWindows As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lstvShortcuts As System.Windows.Forms.ListView
    Friend WithEvents chName As System.Windows.Forms.ColumnHeader
    Friend WithEvents chShortcut As System.Windows.Forms.ColumnHeader
    Friend WithEvents chType As System.Windows.Forms.ColumnHeader
    Friend WithEvents chTarget As System.Windows.Forms.ColumnHeader
    Friend WithEvents chArguments As System.Windows.Forms.ColumnHeader
    Friend WithEvents chStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents chWindowState As System.Windows.Forms.ColumnHeader
    Friend WithEvents lstvExceptions As System.Windows.Forms.ListView
    Friend WithEvents chExName As System.Windows.Forms.ColumnHeader
    Friend WithEvents chExStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents lstvReports As System.Windows.Forms.ListView
    Friend WithEvents chDateTime As System.Windows.Forms.ColumnHeader

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        mnuNew = New ToolStripMenuItem("New")
        mnuLine1 = New ToolStripSeparator
        mnuAddShortcut = New ToolStripMenuItem("Add shortcut...")
        mnuAddException = New ToolStripMenuItem("Add exception...")
        mnuLine2 = New ToolStripSeparator
        mnuOpen = New ToolStripMenuItem("Open...")
        mnuAddList = New ToolStripMenuItem("Add list...")
        mnuLine3 = New ToolStripSeparator
        mnuSave = New ToolStripMenuItem("Save")
        mnuSaveAs = New ToolStripMenuItem("Save as...")
        mnuLine4 = New ToolStripSeparator
        mnuRecentLists = New ToolStripMenuItem("Recent lists")
        ToolStripSeparator14 = New ToolStripSeparator
        mnuInstallPrograms = New ToolStripMenuItem("Install programs...")
        mnuLine5 = New ToolStripSeparator
        mnuExit = New ToolStripMenuItem("Exit")
        mnuFile = New ToolStripMenuItem("File", Nothing, mnuNew, mnuLine1, mnuAddShortcut, mnuAddException, mnuLine2, mnuOpen, mnuAddList, mnuLine3, mnuSave, mnuSaveAs, mnuLine4, mnuRecentLists, ToolStripSeparator14, mnuInstallPrograms, mnuLine5, mnuExit)

        ' The items by type show the plural of the type name; the handlers read the type back from it.
        mnuEnablePrograms = New ToolStripMenuItem("Programs")
        mnuEnableDocuments = New ToolStripMenuItem("Documents")
        mnuEnableFolders = New ToolStripMenuItem("Folders")
        mnuEnableEmails = New ToolStripMenuItem("Emails")
        mnuEnableWebsites = New ToolStripMenuItem("Websites")
        mnuEnableWindows = New ToolStripMenuItem("Windows")
        mnuEnableCommands = New ToolStripMenuItem("Commands")
        mnuEnableControlApplets = New ToolStripMenuItem("Control Applets")
        mnuEnableCustomCommands = New ToolStripMenuItem("Custom Commands")
        mnuEnableStrings = New ToolStripMenuItem("Strings")
        mnuEnableKeys = New ToolStripMenuItem("Keys")
        mnuDisablePrograms = New ToolStripMenuItem("Programs")
        mnuDisableDocuments = New ToolStripMenuItem("Documents")
        mnuDisableFolders = New ToolStripMenuItem("Folders")
        mnuDisableEmails = New ToolStripMenuItem("Emails")
        mnuDisableWebsites = New ToolStripMenuItem("Websites")
        mnuDisableWindows = New ToolStripMenuItem("Windows")
        mnuDisableCommands = New ToolStripMenuItem("Commands")
        mnuDisableControlApplets = New ToolStripMenuItem("Control Applets")
        mnuDisableCustomCommands = New ToolStripMenuItem("Custom Commands")
        mnuDisableStrings = New ToolStripMenuItem("Strings")
        mnuDisableKeys = New ToolStripMenuItem("Keys")
        mnuDeletePrograms = New ToolStripMenuItem("Programs")
        mnuDeleteDocuments = New ToolStripMenuItem("Documents")
        mnuDeleteFolders = New ToolStripMenuItem("Folders")
        mnuDeleteEmails = New ToolStripMenuItem("Emails")
        mnuDeleteWebsites = New ToolStripMenuItem("Websites")
        mnuDeleteWindows = New ToolStripMenuItem("Windows")
        mnuDeleteCommands = New ToolStripMenuItem("Commands")
        mnuDeleteControlApplets = New ToolStripMenuItem("Control Applets")
        mnuDeleteCustomCommands = New ToolStripMenuItem("Custom Commands")
        mnuDeleteStrings = New ToolStripMenuItem("Strings")
        mnuDeleteKeys = New ToolStripMenuItem("Keys")
        mnuCut = New ToolStripMenuItem("Cut")
        mnuCopy = New ToolStripMenuItem("Copy")
        mnuPaste = New ToolStripMenuItem("Paste")
        ToolStripSeparator15 = New ToolStripSeparator
        mnuDelete = New ToolStripMenuItem("Delete")
        mnuSelectAll = New ToolStripMenuItem("Select all")
        mnuLine6 = New ToolStripSeparator
        mnuEnableSub = New ToolStripMenuItem("Enable", Nothing, mnuEnablePrograms, mnuEnableDocuments, mnuEnableFolders, mnuEnableEmails, mnuEnableWebsites, mnuEnableWindows, mnuEnableCommands, mnuEnableControlApplets, mnuEnableCustomCommands, mnuEnableStrings, mnuEnableKeys)
        mnuDisableSub = New ToolStripMenuItem("Disable", Nothing, mnuDisablePrograms, mnuDisableDocuments, mnuDisableFolders, mnuDisableEmails, mnuDisableWebsites, mnuDisableWindows, mnuDisableCommands, mnuDisableControlApplets, mnuDisableCustomCommands, mnuDisableStrings, mnuDisableKeys)
        mnuDeleteSub = New ToolStripMenuItem("Delete", Nothing, mnuDeletePrograms, mnuDeleteDocuments, mnuDeleteFolders, mnuDeleteEmails, mnuDeleteWebsites, mnuDeleteWindows, mnuDeleteCommands, mnuDeleteControlApplets, mnuDeleteCustomCommands, mnuDeleteStrings, mnuDeleteKeys)
        mnuLine7 = New ToolStripSeparator
        mnuDeleteDead = New ToolStripMenuItem("Delete dead entries")
        mnuDeleteDuplicates = New ToolStripMenuItem("Delete duplicates")
        ToolStripSeparator13 = New ToolStripSeparator
        mnuLock = New ToolStripMenuItem("Lock list") With {.Tag = "Settings/LockList"}
        mnuEdit = New ToolStripMenuItem("Edit", Nothing, mnuCut, mnuCopy, mnuPaste, ToolStripSeparator15, mnuDelete, mnuSelectAll, mnuLine6, mnuEnableSub, mnuDisableSub, mnuDeleteSub, mnuLine7, mnuDeleteDead, mnuDeleteDuplicates, ToolStripSeparator13, mnuLock)

        ' The toggles keep their setting as "Section/Key" in Tag.
        mnuShowToolbar = New ToolStripMenuItem("Toolbar") With {.Tag = "Settings/ShowToolbar"}
        mnuShowStatusBar = New ToolStripMenuItem("Status bar") With {.Tag = "Settings/ShowStatusBar"}
        mnuShowColumnHeaders = New ToolStripMenuItem("Column headers") With {.Tag = "Settings/ShowColumnHeaders"}
        mnuShowReportsPanel = New ToolStripMenuItem("Reports panel") With {.Tag = "Settings/ShowReportsPanel"}
        mnuShowSearchField = New ToolStripMenuItem("Search field") With {.Tag = "Settings/ShowSearchField"}
        mnuShowLaunchConfirmation = New ToolStripMenuItem("Launch confirmation") With {.Tag = "Settings/ShowLaunchConfirmation"}
        ToolStripSeparator7 = New ToolStripSeparator
        mnuSectionViewShortcuts = New ToolStripMenuItem("Shortcuts")
        mnuSectionViewExceptions = New ToolStripMenuItem("Exceptions")
        ToolStripMenuItem12 = New ToolStripSeparator
        mnuOptions = New ToolStripMenuItem("Options...")
        mnuView = New ToolStripMenuItem("View", Nothing, mnuShowToolbar, mnuShowStatusBar, mnuShowColumnHeaders, mnuShowReportsPanel, mnuShowSearchField, mnuShowLaunchConfirmation, ToolStripSeparator7, mnuSectionViewShortcuts, mnuSectionViewExceptions, ToolStripMenuItem12, mnuOptions)

        mnuStart = New ToolStripMenuItem("Start")
        mnuStop = New ToolStripMenuItem("Stop")
        ToolStripMenuItem9 = New ToolStripSeparator
        mnuAC_TypeWindows = New ToolStripMenuItem("Windows") With {.Tag = "AskConfirmation/Windows"}
        mnuAC_TypeCommands = New ToolStripMenuItem("Commands") With {.Tag = "AskConfirmation/Commands"}
        mnuAC_TypeControlApplets = New ToolStripMenuItem("Control Applets") With {.Tag = "AskConfirmation/ControlApplets"}
        mnuAC_TypeCustomCommands = New ToolStripMenuItem("Custom Commands") With {.Tag = "AskConfirmation/CustomCommands"}
        mnuAskConfirmation = New ToolStripMenuItem("Ask confirmation", Nothing, mnuAC_TypeWindows, mnuAC_TypeCommands, mnuAC_TypeControlApplets, mnuAC_TypeCustomCommands)
        ToolStripSeparator12 = New ToolStripSeparator
        mnuEntriesAllowMultipleInstances = New ToolStripMenuItem("Allow multiple instances") With {.Tag = "Settings/AllowMultipleInstancesofEntries"}
        mnuEntriesUseExceptions = New ToolStripMenuItem("Use exceptions") With {.Tag = "Settings/AlwaysCheckExceptions"}
        ToolStripSeparator8 = New ToolStripSeparator
        mnuRunPrograms = New ToolStripMenuItem("Programs") With {.Tag = "Run/Programs"}
        mnuRunDocuments = New ToolStripMenuItem("Documents") With {.Tag = "Run/Documents"}
        mnuRunFolders = New ToolStripMenuItem("Folders") With {.Tag = "Run/Folders"}
        mnuRunEmails = New ToolStripMenuItem("Emails") With {.Tag = "Run/Emails"}
        mnuRunWebsites = New ToolStripMenuItem("Websites") With {.Tag = "Run/Websites"}
        mnuRunWindows = New ToolStripMenuItem("Windows") With {.Tag = "Run/Windows"}
        mnuRunCommands = New ToolStripMenuItem("Commands") With {.Tag = "Run/Commands"}
        mnuRunControlApplets = New ToolStripMenuItem("Control Applets") With {.Tag = "Run/Control Applets"}
        mnuRunCustomCommands = New ToolStripMenuItem("Custom Commands") With {.Tag = "Run/CustomCommands"}
        mnuRunStrings = New ToolStripMenuItem("Strings") With {.Tag = "Run/Strings"}
        mnuRunKeys = New ToolStripMenuItem("Keys") With {.Tag = "Run/Keys"}
        mnuSettings = New ToolStripMenuItem("Settings", Nothing, mnuAskConfirmation, ToolStripSeparator12, mnuEntriesAllowMultipleInstances, mnuEntriesUseExceptions, ToolStripSeparator8, mnuRunPrograms, mnuRunDocuments, mnuRunFolders, mnuRunEmails, mnuRunWebsites, mnuRunWindows, mnuRunCommands, mnuRunControlApplets, mnuRunCustomCommands, mnuRunStrings, mnuRunKeys)
        mnuEngine = New ToolStripMenuItem("Engine", Nothing, mnuStart, mnuStop, ToolStripMenuItem9, mnuSettings)

        mnuAlwaysOnTop = New ToolStripMenuItem("Always on top") With {.Tag = "Settings/AlwaysOnTop"}
        ToolStripMenuItem11 = New ToolStripSeparator
        mnuNewInstance = New ToolStripMenuItem("New instance")
        ToolStripSeparator4 = New ToolStripSeparator
        mnuCenter = New ToolStripMenuItem("Center")
        mnuWindow = New ToolStripMenuItem("Window", Nothing, mnuAlwaysOnTop, ToolStripMenuItem11, mnuNewInstance, ToolStripSeparator4, mnuCenter)

        ' The link items keep their key of section Links in Tag.
        mnuReportBug = New ToolStripMenuItem("Report bug") With {.Tag = "ReportBug"}
        mnuLineReportBug = New ToolStripSeparator
        mnuForum = New ToolStripMenuItem("Forum") With {.Tag = "Forum"}
        mnuHomepage = New ToolStripMenuItem("Homepage") With {.Tag = "Homepage"}
        MenuItem7 = New ToolStripSeparator
        mnuCheckForUpdates = New ToolStripMenuItem("Check for updates")
        MenuItem9 = New ToolStripSeparator
        mnuAboutWindows = New ToolStripMenuItem("About Windows")
        mnuAbout = New ToolStripMenuItem("About")
        mnuHelp = New ToolStripMenuItem("Help", Nothing, mnuReportBug, mnuLineReportBug, mnuForum, mnuHomepage, MenuItem7, mnuCheckForUpdates, MenuItem9, mnuAboutWindows, mnuAbout)
        mmMainMenu = New MenuStrip
        mmMainMenu.Items.AddRange({mnuFile, mnuEdit, mnuView, mnuEngine, mnuWindow, mnuHelp})

        ' Mono's button constructors drop the items that they are given, so they are added afterwards.
        mnuAddShortcut3 = New ToolStripMenuItem("Add shortcut...")
        mnuAddException3 = New ToolStripMenuItem("Add exception...")
        bAdd = New ToolStripSplitButton("Add")
        bAdd.DropDownItems.AddRange({mnuAddShortcut3, mnuAddException3})
        ToolStripSeparator1 = New ToolStripSeparator
        mnuStartNormally = New ToolStripMenuItem("Start normally")
        mnuStartMinimized = New ToolStripMenuItem("Start minimized")
        mnuStartSystemTray = New ToolStripMenuItem("Start in system tray")
        bStartEngine = New ToolStripSplitButton("Start engine")
        bStartEngine.DropDownItems.AddRange({mnuStartNormally, mnuStartMinimized, mnuStartSystemTray})
        bStopEngine = New ToolStripButton("Stop engine")
        ToolStripSeparator2 = New ToolStripSeparator
        bViewShortcuts = New ToolStripButton("Shortcuts")
        bViewExceptions = New ToolStripButton("Exceptions")
        ToolStripSeparator9 = New ToolStripSeparator
        mnuStartLearning = New ToolStripMenuItem("Start learning")
        mnuStopLearning = New ToolStripMenuItem("Stop learning")
        bExceptionLearning = New ToolStripDropDownButton("Exception learning")
        bExceptionLearning.DropDownItems.AddRange({mnuStartLearning, mnuStopLearning})
        ToolStripSeparator5 = New ToolStripSeparator
        bViewReports = New ToolStripButton("Reports") With {.Tag = "Settings/ShowReportsPanel"}
        tsToolbar = New ToolStrip
        tsToolbar.Items.AddRange({bAdd, ToolStripSeparator1, bStartEngine, bStopEngine, ToolStripSeparator2, bViewShortcuts, bViewExceptions, ToolStripSeparator9, bExceptionLearning, ToolStripSeparator5, bViewReports})

        ssStatus = New ToolStripStatusLabel
        ssShortcuts = New ToolStripStatusLabel
        ssExceptions = New ToolStripStatusLabel
        ssReports = New ToolStripStatusLabel
        ssStatusBar = New StatusStrip
        ssStatusBar.Items.AddRange({ssStatus, ssShortcuts, ssExceptions, ssReports})

        mnuRun = New ToolStripMenuItem("Run")
        mnuContextLine1 = New ToolStripSeparator
        mnuStatusEnabled = New ToolStripMenuItem("Enabled")
        mnuStatusDisabled = New ToolStripMenuItem("Disabled")
        ToolStripSeparator10 = New ToolStripSeparator
        mnuDelete2 = New ToolStripMenuItem("Delete")
        ToolStripSeparator6 = New ToolStripSeparator
        mnuProperties = New ToolStripMenuItem("Properties")
        cmContext = New ContextMenuStrip(components)
        cmContext.Items.AddRange({mnuRun, mnuContextLine1, mnuStatusEnabled, mnuStatusDisabled, ToolStripSeparator10, mnuDelete2, ToolStripSeparator6, mnuProperties})
        mnuNewReport = New ToolStripMenuItem("New report")
        ToolStripMenuItem1 = New ToolStripSeparator
        mnuDeleteReport = New ToolStripMenuItem("Delete")
        cmReports = New ContextMenuStrip(components)
        cmReports.Items.AddRange({mnuNewReport, ToolStripMenuItem1, mnuDeleteReport})
        mnuOpenWnd = New ToolStripMenuItem("Open window")
        MenuItem8 = New ToolStripSeparator
        mnuAddShortcut2 = New ToolStripMenuItem("Add shortcut...")
        mnuAddException2 = New ToolStripMenuItem("Add exception...")
        ToolStripMenuItem10 = New ToolStripSeparator
        mnuStart2 = New ToolStripMenuItem("Start")
        mnuStop2 = New ToolStripMenuItem("Stop")
        MenuItem11 = New ToolStripSeparator
        mnuOptions2 = New ToolStripMenuItem("Options...")
        ToolStripSeparator3 = New ToolStripSeparator
        mnuAboutWindows2 = New ToolStripMenuItem("About Windows")
        mnuAbout2 = New ToolStripMenuItem("About")
        ToolStripSeparator11 = New ToolStripSeparator
        mnuExit2 = New ToolStripMenuItem("Exit")
        cmSysTray = New ContextMenuStrip(components)
        cmSysTray.Items.AddRange({mnuOpenWnd, MenuItem8, mnuAddShortcut2, mnuAddException2, ToolStripMenuItem10, mnuStart2, mnuStop2, MenuItem11, mnuOptions2, ToolStripSeparator3, mnuAboutWindows2, mnuAbout2, ToolStripSeparator11, mnuExit2})
        niSystemTray = New NotifyIcon(components) With {.ContextMenuStrip = cmSysTray, .Text = "Winlaunch", .Visible = True}

        chName = New ColumnHeader With {.Name = "chName", .Text = "Name", .Width = 120}
        chShortcut = New ColumnHeader With {.Name = "chShortcut", .Text = "Shortcut"}
        chType = New ColumnHeader With {.Name = "chType", .Text = "Type", .Width = 90}
        chTarget = New ColumnHeader With {.Name = "chTarget", .Text = "Target", .Width = 160}
        chArguments = New ColumnHeader With {.Name = "chArguments", .Text = "Arguments", .Width = 80}
        chStatus = New ColumnHeader With {.Name = "chStatus", .Text = "Status"}
        chWindowState = New ColumnHeader With {.Name = "chWindowState", .Text = "Window state", .Width = 80}
        chLaunched = New ColumnHeader With {.Name = "chLaunched", .Text = "Launched"}
        lstvShortcuts = New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True, .HideSelection = False, .Sorting = SortOrder.Ascending, .ContextMenuStrip = cmContext}
        lstvShortcuts.Columns.AddRange({chName, chShortcut, chType, chTarget, chArguments, chStatus, chWindowState, chLaunched})
        chExName = New ColumnHeader With {.Name = "chExName", .Text = "Name", .Width = 200}
        chExStatus = New ColumnHeader With {.Name = "chExStatus", .Text = "Status"}
        lstvExceptions = New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True, .Sorting = SortOrder.Ascending, .ContextMenuStrip = cmContext}
        lstvExceptions.Columns.AddRange({chExName, chExStatus})
        chDateTime = New ColumnHeader With {.Name = "chDateTime", .Text = "Date and time", .Width = 140}
        chDescription = New ColumnHeader With {.Name = "chDescription", .Text = "Description", .Width = 500}
        lstvReports = New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True, .ContextMenuStrip = cmReports}
        lstvReports.Columns.AddRange({chDateTime, chDescription})
        llNoShortcuts = New LinkLabel With {.Text = "There are no shortcuts.", .AutoSize = True, .Location = New Point(8, 28)}
        llNoExceptions = New LinkLabel With {.Text = "There are no exceptions.", .AutoSize = True, .Location = New Point(8, 28)}
        llNoReports = New LinkLabel With {.Text = "There are no reports.", .AutoSize = True, .Location = New Point(8, 28)}
        pShortcuts = New Panel With {.Dock = DockStyle.Fill}
        pShortcuts.Controls.AddRange({llNoShortcuts, lstvShortcuts})
        pExceptions = New Panel With {.Dock = DockStyle.Fill}
        pExceptions.Controls.AddRange({llNoExceptions, lstvExceptions})
        cbSearch = New ComboBox
        scMain = New SplitContainer With {.Dock = DockStyle.Fill, .Orientation = Orientation.Horizontal, .SplitterDistance = 260}
        scMain.Panel1.Controls.AddRange({pShortcuts, pExceptions, cbSearch})
        scMain.Panel2.Controls.AddRange({llNoReports, lstvReports})
        AddHandler scMain.Panel1.Resize, AddressOf wndResize

        tmrEngine = New Timer(components) With {.Interval = 50}
        tmrTimer = New Timer(components) With {.Interval = 1000}
        tmrExceptions = New Timer(components) With {.Interval = 1000}
        tmrMenuText = New Timer(components) With {.Interval = 250}
        ttTooltips = New ToolTip(components)
        ilImages = New ImageList(components)

        ClientSize = New Size(760, 500)
        Controls.AddRange({scMain, tsToolbar, ssStatusBar, mmMainMenu})
        MainMenuStrip = mmMainMenu
        Text = "Winlaunch"
    End Sub
End Class

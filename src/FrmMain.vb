<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' GetAsyncKeyState reads the physical key state at the moment of the call, whether or not this
    ''' window has focus, so it works while the form is minimized or in the tray. Only the high bit
    ''' of the result means the key is down now. The low bit reports a press since an earlier query
    ''' and is shared with other callers, so it should not be relied on.
    ''' </summary>
    Private Declare Function GetAsyncKeyState Lib "user32" (ByVal VKEY As Long) As Integer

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
    Public bEnableSearching As Boolean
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
    Friend WithEvents tmrExceptions As System.Windows.Forms.Timer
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

End Class

''' <summary>
''' The settings that no menu sets. OK writes them, sets or removes the Run value of Start with
''' Windows session, and applies the settings again.
''' </summary>
Public Class FrmOptions
    Inherits System.Windows.Forms.Form

    ' Section/Key, default and text of each box
    Private ReadOnly strOptions(,) As String = {
        {"StartUp/ShowSplashScreen", "1", "Show splash screen"},
        {"StartUp/StartEngineOnStartup", "0", "Start engine on startup"},
        {"StartUp/StartWithWindowsSession", "0", "Start with Windows session"},
        {"Launching/Minimized", "0", "Start minimized with Windows"},
        {"Launching/SystemTray", "0", "Start in system tray with Windows"},
        {"Settings/UseSystemTraySupport", "1", "Use system tray support"},
        {"Settings/AllowMultipleInstances", "0", "Allow multiple instances"},
        {"Settings/RememberReports", "0", "Remember reports"},
        {"Settings/ShowToolTips", "1", "Show tool tips"}}
    ''' <summary>
    ''' There is one box per row of strOptions at the same index, and index 2 is the Start with
    ''' Windows session box.
    ''' </summary>
    Private chkOptions(8) As CheckBox
    ''' <summary>
    ''' The recent-lists count can range from 0 to 99.
    ''' </summary>
    Private nudRecentLists As New NumericUpDown With {.Maximum = 99}

    Public Sub New()
        Dim flpOptions As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .FlowDirection = FlowDirection.TopDown, .Padding = New Padding(8)}
        For i As Integer = 0 To 8
            ' Each "Section/Key" is split at "/". For example, "StartUp/ShowSplashScreen" reads
            ' section StartUp, key ShowSplashScreen, and the default "1" if the key is absent,
            ' which CBool turns into True.
            Dim strSetting() As String = Split(strOptions(i, 0), "/")
            chkOptions(i) = New CheckBox With {.Text = strOptions(i, 2), .AutoSize = True, .Checked = CBool(oXML.Read(strSetting(0), strSetting(1), strOptions(i, 1)))}
            flpOptions.Controls.Add(chkOptions(i))
        Next
        ' This box shows whether the Run value for the program's title exists, not what was stored
        ' in the settings.
        chkOptions(2).Checked = reg_Exists(My.Application.Info.Title)
        ' If no count is stored, 30 is used.
        nudRecentLists.Value = CInt(oXML.Read("Settings", "RecentListsAllowed", "30"))
        flpOptions.Controls.AddRange({New Label With {.Text = "Recent lists", .AutoSize = True}, nudRecentLists})
        Call Dialog_Setup(Me, "Options", New Size(300, 330), flpOptions)
    End Sub

    Private Sub FrmOptions_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' Cancel or the close box leaves the settings and the registry untouched.
        If DialogResult <> DialogResult.OK Then Exit Sub
        For i As Integer = 0 To 8
            Dim strSetting() As String = Split(strOptions(i, 0), "/")
            ' Every box is stored as "1" or "0", including the session box, so the stored setting
            ' matches the Run value set below.
            oXML.Write(strSetting(0), strSetting(1), If(chkOptions(i).Checked, "1", "0"))
        Next
        ' The Run value follows the box: it is added with the executable's path, or deleted.
        If chkOptions(2).Checked Then
            Call reg_AddStartup(My.Application.Info.Title, Application.ExecutablePath)
        Else
            Call reg_DeleteStartup(My.Application.Info.Title)
        End If
        oXML.Write("Settings", "RecentListsAllowed", nudRecentLists.Value)
        ' The new maximum reaches the recent lists module at once, before Settings runs.
        modRecentLists.intMAXLISTS = nudRecentLists.Value
        ' Settings runs after all the writes, so it applies the new values.
        Call Settings()
    End Sub
End Class

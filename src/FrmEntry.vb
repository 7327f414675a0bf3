''' <summary>
''' The add and properties dialog of a shortcut entry: Name, Shortcut, Type, Target, Arguments and
''' WindowState. OK refuses an entry without a name, a shortcut or a target.
''' </summary>
Public Class FrmEntry
    Inherits System.Windows.Forms.Form

    ' The fields and the entry's columns that they edit
    Private ReadOnly cFields() As Control = {New TextBox, New ComboBox, New ComboBox, New TextBox, New TextBox, New ComboBox}
    Private ReadOnly intColumns() As Integer = {0, 1, 2, 3, 4, 6}

    Public Sub New()
        Dim tlpFields As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .Padding = New Padding(8)}
        Dim strLabels() As String = {"Name", "Shortcut", "Type", "Target", "Arguments", "Window state"}
        For i As Integer = 0 To 5
            tlpFields.Controls.Add(New Label With {.Text = strLabels(i), .AutoSize = True, .Anchor = AnchorStyles.Left})
            cFields(i).Width = 260
            tlpFields.Controls.Add(cFields(i))
        Next
        For Each strKey As String In [Enum].GetNames(GetType(Keys))
            If System.Text.RegularExpressions.Regex.IsMatch(strKey, "^([A-Z]|D[0-9]|F[0-9]|F1[0-2])$") Then CType(cFields(1), ComboBox).Items.Add(strKey)
        Next
        CType(cFields(2), ComboBox).Items.AddRange(FrmMain.strTypes)
        CType(cFields(5), ComboBox).Items.AddRange({"Normal", "Minimized", "Maximized", "Hidden"})
        For Each i As Integer In {1, 2, 5}
            CType(cFields(i), ComboBox).DropDownStyle = ComboBoxStyle.DropDownList
        Next
        Call Dialog_Setup(Me, "Entry", New Size(380, 230), tlpFields)
    End Sub

    ''' <summary>
    ''' Shows the entry; OK writes the fields back into it and returns True.
    ''' </summary>
    Public Function Edit(ByVal lvi As ListViewItem) As Boolean
        For i As Integer = 0 To 5
            cFields(i).Text = lvi.SubItems(intColumns(i)).Text
        Next
        If ShowDialog() <> DialogResult.OK Then Return False
        For i As Integer = 0 To 5
            lvi.SubItems(intColumns(i)).Text = cFields(i).Text
        Next
        Return True
    End Function

    Private Sub FrmEntry_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult = DialogResult.OK AndAlso (cFields(0).Text = "" OrElse cFields(1).Text = "" OrElse cFields(3).Text = "") Then
            MsgBox("An entry needs a name, a shortcut and a target.", MsgBoxStyle.Exclamation, Text)
            e.Cancel = True
        End If
    End Sub
End Class

Option Explicit On

Imports System.IO

Module modFunctions
    Public Sub Directory_Create(ByVal strPath As String)
        ' A folder that already exists is left as it is.
        If Not Directory.Exists(strPath) Then Directory.CreateDirectory(strPath)
    End Sub
    Public Function File_Exists(ByVal strFilename As String) As Boolean
        Return File.Exists(strFilename)
    End Function
    ''' <summary>
    ''' Replaces the combo box's items with the file's lines.
    ''' </summary>
    Public Sub Combo_Open(ByVal strFilename As String, ByVal cbCombo As ComboBox)
        ' Clearing first makes the file's lines replace the old items rather than add to them.
        cbCombo.Items.Clear()
        cbCombo.Items.AddRange(File.ReadAllLines(strFilename))
    End Sub
    Public Sub Combo_Save(ByVal strFilename As String, ByVal cbCombo As ComboBox)
        ' The array has one slot per item. With no items the upper bound is -1, the array is
        ' empty, and an empty file is written.
        Dim strLines(cbCombo.Items.Count - 1) As String
        cbCombo.Items.CopyTo(strLines, 0)
        File.WriteAllLines(strFilename, strLines)
    End Sub
    ''' <summary>
    ''' Makes the form a fixed dialog, centred on its owner, with cContent above OK and Cancel.
    ''' </summary>
    Public Sub Dialog_Setup(ByVal frmDialog As Form, ByVal strText As String, ByVal szClient As Size, ByVal cContent As Control)
        With frmDialog
            .Text = strText
            .FormBorderStyle = FormBorderStyle.FixedDialog
            .MaximizeBox = False
            .MinimizeBox = False
            ' CenterParent centres the form on its owner when it is shown with ShowDialog.
            .StartPosition = FormStartPosition.CenterParent
            .ClientSize = szClient
            Dim flpButtons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}
            ' Setting DialogResult makes a click close a modal dialog with that result.
            ' CancelButton also maps Escape to Cancel and AcceptButton maps Enter to OK, and
            ' FrmEntry and FrmOptions check that result on closing.
            .CancelButton = New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
            .AcceptButton = New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
            ' The right-to-left flow puts Cancel rightmost with OK to its left.
            flpButtons.Controls.AddRange({.CancelButton, .AcceptButton})
            ' The button panel is added last, so docking lays it out first at the bottom, and the
            ' content, when it is Fill-docked, takes the space above without covering the buttons.
            .Controls.AddRange({cContent, flpButtons})
        End With
    End Sub
End Module

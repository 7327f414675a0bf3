''' <summary>
''' A message with a title, a check box and OK or Yes/No buttons. When it closes with the box shown,
''' "1" or "0" for the box is written to the setting that Message names.
''' </summary>
Public Class FrmMessageBox
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Message builds one OK button for OK, or No and Yes buttons for YesNo.
    ''' </summary>
    Public Enum ButtonTypes
        OK
        YesNo
    End Enum

    ''' <summary>
    ''' Message stores these so that FormClosed knows which setting receives the check box state.
    ''' </summary>
    Private strSection, strSetting As String
    ''' <summary>
    ''' When this is False, closing the form writes nothing.
    ''' </summary>
    Private bShowCheckBox As Boolean
    Private lblMessage As New Label With {.Location = New Point(12, 12), .Size = New Size(376, 90)}
    Private chkSetting As New CheckBox With {.Location = New Point(12, 106), .Size = New Size(376, 22)}
    Private flpButtons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(400, 170)
        Controls.AddRange({lblMessage, chkSetting, flpButtons})
    End Sub

    ''' <summary>
    ''' Message can be called again on the same form, because it rebuilds the buttons and resets all
    ''' texts and the check box each time.
    ''' </summary>
    Public Sub Message(ByVal strSection As String, ByVal strSetting As String, ByVal strMessage As String, ByVal strTitle As String, ByVal strCheckText As String, ByVal bShowCheckBox As Boolean, ByVal bChecked As Boolean, ByVal eButtons As ButtonTypes)
        Me.strSection = strSection
        Me.strSetting = strSetting
        Me.bShowCheckBox = bShowCheckBox
        lblMessage.Text = strMessage
        Text = strTitle
        chkSetting.Text = strCheckText
        chkSetting.Visible = bShowCheckBox
        chkSetting.Checked = bChecked

        ' Clearing first means a second call replaces the buttons instead of adding more.
        flpButtons.Controls.Clear()
        ' In the right-to-left flow the first button added sits rightmost, so YesNo shows Yes to
        ' the left of No.
        For Each eResult As DialogResult In If(eButtons = ButtonTypes.OK, {DialogResult.OK}, {DialogResult.No, DialogResult.Yes})
            Dim btn As New Button With {.Text = eResult.ToString, .DialogResult = eResult}
            flpButtons.Controls.Add(btn)
            ' This assignment repeats on each pass, so the last button added wins: Enter chooses
            ' Yes for YesNo and OK for OK.
            AcceptButton = btn
        Next
    End Sub

    Private Sub FrmMessageBox_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' FormClosed runs however the form closes, so the box's state is saved after No or the
        ' close box as well.
        If bShowCheckBox Then oXML.Write(strSection, strSetting, If(chkSetting.Checked, "1", "0"))
    End Sub
End Class

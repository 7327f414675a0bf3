' Keeps up to intMAXLISTS recently opened list files in the RecentLists section of the settings,
' as keys List1, List2 and so on, with List1 the newest. It mirrors them as items in the main
' form's Recent lists menu. Save and Remove rewrite the slots and then rebuild the menu through
' RecentLists_Open.
Option Strict On
Option Explicit On 

Module modRecentLists
    Public intMAXLISTS As Integer

    ''' <summary>
    ''' Counts from List1 and stops at the first empty slot, so a gap leaves later entries out of
    ''' the count.
    ''' </summary>
    Public Function RecentLists_Count() As Integer
        Dim intCount As Integer = 0

        Dim i As Integer
        Dim strTmp As String
        For i = 1 To intMAXLISTS
            strTmp = oXML.Read("RecentLists", "List" & i, "")
            If strTmp = "" Then Exit For

            intCount += 1
        Next

        Return intCount
    End Function
    ''' <summary>
    ''' Unlike the count, checks every slot, so any non-empty slot makes the result False.
    ''' </summary>
    Public Function RecentLists_isClear() As Boolean
        Dim bIsClear As Boolean = True

        Dim i As Integer, strValue As String
        For i = 1 To intMAXLISTS
            strValue = oXML.Read("RecentLists", "List" & i, "")
            If strValue <> "" Then bIsClear = False
        Next

        Return bIsClear
    End Function
    Public Sub RecentLists_Clear()
        Dim i As Integer
        For i = 1 To intMAXLISTS
            Call oXML.Write("RecentLists", "List" & i, "")
        Next
    End Sub
    Public Sub RecentLists_RemoveMenus()
        Try
            With wndMain
                .mnuRecentLists.DropDownItems.Clear()
            End With
        Catch ex As Exception
            ' None
        End Try
    End Sub
    ''' <summary>
    ''' Clears the given slot and shifts every later slot up by one. For example, A, B, C with
    ''' position 1 removed becomes B, C and an empty slot.
    ''' </summary>
    Public Sub RecentLists_Remove(ByVal intPosition As Integer)
        Dim i As Integer
        Dim strTmp As String

        Call oXML.Write("RecentLists", "List" & intPosition, "")
        For i = intPosition + 1 To intMAXLISTS
            strTmp = oXML.Read("RecentLists", "List" & i, "")
            Call oXML.Write("RecentLists", "List" & i - 1, strTmp)
            Call oXML.Write("RecentLists", "List" & i, "")
        Next

        Call RecentLists_Open()
    End Sub
    ''' <summary>
    ''' A path already in any slot, compared without case, leaves the order unchanged. Otherwise it
    ''' goes into List1 and the rest move down one, so with 3 slots holding A, B, C, saving D gives
    ''' D, A, B and drops C.
    ''' </summary>
    Public Sub RecentLists_Save(ByVal strFilename As String)
        Dim X As Integer

        Dim strTmp() As String
        ReDim Preserve strTmp(intMAXLISTS)
        For X = 1 To intMAXLISTS
            ' The shortcuts are moved all down...
            strTmp(X) = oXML.Read("RecentLists", "List" & X, "")
            ' Does file already exist in list? if so, then don't re-do it again...
            If LCase(strTmp(X)) = LCase(strFilename) Then Exit Sub
        Next


        ' Write new file at top of recent lists..
        Call oXML.Write("RecentLists", "List1", strFilename)

        ' Resort...
        For X = 2 To intMAXLISTS
            Call oXML.Write("RecentLists", "List" & X, strTmp(X - 1))
        Next

        ' Rewrite menu options
        Call RecentLists_Open()
    End Sub

    ''' <summary>
    ''' Builds a Format pattern that zero-pads to the digit count of intMax. For example, 30 gives
    ''' "0#" so 5 shows as "05", and 100 gives "00#".
    ''' </summary>
    Public Function Number(ByVal intMax As Integer) As String
        Dim strTmp As String, X As Integer

        strTmp = ""

        Dim strText As String = CStr(intMax)
        For X = 1 To Len(strText) - 1
            strTmp = strTmp & "0"
        Next

        strTmp = strTmp & "#"

        Return strTmp
    End Function
    ''' <summary>
    ''' Rebuilds File > Recent lists from List1 to ListN: each item shows its slot number and file
    ''' name, and opens that list when clicked.
    ''' </summary>
    Public Sub RecentLists_Open()
        Call RecentLists_RemoveMenus()

        Dim i As Integer, strFilename As String
        For i = 1 To intMAXLISTS
            strFilename = oXML.Read("RecentLists", "List" & i, "")
            If strFilename <> "" Then
                wndMain.mnuRecentLists.DropDownItems.Add(Format(i, Number(intMAXLISTS)) & " " & strFilename, Nothing, AddressOf RecentLists_Click).Tag = strFilename
            End If
        Next
        wndMain.mnuRecentLists.Enabled = Not RecentLists_isClear()
    End Sub
    Private Sub RecentLists_Click(ByVal sender As Object, ByVal e As EventArgs)
        Call wndMain.List_Open(CStr(CType(sender, ToolStripItem).Tag), True)
    End Sub
End Module

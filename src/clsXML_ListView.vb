Option Explicit On

Imports System.Xml

''' <summary>
''' Reads and writes a ListView as XML: one Item element per item, holding one SubItem element per
''' sub-item in column order. Lists (*.wll), exceptions.wle and reports.wlr share the format.
''' </summary>
Public Class clsXML_ListView
    Public Filename As String
    Public List As ListView

    ''' <summary>
    ''' An intIndex of -1 reads every item, another reads that item alone. bClear empties the list first.
    ''' </summary>
    Public Sub Read(ByVal intIndex As Integer, ByVal bClear As Boolean)
        Dim xmldoc As New XmlDocument()
        xmldoc.Load(Filename)

        If bClear Then List.Items.Clear()
        Dim xmlItems As XmlNodeList = xmldoc.DocumentElement.SelectNodes("Item")
        For i As Integer = 0 To xmlItems.Count - 1
            If intIndex = -1 OrElse intIndex = i Then
                Dim lvi As New ListViewItem(xmlItems(i).ChildNodes(0).InnerText)
                For j As Integer = 1 To xmlItems(i).ChildNodes.Count - 1
                    lvi.SubItems.Add(xmlItems(i).ChildNodes(j).InnerText)
                Next
                List.Items.Add(lvi)
            End If
        Next
    End Sub

    Public Sub Write()
        Dim xmldoc As New XmlDocument()
        xmldoc.AppendChild(xmldoc.CreateXmlDeclaration("1.0", "utf-8", Nothing))
        Dim xmlList As XmlNode = xmldoc.AppendChild(xmldoc.CreateElement("List"))

        For Each lvi As ListViewItem In List.Items
            Dim xmlItem As XmlNode = xmlList.AppendChild(xmldoc.CreateElement("Item"))
            For Each lvsi As ListViewItem.ListViewSubItem In lvi.SubItems
                xmlItem.AppendChild(xmldoc.CreateElement("SubItem")).InnerText = lvsi.Text
            Next
        Next
        xmldoc.Save(Filename)
    End Sub
End Class

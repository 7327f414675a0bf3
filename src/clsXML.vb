' Stores string settings in an XML file with a Configuration root, one child element per section,
' and Setting elements that carry Name and Value attributes. Read and Write both call Create
' first, which writes an empty Configuration document only when the file is missing. Each call
' then loads the whole file into an XmlDocument. Read returns the default on any exception, and
' Write discards errors, so failures never reach the caller.
Option Explicit On

Imports System.Xml
Imports System.IO

Public Class clsXML

    Private strFilename As String

    Public Sub New()
        MyBase.New()

        ' Set Variables
        strFilename = ""
    End Sub

    Public Sub Delete()
        If File.Exists(Filename) Then
            System.IO.File.Delete(strFilename)
        End If
    End Sub

    ' Create
    Public Sub Create()
        Dim sr As StreamWriter
        Try
            If File.Exists(Filename) = False Then
                sr = New StreamWriter(File.Open(Filename, FileMode.Create))
                sr.WriteLine("<?xml version=""1.0"" encoding=""utf-8""?>")
                sr.WriteLine("<Configuration>")
                sr.WriteLine("</Configuration>")
                sr.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ' Handle Property Filename
    Public Property Filename() As String
        Get
            Filename = strFilename
        End Get
        Set(ByVal Value As String)
            strFilename = Value
        End Set
    End Property

    Public Function Read(ByVal strSection As String, ByVal strSetting As String, ByVal strDefault As String) As String
        Dim xmldoc As New XmlDocument()

        Try
            Me.Create()
            xmldoc.Load(Me.Filename())
            ' For section Display and setting Width, the query is
            ' /Configuration/Display/Setting[@Name="Width"]. The names go into the XPath as given,
            ' so a double quote in them makes the query throw and the default is returned.
            Dim node As XmlNode = xmldoc.DocumentElement.SelectSingleNode("/Configuration/" & strSection & "/Setting[@Name=""" + strSetting + """]")
            If node Is Nothing = False Then
                Return node.Attributes.GetNamedItem("Value").Value
            Else
                Return strDefault
            End If
        Catch ex As Exception
            Return strDefault
        End Try
    End Function

    Public Sub Write(ByVal strSection As String, ByVal strSetting As String, ByVal strValue As String)
        Dim xmldoc As New XmlDocument()
        Dim xmlelm As XmlElement
        Dim xmlnode As XmlNode

        Try
            Me.Create()
            xmldoc.Load(Me.Filename())
            xmlelm = xmldoc.DocumentElement.SelectSingleNode("/Configuration/" & strSection & "/Setting[@Name=""" + strSetting + """]")
            If Not xmlelm Is Nothing Then
                xmlelm.Attributes.GetNamedItem("Value").Value = strValue
            Else
                xmlelm = xmldoc.CreateElement("Setting")
                xmlelm.SetAttribute("Name", strSetting)
                xmlelm.SetAttribute("Value", strValue)
                ' A new Setting is appended to an existing section element; otherwise a section
                ' element is created under the root first. The section name becomes an element
                ' name, so it must be a valid XML name.
                xmlnode = xmldoc.DocumentElement.SelectSingleNode("/Configuration/" & strSection)
                If xmlnode Is Nothing = False Then
                    xmlnode.AppendChild(xmlelm)
                Else
                    Try
                        xmlnode = xmldoc.DocumentElement.SelectSingleNode("/Configuration")
                        xmlnode.AppendChild(xmldoc.CreateElement(strSection))
                        xmlnode = xmldoc.DocumentElement.SelectSingleNode("/Configuration/" & strSection)
                        xmlnode.AppendChild(xmlelm)
                    Catch exsub As Exception
                        ' Returns before Save, so the file keeps its previous contents.
                        Exit Sub
                    End Try
                End If
            End If
            ' The whole document is rewritten to disk, with either the updated value or the
            ' appended Setting.
            xmldoc.Save(Me.Filename())
        Catch ex As Exception
        End Try
    End Sub

End Class

' Reads and writes string values by section and key in one INI file through the kernel32 private
' profile API. The file path is set through Filename, which starts empty, so it must be assigned
' before any file call. Read passes the API a padded buffer and strips that padding afterwards.
Option Explicit On

Public Class clsINI

#Region "Variables"

    Private strINI_Filename As String

#End Region

#Region "Dll's"

	Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationname As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
	Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationname As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
	
#End Region
	
	Public Sub New()
	    MyBase.New()
		
		' Set Variables
		strINI_Filename = ""
	End Sub
	
	Public Sub Delete()
		' Delete INI file
        System.IO.File.Delete(strINI_Filename)
	End Sub
	
	' Create
	Public Sub Create()
		
		' Create the file by opening it for output.
		FileOpen(1, strINI_Filename, OpenMode.Append)
		
		' Close the file.
        FileClose(1)
	End Sub
	
	' Handle Property Filename
	Public Property Filename() As String
	    Get
	        Filename = strINI_Filename
	    End Get
	    Set(ByVal Value As String)
	        strINI_Filename = Value
	    End Set
	End Property
	
	Public Function Read(ByVal strSection As String, ByVal strSetting As String, ByVal strDefault As String) As String
		Dim strTemp As String
		Dim lngReturn As Integer
		
		' The API copies at most 999 characters plus a terminating null, and the rest of the
		' buffer stays as spaces.
		strTemp = Space(1000)
        ' A missing file returns the default without calling the API.
        If Not IO.File.Exists(strINI_Filename) Then
            Return strDefault
        End If
		lngReturn = GetPrivateProfileString(strSection, strSetting, strDefault, strTemp, Len(strTemp), strINI_Filename)
		' The return value is the count of characters copied, so zero means the value is empty.
		' For a stored value abc, Trim drops the trailing spaces, and Clean drops the leftover
		' null, giving abc.
		If lngReturn <> 0 Then
			Read = Clean(Trim(strTemp))
		Else
			Read = strDefault
		End If
		
	End Function
	
	Public Sub Write(ByVal strSection As String, ByVal strSetting As String, ByVal strValue As String)
		Call WritePrivateProfileString(strSection, strSetting, strValue, strINI_Filename)
	End Sub
	
	''' <summary>
	''' Removes one trailing Chr(0). An empty input returns early because Asc cannot read a
	''' character from an empty string.
	''' </summary>
	Private Function Clean(ByVal strString As String) As String
		Dim strTemp As String
		
		strTemp = strString
		If strTemp.Length = 0 Then
			Clean = strString
			Exit Function
		End If
		
		If Asc(Right(strTemp, 1)) = 0 Then
			strTemp = Left(strTemp, Len(strTemp) - 1)
		End If
		Clean = strTemp
		
	End Function
	
End Class

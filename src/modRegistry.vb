' Adds, removes and checks a value named after the application in the current user's Run key,
' which lists the programs Windows starts at sign-in.
Option Strict On
Option Explicit On 

Imports Microsoft.Win32

Module modRegistry
    Public Sub reg_AddStartup(ByVal strApplicationTitle As String, ByVal strFilename As String)
        Dim rKey, rSubKey As RegistryKey
        rKey = Registry.CurrentUser
        rSubKey = rKey.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run")

        With rSubKey
            Call .OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
            Call .SetValue(strApplicationTitle, strFilename)
            Call .Close()
        End With
    End Sub
    Public Sub reg_DeleteStartup(ByVal strApplicationTitle As String)
        Dim rKey, rSubKey As RegistryKey
        rKey = Registry.CurrentUser
        rSubKey = rKey.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)

        With rSubKey
            ' Passing False makes DeleteValue do nothing, rather than throw, when the value does
            ' not exist.
            Call .DeleteValue(strApplicationTitle, False)
            Call .Close()
        End With
    End Sub
    ''' <summary>
    ''' GetValue returns Nothing for a missing value, and CStr keeps it Nothing. The = comparison
    ''' treats Nothing as equal to "", so a missing or empty value gives False.
    ''' </summary>
    Public Function reg_Exists(ByVal strApplicationTitle As String) As Boolean
        Dim strValue As String

        Dim rKey, rSubKey As RegistryKey
        rKey = Registry.CurrentUser
        rSubKey = rKey.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run")

        With rSubKey
            Call .OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
            strValue = CStr(.GetValue(strApplicationTitle))
            Call .Close()
        End With

        If strValue = "" Then
            Return False
        Else
            Return True
        End If
    End Function
End Module

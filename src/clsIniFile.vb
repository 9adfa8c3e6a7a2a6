' Reads and writes INI-style settings through the Windows ANSI profile functions in kernel32. Each
' shared method hands its section, key and file path to one API call, so nothing is kept between
' calls.
Option Strict Off
Option Explicit On

Imports System.Text


Public Class clsIniFile
    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Private Declare Function GetPrivateProfileInt Lib "kernel32" Alias "GetPrivateProfileIntA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As Integer, ByVal lpFileName As String) As Integer
    Public Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

    Public Shared Function GetString(ByVal szSection As String, ByVal szKey As String, ByVal szDefault As String, ByVal szFile As String) As String
        Dim szBuffer As New StringBuilder(1024)

        ' The API fills the 1024-character buffer, cutting off longer values. If the key is
        ' absent, it copies szDefault.
        GetPrivateProfileString(szSection, szKey, szDefault, szBuffer, szBuffer.Capacity, szFile)
        GetString = szBuffer.ToString
    End Function

    Public Shared Function GetInt(ByVal szSection As String, ByVal szKey As String, ByVal nDefault As Integer, ByVal szFile As String) As Integer
        ' The API returns nDefault when the key is absent.
        GetInt = GetPrivateProfileInt(szSection, szKey, nDefault, szFile)
    End Function

    Public Shared Sub WriteString(ByVal szSection As String, ByVal szKey As String, ByVal szWrite As String, ByVal szFile As String)
        ' A Nothing szWrite deletes the key, and a Nothing szKey deletes the whole section.
        WritePrivateProfileString(szSection, szKey, szWrite, szFile)
    End Sub

End Class

Imports System.IO
Imports System.Text
Imports System.Runtime.InteropServices

Public NotInheritable Class IniFile

#Region "Variables"

    Private filePath As String

#End Region

#Region "Win32 API Imports"

    <DllImport("kernel32.dll", EntryPoint:="GetPrivateProfileString", CharSet:=CharSet.Ansi)> _
    Private Shared Function GetPrivateProfileString(ByVal sectionName As String, ByVal keyName As String, ByVal defaultValue As String, ByVal returnBuffer As StringBuilder, ByVal size As Integer, ByVal filePath As String) As Integer
    End Function

    <DllImport("kernel32.dll", EntryPoint:="WritePrivateProfileString", CharSet:=CharSet.Ansi)> _
    Private Shared Function WritePrivateProfileString(ByVal sectionName As String, ByVal keyName As String, ByVal value As String, ByVal filePath As String) As Integer
    End Function

#End Region

#Region "Methods"

    Public Sub New(ByVal filePath As String)
        ' Store the configuration file path
        Me.filePath = filePath
    End Sub


    Public Sub New()
        ' Store the configuration file path
        Me.filePath = Application.StartupPath & "\" & Application.ProductName & ".ini"
    End Sub

    Public Function ReadValue(ByVal sectionName As String, ByVal keyName As String, ByVal defaultValue As String) As String
        Dim retVal As New StringBuilder(256)

        ' Read the key
        GetPrivateProfileString(sectionName, keyName, defaultValue, retVal, 256, Me.filePath)

        ' Return it
        Return retVal.ToString
    End Function

    ' Writes a key-value pair to a config file
    Public Sub WriteValue(ByVal sectionName As String, ByVal keyName As String, ByVal value As String)
        ' Write the key
        If value = String.Empty Then
            WritePrivateProfileString(sectionName, keyName, String.Empty, Me.filePath)
        Else
            value = value.Trim()
            WritePrivateProfileString(sectionName, keyName, value, Me.filePath)
        End If
    End Sub

#End Region

End Class

Imports System.Text
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

''' <summary>
''' INI 檔案類別
''' </summary>
Public NotInheritable Class IniFile
    ''' <summary>
    ''' Set once at construction; every read and write goes to this file.
    ''' </summary>
    Private strFileName As String
    ''' <summary>
    ''' 讀取 INI 檔案
    ''' </summary>
    ''' <param name="lpApplicationName">應用程式名稱</param>
    ''' <param name="lpKeyName">索引名稱</param>
    ''' <param name="lpDefault">預設值</param>
    ''' <param name="sbResult">結果</param>
    ''' <param name="nSize">結果大小</param>
    ''' <param name="lpFileName">檔案名稱</param>
    ''' <returns>讀取內容大小</returns>
    <DllImport("kernel32.dll", EntryPoint:="GetPrivateProfileString", _
    CharSet:=CharSet.Ansi)> _
    Private Shared Function GetPrivateProfileString( _
    ByVal lpApplicationName As String, _
    ByVal lpKeyName As String, _
    ByVal lpDefault As String, _
    ByVal sbResult As StringBuilder, _
    ByVal nSize As Integer, _
    ByVal lpFileName As String) As Integer
    End Function
    ''' <summary>
    ''' 寫入 INI 檔案
    ''' </summary>
    ''' <param name="lpApplicationName">應用程式名稱</param>
    ''' <param name="lpKeyName">索引名稱</param>
    ''' <param name="lpString">寫入內容</param>
    ''' <param name="lpFileName">檔案名稱</param>
    ''' <returns>寫入位置</returns>
    <DllImport("kernel32.dll", EntryPoint:="WritePrivateProfileString", _
        CharSet:=CharSet.Ansi)> _
    Private Shared Function WritePrivateProfileString( _
    ByVal lpApplicationName As String, _
    ByVal lpKeyName As String, _
    ByVal lpString As String, _
    ByVal lpFileName As String) As Integer
    End Function
    ''' <summary>
    ''' 初始化 INI 檔案路徑
    ''' </summary>
    ''' <param name="strINIFileName">INI 檔案</param>
    Public Sub New(ByVal strINIFileName As String)
        strFileName = strINIFileName
    End Sub
    ''' <summary>
    ''' 初始化 INI 檔案路徑
    ''' </summary>
    Public Sub New()
        ' For example, a program started from C:\Tools with ProductName "Demo" uses
        ' C:\Tools\Demo.ini.
        strFileName = Application.StartupPath & "\" & Application.ProductName & ".ini"
    End Sub
    ''' <summary>
    ''' 讀取設定值
    ''' </summary>
    ''' <param name="lpApplicationName">區域名稱</param>
    ''' <param name="lpKeyName">索引名稱</param>
    ''' <param name="lpDefault">預設值</param>
    ''' <returns>讀取內容</returns>
    Public Function ReadValue(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String) As String
        ' The API truncates values to fit this 256-character buffer, including its terminating
        ' null, so values longer than 255 characters are cut. The returned length is ignored, so
        ' the truncation goes unreported.
        Dim szReturn As New StringBuilder(256)
        ' When the section or key is absent, lpDefault is copied into the buffer and returned.
        GetPrivateProfileString(lpApplicationName, lpKeyName, lpDefault, szReturn, 256, strFileName)
        Return szReturn.ToString()
    End Function

    ''' <summary>
    ''' 寫入設定值
    ''' </summary>
    ''' <param name="lpApplicationName">區域名稱</param>
    ''' <param name="lpKeyName">索引名稱</param>
    ''' <param name="lpString">寫入內容</param>
    Public Sub WriteValue(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String)
        ' Nothing also matches here, so Trim is never called on it. An empty string writes the key
        ' with no value rather than deleting it.
        If lpString = String.Empty Then
            WritePrivateProfileString(lpApplicationName, lpKeyName, String.Empty, strFileName)
        Else
            ' Surrounding spaces are dropped before writing, so " a " is stored as "a".
            lpString = lpString.Trim
            WritePrivateProfileString(lpApplicationName, lpKeyName, lpString, strFileName)
        End If
    End Sub
End Class

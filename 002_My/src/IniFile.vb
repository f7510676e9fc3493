Imports System.Text

'''<summary>
''' Class for reading and writing to a configuration file.
'''</summary>
''' <remarks>
''' <example>
''' <code>
''' Dim iniFile As New IniFile()
''' Dim stringData As String = iniFile.ReadValue("Config Section Name", "Config Key/Label", "")
''' iniFile.WriteValue("Config Section Name", "Config Key/Label", "New Data")
''' </code>
''' </example>
''' </remarks>
Public NotInheritable Class IniFile

#Region "Private Members"

    Private _iniPath As String

#End Region

#Region "Imported Dll Functions"

    '   GetPrivateProfileString is used to read a configuration file.
    '   The GetPrivateProfileString function retrieves a string from the specified section in an 
    '   initialization file.
    '   If the lpreturndstring buffer is too small to contain the string, the string is 
    '   truncated and terminated with a null character.
    Private Declare Ansi Function GetPrivateProfileString Lib "kernel32.dll" (ByVal IpApplicationName As String, ByVal lpKeyName As String, ByVal lpType As String, ByVal lpReturnString As System.Text.StringBuilder, ByVal nSize As Integer,
     ByVal lpFileName As String) As Integer

    '   The WritePrivateProfileString function copies a string into the specified 
    '   section of an initialization file.
    Private Declare Ansi Function WritePrivateProfileString Lib "kernel32.dll" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpstring As String, ByVal lpFileName As String) As Integer
#End Region

#Region "Constructor"

    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <param name="iniPath">Name of the INI File</param>
    Public Sub New(ByVal iniPath As String)
        Me._iniPath = iniPath
    End Sub

    ''' <summary>
    ''' Default constructor.
    ''' </summary>
    ''' <remarks>Use default values which are the path of the application and the current product name</remarks>
    Public Sub New()
        ' Get product name, make the INI file names the same.
        Me._iniPath = Windows.Forms.Application.StartupPath + "\" + Windows.Forms.Application.ProductName + ".ini"
    End Sub

#End Region

#Region "INI Methods"

    ''' <summary>
    ''' Read a string from the configuration file
    ''' </summary>
    ''' <param name="section">Section in the configuration file</param>
    ''' <param name="key">Key value</param>
    ''' <param name="defaultData">Default value if the read is unsuccessful</param>
    ''' <returns>String value of the field being requested.</returns>
    Public Function ReadValue(ByVal section As String, ByVal key As String, ByVal defaultData As String) As String
        Dim temp As StringBuilder = New StringBuilder(256)

        GetPrivateProfileString(section, key, defaultData, temp, 256, _iniPath)
        Return temp.ToString()
    End Function

    ''' <summary>
    ''' Write a string value to the configuration file
    ''' </summary>
    ''' <param name="section">Section in the configuration file to be modified</param>
    ''' <param name="key">Key value to write to</param>
    ''' <param name="data">String value to be written</param>
    Public Sub WriteValue(ByVal section As String, ByVal key As String, ByVal data As String)

        If (data = String.Empty) Then
            WritePrivateProfileString(section, key, String.Empty, _iniPath)
        Else
            ' Flush out extra blanks others they get appended
            data = data.Trim()
            WritePrivateProfileString(section, key, data, _iniPath)
        End If
    End Sub
#End Region

End Class

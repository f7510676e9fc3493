Imports System.IO
Imports NUnit.Framework

''' <summary>
''' Compiled into each Visual Basic test project, against the IniFile of the part it tests.
''' </summary>
<TestFixture>
Public Class IniFileTests

    <Test>
    Public Sub IniFile_ReadsWithADefault_WritesTrimmedAndEmptyValues()
        Dim path As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".ini")
        Dim ini As New IniFile(path.Replace("/", "\"))
        Assert.AreEqual("fallback", ini.ReadValue("Port", "Baud", "fallback"))
        ini.WriteValue("Port", "Baud", "  9600 ")
        ini.WriteValue("Port", "Name", "")
        Assert.AreEqual("[Port]" & vbLf & "Baud=9600" & vbLf & "Name=" & vbLf, File.ReadAllText(path))
        Assert.AreEqual("9600", ini.ReadValue("Port", "Baud", "fallback"))
        Assert.AreEqual("", ini.ReadValue("Port", "Name", "fallback"))
        File.Delete(path)
    End Sub

End Class

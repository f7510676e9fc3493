Imports System.Reflection
Imports System.Windows.Forms
Imports NUnit.Framework

''' <summary>
''' AboutDialog and SerialConnection of 002_My; the device is test.sh's: COM1 and its far side COM2.
''' </summary>
<TestFixture>
Public Class MyTests

    Private Shared Function Shown(ByVal dialog As Form, ByVal name As String) As String
        Return dialog.Controls.Find(name, True)(0).Text
    End Function

    <Test>
    Public Sub AboutDialog_ShowsProductVersionInfoAndCopyright_AndClosesOnOK()
        Dim dialog As New AboutDialog()
        dialog.SetInfoText("model 7")
        dialog.SetVersionDisplayMode(VersionDisplayMode.MajorMinor)
        Dim product As String = Nothing, version As String = Nothing, info As String = Nothing, copyright As String = Nothing
        Dim result As DialogResult
        TestHelpers.Answer(Sub() result = dialog.ShowDialog(),
                           Sub(form)
                               product = Shown(form, "labelApplicationVersion")
                               version = Shown(form, "labelVersion")
                               info = Shown(form, "richTextInfo")
                               copyright = Shown(form, "linkLabelCopyright")
                               CType(form.Controls.Find("buttonOk", True)(0), Button).PerformClick()
                           End Sub)
        Dim assembly As Assembly = GetType(AboutDialog).Assembly
        Assert.AreEqual(assembly.GetCustomAttribute(Of AssemblyProductAttribute)().Product, product)
        Assert.AreEqual("1.0", version)
        Assert.AreEqual("model 7", info)
        Assert.AreEqual(assembly.GetCustomAttribute(Of AssemblyCopyrightAttribute)().Copyright, copyright)
        Assert.AreEqual(DialogResult.OK, result)
    End Sub

    <Test>
    Public Sub AboutDialog_ShowsTheChosenVersionDetail_AndAGivenProductName()
        Dim dialog As New AboutDialog()
        Dim values As MethodInfo = GetType(AboutDialog).GetMethod("SetDialogValues", BindingFlags.NonPublic Or BindingFlags.Instance)
        dialog.SetVersionDisplayMode(VersionDisplayMode.MajorMinorBuild)
        dialog.SetProductName("Terminal")
        values.Invoke(dialog, Nothing)
        Assert.AreEqual("1.0.0", Shown(dialog, "labelVersion"))
        Assert.AreEqual("Terminal", Shown(dialog, "labelApplicationVersion"))
        dialog.SetVersionDisplayMode(VersionDisplayMode.MajorMinorBuildRevision)
        values.Invoke(dialog, Nothing)
        Assert.AreEqual("1.0.0.0", Shown(dialog, "labelVersion"))
        dialog.Dispose()
    End Sub

    <Test>
    Public Sub SerialConnection_WritesReadsCountsPurgesAndCloses()
        Dim port As New SerialConnection(), far As New SerialConnection()
        Assert.IsTrue(port.OpenPort(1))
        Assert.IsTrue(far.OpenPort(2))
        Assert.IsTrue(port.WriteString("ping"))
        Assert.AreEqual("ping", far.ReadString(4))
        far.Write(New Byte() {1, 2, 3})
        TestHelpers.WaitFor(Function() port.GetInputQueueCount() = 3)
        Assert.AreEqual(New Byte() {1, 2, 3}, port.ReadAvailableBytes())
        far.WriteString("abc")
        TestHelpers.WaitFor(Function() port.GetInputQueueCount() = 3)
        Assert.AreEqual("abc", port.ReadAvailableString())
        far.WriteString("zz")
        TestHelpers.WaitFor(Function() port.GetInputQueueCount() = 2)
        Assert.IsTrue(port.IsDataSetReady())
        Assert.AreEqual(0, port.GetInputQueueCount(), "the input buffer purged")
        Assert.IsTrue(port.IsClearToSend())
        Assert.AreEqual(0, port.GetOutputQueueCount())
        Assert.IsTrue(far.Close())
        Assert.IsTrue(port.Close())
        Assert.IsFalse(port.Close(), "closed already")
    End Sub

    <Test>
    Public Sub SerialConnection_WithNoPortOrNoDevice_DoesNotOpen_AndReadsNothing()
        Dim port As New SerialConnection()
        Assert.IsFalse(port.OpenPort(0))
        Assert.IsFalse(port.OpenPort(9))
        Assert.IsNull(port.ReadAvailableString())
        Assert.AreEqual(-1, port.GetInputQueueCount())
    End Sub

End Class

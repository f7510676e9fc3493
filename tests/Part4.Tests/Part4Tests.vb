Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Windows.Forms
Imports NUnit.Framework

''' <summary>
''' SerialPortHandler, CountdownForm and RegistrationForm of 004_part; the device is test.sh's:
''' COM1 and its far side COM2. The licence is never registered: no code but the machine code is
''' entered.
''' </summary>
<TestFixture>
Public Class Part4Tests

    Private Shared Function Handler(ByVal number As Integer) As SerialPortHandler
        Dim port As New SerialPortHandler()
        port.PortNumber(number)
        Return port
    End Function

    Private Shared Function Flags(ByVal port As SerialPortHandler) As Integer
        Dim dcb As Object = TestHelpers.Member(port, "dcb")
        Return CInt(dcb.GetType().GetField("Flags").GetValue(dcb))
    End Function

    <Test>
    Public Sub SerialPortHandler_OpensWithItsSettings_WritesReadsCountsPurgesAndCloses()
        Dim port As SerialPortHandler = Handler(1), far As SerialPortHandler = Handler(2)
        port.Parity(SerialPortHandler.ParityMode.Even)
        port.DataBits(SerialPortHandler.DataBitCount.Seven)
        port.StopBits(SerialPortHandler.StopBitCount.Two)
        port.FlowControl(SerialPortHandler.FlowControlMode.XonXoff)
        port.BaudRate(115200)
        Assert.AreEqual(SerialPortHandler.ParityMode.Even, port.Parity())
        Assert.AreEqual(SerialPortHandler.DataBitCount.Seven, port.DataBits())
        Assert.AreEqual(SerialPortHandler.StopBitCount.Two, port.StopBits())
        Assert.AreEqual(SerialPortHandler.FlowControlMode.XonXoff, port.FlowControl())
        Assert.IsTrue(port.Open())
        Assert.IsTrue(far.Open(2))
        Assert.IsTrue(port.Write("ping"))
        Assert.AreEqual("ping", far.ReadString(4))
        far.Write(New Byte() {7, 8})
        TestHelpers.WaitFor(Function() port.InputQueueLength() = 2)
        Assert.AreEqual(New Byte() {7, 8}, port.ReadAvailable())
        far.Write("ok")
        TestHelpers.WaitFor(Function() port.InputQueueLength() = 2)
        Assert.AreEqual("ok", port.ReadAvailableString())
        far.Write("zz")
        TestHelpers.WaitFor(Function() port.InputQueueLength() = 2)
        Assert.IsTrue(port.ClearInputBuffer())
        Assert.AreEqual(0, port.InputQueueLength())
        Assert.IsTrue(port.ClearOutputBuffer())
        Assert.AreEqual(0, port.OutputQueueLength())
        port.SetBreakState(True)
        port.SetBreakState(False)
        Assert.IsTrue(far.Close())
        Assert.IsTrue(port.Close())
        Assert.IsFalse(port.Close(), "closed already")
    End Sub

    <Test>
    Public Sub SerialPortHandler_SetsTheDeviceControlBlockFlags()
        Dim port As SerialPortHandler = Handler(1)
        Assert.AreEqual(&H1011, Flags(port), "binary, DTR and RTS enabled")
        port.Parity(SerialPortHandler.ParityMode.Mark)
        Assert.AreEqual(&H1013, Flags(port), "parity checked")
        port.Parity(SerialPortHandler.ParityMode.None)
        Assert.AreEqual(&H1011, Flags(port))
        For Each mode As SerialPortHandler.FlowControlMode In {SerialPortHandler.FlowControlMode.XonXoff, SerialPortHandler.FlowControlMode.RtsCts, SerialPortHandler.FlowControlMode.DtrDsr, SerialPortHandler.FlowControlMode.None}
            port.FlowControl(mode)
            Assert.AreEqual(mode, port.FlowControl())
        Next
        Assert.AreEqual(&H1011, Flags(port))
    End Sub

    <Test>
    Public Sub SerialPortHandler_ModemLinesOfADeviceWithoutThem_StayOff_AndAnUnsupportedSettingDoesNotOpen()
        Dim port As SerialPortHandler = Handler(1)
        Assert.IsTrue(port.Open())
        port.RtsEnabled(True)
        port.DtrEnabled(True)
        Assert.IsFalse(port.RtsEnabled())
        Assert.IsFalse(port.DtrEnabled())
        Assert.IsFalse(port.IsCtsSignaled() OrElse port.IsDsrSignaled() OrElse port.IsRingSignaled() OrElse port.IsCarrierDetected())
        port.Close()
        port.DataBits(SerialPortHandler.DataBitCount.Four)
        Assert.IsFalse(port.Open())
        Assert.IsFalse(port.Close(), "the failed open closed the port")
        Assert.IsFalse(Handler(0).Open())
    End Sub

    <Test>
    Public Sub CountdownForm_ShowsFromTheThreshold_CountsDown_AndAtZeroFinishesAndCloses()
        Dim countdown As New CountdownForm("Closing", 3, 1)
        Dim finished As Integer = 0
        countdown.AddFinishedHandler(Sub() finished += 1)
        Dim tick As MethodInfo = GetType(CountdownForm).GetMethod("CloseTimer_Tick", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim label As Control = countdown.Controls(0)
        Assert.IsTrue(countdown.IsTimerRunning())
        tick.Invoke(countdown, {Nothing, EventArgs.Empty})
        Assert.AreEqual("00:00:02", label.Text)
        Assert.IsFalse(countdown.Visible, "above the threshold")
        tick.Invoke(countdown, {Nothing, EventArgs.Empty})
        Assert.IsTrue(countdown.Visible, "at the threshold")
        Assert.AreEqual(0, finished)
        tick.Invoke(countdown, {Nothing, EventArgs.Empty})
        Assert.AreEqual("00:00:00", label.Text)
        Assert.AreEqual(1, finished)
        Assert.IsFalse(countdown.IsTimerRunning())
        Assert.IsTrue(countdown.IsDisposed, "closed")
    End Sub

    Private ReadOnly licence As String = Path.Combine(Path.GetTempPath(), "licence.bin")

    <SetUp>
    Public Sub RemoveTheLicenceFile()
        If File.Exists(licence) Then
            File.SetAttributes(licence, FileAttributes.Normal)
            File.Delete(licence)
        End If
    End Sub

    Private Function Registration(ByVal firstUse As Date) As RegistrationForm
        Return New RegistrationForm("Terminal", "Maker", 16, firstUse, 30, licence, 0)
    End Function

    ' Enters the text as the registration code and gives the message that answers it.
    Private Shared Function Enter(ByVal form As RegistrationForm, ByVal code As String) As String
        Dim message As String = Nothing
        form.Show()
        form.Controls.Find("tBoxRegCode", True)(0).Text = code
        TestHelpers.Answer(AddressOf CType(form.Controls.Find("buttonRegister", True)(0), Button).PerformClick,
                           Sub(box)
                               message = TestHelpers.MessageText(box)
                               box.DialogResult = DialogResult.OK
                           End Sub)
        Return message
    End Function

    Private Shared Function MachineCode(ByVal form As RegistrationForm) As String
        Return form.Controls.Find("lbMachineCode", True)(0).Text
    End Function

    <Test>
    Public Sub RegistrationForm_RecordsTheLicence_ShowsTheMachineCode_AndTellsTheDaysLeft()
        Dim form As RegistrationForm = Registration(Nothing)
        Assert.IsFalse(form.IsRegistered())
        Assert.AreEqual(Date.Today, form.GetInstallDate().Date)
        Dim bytes As Byte() = File.ReadAllBytes(licence)
        ' the product name as the part reads it: under the test runner there is no entry assembly, so its own
        Dim product As String = GetType(RegistrationForm).Assembly.GetCustomAttribute(Of AssemblyProductAttribute)().Product
        Assert.AreEqual(product, Encoding.ASCII.GetString(bytes, 0, product.Length))
        Assert.AreEqual(form.GetInstallDate().Ticks, BitConverter.ToInt64(bytes, 256))
        StringAssert.IsMatch("^\d{4}-\d{4}-\d{4}-\d{4}$", MachineCode(form))
        Assert.AreEqual("您现在还有30天可以试用", Enter(form, MachineCode(form)))
        Assert.IsFalse(form.IsRegistered())
        form.Close()
    End Sub

    <Test>
    Public Sub RegistrationForm_KeepsTheEarliestFirstUseDate()
        Dim earlier As Date = Date.Now.AddDays(-10)
        Registration(earlier).Dispose()
        Assert.AreEqual(earlier, Registration(Nothing).GetInstallDate(), "recorded in the licence file")
        Assert.AreEqual(earlier, Registration(Date.Now.AddDays(-2)).GetInstallDate(), "a later date given")
        Assert.AreEqual(earlier.AddDays(-1), Registration(earlier.AddDays(-1)).GetInstallDate(), "an earlier date given")
    End Sub

    <Test>
    Public Sub RegistrationForm_SaysWhenTheTrialIsOver_OrTheCodeIsWrong()
        Dim form As RegistrationForm = Registration(Date.Now.AddDays(-40))
        Assert.AreEqual("试用时间已到期，请注册", Enter(form, MachineCode(form)))
        Assert.AreEqual(DialogResult.None, form.DialogResult)
        Assert.AreEqual("您的产品序列号有问题", Enter(form, "0000"))
        Assert.IsFalse(form.IsRegistered())
        form.Close()
    End Sub

End Class

using System;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Text;
using System.Windows.Forms;
using NUnit.Framework;

/// <summary>
/// The main window as Program.cs starts it, on the device of test.sh: $COM_PORTS/COM1 and its far
/// side COM2.
/// </summary>
[TestFixture]
public class ConverterFormTests
{
	private const BindingFlags Member = BindingFlags.NonPublic | BindingFlags.Instance;

	private ConverterForm form;

	private string IniPath;

	[SetUp]
	public void SetUp()
	{
		form = Start();
		object ini = Get<object>("ini");
		IniPath = ((string)ini.GetType().GetField("_iniPath", Member).GetValue(ini)).Replace('\\', '/');
		File.Delete(IniPath);
	}

	[TearDown]
	public void TearDown()
	{
		if (!form.IsDisposed)
		{
			Set("blCloseOK", true);
			form.Close();
			form.Dispose();
		}
	}

	private static ConverterForm Start()
	{
		ConverterForm started = new ConverterForm();
		started.Show();
		Application.DoEvents();
		return started;
	}

	private T Get<T>(string name)
	{
		return (T)typeof(ConverterForm).GetField(name, Member).GetValue(form);
	}

	private void Set(string name, object value)
	{
		typeof(ConverterForm).GetField(name, Member).SetValue(form, value);
	}

	private object Call(string name, params object[] args)
	{
		return typeof(ConverterForm).GetMethod(name, Member).Invoke(form, args);
	}

	private void Handle(string handler)
	{
		Call(handler, this, EventArgs.Empty);
	}

	private static string Hidden(int id)
	{
		return (string)typeof(ConverterForm).Assembly.GetType("ResourceStrings").GetMethod("GetString").Invoke(null, new object[] { id });
	}

	private static string Session(string name)
	{
		return (string)typeof(ConverterForm).Assembly.GetType("SessionState").GetField(name).GetValue(null);
	}

	[Test]
	public void Start_ListsEachPortThatOpens_AndRestoresSavedSettings()
	{
		ComboBox ports = Get<ComboBox>("cbPort");
		Assert.AreEqual(3, ports.Items.Count, "the no-port entry, COM1 and COM2");
		StringAssert.EndsWith("1", ports.Items[1].ToString());
		StringAssert.EndsWith("2", ports.Items[2].ToString());
		Get<ComboBox>("cbEolTxd").SelectedIndex = 3;
		Get<ComboBox>("cbFormatRxd").SelectedIndex = 2;
		Get<ComboBox>("cbBaud").SelectedIndex = 5;
		TearDown();
		form = Start();
		Assert.AreEqual(3, Get<ComboBox>("cbEolTxd").SelectedIndex);
		Assert.AreEqual(2, Get<ComboBox>("cbFormatRxd").SelectedIndex);
		Assert.AreEqual(5, Get<ComboBox>("cbBaud").SelectedIndex);
		string dir = Environment.GetEnvironmentVariable("COM_PORTS");
		Environment.SetEnvironmentVariable("COM_PORTS", null);
		TearDown();
		form = Start();
		Environment.SetEnvironmentVariable("COM_PORTS", dir);
		Assert.AreEqual(1, Get<ComboBox>("cbPort").Items.Count, "no port opens: the no-port entry alone");
	}

	[Test]
	public void Load_AfterABadSavedIndex_KeepsTheDefaultsFromThere()
	{
		TearDown();
		string section = "[" + Hidden(1342876458) + "]\n";
		File.WriteAllText(IniPath, section + Hidden(1342876455) + "=1\n" + Hidden(1342876436) + "=2\n" + Hidden(1342876420) + "=9\n" + Hidden(1342876400) + "=2\n");
		form = Start();
		Assert.AreEqual(2, Get<ComboBox>("cbEolTxd").SelectedIndex, "read before the bad index");
		Assert.AreEqual(0, Get<ComboBox>("cbFormatTxd").SelectedIndex, "the bad index");
		Assert.AreEqual(0, Get<ComboBox>("cbFormatRxd").SelectedIndex, "after it: the default");
		Assert.AreEqual(10, Get<ComboBox>("cbBaud").SelectedIndex, "after it: the default");
	}

	[Test]
	public void TransmitBox_ConvertsRerendersReparsesAndClears()
	{
		TextBox box = Get<TextBox>("tbxTxd");
		ComboBox format = Get<ComboBox>("cbFormatTxd");
		format.SelectedIndex = 2;
		box.Text = "Hi!";
		Get<Button>("btConvTxd").PerformClick();
		Assert.AreEqual("Hi!", box.Text);
		Assert.AreEqual(3, Get<int>("intTxd"));
		format.SelectedIndex = 0;
		Assert.AreNotEqual("Hi!", box.Text);
		format.SelectedIndex = 2;
		Assert.AreEqual("Hi!", box.Text, "rendered again from the bytes");
		Handle("tbxTxd_Enter");
		box.Text = "Hello";
		Handle("tbxTxd_Leave");
		Assert.AreEqual(5, Get<int>("intTxd"));
		Assert.AreEqual(Encoding.ASCII.GetBytes("Hello"), Get<byte[]>("btTxd"));
		Get<Button>("btClrTxd").PerformClick();
		Assert.AreEqual("", box.Text);
		Assert.AreEqual(0, Get<int>("intTxd"));
	}

	[Test]
	public void ReceiveBox_ConvertsRerendersRefreshesMonitorsAndClears()
	{
		TextBox box = Get<TextBox>("tbxRxd");
		ComboBox format = Get<ComboBox>("cbFormatRxd");
		format.SelectedIndex = 2;
		box.Text = "ok";
		Get<Button>("btConvRxd").PerformClick();
		Assert.AreEqual(2, Get<int>("intRxd"));
		format.SelectedIndex = 1;
		format.SelectedIndex = 2;
		Assert.AreEqual("ok", box.Text);
		box.Text = "edited";
		Get<Button>("btRefreshRxd").PerformClick();
		Assert.AreEqual("ok", box.Text, "refreshed from what was received");
		CheckBox monitor = Get<CheckBox>("cbMonitor");
		monitor.Checked = true;
		Assert.IsTrue(Get<bool>("blEcho"));
		Assert.IsFalse(Get<Button>("btRefreshRxd").Enabled);
		monitor.Checked = false;
		Assert.IsFalse(Get<bool>("blEcho"));
		Get<Button>("btClrRxd").PerformClick();
		Assert.AreEqual("", box.Text);
		Assert.AreEqual(0, Get<int>("intRxd"));
		Assert.AreEqual(0, Get<StringBuilder>("strbldr").Length);
	}

	[Test]
	public void Run_SendsQueuedBytesWithTheLineEnd_ShowsAndCountsWhatComesBack()
	{
		// Run reads the port number from the entry's fourth character on; with the hidden prefix
		// that names another port, linked here to COM1's device.
		ComboBox ports = Get<ComboBox>("cbPort");
		string dir = Environment.GetEnvironmentVariable("COM_PORTS");
		string runPort = Path.Combine(dir, "COM" + ports.Items[1].ToString().Substring(3));
		Process.Start("ln", "-sfn " + Path.GetFullPath(Path.Combine(dir, "COM1")) + " " + runPort).WaitForExit();
		SerialPortHandler far = new SerialPortHandler();
		far.PortNumber(2);
		Assert.IsTrue(far.Open());
		ports.SelectedIndex = 1;
		Get<ComboBox>("cbEolTxd").SelectedIndex = 3;
		Get<ComboBox>("cbFormatTxd").SelectedIndex = 2;
		Get<ComboBox>("cbFormatRxd").SelectedIndex = 2;
		Get<TextBox>("tbxTxd").Text = "AB";
		Get<Button>("btConvTxd").PerformClick();
		CheckBox run = Get<CheckBox>("cbRun");
		string arrived = null;
		int step = 0;
		DateTime deadline = DateTime.Now.AddSeconds(20);
		Timer timer = new Timer { Interval = 50 };
		timer.Tick += delegate
		{
			if (step == 0)
			{
				Get<Button>("btSendTxd").PerformClick();
				Get<Button>("btSendTxd").PerformClick();
				step = 1;
			}
			else if (step == 1 && far.InputQueueLength() >= 8)
			{
				arrived = far.ReadAvailableString();
				far.Write("xy");
				step = 2;
			}
			else if ((step == 2 && Get<int>("intRxd") == 2) || DateTime.Now > deadline)
			{
				run.Checked = false;
			}
		};
		timer.Start();
		run.Checked = true;
		timer.Dispose();
		far.Close();
		File.Delete(runPort);
		Assert.AreEqual("AB\r\nAB\r\n", arrived, "two sends, queued together");
		Assert.AreEqual("xy", Get<TextBox>("tbxRxd").Text);
		Assert.AreEqual(2, Get<int>("intRxd"));
		Assert.IsFalse(Get<bool>("blRunning"));
		Assert.IsTrue(ports.Enabled, "the port can be chosen again");
	}

	[Test]
	public void Run_WhenThePortDoesNotOpen_UnchecksItself()
	{
		Get<ComboBox>("cbPort").SelectedIndex = 2;
		CheckBox run = Get<CheckBox>("cbRun");
		run.Checked = true;
		Assert.IsFalse(run.Checked);
		Assert.IsFalse(Get<bool>("blRunning"));
	}

	[Test]
	public void Send_AddsTheChosenLineEnd_AndAppendsToWhatIsQueued()
	{
		Set("btTxd", new byte[] { 65 });
		ComboBox eol = Get<ComboBox>("cbEolTxd");
		for (int i = 0; i <= 3; i++)
		{
			eol.SelectedIndex = i;
			Handle("btSendTxd_Click");
		}
		Assert.AreEqual(Encoding.ASCII.GetBytes("AA\rA\nA\r\n"), Get<byte[]>("btTxdBuffer"));
	}

	[Test]
	public void Exit_AfterOK_WritesTheSettings()
	{
		Dialogs.Answer(() => Get<ToolStripMenuItem>("miExit").PerformClick(), box => box.DialogResult = DialogResult.OK);
		Assert.IsFalse(form.Visible);
		string[] lines = File.ReadAllLines(IniPath);
		Assert.AreEqual("[" + Hidden(1342876458) + "]", lines[0]);
		Assert.AreEqual(11, lines.Length, "the section and the ten settings of this model");
	}

	[Test]
	public void Close_Cancelled_KeepsTheWindowAndWritesNothing()
	{
		string question = null;
		Dialogs.Answer(form.Close, box =>
		{
			question = Dialogs.MessageText(box);
			box.DialogResult = DialogResult.Cancel;
		});
		Assert.AreEqual(Hidden(1342876230), question);
		Assert.IsTrue(form.Visible);
		Assert.IsFalse(File.Exists(IniPath));
	}

	[Test]
	public void Help_ReadmeSaysItIsMissing_WebsiteSwallowsTheFailure_InfoShowsTheAboutDialog()
	{
		string message = null;
		Dialogs.Answer(Get<ToolStripMenuItem>("miReadme").PerformClick, box =>
		{
			message = Dialogs.MessageText(box);
			box.DialogResult = DialogResult.OK;
		});
		Assert.AreEqual(Hidden(1342876164), message);
		Assert.DoesNotThrow(Get<ToolStripMenuItem>("miWebsite").PerformClick);
		string info = null, version = null, copyright = null;
		Dialogs.Answer(Get<ToolStripMenuItem>("miInfo").PerformClick, dialog =>
		{
			info = dialog.Controls.Find("richTextInfo", true)[0].Text;
			version = dialog.Controls.Find("labelVersion", true)[0].Text;
			copyright = dialog.Controls.Find("linkLabelCopyright", true)[0].Text;
			((Button)dialog.Controls.Find("buttonOk", true)[0]).PerformClick();
		});
		StringAssert.Contains(Session("ModelName"), info);
		StringAssert.Contains(Session("Developer"), info);
		StringAssert.EndsWith(Session("Website"), info);
		Assert.AreEqual(typeof(AboutDialog).Assembly.GetName().Version.ToString(4), version);
		StringAssert.StartsWith("Copyright", copyright);
	}

	[Test]
	public void Str2Byte_TurnsBadAndOverflowingTokensIntoZero_AndAsciiAbove127IntoQuestionMarks()
	{
		Assert.AreEqual(new byte[] { 31, 0, 0, 255 }, Call("str2byte", "1F ZZ 100 ff", 0));
		Assert.AreEqual(new byte[] { 255, 0, 0 }, Call("str2byte", "255 256 x", 1));
		Assert.AreEqual(new byte[] { 65, 63, 0 }, Call("str2byte", "A\u00e9" + Get<string>("chrHex80"), 2));
		Assert.IsNull(Call("str2byte", "  ", 0));
		Assert.IsNull(Call("str2byte", "", 2));
	}

	[Test]
	public void Byte2Str_BreaksAfterEvery16thHexAnd12thDecimalByte_AndResumesTheColumn()
	{
		string lineEnd = Hidden(1342876505), gap = Hidden(1342876496);
		string hex = (string)Call("byte2str", new byte[17], 0, false);
		int hexUnit = Get<string[]>("strHexValues")[0].Length + gap.Length;
		Assert.AreEqual(16 * hexUnit, hex.IndexOf(lineEnd));
		Assert.AreEqual(17 * hexUnit + lineEnd.Length, hex.Length);
		string dec = (string)Call("byte2str", new byte[13], 1, false);
		Assert.AreEqual(12 * (Get<string[]>("strDecValues")[0].Length + gap.Length), dec.IndexOf(lineEnd));
		Get<StringBuilder>("strbldr").Append('.', 45);
		string resumed = (string)Call("byte2str", new byte[2], 0, true);
		Assert.AreEqual(hexUnit, resumed.IndexOf(lineEnd), "column 45 + 3 reaches 48");
		Assert.AreEqual("A\u0080", Call("byte2str", new byte[] { 65, 200 }, 2, false));
	}
}

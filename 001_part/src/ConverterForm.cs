/*
 * Windows Forms window that turns typed text into bytes and back, and sends and receives those
 * bytes through a port object. str2byte parses text into byte arrays, and byte2str renders them
 * again in the selected format using lookup tables built at load time. Send queues bytes in
 * btTxdBuffer, and comm_monitor writes them out. comm_monitor is a polling loop that runs on the
 * UI thread while blRunning is set; it also reads incoming bytes, renders them, appends them to
 * strbldr and can echo them to the receive box. SessionState.ModelName decides which settings
 * lists are filled, enabled and saved, and the ini object restores and saves the list selections.
 */
extern alias Part004;

using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Text;
using System.Threading;
using System.Windows.Forms;

public sealed class ConverterForm : Form
{
	/// <summary>
	/// Signature update_ctrl uses to call itself again through Invoke when it is reached from a
	/// thread that does not own the control.
	/// </summary>
	private delegate void SetTextDelegate(Control ctrl, string txt);

	/// <summary>
	/// Signature update_tbox uses to call itself again through Invoke when it is reached from
	/// another thread.
	/// </summary>
	private delegate void AppendTextDelegate(TextBox tbox, string txt);

	/// <summary>
	/// Holds the character U+0080, set in ConverterForm_Load. In the character format it is shown
	/// for byte 0 and for bytes 128–255, and str2byte turns it back into 0.
	/// </summary>
	private string chrHex80;

	/// <summary>
	/// True only while the port is open after cbRun is checked. It keeps comm_monitor looping and
	/// drives which controls init_controls_action enables.
	/// </summary>
	private bool blRunning;

	/// <summary>
	/// Current bytes behind the send box; null when empty. byte2int treats null as length 0.
	/// </summary>
	private byte[] btTxd;

	/// <summary>
	/// Current bytes behind the receive box, set by conversions and manual edits; null when
	/// cleared.
	/// </summary>
	private byte[] btRxd;

	/// <summary>
	/// Byte count shown in lbTxdNum by update_monitor.
	/// </summary>
	private int intTxd;

	/// <summary>
	/// Byte count shown in lbRxdNum. comm_monitor adds each received chunk's length, while
	/// conversions and clears replace it.
	/// </summary>
	private int intRxd;

	/// <summary>
	/// Send-side format index cached when cbFormatTxd changes.
	/// </summary>
	private int intTxdFmt;

	/// <summary>
	/// Receive-side format index that comm_monitor uses to render incoming bytes. It cannot change
	/// during a run because cbFormatRxd is disabled then.
	/// </summary>
	private int intRxdFmt;

	/// <summary>
	/// Send-box text captured on Enter, so Leave only reparses when the text actually changed.
	/// </summary>
	private string strTxd;

	/// <summary>
	/// Receive-box text captured on Enter for the same change check on Leave.
	/// </summary>
	private string strRxd;

	/// <summary>
	/// When set, cbFormatTxd_Enter reparses the send box with the old format before the selection
	/// changes.
	/// </summary>
	private bool blTxd;

	/// <summary>
	/// Set by comm_monitor when received text is appended, so cbFormatRxd_Enter reparses the
	/// receive box before a format change.
	/// </summary>
	private bool blRxd;

	/// <summary>
	/// Bytes queued by btSendTxd_Click and not yet written. comm_monitor writes the whole array and
	/// sets it back to null.
	/// </summary>
	private byte[] btTxdBuffer;

	/// <summary>
	/// Mirrors cbMonitor. When false, received text only goes into strbldr and not into the receive
	/// box.
	/// </summary>
	private bool blEcho;

	/// <summary>
	/// When false, closing the form first asks for OK/Cancel confirmation.
	/// </summary>
	private bool blCloseOK;

	private Font fntNormal;

	private Font fntBold;

	private Part004::SerialPortHandler port = new Part004::SerialPortHandler();

	private IniFile ini = new IniFile();

	/// <summary>
	/// Every piece of received text in the current receive format, whether or not it was echoed.
	/// Its length also sets the starting column for line breaks in byte2str.
	/// </summary>
	private StringBuilder strbldr = new StringBuilder();

	/// <summary>
	/// 256 strings indexed by byte value, filled by init_strhexvalues with a resource format
	/// string.
	/// </summary>
	private string[] strHexValues = new string[256];

	/// <summary>
	/// 256 strings indexed by byte value, built with a second resource format string.
	/// </summary>
	private string[] strDecValues = new string[256];

	/// <summary>
	/// 256 strings indexed by byte value: the ASCII character for 1–127 and chrHex80 for 0 and
	/// 128–255.
	/// </summary>
	private string[] strASCIIValues = new string[256];

	private IContainer components;

	private MenuStrip msMainMenu;

	private ToolStripMenuItem miFile;

	private ToolStripMenuItem miExit;

	private ToolStripMenuItem miHelp;

	private ToolStripMenuItem miReadme;

	private ToolStripMenuItem miWebsite;

	private ToolStripMenuItem miInfo;

	private Label lbSeparator1;

	private Label lbSeparator2;

	private Label lbTimeout;

	private Label lbSettingTitle;

	private Button btConvTxd;

	private Label lbSignalTitle;

	private Label lbRxdTitle;

	private Label lbDataCode;

	private ComboBox cbCtrlCode;

	private ComboBox cbDataCode;

	private Label lbEolCode;

	private CheckBox cbCodeEnable;

	private Label lbCodeTitle;

	private Label lbCtrlCode;

	private ComboBox cbTimeout;

	private Label lbTxdFmt;

	private Label lbRxdFmt;

	private Label lbTxdNum;

	private ComboBox cbEolCode;

	private Label lbTxdCount;

	private Label lbRxdCount;

	private Button btConvRxd;

	private Button btRefreshRxd;

	private Label lbRxdNum;

	private Label lbTarget;

	private ComboBox cbTarget;

	private CheckBox cbMonitor;

	private Label lbEolTxd;

	private CheckBox cbRun;

	private Label lbFlow;

	private ComboBox cbParity;

	private ComboBox cbStopBits;

	private CheckBox cbSignal1;

	private ComboBox cbFlow;

	private Label lbSignal1;

	private Label lbSignal2;

	private Label lbStopBits;

	private Label lbPort;

	private Panel pnCode;

	private ComboBox cbPort;

	private Label lbBaud;

	private ComboBox cbDataBits;

	private Panel pnData;

	private TextBox tbxRxd;

	private Button btClrTxd;

	private TextBox tbxTxd;

	private ComboBox cbFormatTxd;

	private Button btSendTxd;

	private ComboBox cbFormatRxd;

	private Button btClrRxd;

	private Label lbTxdTitle;

	private ComboBox cbEolTxd;

	private Label lbDataBits;

	private Label lbParity;

	private ComboBox cbBaud;

	private CheckBox cbSignal2;

	private Panel pnSetting;

	private ToolStripMenuItem tmiHWName;

	private ToolStripMenuItem tmiHWFile;

	private ToolStripSeparator toolStripSeparator1;

	private ToolStripMenuItem tmiHWConfig;

	private ToolStripMenuItem tmiHWHelp;

	private ToolStripSeparator toolStripSeparator2;

	/// <summary>
	/// Only builds the controls. The lists, fonts and saved selections are filled later in
	/// ConverterForm_Load.
	/// </summary>
	public ConverterForm()
	{
		InitializeComponent();
	}

	/// <summary>
	/// Fills the selection lists, sets their defaults and fonts, then applies the enable rules.
	/// Which lists get items depends on ModelName, so lists for other models stay empty.
	/// </summary>
	private void init_comm_controls()
	{
		cbPort.Items.Clear();
		// Fixed first entry. Index 0 therefore means no port is chosen, which init_controls_action
		// checks with SelectedIndex > 0.
		cbPort.Items.Add(ResourceStrings.GetString(1342877390));
		// Probes numbers 1 to 256 and closes each one found, so the list holds only numbers for
		// which Open reported true at startup.
		for (int i = 1; i <= 256; i++)
		{
			port.PortNumber(i);
			if (port.Open())
			{
				// Each item is a resource prefix followed by the number; cbRun_CheckedChanged
				// later parses the number back out of this text.
				cbPort.Items.Add(ResourceStrings.GetString(1342877371) + i);
				port.Close();
			}
		}
		cbPort.SelectedIndex = 0;
		cbEolTxd.Items.Add(ResourceStrings.GetString(1342877361));
		cbEolTxd.Items.Add(ResourceStrings.GetString(1342877358));
		cbEolTxd.Items.Add(ResourceStrings.GetString(1342877349));
		cbEolTxd.Items.Add(ResourceStrings.GetString(1342877340));
		cbEolTxd.SelectedIndex = 0;
		cbFormatTxd.Items.Add(ResourceStrings.GetString(1342877321));
		cbFormatTxd.Items.Add(ResourceStrings.GetString(1342877302));
		cbFormatTxd.Items.Add(ResourceStrings.GetString(1342877267));
		cbFormatTxd.SelectedIndex = 0;
		cbFormatRxd.Items.Add(ResourceStrings.GetString(1342877321));
		cbFormatRxd.Items.Add(ResourceStrings.GetString(1342877302));
		cbFormatRxd.Items.Add(ResourceStrings.GetString(1342877267));
		cbFormatRxd.SelectedIndex = 0;
		// Both format lists get the same font object; the code-list combos below reuse it too.
		Font listFont = new Font(ResourceStrings.GetString(1342877244), 9f);
		cbFormatTxd.Font = listFont;
		cbFormatRxd.Font = listFont;
		Font boxFont = new Font(ResourceStrings.GetString(1342877223), 9f);
		tbxTxd.Font = boxFont;
		tbxRxd.Font = boxFont;
		string mode = SessionState.ModelName;
		// Baud, data bits, parity, stop bits, flow and timeout lists are filled only for these two
		// model names; the SelectedIndex defaults below are positions in these lists.
		if (mode == ResourceStrings.GetString(1342877205) || mode == ResourceStrings.GetString(1342877182))
		{
			cbBaud.Items.Add(ResourceStrings.GetString(1342877147));
			cbBaud.Items.Add(ResourceStrings.GetString(1342877138));
			cbBaud.Items.Add(ResourceStrings.GetString(1342877128));
			cbBaud.Items.Add(ResourceStrings.GetString(1342877126));
			cbBaud.Items.Add(ResourceStrings.GetString(1342877116));
			cbBaud.Items.Add(ResourceStrings.GetString(1342877098));
			cbBaud.Items.Add(ResourceStrings.GetString(1342877095));
			cbBaud.Items.Add(ResourceStrings.GetString(1342877084));
			cbBaud.Items.Add(ResourceStrings.GetString(1342877065));
			cbBaud.Items.Add(ResourceStrings.GetString(1342877062));
			cbBaud.Items.Add(ResourceStrings.GetString(1342877043));
			cbBaud.Items.Add(ResourceStrings.GetString(1342877032));
			cbBaud.Items.Add(ResourceStrings.GetString(1342877028));
			cbBaud.Items.Add(ResourceStrings.GetString(1342877008));
			cbBaud.Items.Add(ResourceStrings.GetString(1342877004));
			cbBaud.Items.Add(ResourceStrings.GetString(1342876984));
			cbBaud.Items.Add(ResourceStrings.GetString(1342876980));
			cbBaud.Items.Add(ResourceStrings.GetString(1342876967));
			cbBaud.Items.Add(ResourceStrings.GetString(1342876946));
			cbBaud.SelectedIndex = 10;
			cbDataBits.Items.Add(ResourceStrings.GetString(1342876941));
			cbDataBits.Items.Add(ResourceStrings.GetString(1342876933));
			cbDataBits.Items.Add(ResourceStrings.GetString(1342876925));
			cbDataBits.Items.Add(ResourceStrings.GetString(1342876917));
			cbDataBits.Items.Add(ResourceStrings.GetString(1342876909));
			cbDataBits.SelectedIndex = 4;
			cbParity.Items.Add(ResourceStrings.GetString(1342877361));
			cbParity.Items.Add(ResourceStrings.GetString(1342876901));
			cbParity.Items.Add(ResourceStrings.GetString(1342876882));
			cbParity.Items.Add(ResourceStrings.GetString(1342876879));
			cbParity.Items.Add(ResourceStrings.GetString(1342876858));
			cbParity.SelectedIndex = 0;
			cbStopBits.Items.Add(ResourceStrings.GetString(1342876843));
			cbStopBits.Items.Add(ResourceStrings.GetString(1342876835));
			cbStopBits.Items.Add(ResourceStrings.GetString(1342876825));
			cbStopBits.SelectedIndex = 0;
			cbFlow.Items.Add(ResourceStrings.GetString(1342877361));
			cbFlow.Items.Add(ResourceStrings.GetString(1342876817));
			cbFlow.Items.Add(ResourceStrings.GetString(1342876802));
			cbFlow.Items.Add(ResourceStrings.GetString(1342876796));
			cbFlow.SelectedIndex = 0;
			cbTimeout.Items.Add(ResourceStrings.GetString(1342876782));
			cbTimeout.Items.Add(ResourceStrings.GetString(1342876772));
			cbTimeout.Items.Add(ResourceStrings.GetString(1342876754));
			cbTimeout.Items.Add(ResourceStrings.GetString(1342876744));
			cbTimeout.Items.Add(ResourceStrings.GetString(1342876741));
			cbTimeout.Items.Add(ResourceStrings.GetString(1342876722));
			cbTimeout.Items.Add(ResourceStrings.GetString(1342876719));
			cbTimeout.SelectedIndex = 3;
		}
		// Only this model gets target items, two extra format entries (indices 3 and 4) and the
		// code lists. str2byte and byte2str have empty cases for indices 3 and 4, so in those
		// formats they return null and an empty string.
		if (mode == ResourceStrings.GetString(1342877182))
		{
			cbTarget.Items.Add(ResourceStrings.GetString(1342876699));
			cbTarget.Items.Add(ResourceStrings.GetString(1342876689));
			cbTarget.SelectedIndex = 0;
			cbFormatTxd.Items.Add(ResourceStrings.GetString(1342876680));
			cbFormatTxd.Items.Add(ResourceStrings.GetString(1342876661));
			cbFormatRxd.Items.Add(ResourceStrings.GetString(1342876680));
			cbFormatRxd.Items.Add(ResourceStrings.GetString(1342876661));
			// Builds 256 identical items for both code combos, each combining the value j written
			// with two format strings, so an item's index equals its value.
			for (int j = 0; j < 256; j++)
			{
				string item = ResourceStrings.GetString(1342876626) + j.ToString(ResourceStrings.GetString(1342876617)) + ResourceStrings.GetString(1342876608) + j.ToString(ResourceStrings.GetString(1342876607)) + ResourceStrings.GetString(1342876597);
				cbCtrlCode.Items.Add(item);
				cbDataCode.Items.Add(item);
			}
			cbCtrlCode.SelectedIndex = 0;
			// Defaults: the control code selects value 0 and the data code selects value 255.
			cbDataCode.SelectedIndex = 255;
			cbEolCode.Items.Add(ResourceStrings.GetString(1342877361));
			cbEolCode.Items.Add(ResourceStrings.GetString(1342876589));
			cbEolCode.Items.Add(ResourceStrings.GetString(1342876575));
			cbEolCode.Items.Add(ResourceStrings.GetString(1342876553));
			cbEolCode.Items.Add(ResourceStrings.GetString(1342876539));
			cbEolCode.SelectedIndex = 0;
			cbCtrlCode.Font = listFont;
			cbDataCode.Font = listFont;
			cbEolCode.Font = listFont;
		}
		// Applies the enable state now, with blRunning false and the port index at 0.
		init_controls_action();
	}

	/// <summary>
	/// Recomputes which controls are enabled from blRunning, whether a port is chosen, cbMonitor
	/// and ModelName. Call it after any of these change.
	/// </summary>
	private void init_controls_action()
	{
		bool blPortChosen = cbPort.SelectedIndex > 0;
		string mode = SessionState.ModelName;
		if (mode == ResourceStrings.GetString(1342877182))
		{
			tmiHWName.Enabled = !blRunning;
			tmiHWConfig.Enabled = !blRunning;
			tmiHWFile.Enabled = !blRunning;
			tmiHWHelp.Enabled = !blRunning;
		}
		// Run can be toggled whenever a port is chosen, including while running, so unchecking it
		// stops the run.
		cbRun.Enabled = blPortChosen;
		cbPort.Enabled = !blRunning;
		if (mode == ResourceStrings.GetString(1342877205) || mode == ResourceStrings.GetString(1342877182))
		{
			cbBaud.Enabled = !blRunning;
			cbDataBits.Enabled = !blRunning;
			cbParity.Enabled = !blRunning;
			cbStopBits.Enabled = !blRunning;
			cbFlow.Enabled = !blRunning;
			cbTimeout.Enabled = !blRunning;
		}
		if (mode == ResourceStrings.GetString(1342877182))
		{
			cbTarget.Enabled = !blRunning;
		}
		if (mode == ResourceStrings.GetString(1342877205) || mode == ResourceStrings.GetString(1342877182))
		{
			cbSignal1.Enabled = blPortChosen;
			cbSignal2.Enabled = blPortChosen;
		}
		// Send only does something while running, because only comm_monitor drains the queued
		// bytes.
		btSendTxd.Enabled = blRunning;
		// Receive format and convert are locked during a run, so intRxdFmt stays the same for
		// everything comm_monitor appends.
		cbFormatRxd.Enabled = !blRunning;
		btConvRxd.Enabled = !blRunning;
		// Refresh is needed only when echo is off, because strbldr then holds text the receive box
		// has not shown.
		btRefreshRxd.Enabled = !cbMonitor.Checked;
		if (mode == ResourceStrings.GetString(1342877182))
		{
			bool blCodeOn = cbCodeEnable.Checked;
			cbCtrlCode.Enabled = !blCodeOn;
			cbDataCode.Enabled = !blCodeOn;
			cbEolCode.Enabled = !blCodeOn;
			cbCodeEnable.Enabled = blRunning;
		}
	}

	/// <summary>
	/// Polling loop that runs on the UI thread inside cbRun_CheckedChanged and returns only when
	/// blRunning becomes false. Application.DoEvents lets clicks, including unchecking cbRun or
	/// closing the form, run inside the loop.
	/// </summary>
	private void comm_monitor()
	{
		while (blRunning)
		{
			Application.DoEvents();
			if (btTxdBuffer != null)
			{
				// Writes everything queued since the last pass in one call, then drops the queue,
				// so sends made during the write go into a new array.
				port.Write(btTxdBuffer);
				btTxdBuffer = null;
			}
			else
			{
				// Sleeps 1 ms only on passes with nothing to write, so the loop does not spin at
				// full speed.
				Thread.Sleep(1);
			}
			// blRunning is checked again because DoEvents above may have stopped the run during
			// this pass.
			if (port.InputQueueLength() > 0 && blRunning)
			{
				byte[] received = port.ReadAvailable();
				// eol: true makes line breaks continue from the column where strbldr's text
				// currently ends.
				string rxd = byte2str(received, intRxdFmt, eol: true);
				if (blEcho)
				{
					update_tbox(tbxRxd, rxd);
				}
				strbldr.Append(rxd);
				blRxd = true;
				intRxd += byte2int(received);
			}
			// The counters are refreshed on every pass, even when nothing arrived.
			update_monitor();
		}
	}

	/// <summary>
	/// Parses text into bytes for format index 0, 1 or 2. It returns null for empty input and for
	/// indices 3 and 4. Tokens that fail to parse become 0 instead of throwing, so the length
	/// always equals the number of tokens.
	/// </summary>
	private byte[] str2byte(string txd, int format)
	{
		byte[] result = null;
		switch (format)
		{
		case 0:
		{
			// Empty or whitespace-only input returns null, which callers treat as zero bytes.
			txd = txd.Trim();
			if (txd.Length == 0)
			{
				return null;
			}
			// Replaces one resource string with the token separator, then keeps replacing a second
			// pattern while it is found, before splitting on single spaces.
			txd = txd.Replace(ResourceStrings.GetString(1342876505), ResourceStrings.GetString(1342876496));
			while (0 < txd.IndexOf(ResourceStrings.GetString(1342876488)))
			{
				txd = txd.Replace(ResourceStrings.GetString(1342876488), ResourceStrings.GetString(1342876496));
			}
			txd = txd.Trim();
			string[] tokens = txd.Split(' ');
			int count = byte2int(tokens);
			result = new byte[count];
			for (int j = 0; j < count; j++)
			{
				try
				{
					// Base-16 parse. A token out of byte range or with bad digits becomes 0.
					result[j] = Convert.ToByte(tokens[j], 16);
				}
				catch
				{
					result[j] = 0;
				}
			}
			break;
		}
		case 1:
		{
			txd = txd.Trim();
			if (txd.Length == 0)
			{
				return null;
			}
			txd = txd.Replace(ResourceStrings.GetString(1342876505), ResourceStrings.GetString(1342876496));
			while (0 < txd.IndexOf(ResourceStrings.GetString(1342876488)))
			{
				txd = txd.Replace(ResourceStrings.GetString(1342876488), ResourceStrings.GetString(1342876496));
			}
			// Unlike case 0, there is no Trim here after the replacements, so a leading or
			// trailing space gives an empty token that becomes a 0 byte.
			string[] tokens = txd.Split(' ');
			int count = byte2int(tokens);
			result = new byte[count];
			for (int i = 0; i < count; i++)
			{
				try
				{
					// Base-10 parse. "300" overflows a byte and is stored as 0.
					result[i] = Convert.ToByte(tokens[i], 10);
				}
				catch
				{
					result[i] = 0;
				}
			}
			break;
		}
		case 2:
		{
			// The character format is not trimmed, so spaces count as bytes. For example, "A B"
			// gives 3 bytes: 65, 32, 66.
			if (txd.Length == 0)
			{
				return null;
			}
			int count = txd.Length;
			result = new byte[count];
			for (int k = 0; k < count; k++)
			{
				string character = txd.Substring(k, 1);
				// The U+0080 placeholder that byte2str uses for 0 and 128–255 is parsed as 0. A
				// byte that was 128–255 therefore does not come back unchanged.
				if (character == chrHex80)
				{
					result[k] = 0;
					continue;
				}
				byte[] bytes = Encoding.ASCII.GetBytes(character);
				// A character outside ASCII becomes whatever Encoding.ASCII substitutes for it.
				result[k] = bytes[0];
			}
			break;
		}
		case 3:
			break;
		case 4:
			break;
		}
		return result;
	}

	/// <summary>
	/// Renders bytes with the lookup tables. Null or empty input returns an empty string before the
	/// tables are read, which makes early SelectedIndexChanged events during load harmless. With
	/// eol false, line breaks start counting at column 0.
	/// </summary>
	private string byte2str(byte[] rxd, int format, bool eol)
	{
		int count = byte2int(rxd);
		if (count == 0)
		{
			return string.Empty;
		}
		StringBuilder stringBuilder = new StringBuilder();
		int column = 0;
		switch (format)
		{
		case 0:
			if (eol)
			{
				// Continues the column from the end of strbldr so appended chunks keep the same
				// line length.
				column = strbldr.Length % 50;
			}
			for (int j = 0; j < count; j++)
			{
				stringBuilder.Append(strHexValues[rxd[j]] + ResourceStrings.GetString(1342876496));
				column += 3;
				// Each byte adds 3 columns and a break is added at 48, so from column 0 a line
				// holds 16 entries: 16 × 3 = 48.
				if (48 <= column)
				{
					stringBuilder.Append(ResourceStrings.GetString(1342876505));
					column = 0;
				}
			}
			break;
		case 1:
			if (eol)
			{
				column = strbldr.Length % 50;
			}
			for (int k = 0; k < count; k++)
			{
				stringBuilder.Append(strDecValues[rxd[k]] + ResourceStrings.GetString(1342876496));
				// Each byte adds 4 columns, so from column 0 a line holds 12 entries: 12 × 4 = 48.
				column += 4;
				if (48 <= column)
				{
					stringBuilder.Append(ResourceStrings.GetString(1342876505));
					column = 0;
				}
			}
			break;
		case 2:
			// The character format adds no line breaks; each byte maps to exactly one table
			// string.
			for (int i = 0; i < count; i++)
			{
				stringBuilder.Append(strASCIIValues[rxd[i]]);
			}
			break;
		case 3:
			break;
		case 4:
			break;
		}
		return stringBuilder.ToString();
	}

	/// <summary>
	/// Builds the three 256-entry lookup tables. It must run after chrHex80 is set, because byte 0
	/// and bytes 128–255 use that placeholder.
	/// </summary>
	private void init_strhexvalues()
	{
		byte[] array = new byte[1];
		for (int i = 0; i <= 255; i++)
		{
			array[0] = (byte)i;
			strHexValues[i] = array[0].ToString(ResourceStrings.GetString(1342876617));
		}
		for (int j = 0; j <= 255; j++)
		{
			array[0] = (byte)j;
			strDecValues[j] = array[0].ToString(ResourceStrings.GetString(1342876487));
		}
		strASCIIValues[0] = chrHex80;
		for (int k = 1; k <= 127; k++)
		{
			array[0] = (byte)k;
			strASCIIValues[k] = Encoding.ASCII.GetString(array);
		}
		for (int l = 128; l <= 255; l++)
		{
			strASCIIValues[l] = chrHex80;
		}
	}

	/// <summary>
	/// Shows both byte counters through update_ctrl, so it also works when called off the UI
	/// thread.
	/// </summary>
	private void update_monitor()
	{
		update_ctrl(lbTxdNum, intTxd.ToString(ResourceStrings.GetString(1342876478)));
		update_ctrl(lbRxdNum, intRxd.ToString(ResourceStrings.GetString(1342876478)));
	}

	/// <summary>
	/// Returns a new array of the requested length: the first bytes of src, zero-padded or cut off.
	/// For example, 3 bytes resized to 5 gives the 3 bytes followed by two zeros.
	/// </summary>
	private byte[] byte_resize(byte[] src, int newbytes)
	{
		byte[] resized = new byte[newbytes];
		if (src.Length <= newbytes)
		{
			Array.Copy(src, resized, src.Length);
		}
		else
		{
			Array.Copy(src, resized, newbytes);
		}
		return resized;
	}

	/// <summary>
	/// Length of the array, with null counted as 0; used throughout so null arrays mean "no data".
	/// </summary>
	private int byte2int(byte[] bytes)
	{
		if (bytes == null)
		{
			return 0;
		}
		return bytes.Length;
	}

	/// <summary>
	/// Token count, with null counted as 0.
	/// </summary>
	private int byte2int(string[] str)
	{
		if (str == null)
		{
			return 0;
		}
		return str.Length;
	}

	/// <summary>
	/// If called from a thread that does not own ctrl, it calls itself again through Invoke on the
	/// form's thread, then sets and repaints the text there.
	/// </summary>
	private void update_ctrl(Control ctrl, string txt)
	{
		if (ctrl.InvokeRequired)
		{
			Invoke(new SetTextDelegate(update_ctrl), ctrl, txt);
			return;
		}
		ctrl.Text = txt;
		ctrl.Update();
	}

	/// <summary>
	/// Appends text on the control's thread, using the same Invoke pattern as update_ctrl.
	/// </summary>
	private void update_tbox(TextBox tbox, string txt)
	{
		if (tbox.InvokeRequired)
		{
			Invoke(new AppendTextDelegate(update_tbox), tbox, txt);
			return;
		}
		tbox.AppendText(txt);
	}

	/// <summary>
	/// Runs at startup in a fixed order: fonts, the placeholder character, list filling, restoring
	/// saved selections, then the lookup tables.
	/// </summary>
	private void ConverterForm_Load(object sender, EventArgs e)
	{
		fntNormal = new Font(Font.Name, Font.Size, FontStyle.Regular);
		fntBold = new Font(Font.Name, Font.Size, FontStyle.Bold);
		chrHex80 = Convert.ToString('\u0080');
		init_comm_controls();
		try
		{
			// Every saved value is an item index with a resource default. Setting SelectedIndex
			// fires the wired change handlers.
			cbPort.SelectedIndex = int.Parse(ini.ReadValue(ResourceStrings.GetString(1342876458), ResourceStrings.GetString(1342876455), ResourceStrings.GetString(1342876444)));
			cbEolTxd.SelectedIndex = int.Parse(ini.ReadValue(ResourceStrings.GetString(1342876458), ResourceStrings.GetString(1342876436), ResourceStrings.GetString(1342876444)));
			cbFormatTxd.SelectedIndex = int.Parse(ini.ReadValue(ResourceStrings.GetString(1342876458), ResourceStrings.GetString(1342876420), ResourceStrings.GetString(1342876444)));
			cbFormatRxd.SelectedIndex = int.Parse(ini.ReadValue(ResourceStrings.GetString(1342876458), ResourceStrings.GetString(1342876400), ResourceStrings.GetString(1342876444)));
			string mode = SessionState.ModelName;
			if (mode == ResourceStrings.GetString(1342877205) || mode == ResourceStrings.GetString(1342877182))
			{
				cbBaud.SelectedIndex = int.Parse(ini.ReadValue(ResourceStrings.GetString(1342876458), ResourceStrings.GetString(1342876396), ResourceStrings.GetString(1342876381)));
				cbDataBits.SelectedIndex = int.Parse(ini.ReadValue(ResourceStrings.GetString(1342876458), ResourceStrings.GetString(1342876372), ResourceStrings.GetString(1342876941)));
				cbParity.SelectedIndex = int.Parse(ini.ReadValue(ResourceStrings.GetString(1342876458), ResourceStrings.GetString(1342876357), ResourceStrings.GetString(1342876444)));
				cbStopBits.SelectedIndex = int.Parse(ini.ReadValue(ResourceStrings.GetString(1342876458), ResourceStrings.GetString(1342876336), ResourceStrings.GetString(1342876444)));
				cbFlow.SelectedIndex = int.Parse(ini.ReadValue(ResourceStrings.GetString(1342876458), ResourceStrings.GetString(1342876321), ResourceStrings.GetString(1342876444)));
				cbTimeout.SelectedIndex = int.Parse(ini.ReadValue(ResourceStrings.GetString(1342876458), ResourceStrings.GetString(1342876311), ResourceStrings.GetString(1342876289)));
			}
			if (mode == ResourceStrings.GetString(1342877182))
			{
				cbTarget.SelectedIndex = int.Parse(ini.ReadValue(ResourceStrings.GetString(1342876458), ResourceStrings.GetString(1342876281), ResourceStrings.GetString(1342876444)));
				cbCtrlCode.SelectedIndex = int.Parse(ini.ReadValue(ResourceStrings.GetString(1342876458), ResourceStrings.GetString(1342876276), ResourceStrings.GetString(1342876444)));
				cbDataCode.SelectedIndex = int.Parse(ini.ReadValue(ResourceStrings.GetString(1342876458), ResourceStrings.GetString(1342876258), ResourceStrings.GetString(1342876248)));
				cbEolCode.SelectedIndex = int.Parse(ini.ReadValue(ResourceStrings.GetString(1342876458), ResourceStrings.GetString(1342876246), ResourceStrings.GetString(1342876444)));
			}
		}
		catch
		{
		}
		// Runs after the try so the tables are built even when restoring fails.
		init_strhexvalues();
	}

	/// <summary>
	/// Asks for confirmation unless blCloseOK is set, stops any run, then saves the selected list
	/// indices.
	/// </summary>
	private void ConverterForm_FormClosing(object sender, FormClosingEventArgs e)
	{
		if (!blCloseOK)
		{
			DialogResult dialogResult = MessageBox.Show(ResourceStrings.GetString(1342876230), ResourceStrings.GetString(1342876185), MessageBoxButtons.OKCancel, MessageBoxIcon.Asterisk);
			if (dialogResult == DialogResult.Cancel)
			{
				e.Cancel = true;
				return;
			}
		}
		// Unchecking stops comm_monitor and closes the port through cbRun_CheckedChanged before
		// settings are written.
		cbRun.Checked = false;
		ini.WriteValue(ResourceStrings.GetString(1342876458), ResourceStrings.GetString(1342876455), cbPort.SelectedIndex.ToString());
		ini.WriteValue(ResourceStrings.GetString(1342876458), ResourceStrings.GetString(1342876436), cbEolTxd.SelectedIndex.ToString());
		ini.WriteValue(ResourceStrings.GetString(1342876458), ResourceStrings.GetString(1342876420), cbFormatTxd.SelectedIndex.ToString());
		ini.WriteValue(ResourceStrings.GetString(1342876458), ResourceStrings.GetString(1342876400), cbFormatRxd.SelectedIndex.ToString());
		string mode = SessionState.ModelName;
		if (mode == ResourceStrings.GetString(1342877205) || mode == ResourceStrings.GetString(1342877182))
		{
			ini.WriteValue(ResourceStrings.GetString(1342876458), ResourceStrings.GetString(1342876396), cbBaud.SelectedIndex.ToString());
			ini.WriteValue(ResourceStrings.GetString(1342876458), ResourceStrings.GetString(1342876372), cbDataBits.SelectedIndex.ToString());
			ini.WriteValue(ResourceStrings.GetString(1342876458), ResourceStrings.GetString(1342876357), cbParity.SelectedIndex.ToString());
			ini.WriteValue(ResourceStrings.GetString(1342876458), ResourceStrings.GetString(1342876336), cbStopBits.SelectedIndex.ToString());
			ini.WriteValue(ResourceStrings.GetString(1342876458), ResourceStrings.GetString(1342876321), cbFlow.SelectedIndex.ToString());
			ini.WriteValue(ResourceStrings.GetString(1342876458), ResourceStrings.GetString(1342876311), cbTimeout.SelectedIndex.ToString());
		}
		// The remaining four values belong to the model with the target and code lists, so other
		// models return before writing them.
		if (mode != ResourceStrings.GetString(1342877182))
		{
			return;
		}
		ini.WriteValue(ResourceStrings.GetString(1342876458), ResourceStrings.GetString(1342876281), cbTarget.SelectedIndex.ToString());
		ini.WriteValue(ResourceStrings.GetString(1342876458), ResourceStrings.GetString(1342876276), cbCtrlCode.SelectedIndex.ToString());
		ini.WriteValue(ResourceStrings.GetString(1342876458), ResourceStrings.GetString(1342876258), cbDataCode.SelectedIndex.ToString());
		ini.WriteValue(ResourceStrings.GetString(1342876458), ResourceStrings.GetString(1342876246), cbEolCode.SelectedIndex.ToString());
	}

	private void tmiHWName_Click(object sender, EventArgs e)
	{
	}

	private void tmiHWConfig_Click(object sender, EventArgs e)
	{
	}

	private void tmiHWFile_Click(object sender, EventArgs e)
	{
	}

	private void tmiHWHelp_Click(object sender, EventArgs e)
	{
	}

	private void tmiExit_Click(object sender, EventArgs e)
	{
		Close();
	}

	private void tmiReadme_Click(object sender, EventArgs e)
	{
		// Looks for the readme file in the application folder and opens it with its associated
		// program, or shows a message if it is not there.
		string path = Application.StartupPath + ResourceStrings.GetString(1342876182);
		if (File.Exists(path))
		{
			Process.Start(path);
			return;
		}
		MessageBox.Show(ResourceStrings.GetString(1342876164), ResourceStrings.GetString(1342876185), MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
	}

	private void tmiWebsite_Click(object sender, EventArgs e)
	{
		try
		{
			// Any failure to start the link is ignored without a message.
			Process.Start(ResourceStrings.GetString(1342876109));
		}
		catch
		{
		}
	}

	private void tmiInfo_Click(object sender, EventArgs e)
	{
		// Builds the about text from SessionState values and resource strings, shows it in a modal
		// dialog, and disposes the dialog once it closes.
		string text = ResourceStrings.GetString(1342876076) + SessionState.ModelName;
		text += ResourceStrings.GetString(1342876505);
		text += ResourceStrings.GetString(1342876055) + SessionState.Developer;
		text += ResourceStrings.GetString(1342876505);
		text += ResourceStrings.GetString(1342876505);
		text += ResourceStrings.GetString(1342876026);
		text += ResourceStrings.GetString(1342876505);
		text += ResourceStrings.GetString(1342875969);
		text += ResourceStrings.GetString(1342876505);
		text += SessionState.Website;
		AboutDialog aboutDlg = new AboutDialog();
		aboutDlg.SetVersionDisplayMode(VersionDisplayMode.MajorMinorBuildRevision);
		aboutDlg.SetInfoText(text);
		aboutDlg.SetLinkUrl(ResourceStrings.GetString(1342876109));
		aboutDlg.ShowDialog(this);
		aboutDlg.Dispose();
	}

	/// <summary>
	/// Parses the send box with the selected format, then rewrites the box from the parsed bytes.
	/// Invalid tokens therefore show up as their 0 values, and the counter matches.
	/// </summary>
	private void btConvTxd_Click(object sender, EventArgs e)
	{
		Cursor.Current = Cursors.WaitCursor;
		btTxd = str2byte(tbxTxd.Text, cbFormatTxd.SelectedIndex);
		intTxd = byte2int(btTxd);
		tbxTxd.Clear();
		tbxTxd.Text = byte2str(btTxd, cbFormatTxd.SelectedIndex, eol: false);
		tbxTxd.SelectionStart = 0;
		tbxTxd.SelectionLength = 0;
		update_monitor();
		blTxd = false;
		Cursor.Current = Cursors.Default;
	}

	/// <summary>
	/// Same round trip for the receive box. strbldr is also replaced with the new text, so later
	/// monitoring and refresh start from it.
	/// </summary>
	private void btConvRxd_Click(object sender, EventArgs e)
	{
		Cursor.Current = Cursors.WaitCursor;
		btRxd = str2byte(tbxRxd.Text, cbFormatRxd.SelectedIndex);
		intRxd = byte2int(btRxd);
		tbxRxd.Clear();
		tbxRxd.Text = byte2str(btRxd, cbFormatRxd.SelectedIndex, eol: false);
		tbxRxd.SelectionStart = 0;
		tbxRxd.SelectionLength = 0;
		strbldr.Length = 0;
		strbldr.Append(tbxRxd.Text);
		update_monitor();
		blRxd = false;
		Cursor.Current = Cursors.Default;
	}

	/// <summary>
	/// Drops the send bytes and text and clears the port's output buffer.
	/// </summary>
	private void btClrTxd_Click(object sender, EventArgs e)
	{
		Cursor.Current = Cursors.WaitCursor;
		btTxd = null;
		intTxd = 0;
		tbxTxd.Clear();
		port.ClearOutputBuffer();
		update_monitor();
		Cursor.Current = Cursors.Default;
	}

	/// <summary>
	/// Drops the received bytes, the text and strbldr, and clears the port's input buffer.
	/// </summary>
	private void btClrRxd_Click(object sender, EventArgs e)
	{
		Cursor.Current = Cursors.WaitCursor;
		btRxd = null;
		intRxd = 0;
		tbxRxd.Clear();
		strbldr.Length = 0;
		port.ClearInputBuffer();
		update_monitor();
		Cursor.Current = Cursors.Default;
	}

	/// <summary>
	/// Queues btTxd plus the selected line ending for comm_monitor to write. Nothing happens when
	/// btTxd is empty.
	/// </summary>
	private void btSendTxd_Click(object sender, EventArgs e)
	{
		if (byte2int(btTxd) != 0)
		{
			byte[] data = btTxd;
			int count = byte2int(data);
			switch (cbEolTxd.SelectedIndex)
			{
			// Ending choices: 1 adds byte 13, 2 adds byte 10, and 3 adds 13 then 10. For example,
			// 3 bytes with choice 3 become 5 bytes.
			case 1:
				data = byte_resize(data, count + 1);
				data[count] = 13;
				break;
			case 2:
				data = byte_resize(data, count + 1);
				data[count] = 10;
				break;
			case 3:
				data = byte_resize(data, count + 2);
				data[count] = 13;
				data[count + 1] = 10;
				break;
			case 0:
				break;
			}
			if (btTxdBuffer == null)
			{
				btTxdBuffer = data;
				return;
			}
			// If the loop has not yet written earlier data, the new bytes are added after it. For
			// example, 5 bytes queued plus 4 new ones gives a 9-byte queue.
			int queued = byte2int(btTxdBuffer);
			btTxdBuffer = byte_resize(btTxdBuffer, queued + byte2int(data));
			data.CopyTo(btTxdBuffer, queued);
		}
	}

	/// <summary>
	/// Shows everything collected in strbldr, including text received while echo was off.
	/// </summary>
	private void btRefreshRxd_Click(object sender, EventArgs e)
	{
		tbxRxd.Text = strbldr.ToString();
	}

	/// <summary>
	/// Toggles echo, marks the state with bold text, and reloads the receive box from strbldr so it
	/// catches up on anything not echoed.
	/// </summary>
	private void cbMonitor_CheckedChanged(object sender, EventArgs e)
	{
		if (cbMonitor.Checked)
		{
			cbMonitor.Font = fntBold;
		}
		else
		{
			cbMonitor.Font = fntNormal;
		}
		blEcho = cbMonitor.Checked;
		tbxRxd.Text = strbldr.ToString();
		init_controls_action();
	}

	private void cbCodeEnable_CheckedChanged(object sender, EventArgs e)
	{
	}

	/// <summary>
	/// Checking opens the port whose number follows the first three characters of the selected
	/// item. Unchecking while running stops the loop and closes the port.
	/// </summary>
	private void cbRun_CheckedChanged(object sender, EventArgs e)
	{
		if (cbRun.Checked)
		{
			cbRun.Font = fntBold;
		}
		else
		{
			cbRun.Font = fntNormal;
		}
		if (cbRun.Checked)
		{
			// int.Parse throws if the rest of the item text is not a number.
			port.PortNumber(int.Parse(cbPort.Text.Substring(3)));
			bool blPortOK = port.Open();
			if (blPortOK)
			{
				// blRunning is set before init_controls_action so the settings lock, and checking
				// cbMonitor turns echo on through its handler.
				blRunning = true;
				init_controls_action();
				cbMonitor.Checked = true;
				port.ClearOutputBuffer();
				port.ClearInputBuffer();
				string mode = SessionState.ModelName;
				// Only these two model names start the polling loop. This call does not return
				// until the run is stopped, so the return below comes after the run ends.
				if (mode == ResourceStrings.GetString(1342876533) || mode == ResourceStrings.GetString(1342877205))
				{
					comm_monitor();
				}
				return;
			}
			// On a failed open, unchecking cbRun runs this handler again; blRunning is already
			// false, so that pass changes nothing else.
			blRunning = false;
			cbRun.Checked = false;
			cbCodeEnable.Checked = false;
		}
		else if (blRunning)
		{
			// Clearing blRunning first makes comm_monitor leave its loop on its next check after
			// this handler returns.
			blRunning = false;
			port.Close();
			init_controls_action();
			cbCodeEnable.Checked = false;
			cbMonitor.Checked = false;
		}
	}

	private void cbSignal1_CheckedChanged(object sender, EventArgs e)
	{
	}

	private void cbSignal2_CheckedChanged(object sender, EventArgs e)
	{
	}

	private void cbPort_SelectedIndexChanged(object sender, EventArgs e)
	{
		init_controls_action();
	}

	/// <summary>
	/// Enter fires before the selection changes, so when the flag is set the box is reparsed with
	/// the old format while it still applies.
	/// </summary>
	private void cbFormatTxd_Enter(object sender, EventArgs e)
	{
		if (blTxd)
		{
			Cursor.Current = Cursors.WaitCursor;
			btTxd = str2byte(tbxTxd.Text, cbFormatTxd.SelectedIndex);
			blTxd = false;
			Cursor.Current = Cursors.Default;
		}
	}

	/// <summary>
	/// Renders btTxd in the newly selected format. Only the display changes; the bytes stay the
	/// same.
	/// </summary>
	private void cbFormatTxd_SelectedIndexChanged(object sender, EventArgs e)
	{
		Cursor.Current = Cursors.WaitCursor;
		intTxdFmt = cbFormatTxd.SelectedIndex;
		tbxTxd.Clear();
		tbxTxd.Text = byte2str(btTxd, intTxdFmt, eol: false);
		Cursor.Current = Cursors.Default;
	}

	private void cbFormatRxd_Enter(object sender, EventArgs e)
	{
		if (blRxd)
		{
			Cursor.Current = Cursors.WaitCursor;
			btRxd = str2byte(tbxRxd.Text, cbFormatRxd.SelectedIndex);
			blRxd = false;
			Cursor.Current = Cursors.Default;
		}
	}

	/// <summary>
	/// Re-renders the received bytes and replaces strbldr so its text matches the new format. This
	/// is also where intRxdFmt for comm_monitor is set.
	/// </summary>
	private void cbFormatRxd_SelectedIndexChanged(object sender, EventArgs e)
	{
		Cursor.Current = Cursors.WaitCursor;
		intRxdFmt = cbFormatRxd.SelectedIndex;
		tbxRxd.Clear();
		tbxRxd.Text = byte2str(btRxd, intRxdFmt, eol: false);
		strbldr.Length = 0;
		strbldr.Append(tbxRxd.Text);
		Cursor.Current = Cursors.Default;
	}

	private void cbEolCode_SelectedIndexChanged(object sender, EventArgs e)
	{
	}

	private void tbxTxd_Enter(object sender, EventArgs e)
	{
		strTxd = tbxTxd.Text;
	}

	/// <summary>
	/// Reparses the send box only when its text changed since Enter, and updates the count.
	/// </summary>
	private void tbxTxd_Leave(object sender, EventArgs e)
	{
		if (strTxd != tbxTxd.Text)
		{
			btTxd = str2byte(tbxTxd.Text, cbFormatTxd.SelectedIndex);
			intTxd = byte2int(btTxd);
			update_monitor();
			blTxd = false;
		}
	}

	/// <summary>
	/// While running with echo on, focus is sent to cbMonitor so the box cannot be edited while
	/// data is being appended; strRxd keeps its earlier value.
	/// </summary>
	private void tbxRxd_Enter(object sender, EventArgs e)
	{
		if (blRunning && cbMonitor.Checked)
		{
			cbMonitor.Focus();
			return;
		}
		strRxd = tbxRxd.Text;
	}

	/// <summary>
	/// Reparses manual edits only when the box is not being fed by the monitor.
	/// </summary>
	private void tbxRxd_Leave(object sender, EventArgs e)
	{
		if (!blRunning || !cbMonitor.Checked)
		{
			if (strRxd != tbxRxd.Text)
			{
				btRxd = str2byte(tbxRxd.Text, cbFormatRxd.SelectedIndex);
				intRxd = byte2int(btRxd);
				update_monitor();
				blRxd = false;
			}
		}
	}

	/// <summary>
	/// Disposes the designer component container before the base form cleanup.
	/// </summary>
	protected override void Dispose(bool disposing)
	{
		if (disposing && components != null)
		{
			components.Dispose();
		}
		base.Dispose(disposing);
	}

	/// <summary>
	/// Creates, lays out and wires the controls. Most settings, code and send controls start
	/// disabled until init_controls_action enables them. All event handlers, including Load and
	/// FormClosing, are attached here.
	/// </summary>
	private void InitializeComponent()
	{
		System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ConverterForm));
		msMainMenu = new System.Windows.Forms.MenuStrip();
		miFile = new System.Windows.Forms.ToolStripMenuItem();
		tmiHWName = new System.Windows.Forms.ToolStripMenuItem();
		tmiHWFile = new System.Windows.Forms.ToolStripMenuItem();
		toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
		tmiHWConfig = new System.Windows.Forms.ToolStripMenuItem();
		tmiHWHelp = new System.Windows.Forms.ToolStripMenuItem();
		toolStripSeparator2 = new System.Windows.Forms.ToolStripSeparator();
		miExit = new System.Windows.Forms.ToolStripMenuItem();
		miHelp = new System.Windows.Forms.ToolStripMenuItem();
		miReadme = new System.Windows.Forms.ToolStripMenuItem();
		miWebsite = new System.Windows.Forms.ToolStripMenuItem();
		miInfo = new System.Windows.Forms.ToolStripMenuItem();
		lbSeparator1 = new System.Windows.Forms.Label();
		lbSeparator2 = new System.Windows.Forms.Label();
		lbTimeout = new System.Windows.Forms.Label();
		lbSettingTitle = new System.Windows.Forms.Label();
		btConvTxd = new System.Windows.Forms.Button();
		lbSignalTitle = new System.Windows.Forms.Label();
		lbRxdTitle = new System.Windows.Forms.Label();
		lbDataCode = new System.Windows.Forms.Label();
		cbCtrlCode = new System.Windows.Forms.ComboBox();
		cbDataCode = new System.Windows.Forms.ComboBox();
		lbEolCode = new System.Windows.Forms.Label();
		cbCodeEnable = new System.Windows.Forms.CheckBox();
		lbCodeTitle = new System.Windows.Forms.Label();
		lbCtrlCode = new System.Windows.Forms.Label();
		cbTimeout = new System.Windows.Forms.ComboBox();
		lbTxdFmt = new System.Windows.Forms.Label();
		lbRxdFmt = new System.Windows.Forms.Label();
		lbTxdNum = new System.Windows.Forms.Label();
		cbEolCode = new System.Windows.Forms.ComboBox();
		lbTxdCount = new System.Windows.Forms.Label();
		lbRxdCount = new System.Windows.Forms.Label();
		btConvRxd = new System.Windows.Forms.Button();
		btRefreshRxd = new System.Windows.Forms.Button();
		lbRxdNum = new System.Windows.Forms.Label();
		lbTarget = new System.Windows.Forms.Label();
		cbTarget = new System.Windows.Forms.ComboBox();
		cbMonitor = new System.Windows.Forms.CheckBox();
		lbEolTxd = new System.Windows.Forms.Label();
		cbRun = new System.Windows.Forms.CheckBox();
		lbFlow = new System.Windows.Forms.Label();
		cbParity = new System.Windows.Forms.ComboBox();
		cbStopBits = new System.Windows.Forms.ComboBox();
		cbSignal1 = new System.Windows.Forms.CheckBox();
		cbFlow = new System.Windows.Forms.ComboBox();
		lbSignal1 = new System.Windows.Forms.Label();
		lbSignal2 = new System.Windows.Forms.Label();
		lbStopBits = new System.Windows.Forms.Label();
		lbPort = new System.Windows.Forms.Label();
		pnCode = new System.Windows.Forms.Panel();
		cbPort = new System.Windows.Forms.ComboBox();
		lbBaud = new System.Windows.Forms.Label();
		cbDataBits = new System.Windows.Forms.ComboBox();
		pnData = new System.Windows.Forms.Panel();
		tbxRxd = new System.Windows.Forms.TextBox();
		btClrTxd = new System.Windows.Forms.Button();
		tbxTxd = new System.Windows.Forms.TextBox();
		cbFormatTxd = new System.Windows.Forms.ComboBox();
		btSendTxd = new System.Windows.Forms.Button();
		cbFormatRxd = new System.Windows.Forms.ComboBox();
		btClrRxd = new System.Windows.Forms.Button();
		lbTxdTitle = new System.Windows.Forms.Label();
		cbEolTxd = new System.Windows.Forms.ComboBox();
		lbDataBits = new System.Windows.Forms.Label();
		lbParity = new System.Windows.Forms.Label();
		cbBaud = new System.Windows.Forms.ComboBox();
		cbSignal2 = new System.Windows.Forms.CheckBox();
		pnSetting = new System.Windows.Forms.Panel();
		msMainMenu.SuspendLayout();
		pnCode.SuspendLayout();
		pnData.SuspendLayout();
		pnSetting.SuspendLayout();
		SuspendLayout();
		msMainMenu.Items.AddRange(new System.Windows.Forms.ToolStripItem[] { miFile, miHelp });
		msMainMenu.Location = new System.Drawing.Point(0, 0);
		msMainMenu.Name = ResourceStrings.GetString(1342875845);
		msMainMenu.Size = new System.Drawing.Size(754, 26);
		msMainMenu.TabIndex = 0;
		msMainMenu.Text = ResourceStrings.GetString(1342875845);
		miFile.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] { tmiHWName, tmiHWFile, toolStripSeparator1, tmiHWConfig, tmiHWHelp, toolStripSeparator2, miExit });
		miFile.Name = ResourceStrings.GetString(1342875828);
		miFile.Size = new System.Drawing.Size(85, 22);
		miFile.Text = ResourceStrings.GetString(1342875813);
		tmiHWName.Enabled = false;
		tmiHWName.Name = ResourceStrings.GetString(1342875790);
		tmiHWName.Size = new System.Drawing.Size(191, 22);
		tmiHWName.Text = ResourceStrings.GetString(1342875762);
		tmiHWName.Click += new System.EventHandler(tmiHWName_Click);
		tmiHWFile.Enabled = false;
		tmiHWFile.Name = ResourceStrings.GetString(1342875731);
		tmiHWFile.Size = new System.Drawing.Size(191, 22);
		tmiHWFile.Text = ResourceStrings.GetString(1342875719);
		tmiHWFile.Click += new System.EventHandler(tmiHWFile_Click);
		toolStripSeparator1.Name = ResourceStrings.GetString(1342875680);
		toolStripSeparator1.Size = new System.Drawing.Size(188, 6);
		tmiHWConfig.Enabled = false;
		tmiHWConfig.Name = ResourceStrings.GetString(1342875664);
		tmiHWConfig.Size = new System.Drawing.Size(191, 22);
		tmiHWConfig.Text = ResourceStrings.GetString(1342875652);
		tmiHWConfig.Click += new System.EventHandler(tmiHWConfig_Click);
		tmiHWHelp.Enabled = false;
		tmiHWHelp.Name = ResourceStrings.GetString(1342875621);
		tmiHWHelp.Size = new System.Drawing.Size(191, 22);
		tmiHWHelp.Text = ResourceStrings.GetString(1342875593);
		tmiHWHelp.Click += new System.EventHandler(tmiHWHelp_Click);
		toolStripSeparator2.Name = ResourceStrings.GetString(1342875562);
		toolStripSeparator2.Size = new System.Drawing.Size(188, 6);
		miExit.Name = ResourceStrings.GetString(1342875546);
		miExit.Size = new System.Drawing.Size(191, 22);
		miExit.Text = ResourceStrings.GetString(1342875535);
		miExit.Click += new System.EventHandler(tmiExit_Click);
		miHelp.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] { miReadme, miWebsite, miInfo });
		miHelp.Name = ResourceStrings.GetString(1342875516);
		miHelp.Size = new System.Drawing.Size(75, 22);
		miHelp.Text = ResourceStrings.GetString(1342875501);
		miReadme.Name = ResourceStrings.GetString(1342875472);
		miReadme.Size = new System.Drawing.Size(178, 22);
		miReadme.Text = ResourceStrings.GetString(1342875451);
		miReadme.Click += new System.EventHandler(tmiReadme_Click);
		miWebsite.Name = ResourceStrings.GetString(1342875434);
		miWebsite.Size = new System.Drawing.Size(178, 22);
		miWebsite.Text = ResourceStrings.GetString(1342875420);
		miWebsite.Click += new System.EventHandler(tmiWebsite_Click);
		miInfo.Name = ResourceStrings.GetString(1342875399);
		miInfo.Size = new System.Drawing.Size(178, 22);
		miInfo.Text = ResourceStrings.GetString(1342875371);
		miInfo.Click += new System.EventHandler(tmiInfo_Click);
		lbSeparator1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
		lbSeparator1.Location = new System.Drawing.Point(15, 50);
		lbSeparator1.Name = ResourceStrings.GetString(1342875350);
		lbSeparator1.Size = new System.Drawing.Size(142, 2);
		lbSeparator1.TabIndex = 1;
		lbSeparator1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
		lbSeparator2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
		lbSeparator2.Location = new System.Drawing.Point(15, 315);
		lbSeparator2.Name = ResourceStrings.GetString(1342875333);
		lbSeparator2.Size = new System.Drawing.Size(142, 2);
		lbSeparator2.TabIndex = 19;
		lbSeparator2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
		lbTimeout.Location = new System.Drawing.Point(15, 250);
		lbTimeout.Name = ResourceStrings.GetString(1342875316);
		lbTimeout.Size = new System.Drawing.Size(65, 20);
		lbTimeout.TabIndex = 15;
		lbTimeout.Text = ResourceStrings.GetString(1342875303);
		lbTimeout.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
		lbSettingTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
		lbSettingTitle.Location = new System.Drawing.Point(15, 65);
		lbSettingTitle.Name = ResourceStrings.GetString(1342875284);
		lbSettingTitle.Size = new System.Drawing.Size(142, 22);
		lbSettingTitle.TabIndex = 2;
		lbSettingTitle.Text = ResourceStrings.GetString(1342875256);
		lbSettingTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
		btConvTxd.FlatStyle = System.Windows.Forms.FlatStyle.System;
		btConvTxd.Location = new System.Drawing.Point(254, 46);
		btConvTxd.Name = ResourceStrings.GetString(1342875241);
		btConvTxd.Size = new System.Drawing.Size(60, 23);
		btConvTxd.TabIndex = 3;
		btConvTxd.Text = ResourceStrings.GetString(1342875229);
		btConvTxd.Click += new System.EventHandler(btConvTxd_Click);
		lbSignalTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
		lbSignalTitle.Location = new System.Drawing.Point(15, 330);
		lbSignalTitle.Name = ResourceStrings.GetString(1342875210);
		lbSignalTitle.Size = new System.Drawing.Size(142, 22);
		lbSignalTitle.TabIndex = 20;
		lbSignalTitle.Text = ResourceStrings.GetString(1342875198);
		lbSignalTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
		lbRxdTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
		lbRxdTitle.Location = new System.Drawing.Point(16, 298);
		lbRxdTitle.Name = ResourceStrings.GetString(1342875173);
		lbRxdTitle.Size = new System.Drawing.Size(365, 22);
		lbRxdTitle.TabIndex = 11;
		lbRxdTitle.Text = ResourceStrings.GetString(1342875145);
		lbRxdTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
		lbDataCode.Location = new System.Drawing.Point(15, 75);
		lbDataCode.Name = ResourceStrings.GetString(1342875128);
		lbDataCode.Size = new System.Drawing.Size(55, 20);
		lbDataCode.TabIndex = 3;
		lbDataCode.Text = ResourceStrings.GetString(1342875114);
		lbDataCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
		cbCtrlCode.BackColor = System.Drawing.SystemColors.Window;
		cbCtrlCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
		cbCtrlCode.Enabled = false;
		cbCtrlCode.Location = new System.Drawing.Point(72, 50);
		cbCtrlCode.Name = ResourceStrings.GetString(1342875109);
		cbCtrlCode.Size = new System.Drawing.Size(85, 20);
		cbCtrlCode.TabIndex = 2;
		cbDataCode.BackColor = System.Drawing.SystemColors.Window;
		cbDataCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
		cbDataCode.Enabled = false;
		cbDataCode.Location = new System.Drawing.Point(72, 75);
		cbDataCode.Name = ResourceStrings.GetString(1342875094);
		cbDataCode.Size = new System.Drawing.Size(85, 20);
		cbDataCode.TabIndex = 4;
		lbEolCode.Location = new System.Drawing.Point(15, 100);
		lbEolCode.Name = ResourceStrings.GetString(1342875079);
		lbEolCode.Size = new System.Drawing.Size(55, 20);
		lbEolCode.TabIndex = 5;
		lbEolCode.Text = ResourceStrings.GetString(1342875057);
		lbEolCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
		cbCodeEnable.Appearance = System.Windows.Forms.Appearance.Button;
		cbCodeEnable.Enabled = false;
		cbCodeEnable.FlatStyle = System.Windows.Forms.FlatStyle.System;
		cbCodeEnable.Location = new System.Drawing.Point(15, 132);
		cbCodeEnable.Name = ResourceStrings.GetString(1342875042);
		cbCodeEnable.Size = new System.Drawing.Size(142, 23);
		cbCodeEnable.TabIndex = 7;
		cbCodeEnable.Text = ResourceStrings.GetString(1342875028);
		cbCodeEnable.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
		cbCodeEnable.CheckedChanged += new System.EventHandler(cbCodeEnable_CheckedChanged);
		lbCodeTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
		lbCodeTitle.Location = new System.Drawing.Point(15, 16);
		lbCodeTitle.Name = ResourceStrings.GetString(1342875013);
		lbCodeTitle.Size = new System.Drawing.Size(142, 22);
		lbCodeTitle.TabIndex = 0;
		lbCodeTitle.Text = ResourceStrings.GetString(1342874985);
		lbCodeTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
		lbCtrlCode.Location = new System.Drawing.Point(15, 50);
		lbCtrlCode.Name = ResourceStrings.GetString(1342874960);
		lbCtrlCode.Size = new System.Drawing.Size(55, 20);
		lbCtrlCode.TabIndex = 1;
		lbCtrlCode.Text = ResourceStrings.GetString(1342874946);
		lbCtrlCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
		cbTimeout.BackColor = System.Drawing.SystemColors.Window;
		cbTimeout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
		cbTimeout.Enabled = false;
		cbTimeout.Location = new System.Drawing.Point(80, 250);
		cbTimeout.Name = ResourceStrings.GetString(1342874941);
		cbTimeout.Size = new System.Drawing.Size(77, 20);
		cbTimeout.TabIndex = 16;
		lbTxdFmt.Location = new System.Drawing.Point(16, 47);
		lbTxdFmt.Name = ResourceStrings.GetString(1342874914);
		lbTxdFmt.Size = new System.Drawing.Size(35, 20);
		lbTxdFmt.TabIndex = 1;
		lbTxdFmt.Text = ResourceStrings.GetString(1342874909);
		lbTxdFmt.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
		lbRxdFmt.Location = new System.Drawing.Point(16, 330);
		lbRxdFmt.Name = ResourceStrings.GetString(1342874888);
		lbRxdFmt.Size = new System.Drawing.Size(35, 20);
		lbRxdFmt.TabIndex = 12;
		lbRxdFmt.Text = ResourceStrings.GetString(1342874909);
		lbRxdFmt.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
		lbTxdNum.BackColor = System.Drawing.SystemColors.Window;
		lbTxdNum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
		lbTxdNum.Location = new System.Drawing.Point(301, 229);
		lbTxdNum.Name = ResourceStrings.GetString(1342874874);
		lbTxdNum.Size = new System.Drawing.Size(80, 18);
		lbTxdNum.TabIndex = 9;
		lbTxdNum.Text = ResourceStrings.GetString(1342876444);
		lbTxdNum.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
		cbEolCode.BackColor = System.Drawing.SystemColors.Window;
		cbEolCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
		cbEolCode.Enabled = false;
		cbEolCode.Location = new System.Drawing.Point(72, 100);
		cbEolCode.Name = ResourceStrings.GetString(1342874856);
		cbEolCode.Size = new System.Drawing.Size(85, 20);
		cbEolCode.TabIndex = 6;
		cbEolCode.SelectedIndexChanged += new System.EventHandler(cbEolCode_SelectedIndexChanged);
		lbTxdCount.Location = new System.Drawing.Point(223, 228);
		lbTxdCount.Name = ResourceStrings.GetString(1342874835);
		lbTxdCount.Size = new System.Drawing.Size(70, 20);
		lbTxdCount.TabIndex = 8;
		lbTxdCount.Text = ResourceStrings.GetString(1342874829);
		lbTxdCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
		lbRxdCount.Location = new System.Drawing.Point(223, 511);
		lbRxdCount.Name = ResourceStrings.GetString(1342874802);
		lbRxdCount.Size = new System.Drawing.Size(70, 20);
		lbRxdCount.TabIndex = 19;
		lbRxdCount.Text = ResourceStrings.GetString(1342874829);
		lbRxdCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
		btConvRxd.FlatStyle = System.Windows.Forms.FlatStyle.System;
		btConvRxd.Location = new System.Drawing.Point(254, 329);
		btConvRxd.Name = ResourceStrings.GetString(1342874796);
		btConvRxd.Size = new System.Drawing.Size(60, 23);
		btConvRxd.TabIndex = 14;
		btConvRxd.Text = ResourceStrings.GetString(1342875229);
		btConvRxd.Click += new System.EventHandler(btConvRxd_Click);
		btRefreshRxd.FlatStyle = System.Windows.Forms.FlatStyle.System;
		btRefreshRxd.Location = new System.Drawing.Point(122, 510);
		btRefreshRxd.Name = ResourceStrings.GetString(1342874768);
		btRefreshRxd.Size = new System.Drawing.Size(60, 23);
		btRefreshRxd.TabIndex = 18;
		btRefreshRxd.Text = ResourceStrings.GetString(1342874756);
		btRefreshRxd.Click += new System.EventHandler(btRefreshRxd_Click);
		lbRxdNum.BackColor = System.Drawing.SystemColors.Window;
		lbRxdNum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
		lbRxdNum.Location = new System.Drawing.Point(301, 512);
		lbRxdNum.Name = ResourceStrings.GetString(1342874737);
		lbRxdNum.Size = new System.Drawing.Size(80, 18);
		lbRxdNum.TabIndex = 20;
		lbRxdNum.Text = ResourceStrings.GetString(1342876444);
		lbRxdNum.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
		lbTarget.Location = new System.Drawing.Point(15, 283);
		lbTarget.Name = ResourceStrings.GetString(1342874727);
		lbTarget.Size = new System.Drawing.Size(65, 20);
		lbTarget.TabIndex = 17;
		lbTarget.Text = ResourceStrings.GetString(1342874706);
		lbTarget.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
		cbTarget.BackColor = System.Drawing.SystemColors.Window;
		cbTarget.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
		cbTarget.Enabled = false;
		cbTarget.Location = new System.Drawing.Point(80, 283);
		cbTarget.Name = ResourceStrings.GetString(1342874695);
		cbTarget.Size = new System.Drawing.Size(77, 20);
		cbTarget.TabIndex = 18;
		cbMonitor.Appearance = System.Windows.Forms.Appearance.Button;
		cbMonitor.FlatStyle = System.Windows.Forms.FlatStyle.System;
		cbMonitor.Location = new System.Drawing.Point(16, 510);
		cbMonitor.Name = ResourceStrings.GetString(1342874677);
		cbMonitor.Size = new System.Drawing.Size(100, 23);
		cbMonitor.TabIndex = 17;
		cbMonitor.Text = ResourceStrings.GetString(1342874654);
		cbMonitor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
		cbMonitor.CheckedChanged += new System.EventHandler(cbMonitor_CheckedChanged);
		lbEolTxd.Location = new System.Drawing.Point(16, 228);
		lbEolTxd.Name = ResourceStrings.GetString(1342874639);
		lbEolTxd.Size = new System.Drawing.Size(55, 20);
		lbEolTxd.TabIndex = 6;
		lbEolTxd.Text = ResourceStrings.GetString(1342874617);
		lbEolTxd.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
		cbRun.Appearance = System.Windows.Forms.Appearance.Button;
		cbRun.Enabled = false;
		cbRun.FlatStyle = System.Windows.Forms.FlatStyle.System;
		cbRun.Location = new System.Drawing.Point(15, 15);
		cbRun.Name = ResourceStrings.GetString(1342874602);
		cbRun.Size = new System.Drawing.Size(142, 23);
		cbRun.TabIndex = 0;
		cbRun.Text = ResourceStrings.GetString(1342874591);
		cbRun.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
		cbRun.CheckedChanged += new System.EventHandler(cbRun_CheckedChanged);
		lbFlow.Location = new System.Drawing.Point(15, 225);
		lbFlow.Name = ResourceStrings.GetString(1342874568);
		lbFlow.Size = new System.Drawing.Size(65, 20);
		lbFlow.TabIndex = 13;
		lbFlow.Text = ResourceStrings.GetString(1342874555);
		lbFlow.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
		cbParity.BackColor = System.Drawing.SystemColors.Window;
		cbParity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
		cbParity.Enabled = false;
		cbParity.Location = new System.Drawing.Point(80, 175);
		cbParity.Name = ResourceStrings.GetString(1342874538);
		cbParity.Size = new System.Drawing.Size(77, 20);
		cbParity.TabIndex = 10;
		cbStopBits.BackColor = System.Drawing.SystemColors.Window;
		cbStopBits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
		cbStopBits.Enabled = false;
		cbStopBits.Location = new System.Drawing.Point(80, 200);
		cbStopBits.Name = ResourceStrings.GetString(1342874520);
		cbStopBits.Size = new System.Drawing.Size(77, 20);
		cbStopBits.TabIndex = 12;
		cbSignal1.Appearance = System.Windows.Forms.Appearance.Button;
		cbSignal1.Enabled = false;
		cbSignal1.FlatStyle = System.Windows.Forms.FlatStyle.System;
		cbSignal1.Location = new System.Drawing.Point(15, 364);
		cbSignal1.Name = ResourceStrings.GetString(1342874508);
		cbSignal1.Size = new System.Drawing.Size(66, 23);
		cbSignal1.TabIndex = 21;
		cbSignal1.Text = ResourceStrings.GetString(1342874493);
		cbSignal1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
		cbSignal1.CheckedChanged += new System.EventHandler(cbSignal1_CheckedChanged);
		cbFlow.BackColor = System.Drawing.SystemColors.Window;
		cbFlow.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
		cbFlow.Enabled = false;
		cbFlow.Location = new System.Drawing.Point(80, 225);
		cbFlow.Name = ResourceStrings.GetString(1342874475);
		cbFlow.Size = new System.Drawing.Size(77, 20);
		cbFlow.TabIndex = 14;
		lbSignal1.BackColor = System.Drawing.SystemColors.Window;
		lbSignal1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
		lbSignal1.Location = new System.Drawing.Point(91, 365);
		lbSignal1.Name = ResourceStrings.GetString(1342874462);
		lbSignal1.Size = new System.Drawing.Size(66, 20);
		lbSignal1.TabIndex = 22;
		lbSignal1.Text = ResourceStrings.GetString(1342877390);
		lbSignal1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
		lbSignal2.BackColor = System.Drawing.SystemColors.Window;
		lbSignal2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
		lbSignal2.Location = new System.Drawing.Point(91, 395);
		lbSignal2.Name = ResourceStrings.GetString(1342874447);
		lbSignal2.Size = new System.Drawing.Size(66, 20);
		lbSignal2.TabIndex = 24;
		lbSignal2.Text = ResourceStrings.GetString(1342877390);
		lbSignal2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
		lbStopBits.Location = new System.Drawing.Point(15, 200);
		lbStopBits.Name = ResourceStrings.GetString(1342874424);
		lbStopBits.Size = new System.Drawing.Size(65, 20);
		lbStopBits.TabIndex = 11;
		lbStopBits.Text = ResourceStrings.GetString(1342874411);
		lbStopBits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
		lbPort.Location = new System.Drawing.Point(15, 100);
		lbPort.Name = ResourceStrings.GetString(1342877617);
		lbPort.Size = new System.Drawing.Size(65, 20);
		lbPort.TabIndex = 3;
		lbPort.Text = ResourceStrings.GetString(1342874398);
		lbPort.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
		pnCode.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left;
		pnCode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
		pnCode.Controls.Add(cbCodeEnable);
		pnCode.Controls.Add(lbCodeTitle);
		pnCode.Controls.Add(lbCtrlCode);
		pnCode.Controls.Add(lbDataCode);
		pnCode.Controls.Add(cbCtrlCode);
		pnCode.Controls.Add(cbDataCode);
		pnCode.Controls.Add(lbEolCode);
		pnCode.Controls.Add(cbEolCode);
		pnCode.Location = new System.Drawing.Point(578, 26);
		pnCode.Name = ResourceStrings.GetString(1342874377);
		pnCode.Size = new System.Drawing.Size(175, 550);
		pnCode.TabIndex = 3;
		cbPort.BackColor = System.Drawing.SystemColors.Window;
		cbPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
		cbPort.Location = new System.Drawing.Point(80, 100);
		cbPort.Name = ResourceStrings.GetString(1342874372);
		cbPort.Size = new System.Drawing.Size(77, 20);
		cbPort.TabIndex = 4;
		cbPort.SelectedIndexChanged += new System.EventHandler(cbPort_SelectedIndexChanged);
		lbBaud.Location = new System.Drawing.Point(15, 125);
		lbBaud.Name = ResourceStrings.GetString(1342877654);
		lbBaud.Size = new System.Drawing.Size(65, 20);
		lbBaud.TabIndex = 5;
		lbBaud.Text = ResourceStrings.GetString(1342874356);
		lbBaud.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
		cbDataBits.BackColor = System.Drawing.SystemColors.Window;
		cbDataBits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
		cbDataBits.Enabled = false;
		cbDataBits.Location = new System.Drawing.Point(80, 150);
		cbDataBits.Name = ResourceStrings.GetString(1342874341);
		cbDataBits.Size = new System.Drawing.Size(77, 20);
		cbDataBits.TabIndex = 8;
		pnData.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left;
		pnData.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
		pnData.Controls.Add(btRefreshRxd);
		pnData.Controls.Add(lbRxdNum);
		pnData.Controls.Add(cbMonitor);
		pnData.Controls.Add(tbxRxd);
		pnData.Controls.Add(btConvRxd);
		pnData.Controls.Add(btClrTxd);
		pnData.Controls.Add(tbxTxd);
		pnData.Controls.Add(btConvTxd);
		pnData.Controls.Add(cbFormatTxd);
		pnData.Controls.Add(btSendTxd);
		pnData.Controls.Add(cbFormatRxd);
		pnData.Controls.Add(btClrRxd);
		pnData.Controls.Add(lbRxdTitle);
		pnData.Controls.Add(lbTxdFmt);
		pnData.Controls.Add(lbRxdFmt);
		pnData.Controls.Add(lbTxdNum);
		pnData.Controls.Add(lbTxdTitle);
		pnData.Controls.Add(lbTxdCount);
		pnData.Controls.Add(lbRxdCount);
		pnData.Controls.Add(lbEolTxd);
		pnData.Controls.Add(cbEolTxd);
		pnData.Location = new System.Drawing.Point(178, 26);
		pnData.Name = ResourceStrings.GetString(1342874313);
		pnData.Size = new System.Drawing.Size(399, 550);
		pnData.TabIndex = 2;
		tbxRxd.BackColor = System.Drawing.SystemColors.Window;
		tbxRxd.Location = new System.Drawing.Point(16, 358);
		tbxRxd.MaxLength = int.MaxValue;
		tbxRxd.Multiline = true;
		tbxRxd.Name = ResourceStrings.GetString(1342874308);
		tbxRxd.ScrollBars = System.Windows.Forms.ScrollBars.Both;
		tbxRxd.Size = new System.Drawing.Size(365, 145);
		tbxRxd.TabIndex = 16;
		tbxRxd.WordWrap = false;
		tbxRxd.Enter += new System.EventHandler(tbxRxd_Enter);
		tbxRxd.Leave += new System.EventHandler(tbxRxd_Leave);
		btClrTxd.FlatStyle = System.Windows.Forms.FlatStyle.System;
		btClrTxd.Location = new System.Drawing.Point(321, 46);
		btClrTxd.Name = ResourceStrings.GetString(1342874292);
		btClrTxd.Size = new System.Drawing.Size(60, 23);
		btClrTxd.TabIndex = 4;
		btClrTxd.Text = ResourceStrings.GetString(1342874265);
		btClrTxd.Click += new System.EventHandler(btClrTxd_Click);
		tbxTxd.BackColor = System.Drawing.SystemColors.Window;
		tbxTxd.Location = new System.Drawing.Point(16, 75);
		tbxTxd.MaxLength = int.MaxValue;
		tbxTxd.Multiline = true;
		tbxTxd.Name = ResourceStrings.GetString(1342874260);
		tbxTxd.ScrollBars = System.Windows.Forms.ScrollBars.Both;
		tbxTxd.Size = new System.Drawing.Size(365, 145);
		tbxTxd.TabIndex = 5;
		tbxTxd.WordWrap = false;
		tbxTxd.Enter += new System.EventHandler(tbxTxd_Enter);
		tbxTxd.Leave += new System.EventHandler(tbxTxd_Leave);
		cbFormatTxd.BackColor = System.Drawing.SystemColors.Window;
		cbFormatTxd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
		cbFormatTxd.Location = new System.Drawing.Point(55, 47);
		cbFormatTxd.Name = ResourceStrings.GetString(1342874244);
		cbFormatTxd.Size = new System.Drawing.Size(150, 20);
		cbFormatTxd.TabIndex = 2;
		cbFormatTxd.SelectedIndexChanged += new System.EventHandler(cbFormatTxd_SelectedIndexChanged);
		cbFormatTxd.Enter += new System.EventHandler(cbFormatTxd_Enter);
		btSendTxd.Enabled = false;
		btSendTxd.FlatStyle = System.Windows.Forms.FlatStyle.System;
		btSendTxd.Location = new System.Drawing.Point(16, 260);
		btSendTxd.Name = ResourceStrings.GetString(1342874219);
		btSendTxd.Size = new System.Drawing.Size(365, 23);
		btSendTxd.TabIndex = 10;
		btSendTxd.Text = ResourceStrings.GetString(1342874201);
		btSendTxd.Click += new System.EventHandler(btSendTxd_Click);
		cbFormatRxd.BackColor = System.Drawing.SystemColors.Window;
		cbFormatRxd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
		cbFormatRxd.Location = new System.Drawing.Point(55, 330);
		cbFormatRxd.Name = ResourceStrings.GetString(1342874186);
		cbFormatRxd.Size = new System.Drawing.Size(150, 20);
		cbFormatRxd.TabIndex = 13;
		cbFormatRxd.SelectedIndexChanged += new System.EventHandler(cbFormatRxd_SelectedIndexChanged);
		cbFormatRxd.Enter += new System.EventHandler(cbFormatRxd_Enter);
		btClrRxd.FlatStyle = System.Windows.Forms.FlatStyle.System;
		btClrRxd.Location = new System.Drawing.Point(321, 329);
		btClrRxd.Name = ResourceStrings.GetString(1342874169);
		btClrRxd.Size = new System.Drawing.Size(60, 23);
		btClrRxd.TabIndex = 15;
		btClrRxd.Text = ResourceStrings.GetString(1342874265);
		btClrRxd.Click += new System.EventHandler(btClrRxd_Click);
		lbTxdTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
		lbTxdTitle.Location = new System.Drawing.Point(16, 15);
		lbTxdTitle.Name = ResourceStrings.GetString(1342874158);
		lbTxdTitle.Size = new System.Drawing.Size(365, 22);
		lbTxdTitle.TabIndex = 0;
		lbTxdTitle.Text = ResourceStrings.GetString(1342874130);
		lbTxdTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
		cbEolTxd.BackColor = System.Drawing.SystemColors.Window;
		cbEolTxd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
		cbEolTxd.Location = new System.Drawing.Point(75, 228);
		cbEolTxd.Name = ResourceStrings.GetString(1342874113);
		cbEolTxd.Size = new System.Drawing.Size(75, 20);
		cbEolTxd.TabIndex = 7;
		lbDataBits.Location = new System.Drawing.Point(15, 150);
		lbDataBits.Name = ResourceStrings.GetString(1342874100);
		lbDataBits.Size = new System.Drawing.Size(65, 20);
		lbDataBits.TabIndex = 7;
		lbDataBits.Text = ResourceStrings.GetString(1342874087);
		lbDataBits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
		lbParity.Location = new System.Drawing.Point(15, 175);
		lbParity.Name = ResourceStrings.GetString(1342874068);
		lbParity.Size = new System.Drawing.Size(65, 20);
		lbParity.TabIndex = 9;
		lbParity.Text = ResourceStrings.GetString(1342874055);
		lbParity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
		cbBaud.BackColor = System.Drawing.SystemColors.Window;
		cbBaud.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
		cbBaud.Enabled = false;
		cbBaud.Location = new System.Drawing.Point(80, 125);
		cbBaud.Name = ResourceStrings.GetString(1342874032);
		cbBaud.Size = new System.Drawing.Size(77, 20);
		cbBaud.TabIndex = 6;
		cbSignal2.Appearance = System.Windows.Forms.Appearance.Button;
		cbSignal2.Enabled = false;
		cbSignal2.FlatStyle = System.Windows.Forms.FlatStyle.System;
		cbSignal2.Location = new System.Drawing.Point(15, 394);
		cbSignal2.Name = ResourceStrings.GetString(1342874020);
		cbSignal2.Size = new System.Drawing.Size(66, 23);
		cbSignal2.TabIndex = 23;
		cbSignal2.Text = ResourceStrings.GetString(1342874005);
		cbSignal2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
		cbSignal2.CheckedChanged += new System.EventHandler(cbSignal2_CheckedChanged);
		pnSetting.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left;
		pnSetting.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
		pnSetting.Controls.Add(cbRun);
		pnSetting.Controls.Add(lbSeparator1);
		pnSetting.Controls.Add(lbFlow);
		pnSetting.Controls.Add(lbSeparator2);
		pnSetting.Controls.Add(cbParity);
		pnSetting.Controls.Add(lbTimeout);
		pnSetting.Controls.Add(cbDataBits);
		pnSetting.Controls.Add(cbStopBits);
		pnSetting.Controls.Add(cbSignal1);
		pnSetting.Controls.Add(cbSignal2);
		pnSetting.Controls.Add(cbFlow);
		pnSetting.Controls.Add(lbPort);
		pnSetting.Controls.Add(lbSignal1);
		pnSetting.Controls.Add(lbSettingTitle);
		pnSetting.Controls.Add(lbSignalTitle);
		pnSetting.Controls.Add(lbSignal2);
		pnSetting.Controls.Add(lbBaud);
		pnSetting.Controls.Add(lbDataBits);
		pnSetting.Controls.Add(cbPort);
		pnSetting.Controls.Add(lbParity);
		pnSetting.Controls.Add(cbBaud);
		pnSetting.Controls.Add(cbTimeout);
		pnSetting.Controls.Add(lbStopBits);
		pnSetting.Controls.Add(lbTarget);
		pnSetting.Controls.Add(cbTarget);
		pnSetting.Location = new System.Drawing.Point(2, 26);
		pnSetting.Name = ResourceStrings.GetString(1342873987);
		pnSetting.Size = new System.Drawing.Size(175, 550);
		pnSetting.TabIndex = 1;
		base.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
		base.ClientSize = new System.Drawing.Size(754, 578);
		base.Controls.Add(pnCode);
		base.Controls.Add(pnData);
		base.Controls.Add(pnSetting);
		base.Controls.Add(msMainMenu);
		base.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
		base.Icon = (System.Drawing.Icon)resources.GetObject(ResourceStrings.GetString(1342873982));
		base.MainMenuStrip = msMainMenu;
		base.MaximizeBox = false;
		base.Name = ResourceStrings.GetString(1342873965);
		base.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
		Text = ResourceStrings.GetString(1342873950);
		base.FormClosing += new System.Windows.Forms.FormClosingEventHandler(ConverterForm_FormClosing);
		base.Load += new System.EventHandler(ConverterForm_Load);
		msMainMenu.ResumeLayout(performLayout: false);
		msMainMenu.PerformLayout();
		pnCode.ResumeLayout(performLayout: false);
		pnData.ResumeLayout(performLayout: false);
		pnData.PerformLayout();
		pnSetting.ResumeLayout(performLayout: false);
		ResumeLayout(performLayout: false);
		PerformLayout();
	}
}

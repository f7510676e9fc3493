using System;
using System.Windows.Forms;

internal static class Program
{
	[STAThread]
	private static void Main()
	{
		// Modal: Mono's nested DoEvents in comm_monitor takes the quit that would end Application.Run.
		new ConverterForm().ShowDialog();
	}
}

using System;
using System.Collections;
using System.Reflection;
using System.Windows.Forms;

/// <summary>
/// Answers the modal forms that open while a test's call runs, from a timer on the UI thread.
/// </summary>
internal static class Dialogs
{
	public static void Answer(Action show, Action<Form> answer)
	{
		Timer timer = new Timer { Interval = 100 };
		timer.Tick += delegate
		{
			foreach (Form form in new ArrayList(Application.OpenForms))
			{
				if (form.Modal && form.Visible)
				{
					answer(form);
				}
			}
		};
		timer.Start();
		try
		{
			show();
		}
		finally
		{
			timer.Dispose();
		}
	}

	/// <summary>The text of a message box as Mono's MessageBox form holds it.</summary>
	public static string MessageText(Form box)
	{
		return (string)box.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(box);
	}
}

using System.Windows.Forms;

/// <summary>
/// The model the form fills its port settings and runs its monitor loop for, and the developer
/// and website lines that Help > Info shows.
/// </summary>
internal static class SessionState
{
	public static readonly string ModelName = ResourceStrings.GetString(1342877205);

	public static readonly string Developer = Application.CompanyName;

	public static readonly string Website = ResourceStrings.GetString(1342876109);
}

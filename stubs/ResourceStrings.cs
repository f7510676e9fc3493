// Stand-in for the obfuscated build's string store. The program keeps its own strings hidden
// behind these ids; none is decoded here: GetString returns the id's decimal text.
internal static class ResourceStrings
{
	public static string GetString(int id)
	{
		return id.ToString();
	}
}

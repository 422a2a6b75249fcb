using System;

/// <summary>
/// Orders list texts for sorting: by the current culture, ignoring case.
/// </summary>
public static class TextComparer
{
	public static int bri(string x, string y)
	{
		return string.Compare(x, y, StringComparison.CurrentCultureIgnoreCase);
	}
}

using System.Collections.Specialized;

// Settings steps of the descriptive slices that no file held (README, "005 steps in no file"),
// written from their callers; the ones joined to a declared member are in MainForm.Joins.cs.
public sealed partial class MainForm
{
	/// <summary>
	/// The value under key in key = "value" lines, read as GetSettingValue reads them (the shape
	/// SetSettingValue writes, MainForm.Installation:780); empty when no such line is there, so the option's
	/// default stays blank rather than the key.
	/// </summary>
	string ReadSetting(ref StringCollection lines, string key)
	{
		string value = GetSettingValue(ref lines, key);
		return value.Equals(key) ? string.Empty : value;
	}

	/// <summary>
	/// As ReadSetting, for the line MainForm.RunUpdate:681 writes with no closing quote: read as
	/// ReadKeyValueStatic reads key=value lines, without the quote test.
	/// </summary>
	static string ReadPathSetting(ref StringCollection lines, string key)
	{
		string value = ReadKeyValueStatic(ref lines, key);
		return value.Equals(key) ? string.Empty : value;
	}
}

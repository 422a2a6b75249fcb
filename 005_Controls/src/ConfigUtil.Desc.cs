using System.Collections.Specialized;

// ConfigUtil names the descriptive slices use that no other file declares.
public sealed partial class ConfigUtil
{
	// MainForm.MenuHandlers empties [section] before AddToSection refills it, as ExcludeSection blanks one.
	public static void ClearSection(ref StringCollection list, string section) { ExcludeSection(ref list, section); }
}

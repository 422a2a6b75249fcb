using System.Collections.Specialized;

// ConfigUtil's short-named list helpers (ConfigUtil.ApplyOptions and the short-named MainForm slices), joined
// to the helpers declared under descriptive names (see README, "How the 005 names were joined").
public sealed partial class ConfigUtil
{
	// hp(ref list, section) drops a section: MainForm.ConfigFiles:176 reads the section's lines with
	// GetSectionLines before hp "runs on the same section" and would lose them the other way round.
	public static void hp(ref StringCollection list, string section) { ExcludeSection(ref list, section); }
}

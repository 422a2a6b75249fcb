using System;
using System.IO;

// The last members the descriptive slices call under a name no slice declares.
public sealed partial class MainForm
{
	// MainForm.InstallPackage:692-802 pass (entry, mode) right after reading an inf section, as ConfigUtil.Cleanups
	// does with SetEntryMode.
	static void AddFileEntry(string entry, int mode) { SetEntryMode(entry, mode); }

	// MainForm.InstallPackage:748 and :806 follow the `if (HasComponent(ref s)) bja(ref t)` pattern of MainForm.UpdateQueue.
	static bool ShouldUpdateLabel(ref string text) { return HasComponent(ref text); }
	void ApplyLanguageString(ref string text) { bja(ref text); }

	// Tweaks are written as name, separator, value (MainForm.Session:190).
	static string FormatValue(string value) { return value; }

	// The platform's subfolder of the source, matched by name (inferred from its caller); the
	// platform name itself when there is none, which is what platformFolder starts as.
	static string FindPlatformSubfolder(DirectoryInfo source, string platform)
	{
		foreach (DirectoryInfo folder in source.GetDirectories())
			if (folder.Name.Equals(platform, StringComparison.OrdinalIgnoreCase))
				return folder.Name;
		return platform;
	}
}

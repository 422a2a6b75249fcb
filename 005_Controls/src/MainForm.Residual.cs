using System;
using System.Collections.Specialized;
using System.IO;
using System.Text;
using System.Text.RegularExpressions;
using System.Windows.Forms;

// The names left after the other joins (see README, "How the 005 names were joined"): joined to a
// declared member where a slice shows the same statement, else to a declared member of the same
// kind (said so below), else written from their callers.
public sealed partial class MainForm : Form
{
	// MainForm.Tools:262 takes a name's extension only when it holds MulticharString, as MainForm.ConfigFiles:249
	// does when it holds dot, before the same packed-name suffix.
	static char MulticharString => dot;
	// A progress reading is the number in front of langSeparator when it has one (MainForm.CompressAndBurn:136):
	// the decimal point.
	static char langSeparator => dot;
	// MainForm.CompressAndBurn joins two message texts with textSeparator and cuts a speed item's number off
	// its unit at the last one: the space, which also splits "name text" items.
	static char textSeparator => space;
	// MainForm.Catalog:1854 appends labelSeparator and a label to each keyboard node's text; MainForm.Wizard:638
	// cuts the same node text back at the last nameSeparator: one separator, the space that joins a
	// label to a name (MulticharChar, MainForm.Tools:743).
	char labelSeparator => space;
	static char nameSeparator => space;
	// MainForm.WindowHandlers:362 keeps only the lines of primaryEntries and secondaryEntries that hold
	// entrySeparator: their key=value lines.
	char entrySeparator => equalsSign;
	// Linked by kind only (their texts are hidden and no slice shows them): stopChar cuts a file
	// name before it and the name must still hold its dot, and comma is tested separately
	// (separatorChar, MainForm.Tools:597), so it is the remaining separator, equalsSign; timeSeparator
	// and addonSeparator (an add-on line is a file name, as AddAddons takes) are the dot.
	static char stopChar => equalsSign;
	static char timeSeparator => dot;
	static char addonSeparator => dot;

	// The version ConfigUtil's steps gate on: ConfigUtil.CleanupPasses's selectedMinorVersion plays the part of
	// ConfigUtil.Cleanups:409's currentVersion (the same gate around SetEntryMode).
	internal static Version selectedMinorVersion => currentVersion;
	// Linked by order only (the nine known versions are hidden): the two newest, the lower one for
	// the names that mark a lower bound, the higher one for the newer bound.
	internal static Version minorVersion78 => knownVersion8;
	internal static Version minorVersionForWin10 => knownVersion9;
	internal static Version requiredVersion => knownVersion8;
	// "Gated on newerVersion rather than minimumVersion" (MainForm.Catalog:1793): the newer of the two.
	Version newerVersion => knownVersion9;

	// The name filter of MainForm.EntriesAndDrivers:297 removes what a name may not hold; of the declared patterns
	// only pathPattern1..3 are unread, and they hold the directory separator. Linked by kind.
	Regex chkInvalidName => pathPattern1;

	// ConfigUtil.ApplyOptions:662 and ConfigUtil.Writer:788 end the same step with the same key (-1445268865) under
	// RemoveEntryFiles and AppendCommand. Both take a file name (a section taken from scriptLines, MainForm.Installation:408's
	// prefixes from aiu); RemoveEntryFiles (MainForm.Installation) removes that name from the seven folders under sourcePath.
	internal static void AppendCommand(string name) { RemoveEntryFiles(name); }

	/// <summary>
	/// The names of the files a cabinet holds (MainForm.UpdateQueue:375: ApplyUpdatePackage replaces those of
	/// ait inside it): every file entry of its header, read as GetCabinetFileName reads the first.
	/// A missing or invalid file gives an empty list.
	/// </summary>
	static StringCollection bwh(string path)
	{
		StringCollection names = new StringCollection();
		if (!File.Exists(path))
			return names;
		byte[] cab = File.ReadAllBytes(path);
		if (cab.Length < 36 || Encoding.ASCII.GetString(cab, 0, 4) != "MSCF")
			return names;
		int entry = (int)BitConverter.ToUInt32(cab, 16);
		for (int count = BitConverter.ToUInt16(cab, 28); count > 0 && entry + 16 < cab.Length; count--)
		{
			int end = entry + 16;
			while (end < cab.Length && cab[end] != 0)
				end++;
			names.Add(Encoding.Default.GetString(cab, entry + 16, end - entry - 16));
			entry = end + 1;
		}
		return names;
	}

	// MainForm.UpdateQueue:525 hands the installer, the package and the folder it unpacked to bja; by shape
	// (three strings, its result unused) the one such method nothing calls: RunToolWithTarget.
	void bja(string installer, string package, string folder) { RunToolWithTarget(installer, package, folder); }

	/// <summary>
	/// Takes the key's lines out of a settings list (WriteProfileFiles, MainForm.Installation:344-350, before
	/// biz adds the new line): "key=" and "key " lines, matched as SetSettingValue matches them.
	/// </summary>
	internal static void bjd(string key, ref StringCollection lines)
	{
		for (int i = lines.Count - 1; i >= 0; i--)
			if (lines[i].StartsWith(key + equalsSign, ignoreCase) || lines[i].StartsWith(key + space, ignoreCase))
				lines.RemoveAt(i);
	}

	/// <summary>
	/// Takes out of the file at path every line that starts with an entry of the list, as
	/// ProcessConfigFiles (MainForm.ConfigFiles) does with aiu for its list file (MainForm.RunUpdate:876-880 passes
	/// aii, then aiu, with the full path of the extracted file).
	/// </summary>
	static void byd(ref StringCollection entries, string path)
	{
		StringCollection lines = new StringCollection();
		ProcessList(path, ref lines);
		for (int i = 0; i < lines.Count; i++)
			foreach (string entry in entries)
				if (lines[i].StartsWith(entry, ignoreCase))
				{
					lines[i] = string.Empty;
					break;
				}
		WriteFileFromStringCollection(path, ref lines);
	}

	// MainForm.UpdateQueue:35 asks again (aop in the text) until bwn() holds, then starts helperProcess from aop and
	// that file: whether it is there.
	bool bwn() { return File.Exists(aop + StringLookup.btg(-1445425954)); }

	// The copy of MainForm.ConfigFiles:778-781: agu is set when the user confirms (OnActionButtonClick), aol is
	// the folder the working folder is copied to; nothing else names them.
	bool agu;
	string aol = string.Empty;
	// MainForm.SourceLoad's language loader: arf maps a language name to its file. The one declared table
	// that no slice reads, lookupTable (MainForm.cs:529). anp is the built-in language's name (no
	// file is read for it), anc the name the loaded file gives.
	System.Collections.Hashtable arf => lookupTable;
	string anp = string.Empty, anc = string.Empty;

	// Read by ConfigUtil. workFolder: ConfigUtil.Writer deletes its subfolders with DeleteDirectoryForce as
	// ConfigUtil.cs and .CleanupPasses do under TargetPath and nLite_WorkingFilesPath, and lists the source's
	// packed files in it: the working copy of the source, sourcePath. Linked by kind (no key
	// is shared).
	internal static string workFolder => sourcePath;
	// SourceBuild is the loaded source's build, as targetBuild that the other slices gate on;
	// the two thresholds are linked by order only (the known versions are hidden): the legacy one
	// below the other, as the two lowest the short slices test (apc, apd).
	internal static Version SourceBuild => targetBuild;
	internal static Version LegacyBuildThreshold => knownVersion1;
	internal static Version BuildThreshold => knownVersion2;
	// Set or filled by ConfigUtil only (ConfigUtil.Writer:51, .Cleanups:467, .Filters:36); nothing reads them back.
	internal static bool freeMode, userTracesCleared;
	internal static StringCollection messages = new StringCollection();
	// ItemPickerForm searches the file lists with it: the one declared comparison (as ignoreCase, SC).
	internal static StringComparison Culture => ignoreCase;

	/// <summary>
	/// Adds the line to that section of each of the three profile files that exist: MainForm.RunUpdate:303-321
	/// does so, entry by entry, with the same section (-1445398060) and the same three files as
	/// WriteProfileFiles (MainForm.Installation).
	/// </summary>
	static void bje(string line, string section)
	{
		foreach (string fileName in new string[] { StringLookup.btg(-1445320164), StringLookup.btg(-1445320178), StringLookup.btg(-1445320065) })
		{
			if (!HasMatchingFile(fileName))
				continue;
			StringCollection lines = new StringCollection();
			biz(fileName, ref lines);
			biz(line, ref lines, section);
			SaveList(fileName, ref lines);
		}
	}
}

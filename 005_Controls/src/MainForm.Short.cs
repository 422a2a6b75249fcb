using System;
using System.Collections;
using System.Diagnostics;
using System.Drawing;
using System.Text.RegularExpressions;
using System.Windows.Forms;

// The short names of MainForm.Installation/.ConfigFiles/.UpdateQueue/.AnswerFile/.RunUpdate/.SourceLoad and ConfigUtil.ApplyOptions, and the descriptive names that
// stand for the same members, joined to what MainForm declares (see README, "How the 005 names were
// joined"); the few that no slice declares under any name are written here from their callers.
public sealed partial class MainForm : Form
{
	// The version of the loaded source: MainForm.RunUpdate:890 packs the folder key -1445424115 under the
	// source when targetBuild >= apd, where MainForm.ListHandlers:635 allows it when targetBuild >= buildLevel2.
	// MainForm.InstallPackage splits sources into below / between / above versionBoundary1 and 2 (knownVersion1
	// and 7) by sourceVersion, as MainForm.UpdateQueue:666 splits them by targetBuild against apc and api, the same two.
	Version sourceVersion => targetBuild;
	// The nine short names apc..apk, declared in a row before the property bags, are the nine knownVersions, in order.
	static Version apc => knownVersion1;
	static Version apd => knownVersion2;
	static Version apf => knownVersion4;
	static Version api => knownVersion7;
	// buildLevel2 = apd (the gate above); the other build levels follow the same order.
	static Version buildLevel1 => knownVersion1;
	static Version buildLevel2 => knownVersion2;
	static Version buildLevel3 => knownVersion3;
	static Version buildLevel4 => knownVersion4;
	static Version buildLevel5 => knownVersion5;
	static Version buildLevel6 => knownVersion6;
	// MainForm.InstallPackage splits sources into below / between / above versionBoundary1 and 2 as MainForm.UpdateQueue:666
	// does with apc and api; its one equality test (versionBoundary4) is MainForm.ConfigFiles:167's targetBuild == apf.
	static Version versionBoundary1 => knownVersion1;
	static Version versionBoundary2 => knownVersion7;
	static Version versionBoundary3 => knownVersion3;
	static Version versionBoundary4 => knownVersion4;
	// The two known versions no other name takes, in order (minimum below maximum).
	Version minimumVersion => knownVersion8;
	Version maximumVersion => knownVersion9;
	internal static bool isVista => IsVista;

	// Fonts: amr, ams follow boldFont, regularFont; a step label turns amr when its step starts
	// (MainForm.RunUpdate:56) and ams when done. MainForm.Wizard:302 sets largeFont in the same statements as
	// MainForm.RunUpdate:56 sets amr. statusFont draws the owner-drawn list's status text: smallFont.
	Font amr => boldFont;
	Font ams => regularFont;
	Font largeFont => boldFont;
	Font statusFont => smallFont;

	// The three declared patterns no slice reads, in the order MainForm.WindowHandlers first uses its validators.
	Regex labelRegex => pattern1;
	Regex nameRegex => pattern2;
	Regex numberRegex => pattern3;

	// The "text|path" snapshot of the list the worker walks (MainForm.UpdateQueue splits afk's lines in two).
	static string[] afk => itemSnapshot;
	// A copy of a list taken before it is rebuilt (MainForm.Installation:758, MainForm.RunUpdate:571).
	static string[] amk;
	// MainForm.Wizard's process is the burn page's tool process (MainForm.CompressAndBurn).
	Process p => toolProcess;

	// The component tree's nodes by their text (the string-table slot AddComponent was given).
	static Hashtable componentNodes = new Hashtable();

	/// <summary>
	/// Whether the component with this text is ticked in the component tree. ConfigUtil and the
	/// short-named slices gate steps on it by the component's string-table slot.
	/// </summary>
	internal static bool IsOptionSet(ref string text)
	{
		TreeNode node = (TreeNode)componentNodes[text];
		Gui.TriStateTreeView tree = node == null ? null : node.TreeView as Gui.TriStateTreeView;
		return tree != null && tree.GetCheckState(node) == NodeKind.NodeCheckState.Checked;
	}
	internal static bool IsOptionEnabled(ref string text) { return IsOptionSet(ref text); }
	internal static bool IsChecked(ref string text) { return IsOptionSet(ref text); }
	internal static bool IsIncluded(ref string text) { return IsOptionSet(ref text); }

	/// <summary>
	/// Whether the source offers the component with this text: AddComponent puts a component in the
	/// tree only where the source holds it.
	/// </summary>
	internal static bool HasComponent(ref string text) { return componentNodes.ContainsKey(text); }

	// The mode each entry was last given.
	static Hashtable entryModes = new Hashtable();

	/// <summary>
	/// Puts the entry once into aip, the entry list that MainForm.ConfigFiles loads and MainForm.RunUpdate saves
	/// (MainForm.Installation:802 tests aip.Contains(apa) before adding apa, as MainForm.RunUpdate:844 does), and
	/// gives it the mode (1, 2 or 5; CatalogNode.bqy) it is added with; a later call for the same
	/// entry changes its mode.
	/// </summary>
	internal static void SetEntryMode(string entry, int mode)
	{
		if (!aip.Contains(entry))
			aip.Add(entry);
		entryModes[entry] = mode;
	}

	/// <summary>
	/// The status line of the process page (lMessage), set from any thread: slot textTable[867]/elems[867]
	/// around the same tool run (MainForm.UpdateQueue:119, MainForm.CompressAndBurn:523).
	/// </summary>
	void SetStatusText(string text)
	{
		if (lMessage.InvokeRequired)
			lMessage.Invoke(new SetLabelTextHandler(SetLabelText), lMessage, text);
		else
			lMessage.Text = text;
	}

	// MainForm.Wizard and MainForm.Options ask the same two questions of a component slot: ticked
	// (IsFeatureEnabled, CheckOption) and offered (IsFeatureAvailable, HasOption); MainForm.Wizard:591
	// shows the "unavailable" hint when a slot is offered but not enabled.
	static bool IsFeatureEnabled(ref string text) { return IsOptionSet(ref text); }
	static bool CheckOption(ref string text) { return IsOptionSet(ref text); }
	static bool IsFeatureAvailable(ref string text) { return HasComponent(ref text); }
	static bool HasOption(ref string text) { return HasComponent(ref text); }
	/// <summary>
	/// Adds a line to ajq, the list MainForm.RunUpdate writes under its own header (MainForm.Installation:791
	/// passes the same closing key -1445235417 and true as ConfigUtil.Writer's AppendQuoted). With once
	/// set the line is added only when ajq lacks it; callers that pass false remove the older line
	/// themselves first (MainForm.AnswerFile:830, 884).
	/// </summary>
	internal static void AppendSetting(string line, bool once)
	{
		if (!once || !ajq.Contains(line))
			ajq.Add(line);
	}

	// The short-named slices' own data members that no other name provides, with the type their
	// use implies: set in these slices (aqw, anj, ank, aqt, aqc, aha, ahk, ahx, ahy, agi, agj, agr,
	// agv, aqx, afv, aqv, ait) or only read there (the rest).
	static EntryListViewItem aqw;
	static FileEntry aqc;
	static string anj = string.Empty, ank = string.Empty, aqt = string.Empty, anb = string.Empty,
		anq = string.Empty, aop = string.Empty, aos = string.Empty, aou = string.Empty,
		apa = string.Empty, aqu = string.Empty;
	static bool aha, ahk, ahx, ahy, agi, agj, agr, agv, aqx, ahg, aht, agz, ahz, aho, ahm, ahc, apn, ahs,
		ahn, ahl, ahh, ahf, ahe, ahd, ahb, agy, agx, agw, agt, agq;
	static int afv, aqv, afz;
	static double aga, agb, apv, apw;
	static string[] aeq = new string[0];
	static System.Collections.Specialized.StringCollection ait = new System.Collections.Specialized.StringCollection(),
		aix = new System.Collections.Specialized.StringCollection(), ais = new System.Collections.Specialized.StringCollection(),
		aje = new System.Collections.Specialized.StringCollection(), ajd = new System.Collections.Specialized.StringCollection(),
		aja = new System.Collections.Specialized.StringCollection(), ajn = new System.Collections.Specialized.StringCollection(),
		ala = new System.Collections.Specialized.StringCollection(), alb = new System.Collections.Specialized.StringCollection();
	// Separators joined by statement shape. ConfigUtil.ApplyOptions:503-519 cuts an entry at equalsSign,
	// then at comma, each with Substring(0, IndexOf(X) - 1).Trim(); ConfigUtil.Rules:396-401 does
	// the same with altmarker then secmarker, ConfigUtil.Filters:22-29 with modifier then divider,
	// ConfigUtil.Cleanups:86-91 with valueSeparator (= equalsSign) then alternateSeparator, and MainForm.Options:182
	// keeps the name before startDelimiter the same way and reads comma fields after endDelimiter.
	internal static char altmarker => equalsSign;
	internal static char secmarker => comma;
	internal static char modifier => equalsSign;
	internal static char divider => comma;
	internal static char alternateSeparator => comma;
	static char startDelimiter => equalsSign;
	static char endDelimiter => comma;
	// MainForm.Profile:643 takes the last field after LastIndexOf(fieldSeparator) as MainForm.cs:163 does
	// with comma ("rather than valueSeparator", MainForm.Profile:438).
	static char fieldSeparator => comma;
	// ConfigUtil.cs:207 cuts a file name at its first extension separator (extensionSeparator, by case).
	internal static char ExtensionSeparator => dot;
	// MainForm.Tools:743 joins a label text and a name with MulticharChar as MainForm.RunUpdate:908 does with space.
	static char MulticharChar => space;
	// MainForm.RunUpdate:972's Invoke target; its own-thread branch calls aur.c(value), the wizard's GoToPage.
	void bja(int page) { wizard.GoToPage(page); }
	// CopyFileWithFallback (MainForm.ConfigFiles) hands a packed file and sourcePath to bja where it needs the file
	// unpacked into sourcePath: ExtractCab(cabFile, folder).
	static void bja(string cabFile, string folder) { ExtractCab(cabFile, folder); }
	// MainForm.UpdateQueue:172 reads the unpacked file into a list with the read-lines helper's shape.
	static void bja(string filename, ref System.Collections.Specialized.StringCollection list, bool lowerCase, bool trimLines) { ProcessList(filename, ref list, lowerCase, trimLines); }
	// biz(ref list) is RemoveBlankLines (MainForm.ConfigFiles:913); bja(ref list), the next short name, is the
	// next method declared there, RemoveDuplicateSections (MainForm.ConfigFiles:935).
	static void bja(ref System.Collections.Specialized.StringCollection lines) { RemoveDuplicateSections(ref lines); }
}

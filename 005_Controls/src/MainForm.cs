/*
 * Builds the main window and restores saved choices, and turns version text into comparable
 * Version values. The constructor sets up the controls, default lists, the data folder and the
 * menu look. It then reads one section of the settings file to set combos, check boxes and recent
 * source paths, so saved values override the defaults set just before. GetFileVersion cleans two
 * version strings with NormalizeVersionText and returns the larger. The fields hold state shared
 * by the other parts of this partial class. Static fields initialize in the order written, so each
 * path built from another path comes after it.
 */
using System;
using System.Collections;
using System.Collections.Specialized;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Security.Principal;
using System.Text.RegularExpressions;
using System.Windows.Forms;

public sealed partial class MainForm : System.Windows.Forms.Form
{
	/// <summary>
	/// Sets up the form in a fixed order: designer controls, painting styles, defaults, menus,
	/// icons and tabs, then saved settings. Controls must exist before anything here touches them,
	/// and defaults must be set before the settings file is read so saved values can replace them.
	/// </summary>
	public MainForm()
	{
		#region constructor
		// Creates every designer control, so it has to run before any line below that uses one.
		InitializeComponent();

		// Together with AllPaintingInWmPaint this draws into an off-screen buffer and skips the
		// separate background erase, which reduces flicker on repaint.
		this.SetStyle(ControlStyles.OptimizedDoubleBuffer, true);
		this.SetStyle(ControlStyles.AllPaintingInWmPaint, true);

		ShowStatusForState();

		// textTable slot 30 is passed by ref in three positions and noArguments by ref as well.
		// The TreeItemNode constructor therefore gets references to that array element and to the
		// static field, not copies of their values.
		currentNode = new TreeItemNode(ref textTable[30], ref textTable[30], 0d, ref noArguments, false, ref textTable[30], null);

		// primaryDefaults is static and nothing here clears it, so each constructed MainForm
		// appends this entry once more.
		primaryDefaults.Add(StringLookup.Get(-1445246356));

		// Same for secondaryDefaults: three more looked-up entries per constructed form.
		secondaryDefaults.Add(StringLookup.Get(-1445285530));
		secondaryDefaults.Add(StringLookup.Get(-1445246369));
		secondaryDefaults.Add(StringLookup.Get(-1445246385));

		// A failed CreateDirectory only shows the exception message; the constructor carries on
		// even when the folder does not exist.
		if (!System.IO.Directory.Exists(dataFolder))
		{
			try
			{
				// CreateDirectory also creates any missing parent folders along the path.
				System.IO.Directory.CreateDirectory(dataFolder);
			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.Message);
			}
		}

		// Sorts the items by their text in the current Sorting order before the column comparer is
		// installed.
		resultList.Sort();
		// Setting ListViewItemSorter makes the ListView sort again, now with ListViewItemComparer
		// on column 1 and the same Sorting order.
		resultList.ListViewItemSorter = new ListViewItemComparer(1, resultList.Sorting);

		// Adds four items to the button's drop-down. The lines below remove the image and check
		// margins from five drop-downs, including two that are not in this list, so their items
		// sit flush left.
		integrateButton.Menu.Items.AddRange(new ToolStripItem[] { mnuIOS, mnuDrivers, mnuPE, mnuInstallwimMod });
		((ToolStripDropDownMenu)mnuDrivers.DropDown).ShowImageMargin = false;
		((ToolStripDropDownMenu)mnuDrivers.DropDown).ShowCheckMargin = false;
		((ToolStripDropDownMenu)mnuAddons.DropDown).ShowImageMargin = false;
		((ToolStripDropDownMenu)mnuAddons.DropDown).ShowCheckMargin = false;
		((ToolStripDropDownMenu)mnuTweaks.DropDown).ShowImageMargin = false;
		((ToolStripDropDownMenu)mnuTweaks.DropDown).ShowCheckMargin = false;
		((ToolStripDropDownMenu)mnuPE.DropDown).ShowImageMargin = false;
		((ToolStripDropDownMenu)mnuPE.DropDown).ShowCheckMargin = false;
		((ToolStripDropDownMenu)mnuInstallwimMod.DropDown).ShowImageMargin = false;
		((ToolStripDropDownMenu)mnuInstallwimMod.DropDown).ShowCheckMargin = false;

		// Loads four images by looked-up names, resolved against this form's type through
		// MemberLookup.GetImage.
		firstIcon = MemberLookup.GetImage(this.GetType(), StringLookup.Get(-1445246278));
		secondIcon = MemberLookup.GetImage(this.GetType(), StringLookup.Get(-1445246315));
		thirdIcon = MemberLookup.GetImage(this.GetType(), StringLookup.Get(-1445246336));
		fourthIcon = MemberLookup.GetImage(this.GetType(), StringLookup.Get(-1445246221));

		// Removing a TabPage does not dispose it. The tpApplications field still refers to the
		// page, so it can be added back later.
		mainTabs.TabPages.Remove(tpApplications);

		// Runs before the settings are read, so nothing it does can depend on values restored
		// below.
		LoadBackupList();

		// Sets the fallback selection first. A saved value replaces it only if the combo already
		// contains that value.
		selectionCombo.SelectedItem = defaultSelection;
		// When there is no settings file, SaveSettings is called instead of reading one, and every
		// control keeps its default.
		if (File.Exists(settingsFile))
		{
			StringCollection r = new StringCollection();
			// ReadFileLines fills r from the file. GetSectionLines then returns only the lines of
			// one looked-up section, and those are all this loop sees.
			ReadFileLines(settingsFile, ref r, false, false);
			foreach (string s in GetSectionLines(ref r, StringLookup.Get(-1445246226)))
			{
				// Keys are matched by prefix with OrdinalIgnoreCase. Because the tests form an
				// else-if chain, the first matching prefix wins. Each value is the trimmed text
				// after the first '='. Example: for "key=value", IndexOf gives 3 and Substring(4)
				// gives "value". A line with no '=' gives IndexOf -1, so Substring(0) returns the
				// whole line.
				if (s.StartsWith(StringLookup.Get(-1445246244), ignoreCase))
				{
					// Only a value already present in the combo items is selected; any other value
					// leaves the default from above.
					if (selectionCombo.Items.Contains(s.Substring(s.IndexOf(equalsSign) + 1).Trim()))
						selectionCombo.SelectedItem = s.Substring(s.IndexOf(equalsSign) + 1).Trim();
				}
				else if (s.StartsWith(StringLookup.Get(-1445246269), ignoreCase))
					firstOptionCheck.Checked = true;
				else if (s.StartsWith(StringLookup.Get(-1445246158), ignoreCase))
					logLevelCombo.SelectedIndex = detailLevelCombo.SelectedIndex = System.Convert.ToInt32(s.Substring(s.IndexOf(equalsSign) + 1).Trim());
				else if (s.StartsWith(StringLookup.Get(-1445246174), ignoreCase))
					secondOptionCheck.Checked = true;
				else if (s.StartsWith(StringLookup.Get(-1445246190), ignoreCase))
					thirdOptionEnabled = true;
				else if (s.StartsWith(StringLookup.Get(-1445246196), ignoreCase))
				{
					// Empty values are skipped and do not count toward the limit of recent paths.
					string d = s.Substring(s.IndexOf(equalsSign) + 1).Trim();
					if (d.Length > 0)
					{
						// The first non-empty path fills the combo text, and every path is added
						// to its item list.
						if (sourcePathCombo.Text.Length == 0)
							sourcePathCombo.Text = d;
						sourcePathCombo.Items.Add(d);
						recentSourcePaths.Add(d);
						// break leaves the whole foreach over the section, not just this branch.
						// After the fifth path (Count 5 > 4) no further lines are read, including
						// other keys that come after it.
						if (recentSourcePaths.Count > 4)
							break;
					}
				}
			}
		}
		else
			SaveSettings();

		// Checks only detailLevelCombo. When no level was restored it still has no selection, so
		// both combos get index 2.
		if (detailLevelCombo.SelectedItem == null)
			logLevelCombo.SelectedIndex = detailLevelCombo.SelectedIndex = 2;
		#endregion
	}

	/// <summary>
	/// Rewrites ve in place into a string with exactly four dot-separated parts, ready for new
	/// Version(...). The steps run in order: fall back when empty, replace fragments, pad the ends,
	/// cut at markers, the last comma and the first space, strip a leading prefix, then fix the
	/// part count. A null ve throws at the first Length check.
	/// </summary>
	private void NormalizeVersionText(ref string ve)
	{
		// Empty text takes defaultVersion and still goes through every step below.
		if (ve.Length == 0)
			ve = defaultVersion;

		// sanitize the text
		while (ve.IndexOf(StringLookup.Get(-1445243275)) > -1)
			ve = ve.Replace(StringLookup.Get(-1445243275), StringLookup.Get(-1445243266));
		// Each while loop calls Replace again until IndexOf finds no match, so occurrences formed
		// by an earlier replacement are replaced too.
		while (ve.IndexOf(StringLookup.Get(-1445243290)) > -1)
			ve = ve.Replace(StringLookup.Get(-1445243290), StringLookup.Get(-1445243266));
		while (ve.IndexOf(StringLookup.Get(-1445243281)) > -1)
			ve = ve.Replace(StringLookup.Get(-1445243281), StringLookup.Get(-1445243312));

		// When the text starts or ends with one looked-up fragment, another looked-up text is
		// added on that side.
		if (ve.StartsWith(StringLookup.Get(-1445243266)))
			ve = StringLookup.Get(-1445239099) + ve;
		if (ve.EndsWith(StringLookup.Get(-1445243266)))
			ve = ve + StringLookup.Get(-1445239099);
		// Keeps only the trimmed text before the first occurrence of a looked-up marker.
		if (ve.IndexOf(StringLookup.Get(-1445243302)) > -1)
			ve = ve.Substring(0, ve.IndexOf(StringLookup.Get(-1445243302))).Trim();

		// Keeps what follows the last comma. For example, "Name, 2.0.1" becomes "2.0.1".
		if (ve.IndexOf(comma) > -1)
			ve = ve.Substring(ve.LastIndexOf(comma) + 1).Trim();

		// cut of the app name and other stuff after the first space
		if (ve.IndexOf(space) > -1)
			ve = ve.Substring(0, ve.IndexOf(space)).Trim();

		// Substring(2) always drops two characters, so this step assumes the looked-up prefix is
		// two characters long.
		if (ve.StartsWith(StringLookup.Get(-1445243326)))
			ve = ve.Substring(2);

		// Text without a dot is replaced by defaultVersion and checked again. Text with a dot gets
		// a looked-up suffix on each pass until Split('.') yields at least four parts.
		while (ve.Split('.').Length < 4)
		{
			if (ve.IndexOf(dot) > -1)
				ve = ve + StringLookup.Get(-1445243317);
			else
				ve = defaultVersion;
		}

		while (ve.Split('.').Length > 4)
			ve = ve.Substring(0, ve.LastIndexOf(dot));
	}

	/// <summary>
	/// Returns the larger of two versions for file db: the FileVersion from its version resource,
	/// and a value read by FileList.ReadFileInfoValue. Both are normalized first. When the file
	/// version cannot be read or parsed, the result is defaultVersion. When only the second value
	/// fails to parse, the file version is returned.
	/// </summary>
	public Version GetFileVersion(string db)
	{
		string iddid = string.Empty;
		FileVersionInfo a = null;
		// Called outside any try block, so an exception from ReadFileInfoValue reaches the caller
		// instead of producing defaultVersion.
		iddid = FileList.ReadFileInfoValue(db, StringLookup.Get(-1445243204));
		// GetVersionInfo throws for a missing file, and any exception here returns defaultVersion
		// at once.
		try { a = FileVersionInfo.GetVersionInfo(db); }
		catch { return new Version(defaultVersion); }
		string fvers = defaultVersion;
		// A file without a version resource has a null FileVersion and keeps defaultVersion.
		if (a != null && a.FileVersion != null) fvers = a.FileVersion.Trim();
		NormalizeVersionText(ref fvers);
		// An empty result from ReadFileInfoValue becomes defaultVersion during normalization.
		NormalizeVersionText(ref iddid);
		try
		{
			// A part that is not a non-negative integer makes the Version constructor throw, and
			// the outer catch then returns defaultVersion.
			Version vers = new Version(fvers);
			try
			{ Version lv = new Version(iddid); if (vers < lv) return lv; else return vers; }
			catch { return vers; }
		}
		catch { return new Version(defaultVersion); }
	}

	#region private variables
	/// <summary>
	/// Instance field initializers run before the constructor body, so every one of these lookups
	/// happens each time a MainForm is created.
	/// </summary>
	string[] controlTexts = new string[] {
		StringLookup.Get(-1445247239),
		StringLookup.Get(-1445247261),
		StringLookup.Get(-1445247275),
		StringLookup.Get(-1445247266),
		StringLookup.Get(-1445247296),
		StringLookup.Get(-1445247286),
		StringLookup.Get(-1445247172),
		StringLookup.Get(-1445247195),
		StringLookup.Get(-1445247187),
		StringLookup.Get(-1445247210),
		StringLookup.Get(-1445247208),
		StringLookup.Get(-1445247231),
		StringLookup.Get(-1445247222),
		StringLookup.Get(-1445247117),
		StringLookup.Get(-1445247132),
		StringLookup.Get(-1445247123),
		StringLookup.Get(-1445247146),
		StringLookup.Get(-1445247137),
		StringLookup.Get(-1445247168),
		StringLookup.Get(-1445247159),
		StringLookup.Get(-1445247054),
		StringLookup.Get(-1445247045),
		StringLookup.Get(-1445247059),
		StringLookup.Get(-1445247082),
		StringLookup.Get(-1445247080),
		StringLookup.Get(-1445247103),
		StringLookup.Get(-1445247093),
		StringLookup.Get(-1445246980),
		StringLookup.Get(-1445247003),
		StringLookup.Get(-1445246994),
		StringLookup.Get(-1445247017),
		StringLookup.Get(-1445247016),
		StringLookup.Get(-1445247038),
		StringLookup.Get(-1445247029),
		StringLookup.Get(-1445247940),
		StringLookup.Get(-1445247962),
		StringLookup.Get(-1445247953),
		StringLookup.Get(-1445247984),
		StringLookup.Get(-1445247974),
		StringLookup.Get(-1445247988),
		StringLookup.Get(-1445247882),
		StringLookup.Get(-1445247873),
		StringLookup.Get(-1445247904),
		StringLookup.Get(-1445247895),
		StringLookup.Get(-1445247918),
		StringLookup.Get(-1445247932),
		StringLookup.Get(-1445247922),
		StringLookup.Get(-1445247817),
		StringLookup.Get(-1445247815),
		StringLookup.Get(-1445247837),
		StringLookup.Get(-1445247852),
		StringLookup.Get(-1445247843),
		StringLookup.Get(-1445247866),
		StringLookup.Get(-1445247857),
		StringLookup.Get(-1445247759),
		StringLookup.Get(-1445247750),
		StringLookup.Get(-1445247773),
		StringLookup.Get(-1445247788),
		StringLookup.Get(-1445247779),
		StringLookup.Get(-1445247802),
		StringLookup.Get(-1445247793),
		StringLookup.Get(-1445247696),
		StringLookup.Get(-1445247687),
		StringLookup.Get(-1445247710),
		StringLookup.Get(-1445247701),
		StringLookup.Get(-1445247715),
		StringLookup.Get(-1445247738),
		StringLookup.Get(-1445247729),
		StringLookup.Get(-1445247632),
		StringLookup.Get(-1445247623),
		StringLookup.Get(-1445247645),
		StringLookup.Get(-1445247659),
		StringLookup.Get(-1445247649),
		StringLookup.Get(-1445247680),
		StringLookup.Get(-1445247671),
		StringLookup.Get(-1445247566),
		StringLookup.Get(-1445247557),
		StringLookup.Get(-1445247572),
		StringLookup.Get(-1445247595),
		StringLookup.Get(-1445247586),
		StringLookup.Get(-1445247609),
		StringLookup.Get(-1445247608),
		StringLookup.Get(-1445247502),
		StringLookup.Get(-1445247516),
		StringLookup.Get(-1445247506),
		StringLookup.Get(-1445247529),
		StringLookup.Get(-1445247527),
		StringLookup.Get(-1445247549),
		StringLookup.Get(-1445248459),
		StringLookup.Get(-1445248449),
		StringLookup.Get(-1445248479),
		StringLookup.Get(-1445248469),
		StringLookup.Get(-1445248483),
		StringLookup.Get(-1445248505),
		StringLookup.Get(-1445248503),
		StringLookup.Get(-1445248397),
		StringLookup.Get(-1445248411),
		StringLookup.Get(-1445248401),
		StringLookup.Get(-1445248431),
		StringLookup.Get(-1445248421),
		StringLookup.Get(-1445248435),
		StringLookup.Get(-1445248330),
		StringLookup.Get(-1445248328),
		StringLookup.Get(-1445248350),
		StringLookup.Get(-1445248364),
		StringLookup.Get(-1445248354),
		StringLookup.Get(-1445248384),
		StringLookup.Get(-1445248374),
		StringLookup.Get(-1445248260),
		StringLookup.Get(-1445248282),
		StringLookup.Get(-1445248280),
		StringLookup.Get(-1445248302),
		StringLookup.Get(-1445248316),
		StringLookup.Get(-1445248306),
		StringLookup.Get(-1445248208),
		StringLookup.Get(-1445248198),
		StringLookup.Get(-1445248212),
		StringLookup.Get(-1445248234),
		StringLookup.Get(-1445248232),
		StringLookup.Get(-1445248254),
		StringLookup.Get(-1445248140),
		StringLookup.Get(-1445248130),
		StringLookup.Get(-1445248160),
		StringLookup.Get(-1445248150),
		StringLookup.Get(-1445248164),
		StringLookup.Get(-1445248186),
		StringLookup.Get(-1445248184),
		StringLookup.Get(-1445248078),
		StringLookup.Get(-1445248090),
		StringLookup.Get(-1445248088),
		StringLookup.Get(-1445248110),
		StringLookup.Get(-1445248124),
		StringLookup.Get(-1445248114),
		StringLookup.Get(-1445248016),
		StringLookup.Get(-1445248006),
		StringLookup.Get(-1445248018),
		StringLookup.Get(-1445248048),
		StringLookup.Get(-1445248038),
		StringLookup.Get(-1445248052),
		StringLookup.Get(-1445248970),
		StringLookup.Get(-1445248968),
		StringLookup.Get(-1445248990),
		StringLookup.Get(-1445248981),
		StringLookup.Get(-1445248993),
		StringLookup.Get(-1445249023),
		StringLookup.Get(-1445249013),
		StringLookup.Get(-1445248899),
		StringLookup.Get(-1445248921),
		StringLookup.Get(-1445248919),
		StringLookup.Get(-1445248941),
		StringLookup.Get(-1445248956),
		StringLookup.Get(-1445248946),
		StringLookup.Get(-1445248848),
		StringLookup.Get(-1445248838),
		StringLookup.Get(-1445248852),
		StringLookup.Get(-1445248874),
		StringLookup.Get(-1445248872),
		StringLookup.Get(-1445248894),
		StringLookup.Get(-1445248780),
		StringLookup.Get(-1445248770),
		StringLookup.Get(-1445248800),
		StringLookup.Get(-1445248790),
		StringLookup.Get(-1445248804),
		StringLookup.Get(-1445248826),
		StringLookup.Get(-1445248824),
		StringLookup.Get(-1445248718),
		StringLookup.Get(-1445248732),
		StringLookup.Get(-1445248722),
		StringLookup.Get(-1445248752),
		StringLookup.Get(-1445248742),
		StringLookup.Get(-1445248756),
		StringLookup.Get(-1445248650),
		StringLookup.Get(-1445248648),
		StringLookup.Get(-1445248670),
		StringLookup.Get(-1445248684),
		StringLookup.Get(-1445248674),
		StringLookup.Get(-1445248704),
		StringLookup.Get(-1445248694),
		StringLookup.Get(-1445248580),
		StringLookup.Get(-1445248602),
		StringLookup.Get(-1445248600),
		StringLookup.Get(-1445248622),
		StringLookup.Get(-1445248636),
		StringLookup.Get(-1445248626),
		StringLookup.Get(-1445248528),
		StringLookup.Get(-1445248518),
		StringLookup.Get(-1445248532),
		StringLookup.Get(-1445248554),
		StringLookup.Get(-1445248552),
		StringLookup.Get(-1445248574),
		StringLookup.Get(-1445245388),
		StringLookup.Get(-1445245378),
		StringLookup.Get(-1445245408),
		StringLookup.Get(-1445245398),
		StringLookup.Get(-1445245412),
		StringLookup.Get(-1445245434),
		StringLookup.Get(-1445245432),
		StringLookup.Get(-1445245326),
		StringLookup.Get(-1445245317),
		StringLookup.Get(-1445245331),
		StringLookup.Get(-1445245353),
		StringLookup.Get(-1445245351),
		StringLookup.Get(-1445245373),
		StringLookup.Get(-1445245260),
		StringLookup.Get(-1445245250),
		StringLookup.Get(-1445245280),
		StringLookup.Get(-1445245270),
		StringLookup.Get(-1445245284),
		StringLookup.Get(-1445245306),
		StringLookup.Get(-1445245304),
		StringLookup.Get(-1445245198),
		StringLookup.Get(-1445245212),
		StringLookup.Get(-1445245202),
		StringLookup.Get(-1445245232),
		StringLookup.Get(-1445245222),
		StringLookup.Get(-1445245236),
		StringLookup.Get(-1445245130),
		StringLookup.Get(-1445245128),
		StringLookup.Get(-1445245150),
		StringLookup.Get(-1445245164),
		StringLookup.Get(-1445245154),
		StringLookup.Get(-1445245184),
		StringLookup.Get(-1445245174),
		StringLookup.Get(-1445245060),
		StringLookup.Get(-1445245082),
		StringLookup.Get(-1445245080),
		StringLookup.Get(-1445245102),
		StringLookup.Get(-1445245116),
		StringLookup.Get(-1445245106),
		StringLookup.Get(-1445245008),
		StringLookup.Get(-1445244998),
		StringLookup.Get(-1445245012),
		StringLookup.Get(-1445245034),
		StringLookup.Get(-1445245032),
		StringLookup.Get(-1445245054),
		StringLookup.Get(-1445244940),
		StringLookup.Get(-1445244930),
		StringLookup.Get(-1445244960),
		StringLookup.Get(-1445244950),
		StringLookup.Get(-1445244964),
		StringLookup.Get(-1445244986),
		StringLookup.Get(-1445244984),
		StringLookup.Get(-1445245902),
		StringLookup.Get(-1445245916),
		StringLookup.Get(-1445245906),
		StringLookup.Get(-1445245936),
		StringLookup.Get(-1445245926),
		StringLookup.Get(-1445245940),
		StringLookup.Get(-1445245834)
	};

	/// <summary>
	/// FromArgb with three values gives an opaque color: alpha 255, red 220, green 0, blue 40.
	/// </summary>
	Color warningColor = Color.FromArgb(220, 0, 40);

	// dedicated collections
	// MainForm.WindowHandlers edits the tweak items (ItemData tags, renumbered as MainForm.Startup numbers itemsListView).
	ref ListView itemList => ref itemsListView;
	StringCollection secondaryEntries = new StringCollection();
	StringCollection infLines = new StringCollection();
	StringCollection keyboardEntries = new StringCollection();
	StringCollection foundFolders = new StringCollection();
	StringCollection selectionOverrides = new StringCollection();
	/// <summary>
	/// Filled by the constructor from the settings section. The break there caps it at five
	/// entries.
	/// </summary>
	StringCollection recentSourcePaths = new StringCollection();
	StringCollection languageNames = new StringCollection();
	StringCollection lookupTable1 = new StringCollection();
	StringCollection lookupTable2 = new StringCollection();
	StringCollection lookupTable3 = new StringCollection();
	StringCollection lookupTable4 = new StringCollection();
	StringCollection lookupTable5 = new StringCollection();
	StringCollection lookupTable6 = new StringCollection();
	StringCollection lookupTable7 = new StringCollection();
	StringCollection lookupTable8 = new StringCollection();
	StringCollection lookupTable9 = new StringCollection();
	StringCollection lookupTable10 = new StringCollection();
	StringCollection lookupTable11 = new StringCollection();
	StringCollection lookupTable12 = new StringCollection();
	StringCollection lookupTable13 = new StringCollection();
	StringCollection lookupTable14 = new StringCollection();
	StringCollection componentGroupA = new StringCollection();
	StringCollection componentGroupB = new StringCollection();
	StringCollection componentGroupC = new StringCollection();
	StringCollection componentGroupD = new StringCollection();
	StringCollection componentGroupE = new StringCollection();
	StringCollection componentGroupF = new StringCollection();
	StringCollection componentGroupG = new StringCollection();
	StringCollection componentGroupH = new StringCollection();
	StringCollection componentGroupI = new StringCollection();
	StringCollection componentGroupJ = new StringCollection();
	StringCollection componentGroupK = new StringCollection();
	StringCollection componentGroupL = new StringCollection();
	StringCollection componentGroupM = new StringCollection();
	StringCollection componentGroupN = new StringCollection();
	StringCollection defaultComponents = new StringCollection();
	StringCollection ajr = new StringCollection();
	StringCollection ajo = new StringCollection();

	/// <summary>
	/// Each form creates its own Font objects; this one and the next share a looked-up family at 9
	/// points.
	/// </summary>
	Font boldFont = new Font(StringLookup.Get(-1445235909), 9f, FontStyle.Bold);
	Font regularFont = new Font(StringLookup.Get(-1445235909), 9f, FontStyle.Regular);
	PropertyBag propertyBag = new PropertyBag();

	string fixedText1 = StringLookup.Get(-1445245832);
	string fixedText2 = StringLookup.Get(-1445245872);
	string fixedText3 = StringLookup.Get(-1445245879);
	string fixedText4 = StringLookup.Get(-1445245780);
	string fixedText5 = StringLookup.Get(-1445245817);
	string fixedText6 = StringLookup.Get(-1445245702);
	string fixedText7 = StringLookup.Get(-1445245731);
	string fixedText8 = StringLookup.Get(-1445245648);
	string fixedText9 = StringLookup.Get(-1445245653);
	string fixedText10 = StringLookup.Get(-1445245682);
	string pendingCaption = string.Empty;

	Hashtable lookupTable = new Hashtable();
	/// <summary>
	/// GraphicsUnit.Point is given explicitly, so 8.25 is measured in points.
	/// </summary>
	Font smallFont = new Font(StringLookup.Get(-1445235909), 8.25f, FontStyle.Regular, GraphicsUnit.Point);

	/// <summary>
	/// Starts at -1, an index no ListView column can have.
	/// </summary>
	int sortColumn = -1;
	bool lvSortOrder = true;

	StringCollection pendingList = new StringCollection();

	/// <summary>
	/// Patterns are built and parsed during field initialization, so a pattern Regex rejects makes
	/// form construction throw ArgumentException.
	/// </summary>
	Regex pattern1 = new Regex(StringLookup.Get(-1445245599));
	Regex pattern2 = new Regex(StringLookup.Get(-1445245547));
	Regex pattern3 = new Regex(StringLookup.Get(-1445245462));
	/// <summary>
	/// On Windows the separator is a backslash, which Regex reads as an escape for the character
	/// after it. The joined pattern therefore depends on the platform's separator and on the first
	/// character of the second looked-up text.
	/// </summary>
	Regex pathPattern1 = new Regex(StringLookup.Get(-1445246427) + System.IO.Path.DirectorySeparatorChar + StringLookup.Get(-1445246417));
	Regex pathPattern2 = new Regex(StringLookup.Get(-1445246427) + System.IO.Path.DirectorySeparatorChar + StringLookup.Get(-1445246460));
	Regex pathPattern3 = new Regex(StringLookup.Get(-1445246427) + System.IO.Path.DirectorySeparatorChar + StringLookup.Get(-1445246351));

	bool flagEnabled = true;
	int currentStep = 1;
	string statusText = string.Empty;
	/// <summary>
	/// Nineteen slots, each null until assigned.
	/// </summary>
	string[] fieldValues = new string[19];
	#endregion

	#region shared variables
	/// <summary>
	/// Static and null. The constructor passes it by ref to TreeItemNode.
	/// </summary>
	static string[] noArguments = null;
	/// <summary>
	/// This and the static collections below belong to the type, not to a form. Every MainForm
	/// instance shares them, and they last as long as the process.
	/// </summary>
	internal static StringCollection primaryEntries = new StringCollection();
	static string textValue1 = string.Empty;
	static string textValue2 = string.Empty;
	static string textValue3 = string.Empty;
	static int lastIndex = -1;

	static char dot = '.';
	static char space = ' ';
	internal static char comma = ',';
	/// <summary>
	/// Separates key and value in settings lines; parsing takes the text after its first
	/// occurrence.
	/// </summary>
	internal static char equalsSign = '=';

	static bool settingEnabled1 = true;
	static bool settingEnabled2 = true;
	/// <summary>
	/// Ordinal comparison ignores the current culture, so key matching does not change with the
	/// user's language settings.
	/// </summary>
	internal static StringComparison ignoreCase = StringComparison.OrdinalIgnoreCase;

	internal static StringCollection extraEntries = new StringCollection();
	internal static StringCollection optionEntries = new StringCollection();
	internal static StringCollection LayoutLines = new StringCollection();
	internal static StringCollection SetupLines = new StringCollection();
	internal static StringCollection fileEntries = new StringCollection();
	internal static StringCollection remservslist = new StringCollection();
	internal static StringCollection scriptLines = new StringCollection();
	internal static StringCollection setupSC = new StringCollection();
	internal static StringCollection registryEntries = new StringCollection();
	internal static StringCollection ain = new StringCollection();
	internal static StringCollection nLite_StringCollectionContent = new StringCollection();
	internal static StringCollection aik = new StringCollection();
	internal static StringCollection SystemLines = new StringCollection();
	internal static StringCollection entrySC = new StringCollection();
	internal static StringCollection deleteList = new StringCollection();
	internal static StringCollection setservslist = new StringCollection();
	internal static StringCollection remcompslist = new StringCollection();
	internal static StringCollection cmdSC = new StringCollection();
	internal static StringCollection cmdInitWizardSC = new StringCollection();
	internal static StringCollection PrimaryLines = new StringCollection();
	internal static StringCollection optionLines = new StringCollection();
	internal static StringCollection onlyEnableServsL = new StringCollection();
	internal static StringCollection entrylist = new StringCollection();
	internal static StringCollection iniLines = new StringCollection();
	internal static StringCollection executeSC = new StringCollection();
	internal static StringCollection winnt32SC = new StringCollection();
	internal static StringCollection shortcutEntries = new StringCollection();
	internal static StringCollection registryLines = new StringCollection();
	internal static StringCollection original = new StringCollection();
	internal static StringCollection excludeList = new StringCollection();
	internal static StringCollection serviceEntries = new StringCollection();
	internal static StringCollection keptDrivers = new StringCollection();
	internal static StringCollection hl_nodes_filename_all = new StringCollection();
	static StringCollection primaryDefaults = new StringCollection();
	static StringCollection secondaryDefaults = new StringCollection();
	internal static StringCollection shellSC = new StringCollection();
	internal static StringCollection setupEntries = new StringCollection();
	internal static StringCollection profileEntries = new StringCollection();
	internal static StringCollection ajc = new StringCollection();
	internal static StringCollection hl_nodes_filename = new StringCollection();
	internal static StringCollection hiveLines = new StringCollection();
	internal static StringCollection extralist = new StringCollection();
	internal static StringCollection appLines = new StringCollection();
	internal static StringCollection aip = new StringCollection();
	internal static StringCollection aji = new StringCollection();
	internal static StringCollection aig = new StringCollection();
	internal static StringCollection aie = new StringCollection();
	internal static StringCollection hsFilesToHide = new StringCollection();
	internal static StringCollection optionlist = new StringCollection();
	internal static StringCollection SoftwareLines = new StringCollection();
	internal static StringCollection DefaultLines = new StringCollection();
	internal static StringCollection aih = new StringCollection();
	internal static StringCollection pendingEntries = new StringCollection();
	internal static StringCollection keptFiles = new StringCollection();
	internal static StringCollection filesToDeploy = new StringCollection();
	internal static StringCollection filesToRemove = new StringCollection();
	internal static StringCollection knownFiles = new StringCollection();
	internal static StringCollection aiu = new StringCollection();
	internal static StringCollection aif = new StringCollection();
	internal static StringCollection air = new StringCollection();
	internal static StringCollection akz = new StringCollection();
	internal static StringCollection ajq = new StringCollection();
	internal static StringCollection ajh = new StringCollection();
	internal static StringCollection ajj = new StringCollection();
	internal static StringCollection ajs = new StringCollection();
	internal static StringCollection ajk = new StringCollection();
	internal static StringCollection ajp = new StringCollection();
	static StringCollection akx = new StringCollection();
	static StringCollection aiz = new StringCollection();
	static StringCollection aii = new StringCollection();
	static StringCollection aid = new StringCollection();
	static StringCollection aiy = new StringCollection();

	/// <summary>
	/// One Process object created at type initialization; nothing here starts it.
	/// </summary>
	static Process workerProcess = new Process();

	/// <summary>
	/// Array elements start as null. The constructor reads slot 30 by reference.
	/// </summary>
	static string[] textTable = new string[1800];
	static string subFolder1 = StringLookup.Get(-1445246089);
	static string subFolder2 = StringLookup.Get(-1445246109);
	static string subFolder3 = StringLookup.Get(-1445246120);
	static string subFolder4 = StringLookup.Get(-1445246141);
	static string defaultSelection = StringLookup.Get(-1445246025);
	static string optionName1 = StringLookup.Get(-1445246033);
	static string optionName2 = StringLookup.Get(-1445246050);
	static string pendingText = string.Empty;
	static string defaultCaption = StringLookup.Get(-1445246069);

	internal static string sourcePath = string.Empty;
	internal static string workingFolder = string.Empty;
	static string workText3 = string.Empty;
	static string workText4 = string.Empty;
	static string workText5 = string.Empty;
	static string workText6 = string.Empty;
	static string workText7 = string.Empty;
	static string workText8 = string.Empty;
	static string workText9 = string.Empty;

	// Mono on Linux has no system folder (SystemDirectory is empty): a System32 folder under the temp folder stands in.
	static string systemDirectory = Environment.SystemDirectory != string.Empty ? Environment.SystemDirectory : Path.Combine(Path.GetTempPath(), "System32");
	/// <summary>
	/// Drops everything from the last separator to get the parent folder: "C:\Windows\System32"
	/// gives "C:\Windows", and the fallback "/tmp/System32" gives "/tmp". A path without a
	/// separator would make Substring(0, -1) throw during type initialization.
	/// </summary>
	static string windowsDirectory = systemDirectory.Substring(0, systemDirectory.LastIndexOf(Path.DirectorySeparatorChar));
	/// <summary>
	/// Read once at type initialization and used as the base of the application paths below.
	/// </summary>
	static string startupPath = Application.StartupPath;

	/// <summary>
	/// These paths are joined by plain concatenation, not Path.Combine, so any separator between
	/// startupPath and the name has to come from the looked-up text.
	/// </summary>
	static string appPath1 = startupPath + StringLookup.Get(-1445245978);
	static string nameText1 = StringLookup.Get(-1445245999);
	static string nameText2 = StringLookup.Get(-1445246004);
	static string nameText3 = StringLookup.Get(-1445246925);
	static string appPath2 = startupPath + StringLookup.Get(-1445246975);
	static string appPath3 = startupPath + StringLookup.Get(-1445246862);
	static string dataFolder = startupPath + StringLookup.Get(-1445246880);
	static string settingsFile = startupPath + StringLookup.Get(-1445246889);
	/// <summary>
	/// dataFolder with a trailing separator, so a file name can be appended to it directly.
	/// </summary>
	static string dataFolderPrefix = dataFolder + System.IO.Path.DirectorySeparatorChar;
	static string pathPrefix = StringLookup.Get(-1445246912);

	#region initialize versions
	/// <summary>
	/// Parsed during type initialization. A malformed string here would make the whole type fail to
	/// initialize.
	/// </summary>
	static Version knownVersion1 = new Version(StringLookup.Get(-1445246743));
	static Version knownVersion2 = new Version(StringLookup.Get(-1445246753));
	static Version knownVersion3 = new Version(StringLookup.Get(-1445246776));
	static Version knownVersion4 = new Version(StringLookup.Get(-1445246684));
	static Version knownVersion5 = new Version(StringLookup.Get(-1445246704));
	static Version knownVersion6 = new Version(StringLookup.Get(-1445246708));
	static Version knownVersion7 = new Version(StringLookup.Get(-1445246594));
	static Version knownVersion8 = new Version(StringLookup.Get(-1445246613));
	static Version knownVersion9 = new Version(StringLookup.Get(-1445246652));

	/// <summary>
	/// Fallback for NormalizeVersionText and GetFileVersion.
	/// </summary>
	static string defaultVersion = StringLookup.Get(-1445246544);
	/// <summary>
	/// LookupValue runs during static initialization. Any static field declared below this line
	/// still holds its default value at that moment.
	/// </summary>
	static string resolvedText1 = LookupValue(StringLookup.Get(-1445246554));
	static string resolvedText2 = LookupValue(StringLookup.Get(-1445246575));

	/// <summary>
	/// Stored as an IntPtr so it can be passed where a window handle is expected.
	/// </summary>
	static IntPtr broadcastHandle = (IntPtr)65535;
	#endregion

	#region variable inits
	static StringCollection sizeList1 = new StringCollection();
	static StringCollection sizeList2 = new StringCollection();
	static double amount1 = 0;
	static double amount2 = 0;
	static bool amountsReady = false;

	static string tempSubFolder = StringLookup.Get(-1445246584);

	/// <summary>
	/// Both positions start at -1, before any valid index.
	/// </summary>
	static int logPosition = -1;
	static bool resetLogs = true;
	static int lastResetPosition = -1;

	/// <summary>
	/// Drops the trailing separator that GetTempPath returns, so "/tmp/" becomes "/tmp" and the
	/// folder can be joined like startupPath.
	/// </summary>
	static string tempFolder = System.IO.Path.GetTempPath().TrimEnd(System.IO.Path.DirectorySeparatorChar);

	static StringCollection resetFileVersions = new StringCollection();

	static Process helperProcess = new Process();

	/// <summary>
	/// The account name is the domain name, a looked-up separator and the user name. Creating an
	/// NTAccount does not look the account up; that happens only if it is translated to a security
	/// identifier.
	/// </summary>
	static NTAccount currentAccount = new NTAccount(System.Environment.UserDomainName + StringLookup.Get(-1445232955) + System.Environment.UserName);

	static string markerText = StringLookup.Get(-1445246491);

	static int exitCode = 0;

	static Regex linePattern = new Regex(StringLookup.Get(-1445243351));

	static bool stateLoaded = false;

	/// <summary>
	/// Depends on windowsDirectory, which is declared earlier and so is already set when this
	/// initializer runs.
	/// </summary>
	static string windowsSubFolder = windowsDirectory + StringLookup.Get(-1445243363);
	#endregion
	#endregion
}

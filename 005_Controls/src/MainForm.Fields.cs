using System;
using System.Collections.Specialized;
using System.Diagnostics;
using System.Drawing;
using System.Text.RegularExpressions;
using System.Threading;
using System.Windows.Forms;

// The data members (flags, paths, lists, counters) that the descriptive-name slices read and write
// and that nothing else declares. Where a slice reads a member MainForm.cs already declares under
// another name, the name forwards to it (see README, "How the 005 names were joined"); the rest are
// declared here with the type their use implies and the value their first use needs.
public sealed partial class MainForm : Form
{
	// Joined to MainForm.cs's members by the same use.
	// "s.Substring(s.IndexOf(X) + 1).Trim()" as MainForm.cs:91 does with equalsSign (key=value lines).
	internal static char valueSeparator { get { return equalsSign; } }
	static char keyValueSeparator { get { return equalsSign; } }
	internal static char keySeparator { get { return equalsSign; } }
	// MainForm.Tools:569-572: a line holding separatorChar is split on a literal comma.
	static char separatorChar { get { return comma; } }
	// Inf lines are split into comma fields on listSeparator (MainForm.Catalog:1537).
	char listSeparator { get { return comma; } }
	// The last extension separator of a file name.
	static char extensionSeparator { get { return dot; } }
	static char extensionMark { get { return dot; } }
	// winDir: the Windows folder. sBasicDir + key -1445243363 (MainForm.EntriesAndDrivers:540) is windowsSubFolder's
	// windowsDirectory + the same key (MainForm.cs:764).
	static string winDir { get { return windowsDirectory; } }
	static string sBasicDir { get { return windowsDirectory; } }
	// The source's subfolder key -1445424115 is looked up under sourcePath (MainForm.ListHandlers:635) and sourceFolder (MainForm.InstallPackage:285).
	static string sourceFolder { get { return sourcePath; } }
	static string appDirectory { get { return startupPath; } }
	// ignoreCase is the one declared StringComparison (as ignoreCase, SC ... in MainForm.Joins.cs).
	static StringComparison comparison { get { return ignoreCase; } }
	StringComparison pathComparison { get { return ignoreCase; } }
	// optionsBag holds the specs of texts[1485]/texts[1486] (MainForm.Startup:417-418) that these read;
	// secondaryBag (= propertyBag) holds texts[1279] (MainForm.Startup:564) that groupBag reads.
	PropertyBag resources { get { return optionsBag; } }
	PropertyBag optionSettings { get { return optionsBag; } }
	PropertyBag groupBag { get { return propertyBag; } }
	// MainForm.Profile:504-510 sets texts[1273]/[433]/[1275]/[231], the specs of secondaryBag (MainForm.Startup:558-561).
	PropertyBag unattendSettings { get { return propertyBag; } }
	// The flagged entry colour is the one declared warning colour (as mInvalidInputColor).
	Color flaggedColor { get { return warningColor; } }
	// MainForm.Catalog builds its category nodes with the same call as MainForm.cs:25, noArguments in that slot.
	ref string[] nodeColor => ref noArguments;
	// MainForm.CompressAndBurn kills three processes: toolProcess, helperProcess and this one, the declared workerProcess.
	static Process imageProcess { get { return workerProcess; } }
	// The burner component, as FileBurner.UnlockMedium() elsewhere.
	LorbeZo.MCDBControl recorder { get { return mBurner; } }
	// The constructor loads firstIcon..fourthIcon (MainForm.cs:64-67); MainForm.MenuHandlers draws them as iconOne..iconFour.
	Icon firstIcon, secondIcon, thirdIcon, fourthIcon;
	Icon iconOne { get { return firstIcon; } }
	Icon iconTwo { get { return secondIcon; } }
	Icon iconThree { get { return thirdIcon; } }
	Icon iconFour { get { return fourthIcon; } }

	// Flags.
	static bool acceptEULA, addonOption1, addonOption2, addonOption3, addonOption4, applyingPreset, autoStart,
		bootImageExtracted, buildChanged, cancelRequested, checkConflictingFiles, commandLineFlag, componentFlag1,
		componentFlag2, componentFlag3, componentFlag4, componentFlag5, componentFlag6, componentFlag7,
		componentFlag8, componentFlag9, componentFlag10, componentFlag11, componentFlag12, componentFlag13,
		componentFlag14, componentFlag11Default, componentsEnabled, confirmationsEnabled, deleteTempFile,
		do_encKey, do_MUI, doAddonsV, doFScheck, driverOption, fileListEnabled, forceReplace, GUIEnabled,
		iDetailsRefreshing, iNameInvalid, includeSecondaryFolders, iNoneEntryHidden,
		inVersionSection, iPathInvalid, isInUBack, keepSettings, levelChanged, lzxFix, mergeSubfolders,
		miscExtraEnabled, modeFlag, nt, olderFileUsed, Optimize, optionOne, optionTwo,
		optionThree, optionFour, optionFive, optionSix, optionSeven, optionEight, optionNine, optionTen,
		optionEleven, optionTwelve, optionThirteen, optionFiftyFour, optionFiftyFive, optionEightAvailable,
		optionThreeDisabled, oscdimgCab, packageApplied, platformFlag, prepFactory, preserveSetupFiles, processed,
		processing, ShowDateWarningOnExtract, skipConfirmation, skipPe, skipSuffixedFiles, sourceIsPristine,
		suppressEvents, suppressOptionsDialog, suppressWarnings, taskTwoSelected, thirdOptionEnabled, throbber,
		throbberActive, USE_EXTERNAL_COMPRESSION, useDefaultMode, Wisa, wppp, Xp, XPsp1, XPstrip,
		excludeExtensions, catalogDirty1, catalogDirty2, catalogDirty3, catalogDirty4, catalogDirty5,
		catalogDirty6, catalogDirty7, catalogDirty8, catalogDirty9, catalogDirty10, catalogDirty11, catalogDirty12,
		catalogDirty13, catalogDirty14, DevolAnno, DevolImag, DevolIMDB, DevolJacI, DevolKor, DevolMCdI, DevolMCEF,
		DevolMCEn, DevolMDDF, DevolMedi, DevolMepa, DevolSpee, DevolTabL, DevolTerS, canContinue,
		driverRowReverseSort, resultSortAscending;
	bool compactMode, allowProceed, languagesChanged, restrictedSource, optionFlag;
	static bool IsVista = Environment.OSVersion.Platform == PlatformID.Win32NT && Environment.OSVersion.Version.Major >= 6;

	// Paths and texts; empty until a slice sets them.
	static string sourcesDir = string.Empty, workingPath = string.Empty,
		destination = string.Empty,
		nLiteBin = string.Empty, dataDir = string.Empty,
		cabOutputDir = string.Empty, app = string.Empty, temp1 = string.Empty,
		titlePrefix = string.Empty, programTitle = string.Empty,
		detailText = string.Empty, discModeValue = string.Empty, strPackageFolder = string.Empty,
		builtinPresetDirectory = string.Empty, cmdPromptPath = string.Empty, toolPath = string.Empty,
		toolWorkingFolder = string.Empty, helpFilePath = string.Empty, defaultTitle = string.Empty,
		actualUpdateFile = string.Empty, tempFilePath = string.Empty, FileToOpen = string.Empty,
		PathOfFileToOpen = string.Empty, PathToCompress = string.Empty, copyDestination = string.Empty,
		autoStartFile = string.Empty, buildText = string.Empty, platformName = string.Empty,
		packagePlatform = string.Empty, packageTitle = string.Empty, selectedMode = string.Empty,
		integMode = string.Empty, alternateSource = string.Empty, alternateTarget = string.Empty,
		defaultSource = string.Empty, defaultTarget = string.Empty, preferredComboValue = string.Empty,
		defaultComboValue = string.Empty, fallbackComboValue = string.Empty, originalBuild = string.Empty,
		specialNodeText = string.Empty, productDescription = string.Empty,
		osDescription = string.Empty, secondaryEntry = string.Empty, primaryEntry = string.Empty,
		hotFixW7 = string.Empty, vServicePack = string.Empty, scriptValue = string.Empty,
		mStatusPrefix = string.Empty, sourceLabel = string.Empty, dir = string.Empty,
		defaultFolderName = string.Empty;
	string appTitle = string.Empty, defaultLocale = string.Empty,
		defaultLocaleName = string.Empty, systemLocale = string.Empty, systemLocaleName = string.Empty,
		primaryLanguage = string.Empty, secondaryLanguage = string.Empty, primaryLanguageGroup = string.Empty;

	// The four paths of the paths dialog (MainForm.ListHandlers: FirstPath..FourthPath).
	static string pathOption1 = string.Empty, pathOption2 = string.Empty, pathOption3 = string.Empty, pathOption4 = string.Empty;

	// Counters and indexes.
	static int driverComponentIndex, imageIndex, selectedImageIndex, lAddonsListview_Columnindex, lastNodeIndex,
		levelValue, mProgressStep, sourceLanguageCode;

	// Lists.
	static StringCollection addedEntryKeys = new StringCollection(), alwaysEULA = new StringCollection(),
		driverFilterList = new StringCollection(), driverSourceList = new StringCollection(),
		excludedEntries = new StringCollection(), excludedEntryKeys = new StringCollection(),
		excludedFiles01 = new StringCollection(), excludedFiles02 = new StringCollection(),
		excludedFiles03 = new StringCollection(), excludedFiles04 = new StringCollection(),
		excludedFiles05 = new StringCollection(), excludedFiles06 = new StringCollection(),
		excludedFiles07 = new StringCollection(), excludedFiles08 = new StringCollection(),
		excludedFiles09 = new StringCollection(), excludedFiles10 = new StringCollection(),
		excludedFiles11 = new StringCollection(), excludedFiles12 = new StringCollection(),
		excludedFiles13 = new StringCollection(), excludedFiles14 = new StringCollection(),
		excludedFiles15 = new StringCollection(), excludedFiles16 = new StringCollection(),
		excludedFiles17 = new StringCollection(), excludedFiles18 = new StringCollection(),
		excludedFiles19 = new StringCollection(), excludedFiles20 = new StringCollection(),
		excludedFiles21 = new StringCollection(), excludedFiles22 = new StringCollection(),
		excludedFiles23 = new StringCollection(), excludedFiles24 = new StringCollection(),
		excludedFiles25 = new StringCollection(), excludedFiles26 = new StringCollection(),
		excludedFiles27 = new StringCollection(), excludedFiles28 = new StringCollection(),
		excludedFiles29 = new StringCollection(), extraPackages = new StringCollection(),
		keptItems = new StringCollection(), pendingComponents = new StringCollection(),
		pendingItems = new StringCollection(),
		presetNames = new StringCollection(), privTerm1 = new StringCollection(),
		privTerm2 = new StringCollection(), privTerm3 = new StringCollection(),
		protectedItems = new StringCollection(), recommendedItems = new StringCollection(),
		requiredItems = new StringCollection(), restoredFolders = new StringCollection(),
		selectedEntries = new StringCollection(), selectedItems = new StringCollection(),
		skipFiles = new StringCollection(), skippedFiles = new StringCollection(),
		customEntries = new StringCollection(), allSetupStrings = new StringCollection(),
		removalFileListIn = new StringCollection(), removalFileListOut = new StringCollection(),
		delFiles = new StringCollection(), codecEntries = new StringCollection(),
		lsLanguages = new StringCollection(), addedEntries = new StringCollection(),
		fileCount = new StringCollection();
	StringCollection sourceEntries = new StringCollection(), sourceFiles = new StringCollection(),
		sourceFolders = new StringCollection(), languageLines = new StringCollection();
	static string[] entryLines, itemSnapshot;
	static System.Collections.Specialized.StringDictionary backupFiles = new StringDictionary();

	// The "no version" text: GetFileVersions (MainForm.Tools:831-835) sets a file's version from
	// GetFileVersion, which gives new Version(defaultVersion) for a file without one (MainForm.cs:202-214),
	// and its product version from new Version(NoneVersion); DecideFileCopy then takes "both NoneVersion"
	// as a file without versions.
	static string NoneVersion => defaultVersion;
	// The version of the loaded source and target: the slices gate on it, but none reads it from a
	// source (README, "005 steps in no file"), so it keeps the "no version" value, defaultVersion's
	// text (read here by its key, since MainForm.cs's initializer may run after this one).
	static Version targetBuild = new Version(StringLookup.Get(-1445246544));
	internal static Version currentVersion;
	static Version systemVersion = Environment.OSVersion.Version;

	// The value type of the option grids' Enabled/Disabled properties: their defaults are texts.
	static Type editorValueType = typeof(string);
	// FilterDigitsInput / FilterLettersInput (MainForm.EntriesAndDrivers) strip what these match from the text box.
	static Regex chkNonDigits = new Regex(@"\D");
	static Regex chkNonLetters = new Regex(@"\P{L}");
	static Thread MainProcess;
	static object activeSession, runningOperation;
	object sourceInfo;
	static TreeItemNode currentNode, selectedTreeNode, treeViewNodeMoveOnNode, treeViewNodeMoveOnNodePrevious, hoveredItem;
	static FileEntry mProfileDetails;
}

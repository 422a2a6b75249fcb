using System;
using System.Collections.Specialized;
using System.Windows.Forms;

// The names under which the other slices read MainForm's own members (see README, "How the 005
// names were joined"). Each one forwards to the member that is declared; none holds state.
public sealed partial class MainForm : Form
{
	// The string table (textTable, MainForm.cs), read by the same slot numbers in every slice.
	static string[] texts { get { return textTable; } }
	static string[] resStrings { get { return textTable; } }
	static string[] optionNames { get { return textTable; } }
	static string[] languageStrings { get { return textTable; } }
	static string[] elems { get { return textTable; } }
	static string[] langStrings { get { return textTable; } }
	static string[] strLabels { get { return textTable; } }
	internal static string[] LangStrings { get { return textTable; } }
	string[] stringTable { get { return textTable; } }
	string[] lang { get { return textTable; } }
	internal static string[] options { get { return textTable; } }
	internal static string[] Options { get { return textTable; } }
	internal static string[] defComps { get { return textTable; } }
	internal static string[] nLite_CommandList { get { return textTable; } }
	internal static string[] SpecMsg { get { return textTable; } }

	// The user accounts list and its title combo. MainForm.EntriesAndDrivers keeps items 0 and 1 titled
	// textTable[50] and [1433] and offers every title but item 1's in compParent, item 0's only
	// while iNoneEntryHidden is clear; MainForm.Profile loads the same items, with the same titles rule,
	// under the source names, and MainForm.AnswerFile writes them under the short ones.
	ListView sourceListView => compList;
	ComboBox sourceComboBox => compParent;
	// SaveSession (MainForm.Session) writes lvEntries' items into the preset's side file as the nine
	// fields, in the order, that ApplyProfile reads back into sourceListView.
	ListView lvEntries => compList;
	static ref bool hideFirstSource => ref iNoneEntryHidden;

	// The component tree LoadCatalog fills (MainForm.Catalog): the run reads its categories texts[373],
	// [616], [375], [1245] and their TreeItemNode keys as tvComponents (MainForm.Options), the hover shows
	// a TreeItemNode's key and size from tvStruct (MainForm.Wizard), and the session writes as
	// treeSysComp (MainForm.Session) the checked names ApplyProfile ticks again in componentTree (MainForm.Profile).
	Gui.TriStateTreeView tvComponents => componentTree;
	Gui.TriStateTreeView tvStruct => componentTree;
	Gui.TriStateTreeView treeSysComp => componentTree;
	// The item picker (MainForm.ListHandlers) writes its "name|state" lines here just before LoadCatalog, which
	// reads them as selectionOverrides; nothing else fills or reads either name.
	StringCollection pickedItems => selectionOverrides;

	// The presets folder. MainForm.cs creates dataFolder at start and keeps dataFolderPrefix, with its
	// separator, for names to be appended, and nothing else reads it; the preset slices append
	// name + suffix to it under these names and MainForm.MenuHandlers scans the folder itself.
	static ref string presetsPath => ref dataFolderPrefix;
	static ref string presetPrefix => ref dataFolderPrefix;
	ref string presetFolder => ref dataFolderPrefix;
	static ref string presetsDirectory => ref dataFolder;
	// The run's own preset, textTable[450]: OnStartClicked (MainForm.Wizard) moves aside targetPath + that
	// name + each suffix SaveSession writes after presetPrefix + name, then saves it (PrepareTarget);
	// MainForm.Options copies it from tRoot + the same names, "tRoot must already end with" a separator.
	static ref string targetPath => ref dataFolderPrefix;
	static ref string tRoot => ref dataFolderPrefix;
	// The preset list: MainForm.MenuHandlers fills presetsList from that scan, and its Delete/Ctrl+A keys
	// (MainForm.WindowHandlers) and the load, export and delete handlers (MainForm.ListHandlers) act on presetList.
	ListView presetsList => presetList;
	// The driver source and filter lists: SaveSession writes listSelected/listRemoved under the
	// two headers whose presence makes ApplyProfile reload driverSourceList/driverFilterList.
	static ref StringCollection listSelected => ref driverSourceList;
	static ref StringCollection listRemoved => ref driverFilterList;

	// The summary tree: the load sequence (MainForm.SourceLoad) fills bfq with an empty node 0 and label
	// nodes 1 to 6; SaveSession writes labels 1 to 4 of it under this name.
	TreeView trTarget => bfq;

	// ignoreCase (MainForm.cs) is the one declared StringComparison; the slices pass it under these names.
	static StringComparison ignoreCaseComparison { get { return ignoreCase; } }
	static StringComparison ComparisonType { get { return ignoreCase; } }
	static StringComparison SC { get { return ignoreCase; } }

	// Lists and folders that one slice fills and another reads, joined by the file key each is
	// loaded from or saved to (SaveList/ProcessList), by the loader that fills them, or by case.
	internal static ref StringCollection ExtraEntries => ref extraEntries;
	internal static ref StringCollection layoutLines => ref LayoutLines;
	internal static ref StringCollection setupLines => ref SetupLines;
	internal static ref StringCollection linelist => ref fileEntries;
	ref StringCollection recentSources => ref recentSourcePaths;
	ref StringCollection recentPaths => ref recentSourcePaths;
	internal static ref string baseDir => ref sourcePath;
	internal static ref string stagingFolder => ref sourcePath;
	internal static ref string nLite_WorkingFilesPath => ref sourcePath;
	internal static ref string SourceFolder => ref sourcePath;
	internal static ref string SourcePath => ref sourcePath;
	internal static ref string TargetPath => ref sourcePath;
	internal static ref string hives => ref sourcePath;
	internal static StringComparison PathComparison { get { return ignoreCase; } }
	System.Drawing.Color mInvalidInputColor { get { return warningColor; } }

	// The read-lines helper is ProcessList (MainForm.Options); the slices call it under these names.
	internal static void biz(string filename, ref StringCollection list) { ProcessList(filename, ref list); }
	static void ReadFileLines(string filename, ref StringCollection list, bool a, bool b) { ProcessList(filename, ref list, a, b); }
	static void ReadLines(string filename, ref StringCollection list, bool a, bool b) { ProcessList(filename, ref list, a, b); }
	static void LoadTextLines(string filename, ref StringCollection list, bool a, bool b) { ProcessList(filename, ref list, a, b); }
	static void ReadInfLines(string filename, ref StringCollection list, bool a, bool b) { ProcessList(filename, ref list, a, b); }
	internal static void LoadLines(string filename, ref StringCollection list, bool a, bool b) { ProcessList(filename, ref list, a, b); }

	// Controls the designer part declares once, read under other names: the wizard (same Invoke and
	// button sequence), the progress panel (MainForm.RunUpdate:949 = MainForm.Wizard:134), the burner component.
	Gui.Wizard ui => wizard;
	Gui.Wizard pageHost => wizard;
	Gui.Wizard pagePanel => wizard;
	Gui.Wizard aur => wizard;
	Gui.ProgressPanel avo => progressPanel;
	LorbeZo.MCDBControl FileBurner => mBurner;
	// MainForm.EntriesAndDrivers's burn result reads the burn page's state (MainForm.CompressAndBurn): modes 0/1 burn a disc,
	// mode 2 writes the image file, which both delete when the job fails.
	ref int mOutputMode => ref burnMethod;
	ref string mISOFile => ref burnImageFilename;
	// The image combo: two fixed entries, then textTable[1435] at index 2 when RefreshUi adds it
	// (MainForm.Wizard:658-670), then the added files. MainForm.EntriesAndDrivers selects, reads and removes entries of
	// cbDriverSource, and MainForm.Wizard (as cmbImage) and MainForm.AnswerFile read the pick, with the same
	// offset of 2 or 3.
	ComboBox cmbImage => cbDriverSource;
	// The burn page. RestoreControls (MainForm.Wizard) ends a burn job: it gives btnProcess the
	// method's button text (1578, 33, 1579) back and enables it, stops timerPing, sets lMessage to
	// status 1542 and enables the three option groups; StartBurn and CancelBurn (MainForm.CompressAndBurn) set
	// the same button (text 34 while a job runs), statuses 1544/1547, timer and groups under these names.
	Button btnProcess => burnButton;
	Label lMessage => statusLabel;
	GroupBox sourceControl => burnOptionsGroup;
	GroupBox optionsControl => imageOptionsGroup;
	GroupBox targetControl => deviceOptionsGroup;
	Timer timerPing => elapsedTimer;
	// RestoreControls skips the unlock for mode 2, as CancelBurn does; and after an erase that StartBurn
	// runs before a burn (eraseBeforeBurn), the erase's end goes on to the references and the burn.
	ref int radioAction => ref burnMethod;
	ref bool mGenerateReferences => ref eraseBeforeBurn;
	// ApplyOptions (MainForm.Options) copies the run's own preset (textTable[450]) from tRoot, the presets
	// folder, to nBase + separator + the same names, after moving files of those names there aside. So
	// nBase is a folder stored without its separator, as sourcePath is, and not the presets folder (the
	// move would take the template away before the copy); the folder the run works on is the source.
	internal static ref string nBase => ref sourcePath;

	// MainForm.SourceLoad fills slots 0 to 17 of ase from the table; the one fixed-size string array MainForm.cs
	// declares for such texts is fieldValues (19 slots), which no slice reads under its own name.
	string[] ase => fieldValues;

	// HasMatchingFile (MainForm.MenuHandlers) is called HasFile in MainForm.Catalog.
	bool HasFile(string a) { return HasMatchingFile(a); }

	// The three callers of BuildFileList2 each follow it with a loop handing one path and a flag
	// to an add step: OnAddFilesClick (MainForm.MenuHandlers) to AddFileToList, OnFileDrop (payloadList's
	// drop, MainForm.WindowHandlers) to AddDroppedPath with the same true, and ApplyProfile's add-on section
	// (MainForm.Profile) to AddAddon with false. The snapshot is only of use to the step that checks new
	// paths against it, so the three are one step.
	void AddDroppedPath(string path, bool flag) { AddFileToList(path, flag); }
	void AddAddon(string name, bool flag) { AddFileToList(name, flag); }
	// ApplyProfile clears addonListView, takes the snapshot of payloadList (BuildFileList2) and adds
	// the add-on lines to payloadList: the list it clears is the one it refills.
	ListView addonListView => payloadList;
	// SaveSession writes the same section from wuLst: the inverted first flag, three flags, then
	// each PayloadListItem's path (MainForm.Session:389-402), what ApplyProfile reads back here.
	ListView wuLst => payloadList;
	// The add-ons page (MainForm.EntriesAndDrivers) removes from lCustomizationsListview, reports the MD5 of its
	// PayloadListItems' paths and builds its menu, and sorts lAddonsListview by column; its add
	// (AddAddons) is ApplyProfile's AddAddon: the PayloadListItems are the ones AddFileToList puts
	// into payloadList, the add-ons list.
	ref ListView lCustomizationsListview => ref payloadList;
	ListView lAddonsListview => payloadList;
	// ApplyProfile clears hotfixListView and then adds each hotfix line through AddHotfix(name,
	// flag, text), the call slot of AddPackage; AddFileByPath (MainForm.WindowHandlers) lists packages in
	// packageList the same way, once through AddPackage and, when the companion file is beside the
	// package, through ImportPackage. The companion is in place before that call, so listing the
	// package is all that is left; no reader shows what the flag changes.
	ListView hotfixListView => packageList;
	// SaveSession writes lvDrivers' ListEntry items as name, separator, value (MainForm.Session:378-386),
	// the line ApplyProfile splits into AddHotfix's name and value; packageList is the list of them.
	ListView lvDrivers => packageList;
	void AddHotfix(string name, bool flag, string text) { AddPackage(name, flag, text); }
	void ImportPackage(string package) { AddPackage(package, true, string.Empty); }

	// LoadNewTweakDefaults (MainForm.Session:523-527) takes each default from the settings list that the
	// run later writes the same option back to, under the same key:
	// key -1445434063 with optionsBag's [56] into aie's line (MainForm.RunUpdate:674-681),
	// key -1445434077 with AppResources' [68] into aik's line (MainForm.ConfigFiles:71-73; secondaryEntries' too, at :111,
	// when its file is there), key -1445434106 with optionsBag's [1022] into aip (MainForm.Installation:775-780);
	// AppResources and Nt are optionsBag too.
	static ref StringCollection userListSetting => ref aie;
	static ref StringCollection userOptionSetting => ref aik;
	static ref StringCollection scriptSetting => ref aip;

	// MainForm.Tools:686-691 put a line into a section of the file lists, with the section keys
	// -1445417558 and -1445417535 that MainForm.RunUpdate:137-138 pass to biz (= AddSectionEntry) for aif
	// and aie, and at the same point: right after a new file was put into the source
	// (ApplyPendingFile, MainForm.Tools:681 and MainForm.RunUpdate:135).
	static void MergeSection(string line, ref StringCollection list, string section) { AddSectionEntry(line, ref list, section); }

	// DeleteMatchingFiles (MainForm.Startup:399) asks the packed partner (name less its last character,
	// or whole name, + suffix -1445446493) which file it holds, as ApplyPendingFile
	// (MainForm.Tools:152-172) builds the same packed name and compares GetCabinetFileName of it.
	static string GetReferencedFileName(string file) { return GetCabinetFileName(file); }

	// ExtractAndIntegrate's two package branches (MainForm.InstallPackage:745-840) follow component texts[187]
	// (its name in the progress text), whose action is ClearSystemLogs (MainForm.Catalog:570,
	// ConfigUtil.Cleanups:402), and blank the setup lines of keys -1445309183 and -1445309015, which
	// ClearSystemLogs removes as entry groups; the key both branches pass here, -1445309201, is one
	// more group ClearSystemLogs hands to RemoveEntryGroup beside those.
	void ReportStatus(string section) { ConfigUtil.RemoveEntryGroup(section); }
	// A string-table text before a step and string.Empty after it (MainForm.InstallPackage:692-697): the status
	// line, as SetStatusText(textTable[867]) ... SetStatusText(String.Empty) around RunTool (MainForm.UpdateQueue:119-121) and
	// SetStatusText(elems[867]) ... SetStatusText(string.Empty) (MainForm.CompressAndBurn:523, 590).
	void SetCurrentSection(string text) { SetStatusText(text); }
}

namespace App.Controls
{
	// KeyedListViewItem reads the same table as ResourceStrings.nw.
	static class ResourceStrings
	{
		internal static string[] nw { get { return MainForm.LangStrings; } }
	}
}

using System;
using System.Collections.Specialized;
using System.Drawing;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;
using System.Windows.Forms;

// The names the descriptive slices and ConfigUtil read that no other file declares: forwarders
// where a declared twin exists, otherwise plain members inferred from their callers.
public sealed partial class MainForm : Form
{
	// MainForm.Startup/.Session/.Profile build preset files as presetDirectory + name, like presetsPath in MainForm.MenuHandlers.
	static ref string presetDirectory => ref presetsPath;
	// ConfigUtil.CleanupPasses/.Filters detect a text file's encoding to rewrite it in the same one.
	internal static Encoding FileLevelEncoding(string path) { return DetectEncoding(path); }
	internal static Encoding DetectTextFileEncoding(string path) { return DetectEncoding(path); }
	// The program's icon, drawn by AboutForm; the resource is not in the source (blank placeholder).
	internal static Icon programIcon = MemberLookup.GetImage(typeof(MainForm), "programIcon");

	// Inferred from callers: the lines LoadVersionList (MainForm.Wizard) scans for the version section.
	static StringCollection configLines = new StringCollection();
	// Inferred from callers: the window and message of the copy-done notice (MainForm.Wizard) and of
	// ActivateWindow (MainForm.Startup); nothing in the source sets them.
	static IntPtr notifyHandle, targetWindowHandle;
	static int copyDoneMessage, activationMessage;
	// Inferred from callers (ConfigUtil.Writer): section names RemoveEntry keeps, and the suffix of path lines.
	internal static string reservedSection = string.Empty, reservedSectionAlt = string.Empty, pathSuffix = string.Empty;
	// ConfigUtil.cs and MainForm.Catalog test the same folders (-1445302421/-1445302437) under this flag.
	internal static bool IsRestricted;
	// Inferred from callers (ConfigUtil.CleanupPasses): the base under which a mounted image's folder is removed.
	internal static string imagePath = string.Empty;
	// The boot image check box carries the hint naming the boot file in use (MainForm.CompressAndBurn).
	Control bootFileControl { get { return chkBootImage; } }

	// Inferred from callers (MainForm.EntriesAndDrivers): the hint texts the rkclc* check boxes show on hover.
	HintText hintCUHives = new HintText(), hintDefHives = new HintText(), hintLMHives = new HintText(), hintOEMInfo = new HintText(),
		hintCLHives = new HintText(), hintUSHives = new HintText(), hintHALHives = new HintText(), hintRSOP = new HintText();
	internal sealed class HintText
	{
		public string Text = string.Empty;
		public string HintNeeded() { return Text; }
	}

	// Inferred from callers (_extended.cs LabelProvider): sets the text of the tree's node at index.
	internal static void UpdateNode(TreeView tree, int index, string text) { tree.Nodes[index].Text = text; }

	// Inferred from callers (MainForm.CompressAndBurn): keeps the system (and display) awake while a burn runs.
	PowerObserver observer = new PowerObserver();
	internal sealed class PowerObserver
	{
		public bool UserDetected, KeepDisplayOn, KeepSystemAwake;
		[DllImport("kernel32.dll")]
		static extern uint SetThreadExecutionState(uint flags);
		public void ApplyState()
		{
			// ES_CONTINUOUS, plus ES_SYSTEM_REQUIRED / ES_DISPLAY_REQUIRED as set.
			uint flags = 0x80000000u | (KeepSystemAwake ? 1u : 0u) | (KeepDisplayOn ? 2u : 0u);
			try { SetThreadExecutionState(flags); }
			catch (DllNotFoundException) { }
			catch (EntryPointNotFoundException) { }
		}
	}

	// Same shape as IsOptionSet and its other names (IsFeatureEnabled, CheckOption): ref slot of the table.
	bool IsSettingEnabled(ref string text) { return IsOptionSet(ref text); }
	bool IsTextSupported(ref string text) { return IsOptionSet(ref text); }
	// MainForm.Startup gates option rows on a looked-up file as MainForm.Catalog does with HasFile.
	bool IsPresent(string name) { return HasFile(name); }
	// ConfigUtil names SetEntryMode(entry, mode) so after LoadFileEntries, as ConfigUtil.Cleanups does.
	internal static void WriteLine(string entry, int mode) { SetEntryMode(entry, mode); }
	internal static void SetKeyValue(string entry, int mode) { SetEntryMode(entry, mode); }
	internal static void SetFileFlags(string entry, int mode) { SetEntryMode(entry, mode); }
	// MainForm.MenuHandlers writes the settings list as the other slices do with WriteFileFromStringCollection.
	void WriteLines(string filename, ref StringCollection list, bool unused) { WriteFileFromStringCollection(filename, ref list); }
	// ListViewAction targets (MainForm.Profile/.MenuHandlers): the else branch beside the Invoke clears the items itself.
	void ClearItems(ListView list) { list.Items.Clear(); }
	void ClearListItems(ListView list) { list.Items.Clear(); }

	// Inferred from callers (IsProcessElevated): asks the process token whether it is elevated;
	// false when the query fails (as where there is no such token call).
	[DllImport("advapi32.dll", SetLastError = true)]
	static extern bool OpenProcessToken(IntPtr process, uint access, out IntPtr token);
	[DllImport("advapi32.dll", SetLastError = true)]
	static extern bool GetTokenInformation(IntPtr token, int infoClass, out int info, int length, out int returned);
	static bool GetTokenElevation(IntPtr process, out bool elevated)
	{
		elevated = false;
		IntPtr token;
		int value, returned;
		try
		{
			// TOKEN_QUERY = 8, TokenElevation = 20.
			if (!OpenProcessToken(process, 8, out token) || !GetTokenInformation(token, 20, out value, 4, out returned))
				return false;
		}
		catch (DllNotFoundException) { return false; }
		catch (EntryPointNotFoundException) { return false; }
		elevated = value != 0;
		return true;
	}

	// Inferred from callers (MainForm.Options): the names ApplyOptions passes on for removal join privTerm3,
	// the list its kept-names loop fills; XPsp1 moves two names from privTerm2 (kept) to here.
	void getFileStats(string name) { privTerm3.Add(name); }
	void createFileArray(string[] names) { foreach (string name in names) getFileStats(name); }

	// Inferred from callers (ConfigUtil.CleanupPasses): removes the empty folders under the source's folder,
	// down to the given depth, then the folder itself when it is left empty.
	internal static void DeleteEmptyDirectories(string folder, int depth)
	{
		DeleteEmptyBelow(new System.IO.DirectoryInfo(sourcePath + folder), depth);
	}
	static void DeleteEmptyBelow(System.IO.DirectoryInfo dir, int depth)
	{
		if (!dir.Exists) return;
		if (depth > 0)
			foreach (System.IO.DirectoryInfo sub in dir.GetDirectories())
				DeleteEmptyBelow(sub, depth - 1);
		if (dir.GetFileSystemInfos().Length == 0) dir.Delete();
	}

	// A language group's display name, looked up in languageLines as LoadCatalog looks up language names.
	string GetGroupName(string group) { return LookupName(ref languageLines, group); }
	// After saving, the preset lists are rescanned: ShowMenuForMode(-1) (MainForm.MenuHandlers) does that.
	void RefreshSavedList() { ShowMenuForMode(-1); }
	// Inferred from callers (MainForm.MenuHandlers): redraws componentTree after its check states were set.
	void RefreshTreeView() { componentTree.Refresh(); }
	// Inferred from callers (MainForm.Session): an existing file is made writable before FileMode.Create,
	// as ApplyOptions clears attributes before moving a file.
	static void PrepareFile(string path) { if (File.Exists(path)) File.SetAttributes(path, FileAttributes.Normal); }

	// MainForm.Startup deletes a stale file by its full path, as DeleteFileIfExists (MainForm.CompressAndBurn) does.
	static void DeleteFile(string path) { DeleteFileIfExists(path); }
	// CopyFolderContents (MainForm.Wizard): the plain copy is CopyFileToFolder (MainForm.UpdateQueue), the
	// processed one CopyAndPackFile (MainForm.Tools), which packs the copy where the source is packed.
	void CopyFileDirect(FileInfo file, string target) { CopyFileToFolder(file, target); }
	void CopyFileWithCheck(FileInfo file, string target) { CopyAndPackFile(file.FullName, target); }
	// Inferred from callers (ConfigUtil.Cleanups, beside SetEntryMode): sets the entry's start mode to
	// 4, the disabled one, when asked.
	internal static void DisableEntry(string entry, bool disable) { if (disable) SetEntryMode(entry, 4); }
	// AddFilesFromDialog (MainForm.EntriesAndDrivers) adds the picked files to the add-ons page's list (payloadList,
	// MainForm.Joins), as the other adds to it do: the snapshot of the list, then AddFileToList.
	void AddAddons(string location, bool silentMode) { BuildFileList2(); AddFileToList(location, silentMode); }
	// MainForm.ListHandlers's check-all/uncheck-all handlers end with this where MainForm.MenuHandlers's same handlers call RefreshTreeView.
	void UpdateSelectionSummary() { RefreshTreeView(); }
	// The full rebuild of the entry list, as OnReloadClick in the same slice does.
	void RefreshAllLists() { RebuildItemList(true); }
	// PopulateOptionsGrid fills the new optionsBag (= Nt) before binding it, and the grid's refresh
	// reloads it: LoadNewTweakDefaults (MainForm.Session) sets exactly those spec names and has no other caller.
	void RefreshOptions() { LoadNewTweakDefaults(); }
	void ReloadOptions() { LoadNewTweakDefaults(); }
}

using System;
using System.Collections;
using System.Collections.Specialized;
using System.Diagnostics;
using System.Text;
using System.IO;
using System.Windows.Forms;

// MainForm's members that the slices call and no slice declares (the rest of them).
public sealed partial class MainForm : Form
{
	#region Start
	/// <summary>
	/// Keeps the arguments the program was started with for ProcessCommandLine.
	/// </summary>
	internal static void KeepCommandLine(string[] args)
	{
		commandLineArgs = args;
	}

	/// <summary>
	/// The value of an environment variable, empty when it is not set (read once, at type
	/// initialisation, so it must not throw).
	/// </summary>
	static string LookupValue(string name)
	{
		return Environment.GetEnvironmentVariable(name) ?? string.Empty;
	}

	/// <summary>
	/// Called first by OnFormLoad: the driver source and filter lists start from the defaults the
	/// constructor set up (the same keys a preset falls back to, MainForm.Profile).
	/// </summary>
	void InitializeLists()
	{
		driverSourceList.Clear();
		foreach (string entry in primaryDefaults)
			driverSourceList.Add(entry);
		driverFilterList.Clear();
		foreach (string entry in secondaryDefaults)
			driverFilterList.Add(entry);
	}
	#endregion

	#region Source
	/// <summary>
	/// Takes the folder typed in sourcePathTextBox as the source: sourcePath, sourceInfo and the
	/// navigation node 5 (whose value the callers compare with the typed text) follow it. A folder
	/// that does not exist changes nothing. Both callers pass false; none shows what true means.
	/// The source is also the working folder: the slices test workingFolder + name and then read
	/// the bare name (LoadAllSettings), and copy a file to sourcePath + separator + name before
	/// reading it bare (CopyFileWithFallback), so bare names are read in the source's folder.
	/// LoadAllSettings then loads its lists and profile texts, which the pinned accounts take.
	/// </summary>
	void LoadSourceFolder(bool unused)
	{
		string folder = sourcePathTextBox.Text.Trim();
		if (folder.Length == 0 || !Directory.Exists(folder))
			return;
		sourcePath = folder.TrimEnd('\\', '/');
		sourceInfo = new DirectoryInfo(sourcePath);
		((LabelProvider)bfq.Nodes[5]).Value = sourcePathTextBox.Text;
		workingFolder = sourcePath + Path.DirectorySeparatorChar;
		Environment.CurrentDirectory = sourcePath;
		LoadAllSettings();
		if (sourceListView.Items.Count < 2)
			UpdateSourceButtons();
	}

	// MainForm.WindowHandlers's name for the same step.
	void ApplySourceSelection(bool unused) { LoadSourceFolder(unused); }

	/// <summary>
	/// The thread body OnUpdateClick starts after a file of the source was picked: the file's folder
	/// (PathOfFileToOpen) is loaded as the source, on the form's thread.
	/// </summary>
	void LoadSource()
	{
		MethodInvoker load = delegate
		{
			sourcePathTextBox.Text = PathOfFileToOpen;
			LoadSourceFolder(false);
		};
		if (InvokeRequired)
			Invoke(load);
		else
			load();
	}

	// OnUpdateClick starts this one on older systems; nothing in the slices makes it differ.
	void LoadSourceLegacy() { LoadSource(); }

	/// <summary>
	/// Shows the driver source and filter lists a preset has just set (MainForm.Profile) in the two
	/// driver list boxes, enabled and with the first entry selected when they hold any, as
	/// OnFilterSelectionChanged does.
	/// </summary>
	void LoadDriverList()
	{
		lbDriverComponent.Items.Clear();
		foreach (string entry in driverSourceList)
			lbDriverComponent.Items.Add(entry);
		lbDriverFilter.Items.Clear();
		foreach (string entry in driverFilterList)
			lbDriverFilter.Items.Add(entry);
		lbDriverComponent.Enabled = lbDriverComponent.Items.Count > 0;
		if (lbDriverComponent.Enabled)
			lbDriverComponent.SelectedIndex = 0;
		lbDriverFilter.Enabled = lbDriverFilter.Items.Count > 0;
		if (lbDriverFilter.Enabled)
			lbDriverFilter.SelectedIndex = 0;
	}
	#endregion

	#region Packages
	/// <summary>
	/// Runs a program hidden in workingFolder and waits for it, as ExtractAndIntegrate runs a
	/// package.
	/// </summary>
	void RunProgram(string fileName, string arguments)
	{
		Process process = new Process();
		process.StartInfo.WorkingDirectory = workingFolder;
		process.StartInfo.UseShellExecute = false;
		process.StartInfo.WindowStyle = ProcessWindowStyle.Hidden;
		process.StartInfo.CreateNoWindow = true;
		process.StartInfo.FileName = fileName;
		process.StartInfo.Arguments = arguments;
		process.Start();
		process.WaitForExit();
		process.Close();
	}

	/// <summary>
	/// A package that integrates itself: it is run with its own switches. With appendSource the
	/// source folder follows the switches, closed as ExtractAndIntegrate closes a folder argument;
	/// a script line (MainForm.InstallPackage:249) brings its whole argument string.
	/// </summary>
	void IntegrateSubPackage(string packageFile, string switches, bool appendSource)
	{
		RunProgram(packageFile, appendSource ? switches + sourceFolder + StringLookup.Get(-1445330342) : switches);
	}

	/// <summary>
	/// A package that cannot be integrated (ExtractAndIntegrate hands it off): the package is put
	/// into workingFolder under its lower-cased file name and its command is added to the same
	/// section of addedEntries as the commands MainForm.InstallPackage:633 adds.
	/// </summary>
	void ProcessOtherPackage(string packageFile, string displayName, string tempFolder)
	{
		string fileName = Path.GetFileName(packageFile).ToLowerInvariant();
		File.Copy(packageFile, Path.Combine(workingFolder, fileName), true);
		AddSectionEntry(StringLookup.Get(-1445427672) + fileName + StringLookup.Get(-1445330342), ref addedEntries, StringLookup.Get(-1445414892));
	}
	#endregion

	#region Files
	/// <summary>
	/// DecideFileCopy's replace step: the modified file takes the place of the source's file. A
	/// packed source file (its name ends with the packed suffix) gets a cabinet of the modified
	/// file under the name the old cabinet stored; any other is overwritten with a copy.
	/// </summary>
	void OverwriteOriginal(FileInfo modified, FileInfo original)
	{
		File.SetAttributes(original.FullName, FileAttributes.Normal);
		if (!original.Name.EndsWith(StringLookup.Get(-1445446493)))
		{
			File.Copy(modified.FullName, original.FullName, true);
			return;
		}
		string storedName = GetCabinetFileName(original.FullName);
		ArrayList files = new ArrayList();
		files.Add(new string[] { modified.FullName, storedName.Length > 0 ? storedName : modified.Name });
		File.Delete(original.FullName);
		new CabLib.Compress().CompressFileList(files, original.FullName, false, true, 0);
	}
	#endregion

	#region Burn
	/// <summary>
	/// StartBurn ends methods 0 and 2 (and an erase before a burn) at GenerateSmartReferences; the
	/// engine's end of it goes on to BurnDisc, the only way to its cases 0 and 2.
	/// </summary>
	void BurnAfterReferences(bool failed, long savedBytes)
	{
		if (failed)
			RestoreControls();
		else
			BurnDisc();
	}
	#endregion

	#region Threaded UI setters
	/// <summary>
	/// Sets the value of the control of that name (a check box is ticked for a value other than
	/// 0, a list or combo box selects that index, an up-down, track bar or progress bar takes the
	/// value), through Invoke when called off the control's thread. The only caller passes false
	/// as the third argument; no caller shows what true means.
	/// </summary>
	public void SetControlValue(string control, int value, bool unused)
	{
		Control[] found = Controls.Find(control, true);
		if (found.Length == 0)
			return;
		Control target = found[0];
		if (target.InvokeRequired)
		{
			target.Invoke(new Action<string, int, bool>(SetControlValue), control, value, unused);
			return;
		}
		if (target is CheckBox)
			((CheckBox)target).Checked = value != 0;
		else if (target is ListControl)
			((ListControl)target).SelectedIndex = value;
		else if (target is NumericUpDown)
			((NumericUpDown)target).Value = value;
		else if (target is TrackBar)
			((TrackBar)target).Value = value;
		else if (target is ProgressBar)
			((ProgressBar)target).Value = value;
	}
	#endregion

	#region Other names
	// The slices name these declared members so.
	static void WriteFileLines(string filename, ref StringCollection list) { WriteFileFromStringCollection(filename, ref list); }
	static void ReadScriptLines(string filename, ref StringCollection list, bool lowerCase, bool trimLines) { ProcessList(filename, ref list, lowerCase, trimLines); }
	static Encoding DetectCodePage(string path) { return DetectEncoding(path); }
	void SetChecked(ref CheckBox control, bool value) { SetControlValue(ref control, value); }
	// MainForm.Catalog looks a language's name up in the key = "value" lines as GetSettingValue reads them.
	string LookupName(ref StringCollection lines, string key) { return GetSettingValue(ref lines, key); }
	// OnUpdateClick's status line while the source loads.
	void SetStatusCaption(string text) { SetStatusText(text); }

	/// <summary>
	/// The name LoadCatalog's first pass stored for a language id in languageNames
	/// ("id&lt;listSeparator&gt;name"); the id itself when none was stored.
	/// </summary>
	string GetLanguageName(string languageId)
	{
		foreach (string entry in languageNames)
			if (entry.StartsWith(languageId + listSeparator))
				return entry.Substring(languageId.Length + 1);
		return languageId;
	}

	/// <summary>
	/// Whether a file or a folder of that path exists.
	/// </summary>
	static bool PathExists(ref string path)
	{
		return File.Exists(path) || Directory.Exists(path);
	}
	#endregion

	#region Burn page
	/// <summary>
	/// The burn page's method buttons, in burnMethod's order (0 burn the tree, 1 burn an image file,
	/// 2 write an image file, 3 erase): the checked one sets burnMethod, and the burn button takes
	/// the text RestoreControls gives it for that method.
	/// </summary>
	void OnBurnMethodChanged(object sender, EventArgs e)
	{
		RadioButton button = (RadioButton)sender;
		if (!button.Checked) return;
		burnMethod = burnOptionsGroup.Controls.IndexOf(button);
		burnButton.Text = elems[burnMethod == 2 ? 33 : burnMethod == 3 ? 1579 : 1578];
	}
	#endregion
}

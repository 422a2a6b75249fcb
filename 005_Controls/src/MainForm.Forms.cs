using System;
using System.Collections.Specialized;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

// Members the slices call in another form than the one declared (other argument types or count,
// or an Invoke target under the short name biz). Each forwards to the declared member.
public sealed partial class MainForm : Form
{
	// The file list as MainForm.Wizard copies it for the worker (FileEntry items; MainForm.AnswerFile/.RunUpdate read
	// it as afm). MainForm.Options's fileCount is another list, so the count has its own field.
	System.Collections.ArrayList afm = new System.Collections.ArrayList();
	int fileListCount;

	// SaveSession (MainForm.Session) tests a bag value as IsFlaggedValue does.
	private bool IsChecked(object value) { return IsFlaggedValue(value); }

	// MainForm.Options passes the FileInfo itself.
	public Version GetFileVersion(FileInfo file) { return GetFileVersion(file.FullName); }

	// MainForm.WindowHandlers refreshes the texts as the language box's handler does.
	private void HandleLoadClick() { HandleLoadClick(this, EventArgs.Empty); }

	// MainForm.Catalog reads one section's lines with a filter, through this.
	string[] GetSectionLines(ref StringCollection lines, string section, string filter) { return GetFilteredSectionLines(ref lines, section, filter); }

	/// <summary>
	/// Adds line to the end of the section in list (after its last non-empty line), with the
	/// header test of GetFilteredSectionLines; a missing section is appended with its header.
	/// Nothing is checked for duplicates, so callers that must add a line once test first.
	/// </summary>
	static void AddSectionEntry(string line, ref StringCollection list, string section)
	{
		string marker = StringLookup.btg(-1445322295);
		string header = marker + section + StringLookup.btg(-1445281426);
		int start = -1;
		for (int i = 0; i < list.Count && start < 0; i++)
			if (list[i].StartsWith(header, ignoreCase))
				start = i;
		if (start < 0)
		{
			list.Add(header);
			list.Add(line);
			return;
		}
		int at = start + 1;
		for (int i = start + 1; i < list.Count && !list[i].StartsWith(marker); i++)
			if (list[i].Length > 0)
				at = i + 1;
		list.Insert(at, line);
	}
	// MainForm.MenuHandlers (through this.), MainForm.Installation/.ConfigFiles/.RunUpdate (biz, bjb) name it so.
	void AddToSection(string line, ref StringCollection list, string section) { AddSectionEntry(line, ref list, section); }
	static void biz(string line, ref StringCollection list, string section) { AddSectionEntry(line, ref list, section); }
	static void bjb(string line, ref StringCollection list, string section) { AddSectionEntry(line, ref list, section); }

	/// <summary>
	/// The size of every file below the folder, in MiB like the other sizes of the program.
	/// </summary>
	double GetDirectorySize(DirectoryInfo folder)
	{
		long bytes = 0;
		foreach (FileInfo file in folder.GetFiles("*", SearchOption.AllDirectories))
			bytes += file.Length;
		return bytes / 1048576.0;
	}

	// biz in the short-named slices (Installation, ConfigFiles, UpdateQueue, AnswerFile, RunUpdate,
	// SourceLoad), by argument shape.
	void biz(Control control, string text) { SetControlText(control, text); }
	void biz(Control control, Font font) { SetLabelFont(control, font); }
	void biz(Control control, bool enabled) { SetControlEnabled(control, enabled); }
	bool biz(PropertyBag bag, string key) { return IsFlaggedProperty(bag, key); }
	bool biz(ref CheckBox box) { return IsChecked(ref box); }
	void biz(ref ComboBox box) { RebuildSortCombo(ref box); }
	static void biz(ref StringCollection lines) { RemoveBlankLines(ref lines); }
	Version biz(string file) { return GetFileVersion(file); }
	double biz(DirectoryInfo folder) { return GetDirectorySize(folder); }
	static void biz(string filename, ref StringCollection list, bool lowerCase, bool trimLines) { ProcessList(filename, ref list, lowerCase, trimLines); }
}

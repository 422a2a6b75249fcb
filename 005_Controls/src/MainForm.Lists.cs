using System.IO;
using System.Windows.Forms;

// List steps the slices call that no file of the first commit holds (README, "005 steps in no
// file"), written from what their callers and the code beside them show.
public sealed partial class MainForm : Form
{
	/// <summary>
	/// Adds a file to the update list (payloadList) as a PayloadListItem that shows its file name and
	/// keeps its path as the payload, which the run later reads back as "text|path" (MainForm.UpdateQueue).
	/// The callers run BuildFileList2 just before, so itemSnapshot holds every item already listed
	/// as text, separator and lower-cased path: a path found there, in any case, is not added twice.
	/// No caller shows what the flag changes, so it is not read.
	/// </summary>
	void AddFileToList(string file, bool flag)
	{
		string entry = StringLookup.Get(-1445459727) + file.ToLowerInvariant();
		foreach (string item in itemSnapshot)
		{
			if (item.EndsWith(entry))
				return;
		}
		payloadList.Items.Add(new PayloadListItem(file, Path.GetFileName(file)));
	}

	/// <summary>
	/// Adds a package file to packageList as a ListEntry of its path, with the text as its value.
	/// AddFileByPath (MainForm.WindowHandlers) has already refused a package in a folder that holds a listed
	/// one. No caller shows what the flag changes, so it is not read.
	/// </summary>
	void AddPackage(string package, bool flag, string text)
	{
		packageList.Items.Add(new ListEntry(package, string.Empty, text));
	}

	/// <summary>
	/// Puts back the two pinned "folder" entries the accounts list always starts with, when fewer
	/// than two were loaded: positions 0 and 1, titled textTable[50] and [1433] (the titles
	/// WriteSettingsFile and the title check take as unchanged), with the key and flags
	/// CreateNewEntry gives a new entry. Only position 0's title is offered in sourceComboBox, after
	/// its fixed first entry, and only while hideFirstSource is clear, as ApplyProfile offers them.
	/// </summary>
	void UpdateSourceButtons()
	{
		if (sourceComboBox.Items.Count == 0)
			sourceComboBox.Items.Add(textTable[594]);
		for (int i = sourceListView.Items.Count; i < 2; i++)
		{
			EntryListViewItem entry = new EntryListViewItem(textTable[1443], textTable[i == 0 ? 50 : 1433], string.Empty, string.Empty, string.Empty, true, true, false, true, true);
			sourceListView.Items.Add(entry);
			if (i == 0 && !hideFirstSource)
				sourceComboBox.Items.Add(entry.Title());
		}
	}
}

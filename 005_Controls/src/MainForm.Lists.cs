using System.IO;
using System.Windows.Forms;

// List steps the slices call that no file of the first commit holds (README, "005 steps in no
// file"), written from what their callers and the code beside them show.
public sealed partial class MainForm : Form
{
	/// <summary>
	/// Adds a file to the update list (itemList) as a PayloadListItem that shows its file name and
	/// keeps its path as the payload, which the run later reads back as "text|path" (MainForm.11).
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
		itemList.Items.Add(new PayloadListItem(file, Path.GetFileName(file)));
	}

	/// <summary>
	/// Adds a package file to packageList as a ListEntry of its path, with the text as its value.
	/// AddFileByPath (MainForm.20) has already refused a package in a folder that holds a listed
	/// one. No caller shows what the flag changes, so it is not read.
	/// </summary>
	void AddPackage(string package, bool flag, string text)
	{
		packageList.Items.Add(new ListEntry(package, string.Empty, text));
	}
}

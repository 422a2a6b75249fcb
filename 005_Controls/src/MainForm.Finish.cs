using System.IO;
using System.Windows.Forms;

// Short names of MainForm.Installation/.ConfigFiles/.UpdateQueue/.AnswerFile and .RunUpdate that no other file declares, joined to their twins
// where the statements around the call show one, otherwise written from what the callers do.
public sealed partial class MainForm
{
	// RunUpdate (MainForm.RunUpdate:23) unpacks under ahz before the run what it packs under ahz after it
	// (CompressFolderToCab, MainForm.RunUpdate:231-240, the inverse of RestoreFolder): ConfigureImageEntries, not silent.
	void bjb(bool silent) { ConfigureImageEntries(silent); }

	// OnActionButtonClick's other branch (MainForm.ConfigFiles:909): the confirmed cancel sets agu, enables
	// ask and puts avp back; ShowBusyState, which nothing calls, does the opposite and starts the
	// copy of sourcePath to aol.
	void bja(bool start) { ShowBusyState(); }

	// The handler AddListEntry hands the finished package's name and queue index to (MainForm.UpdateQueue:328):
	// the name is listed in aun. Inferred from its callers.
	void biz(string text, int index) { aun.Items.Add(text); }

	// The value written after the key when axa has a selection (MainForm.AnswerFile:361): its text.
	// Inferred from its caller.
	string bwm() { return axa.SelectedItem.ToString(); }

	// "Some entries pull in several files" (MainForm.Installation:27-35): the names of the files in that
	// folder of the working copy, each then marked with FileList.va; none when it is missing.
	// Inferred from its callers.
	static string[] bwg(string folder)
	{
		if (!Directory.Exists(folder))
			return new string[0];
		string[] names = Directory.GetFiles(folder);
		for (int i = 0; i < names.Length; i++)
			names[i] = Path.GetFileName(names[i]);
		return names;
	}

	// Called only when HasComponent finds the component offered (MainForm.UpdateQueue:48-148, after the package
	// that brings it was applied): its node is unticked, so the component is kept. Inferred from
	// its callers.
	void bja(ref string text)
	{
		TreeNode node = (TreeNode)componentNodes[text];
		if (node == null)
			return;
		if (componentTree.InvokeRequired)
			componentTree.Invoke(new MethodInvoker(delegate { componentTree.SetCheckState(node, NodeKind.NodeCheckState.Unchecked); }));
		else
			componentTree.SetCheckState(node, NodeKind.NodeCheckState.Unchecked);
	}
}

/// <summary>
/// MainForm.Installation:790's name for an entry's source: EntryListViewItem's readers and writers come in
/// pairs (Key, Title, Path, Source, Target), and g is the seventh short name, the fourth reader.
/// </summary>
internal static class EntryListViewItemNames
{
	internal static string g(this EntryListViewItem item) { return item.Source(); }
}

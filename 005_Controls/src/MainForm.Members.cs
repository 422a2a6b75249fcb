using System;
using System.Collections.Specialized;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Text;
using System.Threading;
using System.Windows.Forms;

// MainForm's members that the slices call and no slice declares.
public sealed partial class MainForm : Form
{
	#region Start check
	/// <summary>
	/// The file whose signature ShowStatusForState checks at start: the info file beside the
	/// program (its name is not in the source).
	/// </summary>
	static string infoFilePath = Path.Combine(Application.StartupPath, "info.dat");

	/// <summary>
	/// The signatures the start check accepts, as pairs of halves. Nobody has them: each half is
	/// a character that no hex signature (and no empty one) holds, so no pair equals the
	/// signature of any file or of none, and the check never passes.
	/// </summary>
	static readonly string hashPart1 = "-", hashPart2 = "-", hashPart3 = "-", hashPart4 = "-",
		hashPart5 = "-", hashPart6 = "-", hashPart7 = "-", hashPart8 = "-";

	/// <summary>
	/// MD5 of the file's bytes as 32 lower-case hex digits; empty when the file is missing.
	/// </summary>
	static string GetFileSignature(string path)
	{
		if (!File.Exists(path))
			return string.Empty;
		using (MD5 md5 = MD5.Create())
		using (FileStream stream = File.OpenRead(path))
			return string.Concat(md5.ComputeHash(stream).Select(b => b.ToString("x2")));
	}
	#endregion

	#region Text files
	/// <summary>
	/// The text encoding of a file from its byte order mark: UTF-8, UTF-16 little or big endian;
	/// without a mark the system ANSI code page, as the files are written elsewhere.
	/// </summary>
	static Encoding DetectEncoding(string path)
	{
		byte[] bom = new byte[3];
		int n;
		using (FileStream stream = File.OpenRead(path))
			n = stream.Read(bom, 0, 3);
		if (n >= 3 && bom[0] == 0xEF && bom[1] == 0xBB && bom[2] == 0xBF)
			return Encoding.UTF8;
		if (n >= 2 && bom[0] == 0xFF && bom[1] == 0xFE)
			return Encoding.Unicode;
		if (n >= 2 && bom[0] == 0xFE && bom[1] == 0xFF)
			return Encoding.BigEndianUnicode;
		return Encoding.Default;
	}

	/// <summary>
	/// Reads the lines of a text file, in its own encoding, into list in place of what it held (the
	/// run saves lists and reads them back after a tool or step changed the file, MainForm.UpdateQueue:54-68,
	/// 13:83-89); lowerCase and trimLines lower-case and trim each line. A missing file leaves the
	/// list as it is.
	/// </summary>
	public static void ProcessList(string filename, ref StringCollection list, bool lowerCase, bool trimLines)
	{
		if (!File.Exists(filename))
			return;
		list.Clear();
		using (StreamReader reader = new StreamReader(filename, DetectEncoding(filename)))
		{
			string line;
			while ((line = reader.ReadLine()) != null)
			{
				if (lowerCase)
					line = line.ToLowerInvariant();
				if (trimLines)
					line = line.Trim();
				list.Add(line);
			}
		}
	}

	/// <summary>
	/// Writes the list back to the file, one line each, leaving out the lines that were blanked
	/// (that is how the filters remove lines). An existing file keeps its encoding; a new one is
	/// written in the system ANSI code page.
	/// </summary>
	public static void WriteFileFromStringCollection(string filename, ref StringCollection list)
	{
		Encoding encoding = File.Exists(filename) ? DetectEncoding(filename) : Encoding.Default;
		using (StreamWriter writer = new StreamWriter(filename, false, encoding))
			foreach (string line in list)
				if (line.Length > 0)
					writer.WriteLine(line);
	}

	// The other slices name the same writer so.
	public static void SaveList(string filename, ref StringCollection list) { WriteFileFromStringCollection(filename, ref list); }
	public static void WriteList(string filename, ref StringCollection list) { WriteFileFromStringCollection(filename, ref list); }
	public static void WriteArrayToFile(string filename, ref StringCollection list) { WriteFileFromStringCollection(filename, ref list); }

	/// <summary>
	/// Adds the entry in lower case, as the lists are compared; duplicates are the caller's to avoid.
	/// </summary>
	static void AddToList(string entry, ref StringCollection list)
	{
		list.Add(entry.ToLowerInvariant());
	}
	#endregion

	#region Cabinets
	/// <summary>
	/// The name of the first file stored in a packed file (a cabinet), read from its header;
	/// empty for a file that is no cabinet.
	/// </summary>
	static string GetCabinetFileName(string path)
	{
		byte[] cab = File.ReadAllBytes(path);
		if (cab.Length < 36 || Encoding.ASCII.GetString(cab, 0, 4) != "MSCF" || BitConverter.ToUInt16(cab, 28) == 0)
			return string.Empty;
		// The first file entry: 16 bytes of sizes, folder, date, time and attributes, then the
		// name up to a zero byte.
		int name = (int)BitConverter.ToUInt32(cab, 16) + 16, end = name;
		while (end < cab.Length && cab[end] != 0)
			end++;
		return Encoding.Default.GetString(cab, name, end - name);
	}

	/// <summary>
	/// Files in the folder being packed, counted before compressing for OnCabProgress.
	/// </summary>
	int totalFiles;

	/// <summary>
	/// All files below the folder, subfolders included, as CompressFolder packs them.
	/// </summary>
	static int CountDirectoryFiles(DirectoryInfo folder)
	{
		return folder.GetFiles("*", SearchOption.AllDirectories).Length;
	}

	/// <summary>
	/// CabLib's status event: moves the compress progress bar to the share of totalFiles packed.
	/// </summary>
	void OnCabProgress(int filesDone)
	{
		if (totalFiles > 0)
			compressProgressPanel.setProgressBar(Math.Min(100, filesDone * 100 / totalFiles));
	}

	/// <summary>
	/// Unpacks every file of a cabinet into the folder.
	/// </summary>
	static void ExtractCab(string cabFile, string folder)
	{
		new CabLib.Extract().ExtractFile(cabFile, folder);
	}

	static void ExtractCabinet(string cabFile, string folder) { ExtractCab(cabFile, folder); }

	/// <summary>
	/// Puts a file of an update package into workingFolder under the given name, replacing what is
	/// there: a packed file (a cabinet, "MSCF" at its start) is expanded, any other file copied.
	/// </summary>
	void ExpandFile(string source, string name)
	{
		string target = Path.Combine(workingFolder, name.TrimStart('\\', '/'));
		byte[] head = new byte[4];
		using (FileStream stream = File.OpenRead(source))
			stream.Read(head, 0, 4);
		if (Encoding.ASCII.GetString(head) != "MSCF")
		{
			File.Copy(source, target, true);
			return;
		}
		string unpacked = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());
		try
		{
			ExtractCab(source, unpacked);
			File.Copy(Directory.GetFiles(unpacked)[0], target, true);
		}
		finally
		{
			Directory.Delete(unpacked, true);
		}
	}
	#endregion

	#region Burn page
	// The state of the burn page and its external tool (MainForm.CompressAndBurn). burnMethod is the output:
	// 0 burn the tree, 1 burn an image file, 2 write an image file, 3 erase.
	int burnMethod;
	string burnImageFilename = string.Empty;
	bool eraseBeforeBurn;
	double isoImageInMB;
	string extractedBootImage = string.Empty;
	OpenFileDialog openImageDialog = new OpenFileDialog();
	// One tool process, set up afresh for each run.
	Process toolProcess = new Process();
	Thread toolThread, burnThread, workerThread, errorReaderThread, outputReaderThread;
	// The last progress figure read from the tool's output.
	int progress;
	// Set while CancelBurn kills the tool and removes its partial image.
	bool cancelJob;
	// The keep-awake setting from before a burn, for after it.
	bool previousKeepAwake;
	// The folder a cabinet is unpacked into between ExtractToTempFolder and RecompressTempFolder.
	string moveSrc = string.Empty;
	#endregion

	#region Component tree
	/// <summary>
	/// Adds a component node under the category node at categoryIndex of componentTree, through
	/// Invoke when called off the tree's thread. The comment is one string (string.Empty for none).
	/// </summary>
	void AddComponent(ref string text, ref string key, double size, ItemActionHandler action, bool enabled, string comment, int categoryIndex, string[] dependents)
	{
		AddComponentNode(new TreeItemNode(ref text, ref key, size, ref action, enabled, ref comment, dependents), categoryIndex);
	}

	/// <summary>
	/// The same with several comment strings.
	/// </summary>
	void AddComponent(ref string text, ref string key, double size, ItemActionHandler action, bool enabled, string[] comments, int categoryIndex, string[] dependents)
	{
		AddComponentNode(new TreeItemNode(ref text, ref key, size, ref action, enabled, ref comments, dependents), categoryIndex);
	}

	void AddComponentNode(TreeNode node, int categoryIndex)
	{
		componentNodes[node.Text] = node;
		TreeNode category = componentTree.Nodes[categoryIndex];
		if (componentTree.InvokeRequired)
			componentTree.Invoke(new AddChildNodeHandler(AddChildNode), new object[] { category, node });
		else
			category.Nodes.Add(node);
	}
	#endregion

	#region Presets and command line
	/// <summary>
	/// The arguments the program was started with, without the program's own path.
	/// </summary>
	static string[] commandLineArgs = Environment.GetCommandLineArgs().Skip(1).ToArray();

	// The preset menu and list name SaveSession and ApplyProfile so.
	void SavePreset(string name) { SaveSession(name); }
	// OnStartClicked (MainForm.Wizard) first moves aside the files named textTable[450] + each of the
	// two suffixes SaveSession writes after a preset's name, then calls PrepareTarget(textTable[450]);
	// MainForm.Options copies those two files of the presets folder (tRoot) into the result.
	void PrepareTarget(string name) { SaveSession(name); }
	void ApplyPreset(string name, int loadObject) { ApplyProfile(name, loadObject, false); }
	void LoadPreset(string name, int loadObject) { ApplyProfile(name, loadObject, false); }
	void LoadPreset(string name, int loadObject, bool builtin) { ApplyProfile(name, loadObject, builtin); }
	#endregion

	#region Invoke targets
	// What the slices hand to Invoke to change a control on its own thread; each does what the
	// caller's branch for the control's own thread does.
	void SetControlText(Control control, string text) { control.Text = text; }
	void SetProgressText(Control control, string text) { control.Text = text; }
	void SetLabelText(Control label, string text) { label.Text = text; }
	void SetButtonText(Control button, string text) { button.Text = text; }
	void SetLabelFont(Control label, System.Drawing.Font font) { label.Font = font; label.ForeColor = System.Drawing.SystemColors.WindowText; }
	void SetPanelEnabled(Control control, bool enabled) { control.Enabled = enabled; }
	void SetProgressPanelEnabled(Control control, bool enabled) { control.Enabled = enabled; }
	void SetTreeEnabled(Control control, bool enabled) { control.Enabled = enabled; }
	void SetButtonEnabled(Control button, bool enabled) { button.Enabled = enabled; }
	void SetControlEnabled(Control control, bool enabled) { control.Enabled = enabled; }
	void FocusControl(Control control) { control.Focus(); }
	void AddListItem(ListView list, ListViewItem item) { list.Items.Add(item); }
	void RefreshPropertyGrid(PropertyGrid grid) { grid.Refresh(); }
	void ClearTreeNodes(TreeView tree) { tree.Nodes.Clear(); }
	void SetTreeSorted(TreeView tree, bool sorted) { tree.Sorted = sorted; }
	void AddTreeNode(TreeNode node, TreeView tree) { tree.Nodes.Add(node); }
	void AppendTreeNode(TreeNode node, TreeView tree) { tree.Nodes.Add(node); }
	void RemoveTreeNode(TreeNode node, TreeView tree) { tree.Nodes.Remove(node); }
	void InsertTreeNode(TreeNode node, TreeView tree, int index) { tree.Nodes[index].Nodes.Add(node); }
	void AddChildNode(TreeNode parent, TreeNode child) { parent.Nodes.Add(child); }
	void RefreshWizardBar() { ui.UpdateButtons(); }
	void UpdateWizardButtons() { wizard.UpdateNavigation(); }
	void RefreshPanelView() { pagePanel.UpdateView(); }
	#endregion
}

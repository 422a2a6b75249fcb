using System;
using System.Collections.Specialized;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Text;
using System.Windows.Forms;

// The names the descriptive slices and ConfigUtil read that no other file declares: forwarders
// where a declared twin exists, otherwise plain members inferred from their callers.
public sealed partial class MainForm : Form
{
	// MainForm.2/.4/.5 build preset files as presetDirectory + name, like presetsPath in MainForm.18.
	static ref string presetDirectory => ref presetsPath;
	// ConfigUtil.3/.5 detect a text file's encoding to rewrite it in the same one.
	internal static Encoding FileLevelEncoding(string path) { return DetectEncoding(path); }
	internal static Encoding DetectTextFileEncoding(string path) { return DetectEncoding(path); }
	// The program's icon, drawn by AboutForm; the resource is not in the source (blank placeholder).
	internal static Icon programIcon = MemberLookup.GetImage(typeof(MainForm), "programIcon");

	// Inferred from callers: the lines LoadVersionList (MainForm.15) scans for the version section.
	static StringCollection configLines = new StringCollection();
	// Inferred from callers: the window and message of the copy-done notice (MainForm.15) and of
	// ActivateWindow (MainForm.2); nothing in the source sets them.
	static IntPtr notifyHandle, targetWindowHandle;
	static int copyDoneMessage, activationMessage;
	// Inferred from callers (ConfigUtil.7): section names RemoveEntry keeps, and the suffix of path lines.
	internal static string reservedSection = string.Empty, reservedSectionAlt = string.Empty, pathSuffix = string.Empty;
	// ConfigUtil.cs and MainForm.3 test the same folders (-1445302421/-1445302437) under this flag.
	internal static bool IsRestricted;
	// Inferred from callers (ConfigUtil.3): the base under which a mounted image's folder is removed.
	internal static string imagePath = string.Empty;
	// The boot image check box carries the hint naming the boot file in use (MainForm.14).
	Control bootFileControl { get { return chkBootImage; } }

	// Inferred from callers (MainForm.21): the hint texts the rkclc* check boxes show on hover.
	HintText hintCUHives = new HintText(), hintDefHives = new HintText(), hintLMHives = new HintText(), hintOEMInfo = new HintText(),
		hintCLHives = new HintText(), hintUSHives = new HintText(), hintHALHives = new HintText(), hintRSOP = new HintText();
	internal sealed class HintText
	{
		public string Text = string.Empty;
		public string HintNeeded() { return Text; }
	}

	// Inferred from callers (_extended.cs LabelProvider): sets the text of the tree's node at index.
	internal static void UpdateNode(TreeView tree, int index, string text) { tree.Nodes[index].Text = text; }

	// Inferred from callers (MainForm.14): keeps the system (and display) awake while a burn runs.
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
}

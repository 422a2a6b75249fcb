using System;
using System.Collections.Specialized;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Xunit;

public class MainFormRunTests
{
	const BindingFlags Static = BindingFlags.Static | BindingFlags.NonPublic;
	static T C<T>(MainForm form, string name) { return (T)MainFormHarness.Get(form, name); }

	// From a fresh form: the source loaded from its button, the answer file's values chosen, and the
	// process page entered, which starts the run. The run writes the answer file, then runs on a
	// worker thread to its end and writes back the lists the source load read.
	[Fact]
	public void RunFromAFreshFormWritesTheAnswerFileAndTheListsTheSourceLoaded()
	{
		string dir = MainFormHarness.NewSource(), cwd = Environment.CurrentDirectory, profile = StringLookup.btg(-1445320164), list = StringLookup.Get(-1445420710);
		string patch = Path.Combine(Path.GetDirectoryName(dir), "p" + StringLookup.btg(-1445404389) + StringLookup.btg(-1445447072));
		string[] table = (string[])MainFormHarness.Get(typeof(MainForm), "textTable");
		// the profile's section the answer file's accounts go into
		File.WriteAllText(Path.Combine(dir, profile), "[" + StringLookup.btg(-1445419479) + "]\r\n");
		// a list the source load reads (aip's) and one the run reads (found under the source's folder key, read by its bare name)
		File.WriteAllText(Path.Combine(dir, StringLookup.btg(-1445418400)), "entry1\r\n");
		File.WriteAllText(dir + StringLookup.Get(-1445439731) + list, "");
		File.WriteAllText(dir + StringLookup.Get(-1445439731) + profile, "");
		File.WriteAllText(Path.Combine(dir, list), "entry1\r\n");
		StringCollection aip = (StringCollection)MainFormHarness.Get(typeof(MainForm), "aip");
		aip.Clear();
		MainForm form = MainFormHarness.Loaded();
		try
		{
			MainFormHarness.LoadSource(form, dir);
			// the two pinned accounts renamed in the title box
			Assert.NotEqual(IntPtr.Zero, C<ListView>(form, "compList").Handle);
			foreach (int i in new[] { 0, 1 })
			{
				C<ListView>(form, "compList").SelectedItems.Clear();
				C<ListView>(form, "compList").Items[i].Selected = true;
				C<Control>(form, "compName").Text = "Account" + i;
			}
			C<ComboBox>(form, "cbDriverSource").Items.Add("x"); C<ComboBox>(form, "cbDriverSource").SelectedIndex = 0;
			C<Control>(form, "avv").Text = "T3";
			foreach (string box in new[] { "axm", "axl", "axk", "axj", "axi" }) C<Control>(form, box).Text = "ABCDE";
			foreach (string box in new[] { "atc", "ate", "atg" }) C<ComboBox>(form, box).SelectedIndex = C<ComboBox>(form, box).Items.Add(box == "ate" ? "1024x768" : table[549]);
			C<CheckBox>(form, "chkSettings").Checked = true;
			// the options ticked with a build text that is no number, which the run leaves out
			C<CheckBox>(form, "chkOptions").Checked = true; C<Control>(form, "txtBuild").Text = "abc";
			typeof(MainForm).GetField("skipConfirmation", Static).SetValue(null, true);
			// "Integrate" ticked, and an update package of the user's, a one-file patch, added from the update list's button
			File.WriteAllText(patch, "patch");
			// the package list's file the source holds, as the run's update pass expects
			File.WriteAllText(Path.Combine(dir, StringLookup.btg(-1445412874)), "");
			C<CheckBox>(form, "chkIntegrate").Checked = true;
			MainFormHarness.Accept(patch);
			MainFormHarness.Call(form, "OnAddFilesClick", form, EventArgs.Empty);
			// an entry typed into the entry page's box and added with its button
			C<Control>(form, "entryBox").Text = "typed";
			MainFormHarness.Call(C<Button>(form, "addEntryButton"), "OnClick", EventArgs.Empty);
			// one file in the (enabled) file list and its box ticked: the run takes the file list's branch
			C<ListView>(form, "fileList").Items.Add(new FileEntry("f", Path.Combine(dir, "f")));
			C<CheckBox>(form, "aui").Checked = true;
			string preset = (string)MainFormHarness.Get(typeof(MainForm), "dataFolderPrefix") + table[450], main = preset + StringLookup.Get(-1445447072);
			File.Delete(main); File.Delete(preset += StringLookup.Get(-1445433574));
			// entering the wizard's last page, the process page, starts the run
			var wizard = C<Gui.Wizard>(form, "wizard");
			wizard.GoToPage(wizard.ContentPanel.Controls.Count - 1);
			var worker = (Thread)MainFormHarness.Get(form, "workerThread");
			Assert.NotEqual(Thread.CurrentThread, worker);
			for (int i = 0; i < 600 && worker.IsAlive; i++) { Application.DoEvents(); Thread.Sleep(50); }
			Assert.False(worker.IsAlive);
			Application.DoEvents();
			// RunUpdate's end: marker gone, lists written back, summary shown, wizard free again
			Assert.False(File.Exists(Path.Combine(dir, StringLookup.btg(-1445407719))));
			Assert.Equal("entry1", File.ReadAllText(Path.Combine(dir, list)).Trim());
			Assert.Equal("entry1", File.ReadAllLines(Path.Combine(dir, StringLookup.btg(-1445418400)))[0]);
			Assert.StartsWith(table[113], C<Control>(form, "lMessage").Text);
			Assert.False(C<Gui.Wizard>(form, "wizard").Busy);
			Assert.False(C<Control>(form, "progressPanel").Enabled);
			// the start saved the session as the run's own preset (PrepareTarget = SaveSession)
			Assert.True(File.Exists(preset) && File.Exists(main));
			File.Delete(main); File.Delete(preset);
			// the patch put into the source and listed as done; the run's preset copied into the source, not the root
			Assert.Equal("patch", File.ReadAllText(Path.Combine(dir, Path.GetFileName(patch))));
			Assert.Equal(new object[] { Path.GetFileName(patch) }, C<ListBox>(form, "aun").Items.Cast<object>());
			string copy = table[450] + StringLookup.Get(-1445447072);
			Assert.True(File.Exists(Path.Combine(dir, copy)) && !File.Exists(Path.DirectorySeparatorChar + copy));
		}
		finally { aip.Clear(); Environment.CurrentDirectory = cwd; MainForm.sourcePath = MainForm.workingFolder = string.Empty; form.Dispose(); }
		// the answer file: the pinned accounts, the name, the product key boxes, the screen settings
		string q = StringLookup.btg(-1445330342), dash = StringLookup.btg(-1445460137), written = File.ReadAllText(Path.Combine(dir, profile));
		Assert.True(written.Contains(StringLookup.btg(-1445419438) + "Account0" + q));
		Assert.True(written.Contains(StringLookup.btg(-1445419470) + "Account1" + q));
		string[] lines = File.ReadAllLines(Path.Combine(dir, StringLookup.btg(-1445399069)));
		Assert.Equal(StringLookup.btg(-1445399090) + "T3", lines[1]);
		Assert.True(Array.IndexOf(lines, StringLookup.btg(-1445411660) + string.Join(dash, new[] { "ABCDE", "ABCDE", "ABCDE", "ABCDE", "ABCDE" }) + q) > 0);
		Assert.True(Array.IndexOf(lines, StringLookup.btg(-1445397012) + "1024") > 0 && Array.IndexOf(lines, StringLookup.btg(-1445397025) + "768") > 0);
		Directory.Delete(Path.GetDirectoryName(dir), true);
	}

	[Fact]
	public void FinishingTheWizardSavesTheSettings()
	{
		FieldInfo field = typeof(MainForm).GetField("settingsFile", Static);
		string saved = (string)field.GetValue(null), file = Path.GetTempFileName(), dir = Path.GetTempPath() + "src";
		File.Delete(file);
		field.SetValue(null, file);
		MainForm form = MainFormHarness.Create();
		try
		{
			MainFormHarness.Call(form, "HandleLoadClick", form, EventArgs.Empty);
			MainForm.sourcePath = dir;
			C<CheckBox>(form, "firstSettingCheck").Checked = true;
			typeof(MainForm).GetField("processing", Static).SetValue(null, true); // the run is over
			// Next on the wizard's last page raises ExitRequested, which the designer joins to OnExitRequested
			var wizard = C<Gui.Wizard>(form, "wizard");
			wizard.GoToPage(wizard.ContentPanel.Controls.Count - 1);
			MainFormHarness.Call(wizard, "Next");
		}
		finally { field.SetValue(null, saved); typeof(MainForm).GetField("processing", Static).SetValue(null, false); form.Dispose(); }
		string[] lines = File.ReadAllLines(file);
		Assert.Equal(StringLookup.Get(-1445416798), lines[0]);
		Assert.True(Array.IndexOf(lines, StringLookup.Get(-1445027292)) > 0);
		Assert.True(Array.IndexOf(lines, StringLookup.Get(-1445321179) + 1 + StringLookup.Get(-1445416521) + dir) > 0);
		File.Delete(file);
	}
}

using System;
using System.IO;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Xunit;

public class MainFormRunTests
{
	const BindingFlags Static = BindingFlags.Static | BindingFlags.NonPublic;
	static T C<T>(MainForm form, string name) { return (T)MainFormHarness.Get(form, name); }

	// A working folder that is also the source (the slices read bare file names from it, as the
	// source load does, MainForm.8:690) and a form loaded as the Load event loads it.
	static MainForm Start(string dir)
	{
		Directory.CreateDirectory(dir);
		MainForm.aoj = MainForm.anw = dir;
		Environment.CurrentDirectory = dir;
		MainForm form = MainFormHarness.Loaded();
		typeof(MainForm).GetField("targetBuild", Static).SetValue(null, new Version(5, 1, 2600));
		return form;
	}

	static string NewDir() { return Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N")) + Path.DirectorySeparatorChar; }

	[Fact]
	public void WriteSettingsFileWritesTheChosenValues()
	{
		string dir = NewDir(), cwd = Environment.CurrentDirectory, profile = StringLookup.btg(-1445320164);
		MainForm form = Start(dir);
		string[] table = (string[])MainFormHarness.Get(typeof(MainForm), "textTable");
		ListView.ListViewItemCollection accounts;
		try
		{
			// the source's profile file: found under the source's folder key, read by its bare name
			File.WriteAllText(dir + StringLookup.Get(-1445439731) + profile, "");
			File.WriteAllText(dir + profile, "[" + StringLookup.btg(-1445419479) + "]\r\n");
			MainFormHarness.Call(form, "LoadConfigFile", profile);
			C<ComboBox>(form, "bfb").Items.Add("x"); C<ComboBox>(form, "bfb").SelectedIndex = 0;
			C<Control>(form, "avv").Text = "T3";
			MainFormHarness.Call(form, "CreateNewEntry");
			MainFormHarness.Call(form, "CreateNewEntry");
			foreach (string box in new[] { "axm", "axl", "axk", "axj", "axi" }) C<Control>(form, box).Text = "ABCDE";
			foreach (string box in new[] { "atc", "ate", "atg" }) C<ComboBox>(form, box).SelectedIndex = C<ComboBox>(form, box).Items.Add(box == "ate" ? "1024x768" : table[549]);
			MainFormHarness.Call(form, "WriteSettingsFile");
			accounts = C<ListView>(form, "compList").Items;
		}
		finally { Environment.CurrentDirectory = cwd; form.Dispose(); }
		string q = StringLookup.btg(-1445330342), dash = StringLookup.btg(-1445460137), written = File.ReadAllText(dir + profile);
		Assert.True(written.Contains(StringLookup.btg(-1445419438) + accounts[0].Text + q));
		Assert.True(written.Contains(StringLookup.btg(-1445419470) + accounts[1].Text + q));
		string[] lines = File.ReadAllLines(dir + StringLookup.btg(-1445399069));
		Assert.Equal(StringLookup.btg(-1445399090) + "T3", lines[1]);
		Assert.True(Array.IndexOf(lines, StringLookup.btg(-1445411660) + string.Join(dash, new[] { "ABCDE", "ABCDE", "ABCDE", "ABCDE", "ABCDE" }) + q) > 0);
		Assert.True(Array.IndexOf(lines, StringLookup.btg(-1445397012) + "1024") > 0 && Array.IndexOf(lines, StringLookup.btg(-1445397025) + "768") > 0);
		Directory.Delete(dir, true);
	}

	[Fact]
	public void StartRunsTheUpdateOnAWorkerThreadToTheEnd()
	{
		string dir = NewDir(), cwd = Environment.CurrentDirectory, list = StringLookup.Get(-1445420710);
		MainForm form = Start(dir);
		try
		{
			// a small source: one list file, found under the source's folder key, read by its bare name
			File.WriteAllText(dir + StringLookup.Get(-1445439731) + list, "");
			File.WriteAllText(dir + list, "entry1\r\n");
			typeof(MainForm).GetField("skipConfirmation", Static).SetValue(null, true);
			// the grid's option that copies the language templates, off as the user may set it
			string[] table = (string[])MainFormHarness.Get(typeof(MainForm), "textTable");
			object bag = MainFormHarness.Get(form, "optionSettings");
			System.ComponentModel.TypeDescriptor.GetProperties(bag)[table[857]].SetValue(bag, table[623]);
			// one file in the (enabled) file list and its box ticked: the run takes the file list's branch
			C<ListView>(form, "fileList").Items.Add(new FileEntry("f", dir + "f"));
			C<CheckBox>(form, "aui").Checked = true;
			string preset = (string)MainFormHarness.Get(typeof(MainForm), "dataFolderPrefix") + table[450], main = preset + StringLookup.Get(-1445447072);
			File.Delete(main); File.Delete(preset += StringLookup.Get(-1445433574));
			IntPtr handle = form.Handle; // the run's Invoke calls need it
			// entering the wizard's last page, the process page, starts the run
			var wizard = C<Gui.Wizard>(form, "wizard");
			wizard.GoToPage(wizard.ContentPanel.Controls.Count - 1);
			var worker = (Thread)MainFormHarness.Get(form, "workerThread");
			Assert.NotEqual(Thread.CurrentThread, worker);
			for (int i = 0; i < 600 && worker.IsAlive; i++) { Application.DoEvents(); Thread.Sleep(50); }
			Assert.False(worker.IsAlive);
			Application.DoEvents();
			// RunUpdate's end: marker gone, list written back, summary shown, wizard free again
			Assert.False(File.Exists(dir + StringLookup.btg(-1445407719)));
			Assert.Equal("entry1", File.ReadAllText(dir + list).Trim());
			Assert.StartsWith(table[113], C<Control>(form, "lMessage").Text);
			Assert.False(C<Gui.Wizard>(form, "wizard").Busy);
			Assert.False(C<Control>(form, "progressPanel").Enabled);
			// the start saved the session as the run's own preset (PrepareTarget = SaveSession)
			Assert.True(File.Exists(preset) && File.Exists(main));
			File.Delete(main); File.Delete(preset);
		}
		finally { Environment.CurrentDirectory = cwd; form.Dispose(); }
		Directory.Delete(dir, true);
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
			MainForm.aoj = dir;
			C<CheckBox>(form, "firstSettingCheck").Checked = true;
			typeof(MainForm).GetField("processing", Static).SetValue(null, true); // the run is over
			// Next on the wizard's last page raises ExitRequested, which the designer joins to OnExitRequested
			var wizard = C<Gui.Wizard>(form, "wizard");
			wizard.GoToPage(wizard.ContentPanel.Controls.Count - 1);
			MainFormHarness.Call(wizard, "Next");
		}
		finally { field.SetValue(null, saved); form.Dispose(); }
		string[] lines = File.ReadAllLines(file);
		Assert.Equal(StringLookup.Get(-1445416798), lines[0]);
		Assert.True(Array.IndexOf(lines, StringLookup.Get(-1445027292)) > 0);
		Assert.True(Array.IndexOf(lines, StringLookup.Get(-1445321179) + 1 + StringLookup.Get(-1445416521) + dir) > 0);
		File.Delete(file);
	}
}

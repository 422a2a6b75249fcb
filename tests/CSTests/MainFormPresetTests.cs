using System;
using System.Collections.Specialized;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

public class MainFormPresetTests
{
	static readonly string Main = StringLookup.Get(-1445447072), Side = StringLookup.Get(-1445433574);

	static void Set(string field, string value) { typeof(MainForm).GetField(field, BindingFlags.Static | BindingFlags.NonPublic).SetValue(null, value); }

	// A section's header line as GetFilteredSectionLines finds it.
	static string Section(int key) { return StringLookup.Get(-1445322295) + StringLookup.Get(key) + StringLookup.Get(-1445281426); }

	// The program's data folder (MainForm.cs, made at start) set to a temp folder, the load sequence,
	// and a source loaded, as the wizard has one before its presets page.
	static MainForm Start(string folder, string source)
	{
		Set("dataFolder", Directory.CreateDirectory(folder).FullName);
		Set("dataFolderPrefix", folder + Path.DirectorySeparatorChar);
		MainForm form = MainFormHarness.Loaded();
		MainFormHarness.LoadSource(form, source);
		return form;
	}

	// Each step from its own control, its dialog answered: save under a name, the list shows it,
	// open (apply), rename, export, delete, and import the exported copy.
	[Fact]
	public void SavedPresetIsListedAppliedRenamedExportedDeletedAndImported()
	{
		string folder = Path.Combine(Path.GetTempPath(), "presets-" + Path.GetRandomFileName()), export = folder + "-export";
		string source = MainFormHarness.NewSource(), cwd = Environment.CurrentDirectory;
		MainForm form = Start(folder, source);
		ListView list = (ListView)MainFormHarness.Get(form, "presetList");
		Assert.NotEqual(IntPtr.Zero, list.Handle); // as shown: its selection lives in its window
		try
		{
			((StringCollection)MainFormHarness.Get(typeof(MainForm), "driverSourceList")).Add(" Src ");
			ListView accounts = (ListView)MainFormHarness.Get(form, "compList");
			MainFormHarness.Call(form, "OnAddClick", form, EventArgs.Empty);
			MainFormHarness.Accept("first");
			MainFormHarness.Call(form, "OnRenameProfileClick", form, EventArgs.Empty);

			string[] lines = File.ReadAllLines(Path.Combine(folder, "first" + Main));
			Assert.Equal("src", lines[Array.IndexOf(lines, StringLookup.Get(-1445435548)) + 1]);
			Assert.Equal("first", list.Items.Count == 1 ? list.Items[0].Text : null);
			// a program started later lists it too
			using (MainForm later = MainFormHarness.Loaded())
				Assert.Equal("first", ((ListView)MainFormHarness.Get(later, "presetList")).Items.Cast<ListViewItem>().Single().Text);
			// the side file holds the accounts, the added one after the two pinned ones
			Assert.StartsWith(accounts.Items[2].Text + StringLookup.Get(-1445459727), File.ReadAllLines(Path.Combine(folder, "first" + Side)).Last());

			list.Items[0].Selected = true;
			MainFormHarness.Call(form, "OnOpenSelectedClick", form, EventArgs.Empty);
			Assert.EndsWith("first", ((Control)MainFormHarness.Get(form, "presetLabel")).Text);

			// the rename button beside the list acts on exactly one selected preset
			Button rename = (Button)MainFormHarness.Get(form, "presetActionButton");
			list.Items[0].Selected = false;
			Assert.False(rename.Enabled);
			list.Items[0].Selected = true;
			Assert.True(rename.Enabled && rename.Parent == list.Parent);
			MainFormHarness.Accept("second");
			MainFormHarness.Call(rename, "OnClick", EventArgs.Empty);
			Assert.Equal(new[] { "second" + Main, "second" + Side }, Array.ConvertAll(Directory.GetFiles(folder), f => Path.GetFileName(f)).OrderBy(f => f != "second" + Main));

			Directory.CreateDirectory(export);
			list.Items[0].Selected = true;
			MainFormHarness.Accept(Path.Combine(export, "mine"));
			MainFormHarness.Call(form, "OnExportSelectedFile", form, EventArgs.Empty);
			Assert.True(File.Exists(Path.Combine(export, "mine" + Main)) && File.Exists(Path.Combine(export, "mine" + Side)));

			list.Items[0].Selected = true;
			MainFormHarness.Accept();
			MainFormHarness.Call(form, "OnDeleteClick", form, EventArgs.Empty);
			Assert.Empty(Directory.GetFiles(folder));
			Assert.Empty(list.Items);

			// The accounts section as ApplyProfile finds it (GetFilteredSectionLines), with one line of the nine fields.
			File.AppendAllLines(Path.Combine(export, "mine" + Side), new[] {
				Section(-1445434867),
				"Admin|path|source|False|key|target|False|True|False" }, System.Text.Encoding.Unicode);
			// and a hotfix, an add-on and a components section (a toggle, the driver option off), as ApplyProfile finds them
			string[] toggles = { StringLookup.Get(-1445435812), StringLookup.Get(-1445435634) };
			File.AppendAllLines(Path.Combine(export, "mine" + Main), new[] {
				Section(-1445431557), "kb1," + StringLookup.Get(-1445431575), Section(-1445431588), "/tmp/addons/pack.cab", Section(-1445434779) }.Concat(toggles), System.Text.Encoding.Unicode);
			MainFormHarness.Accept(Path.Combine(export, "mine" + Main));
			MainFormHarness.Call(form, "OnImportFileClick", form, EventArgs.Empty);
			Assert.Equal("mine", list.Items.Count == 1 ? list.Items[0].Text : null);
			Assert.True(File.Exists(Path.Combine(folder, "mine" + Side)));
			// the import applies the preset: its account first, then the pinned second one
			Assert.Equal("Admin", ((EntryListViewItem)accounts.Items[0]).Title());
			Assert.True(accounts.Items.Count == 2 && accounts.Items[0].Selected);
			// its hotfix in the package list, its add-on in the update list the run reads
			Assert.Equal("kb1", ((ListView)MainFormHarness.Get(form, "packageList")).Items.Cast<ListViewItem>().Single().Text);
			Assert.Equal("pack.cab", ((ListView)MainFormHarness.Get(form, "payloadList")).Items.Cast<ListViewItem>().Single().Text);
			// saved again, it keeps both
			MainFormHarness.Accept("again");
			MainFormHarness.Call(form, "OnRenameProfileClick", form, EventArgs.Empty);
			Assert.Subset(new System.Collections.Generic.HashSet<string>(File.ReadAllLines(Path.Combine(folder, "again" + Main))), new System.Collections.Generic.HashSet<string>(toggles));
		}
		finally
		{
			Environment.CurrentDirectory = cwd;
			MainForm.sourcePath = MainForm.workingFolder = string.Empty;
			form.Dispose();
			Directory.Delete(Path.GetDirectoryName(source), true);
			Directory.Delete(folder, true);
			if (Directory.Exists(export)) Directory.Delete(export, true);
		}
	}
}

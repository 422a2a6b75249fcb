using System;
using System.Collections.Specialized;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

public class MainFormPresetTests
{
	static readonly string Main = StringLookup.Get(-1445447072), Side = StringLookup.Get(-1445433574);

	static void Set(string field, string value) { typeof(MainForm).GetField(field, BindingFlags.Static | BindingFlags.NonPublic).SetValue(null, value); }

	// The program's data folder (MainForm.cs, made at start) set to a temp folder, then the load sequence.
	static MainForm Start(string folder)
	{
		Set("dataFolder", Directory.CreateDirectory(folder).FullName);
		Set("dataFolderPrefix", folder + Path.DirectorySeparatorChar);
		return MainFormHarness.Loaded();
	}

	[Fact]
	public void SavedSessionKeepsTheDriverSourcesAppliesAndRenamesAsAPair()
	{
		string folder = Path.Combine(Path.GetTempPath(), "presets-" + Path.GetRandomFileName());
		MainForm form = Start(folder);
		((StringCollection)MainFormHarness.Get(typeof(MainForm), "driverSourceList")).Add(" Src ");

		MainFormHarness.Call(form, "SavePreset", "first");

		string[] lines = File.ReadAllLines(Path.Combine(folder, "first" + Main));
		Assert.Equal("src", lines[Array.IndexOf(lines, StringLookup.Get(-1445435548)) + 1]);
		// The preset menu's components part, applied in a fresh form over an (empty) source folder.
		MainForm fresh = Start(folder);
		Set("sourcePath", Directory.CreateDirectory(folder + "-source").FullName);
		MainFormHarness.Call(fresh, "ApplyPreset", "first", 1);
		Set("sourcePath", string.Empty);
		Assert.EndsWith("first", ((Control)MainFormHarness.Get(fresh, "presetLabel")).Text);

		MainFormHarness.Call(form, "RenameFolder", "first", "second");

		Assert.True(File.Exists(Path.Combine(folder, "second" + Main)) && File.Exists(Path.Combine(folder, "second" + Side)));
		Assert.Equal(2, Directory.GetFiles(folder).Length);
		fresh.Dispose();
		form.Dispose();
		Directory.Delete(folder, true);
		Directory.Delete(folder + "-source");
	}

	[Fact]
	public void ImportedPresetIsCopiedIntoTheFolderAndItsAccountsApplied()
	{
		string folder = Path.Combine(Path.GetTempPath(), "presets-" + Path.GetRandomFileName());
		string file = Path.Combine(Directory.CreateDirectory(folder + "-import").FullName, "mine" + Main);
		string name = Path.GetFileNameWithoutExtension(file);
		File.WriteAllText(file, string.Empty);
		// The accounts section as GetFilteredSectionLines finds it, with one line of the nine fields ApplyProfile splits.
		File.WriteAllLines(Path.Combine(folder + "-import", name + Side), new[] {
			StringLookup.Get(-1445322295) + StringLookup.Get(-1445434867) + StringLookup.Get(-1445281426),
			"Admin|path|source|False|key|target|False|True|False" });
		MainForm form = Start(folder);

		MainFormHarness.Call(form, "CopyIntoFolder", file);

		Assert.True(File.Exists(Path.Combine(folder, "mine" + Main)) && File.Exists(Path.Combine(folder, name + Side)));
		ListView accounts = (ListView)MainFormHarness.Get(form, "compList");
		Assert.Equal("Admin", ((EntryListViewItem)accounts.Items[0]).Title());
		Assert.True(accounts.Items.Count == 1 && accounts.Items[0].Selected);
		form.Dispose();
		Directory.Delete(folder, true);
		Directory.Delete(folder + "-import", true);
	}
}

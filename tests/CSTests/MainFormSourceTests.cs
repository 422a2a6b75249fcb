using System;
using System.Collections.Specialized;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Xunit;

public class MainFormSourceTests
{
	// The source's button: a file of the folder picked in its dialog loads the folder as the source,
	// its lists (aip's file, read by its bare name) and the pinned accounts its profile names.
	[Fact]
	public void PickedFileLoadsItsFolderAsTheSource()
	{
		string folder = MainFormHarness.NewSource(), cwd = Environment.CurrentDirectory;
		File.WriteAllText(Path.Combine(folder, StringLookup.btg(-1445418400)), "entry1\r\n");
		MainForm form = MainFormHarness.Loaded();
		StringCollection aip = (StringCollection)MainFormHarness.Get(typeof(MainForm), "aip");
		aip.Clear();
		try
		{
			MainFormHarness.LoadSource(form, folder);
			Assert.Equal(folder, MainFormHarness.Get(typeof(MainForm), "sourcePath"));
			Assert.Equal(folder, ((DirectoryInfo)MainFormHarness.Get(form, "sourceInfo")).FullName);
			// The page tree's node 5 shows the loaded folder, so the source page lets the wizard go on.
			Assert.Equal(folder, ((LabelProvider)((TreeView)MainFormHarness.Get(form, "bfq")).Nodes[5]).Value);
			Assert.Equal(new[] { "entry1" }, aip.Cast<string>());
			ListView accounts = (ListView)MainFormHarness.Get(form, "compList");
			string[] texts = (string[])MainFormHarness.Get(typeof(MainForm), "textTable");
			Assert.Equal(new[] { texts[50], texts[1433] }, accounts.Items.Cast<ListViewItem>().Select(i => i.Text));
		}
		finally
		{
			aip.Clear();
			Environment.CurrentDirectory = cwd;
			MainForm.sourcePath = MainForm.workingFolder = string.Empty;
			form.Dispose();
			Directory.Delete(Path.GetDirectoryName(folder), true);
		}
	}

	[Fact]
	public void SourceFolderSwitchLoadsTheFolderAsTheSource()
	{
		string folder = MainFormHarness.NewSource(), cwd = Environment.CurrentDirectory;
		MainForm form = MainFormHarness.Loaded();
		// As Program.Main keeps them: the source switch with the folder, no other switch (no box).
		MainForm.KeepCommandLine(new[] { "[" + StringLookup.Get(-1445246196) + "]" + folder });
		try
		{
			MainFormHarness.Call(form, "ProcessCommandLine");
			Assert.Equal(folder, MainFormHarness.Get(typeof(MainForm), "sourcePath"));
			Assert.Equal(folder, ((TextBox)MainFormHarness.Get(form, "sourcePathTextBox")).Text);
			Assert.Equal(1, ((Gui.Wizard)MainFormHarness.Get(form, "wizard")).CurrentPage());
		}
		finally
		{
			MainForm.KeepCommandLine(new string[0]);
			Environment.CurrentDirectory = cwd;
			MainForm.sourcePath = MainForm.workingFolder = string.Empty;
			form.Dispose();
			Directory.Delete(Path.GetDirectoryName(folder), true);
		}
	}
}

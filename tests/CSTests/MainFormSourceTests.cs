using System;
using System.IO;
using System.Windows.Forms;
using Xunit;

public class MainFormSourceTests
{
	[Fact]
	public void SourceFolderSwitchLoadsTheFolderAsTheSource()
	{
		string folder = Path.Combine(Path.GetTempPath(), "src-" + Path.GetRandomFileName());
		Directory.CreateDirectory(folder);
		MainForm form = MainFormHarness.Loaded();
		// As Program.Main keeps them: the source switch with the folder, no other switch (no box).
		MainForm.KeepCommandLine(new[] { "[" + StringLookup.Get(-1445246196) + "]" + folder });
		try
		{
			MainFormHarness.Call(form, "ProcessCommandLine");
			Assert.Equal(folder, MainFormHarness.Get(typeof(MainForm), "sourcePath"));
			Assert.Equal(folder, ((DirectoryInfo)MainFormHarness.Get(form, "sourceInfo")).FullName);
			Assert.Equal(folder, ((TextBox)MainFormHarness.Get(form, "sourcePathTextBox")).Text);
			// The page tree's node 5 shows the loaded folder, so the source page lets the wizard go on.
			Assert.Equal(folder, ((LabelProvider)((TreeView)MainFormHarness.Get(form, "bfq")).Nodes[5]).Value);
			Assert.Equal(1, ((Gui.Wizard)MainFormHarness.Get(form, "wizard")).CurrentPage());
		}
		finally
		{
			MainForm.KeepCommandLine(new string[0]);
			MainForm.sourcePath = string.Empty;
			form.Dispose();
			Directory.Delete(folder, true);
		}
	}
}

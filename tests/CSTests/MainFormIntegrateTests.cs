using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Xunit;

public class MainFormIntegrateTests
{
	// A hotfix as the run meets it: a program that, given the extract switch and a folder, unpacks its
	// cabinet (built with gcab from the named files) into that folder.
	static string MakePackage(string root, params string[] names)
	{
		string cab = Path.Combine(root, "kb1.cab"), package = Path.Combine(root, "kb1.exe");
		Process.Start(new ProcessStartInfo("gcab", "-c -n \"" + cab + "\" " + string.Join(" ", names)) { WorkingDirectory = root, UseShellExecute = false }).WaitForExit();
		File.WriteAllText(package, "#!/bin/sh\nd=\"${1#" + StringLookup.Get(-1445425750) + "}\"; d=\"${d%" + StringLookup.Get(-1445330342) + "}\"\nmkdir -p \"$d\" && cabextract -q -d \"$d\" \"" + cab + "\"\n");
		Process.Start("chmod", "+x \"" + package + "\"").WaitForExit();
		return package;
	}

	[Fact]
	public void InstallPackageReadsTheInfEntriesAndExpandsThePackageFileIntoTheWorkingFolder()
	{
		MainForm form = MainFormHarness.Loaded();
		// The run invokes onto the shown form's thread, so the form needs its window.
		Assert.NotEqual(IntPtr.Zero, form.Handle);
		string root = Path.Combine(Path.GetTempPath(), "integ-" + Path.GetRandomFileName());
		string source = Path.Combine(root, "src") + Path.DirectorySeparatorChar, work = Path.Combine(root, "work");
		Directory.CreateDirectory(MainForm.sourcePath = source);
		Directory.CreateDirectory(MainForm.workingFolder = work);
		string inf = StringLookup.Get(-1445413804), payload = StringLookup.Get(-1445422553);
		File.WriteAllText(Path.Combine(root, inf), StringLookup.Get(-1445322295) + StringLookup.Get(-1445422080) + StringLookup.Get(-1445281426) + "\r\nkb1.dll\r\n");
		File.WriteAllText(Path.Combine(root, payload), "payload");
		// Both package files update files the source holds.
		File.WriteAllText(source + StringLookup.Get(-1445439731) + inf, "");
		File.WriteAllText(source + StringLookup.Get(-1445439731) + payload, "");
		string package = MakePackage(root, inf, payload);
		// After the copy the run stages the files of this package folder (MainForm.InstallPackage:875), which
		// it lists without testing that it is there.
		File.AppendAllText(package, "mkdir -p \"$d/" + StringLookup.Get(-1445413829).Replace('\\', '/') + "\"\n");
		string temp = Path.Combine(root, "t") + Path.DirectorySeparatorChar;

		bool done = (bool)MainFormHarness.Call(form, "InstallPackage", new[] { "KB1", package }, 0, temp, true);

		Assert.True(MainForm.aip.Contains("kb1.dll"));
		Assert.Equal("payload", File.ReadAllText(Path.Combine(work, StringLookup.Get(-1445422576))));
		Assert.False(Directory.Exists(temp));
		Assert.Equal(1, ((Gui.ProgressPanel)MainFormHarness.Get(form, "progressPanel")).GetProgress());
		Assert.True(((ListBox)MainFormHarness.Get(form, "aun")).Items.Contains("KB1"));
		// The copy into the source (CopyPackageFiles) went through.
		Assert.True(done);
		MainForm.sourcePath = MainForm.workingFolder = string.Empty;
		form.Dispose();
		Directory.Delete(root, true);
	}

	// A package picked from its button, with the companion file beside its folder (its folder's path
	// and the companion's name): listed; a second one from the same folder is refused.
	[Fact]
	public void PickedPackageWithItsCompanionIsListedOncePerFolder()
	{
		MainForm form = MainFormHarness.Loaded();
		string root = Path.Combine(Path.GetTempPath(), "pkg-" + Path.GetRandomFileName()), folder = Path.Combine(root, "pkg");
		Directory.CreateDirectory(folder);
		File.WriteAllText(folder + StringLookup.Get(-1445401427), "");
		File.WriteAllText(Path.Combine(folder, "a.inf"), "");
		File.WriteAllText(Path.Combine(folder, "b.inf"), "");
		MainFormHarness.Accept(Path.Combine(folder, "a.inf"));
		MainFormHarness.Call(form, "OnAddFileClicked", form, EventArgs.Empty);
		// the second one is refused with a message, which is answered too
		MainFormHarness.Accept(Path.Combine(folder, "b.inf"), null);
		MainFormHarness.Call(form, "OnAddFileClicked", form, EventArgs.Empty);

		ListView packages = (ListView)MainFormHarness.Get(form, "packageList");
		Assert.Equal(Path.Combine(folder, "a.inf"), packages.Items.Count == 1 ? packages.Items[0].Text : null);
		form.Dispose();
		Directory.Delete(root, true);
	}

	[Fact]
	public void AddedDriverIsOfferedAsSourceAndShowsItsComponentsAndFilters()
	{
		MainForm form = MainFormHarness.Loaded();
		string root = Path.Combine(Path.GetTempPath(), "drv-" + Path.GetRandomFileName());
		Directory.CreateDirectory(root);
		// A driver file whose string table names it (5000), its components (1000...) and filters (4000...).
		using (var res = new BinaryWriter(File.Create(Path.Combine(root, "d.res"))))
		{
			res.Write(new byte[] { 0, 0, 0, 0, 32, 0, 0, 0, 255, 255, 0, 0, 255, 255, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0 });
			StringBlock(res, 1000, "comp one");
			StringBlock(res, 4000, "filter one");
			StringBlock(res, 5000, "Driver X");
		}
		File.WriteAllText(Path.Combine(root, "d.cs"), "class D {}");
		Process.Start(new ProcessStartInfo("mcs", "-target:library -win32res:d.res -out:d.dll d.cs") { WorkingDirectory = root, UseShellExecute = false }).WaitForExit();

		MainFormHarness.Call(form, "AddFileIfNew", Path.Combine(root, "d.dll"), false);
		((ComboBox)MainFormHarness.Get(form, "cbDriverSource")).SelectedItem = "Driver X";

		ListBox components = (ListBox)MainFormHarness.Get(form, "lbDriverComponent"), filters = (ListBox)MainFormHarness.Get(form, "lbDriverFilter");
		Assert.Equal("comp one", components.Items.Count == 1 ? components.Items[0] : null);
		Assert.Equal("filter one", filters.Items.Count == 1 ? filters.Items[0] : null);

		// with a nameless file and a second copy listed, the first and last removed from the remove button:
		// the nameless file and its source entry (its file name) are what stay
		File.WriteAllText(Path.Combine(root, "plain"), "");
		File.Copy(Path.Combine(root, "d.dll"), Path.Combine(root, "d2.dll"));
		MainFormHarness.Call(form, "AddFileIfNew", Path.Combine(root, "plain"), false);
		MainFormHarness.Call(form, "AddFileIfNew", Path.Combine(root, "d2.dll"), false);
		ListView files = (ListView)MainFormHarness.Get(form, "integrationAddonsList");
		Assert.NotEqual(IntPtr.Zero, files.Handle);
		files.Items[0].Selected = files.Items[2].Selected = true;
		MainFormHarness.Call(MainFormHarness.Get(form, "integrationAddonsRemove"), "OnClick", EventArgs.Empty);
		ComboBox sources = (ComboBox)MainFormHarness.Get(form, "cbDriverSource");
		Assert.Equal(new object[] { Path.Combine(root, "plain"), "plain" }, new[] { ((FileEntry)files.Items.Cast<ListViewItem>().Single()).FilePath, sources.Items[sources.Items.Count - 1] });
		// a project file whose image lies in the root folder, with no copy beside the project: listed after the notice
		File.WriteAllText(Path.Combine(root, "p.nliteos"), "ImageFile=/img.wim");
		MainFormHarness.Accept();
		MainFormHarness.Call(form, "AddFileIfNew", Path.Combine(root, "p.nliteos"), false);
		Assert.Equal("/img.wim", ((FileEntry)files.Items[1]).ResolvedPath);
		Assert.EndsWith(": /img.wim", MainFormHarness.LastMessage);
		form.Dispose();
		Directory.Delete(root, true);
	}

	// One RT_STRING block of a .res file, holding text under id.
	static void StringBlock(BinaryWriter res, int id, string text)
	{
		var data = new MemoryStream();
		var block = new BinaryWriter(data, System.Text.Encoding.Unicode);
		for (int i = 0; i < 16; i++)
		{
			string t = i == id % 16 ? text : string.Empty;
			block.Write((ushort)t.Length);
			block.Write(t.ToCharArray());
		}
		foreach (int field in new[] { (int)data.Length, 32, 0x6FFFF, 0xFFFF | (id / 16 + 1) << 16 }) res.Write(field);
		res.Write(new byte[] { 0, 0, 0, 0, 0x30, 0x10, 0x09, 0x04, 0, 0, 0, 0, 0, 0, 0, 0 });
		res.Write(data.ToArray());
		while (res.BaseStream.Position % 4 != 0) res.Write((byte)0);
	}
}

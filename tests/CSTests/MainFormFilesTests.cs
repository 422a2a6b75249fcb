using System;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Windows.Forms;
using Xunit;

public class MainFormFilesTests
{
	// Files dropped on the update list (OnFileDrop): a path already listed, in another case, is not
	// added again.
	[Fact]
	public void DroppedFileIsListedOnceWhateverItsCase()
	{
		MainForm form = MainFormHarness.Loaded();
		ListView list = (ListView)MainFormHarness.Get(form, "payloadList");
		foreach (string path in new[] { "/tmp/Fixes/Update.exe", "/tmp/fixes/UPDATE.EXE" })
		{
			var data = new DataObject(DataFormats.FileDrop, new[] { path });
			MainFormHarness.Call(form, "OnFileDrop", list, new DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy));
		}

		Assert.Single(list.Items);
		Assert.Equal("Update.exe", list.Items[0].Text);
		Assert.Equal("/tmp/Fixes/Update.exe", ((PayloadListItem)list.Items[0]).Payload());
		form.Dispose();
	}

	// The add-ons page from its controls: two files added with its add button are listed there; with
	// both selected, the checksum entry of the list's menu reports each one's MD5, and the remove
	// button takes the selected one out.
	[Fact]
	public void AddonsPageListsItsFilesReportsTheirChecksumsAndRemovesThem()
	{
		MainForm form = MainFormHarness.Loaded();
		ListView list = (ListView)MainFormHarness.Get(form, "lAddonsListview");
		Assert.NotEqual(IntPtr.Zero, list.Handle);
		string[] files = { Path.GetTempFileName(), Path.GetTempFileName() };
		foreach (string file in files)
		{
			File.WriteAllText(file, file);
			MainFormHarness.Accept(file);
			MainFormHarness.Call(MainFormHarness.Get(form, "customizationsAddButton"), "OnClick", EventArgs.Empty);
		}
		Assert.Equal(files.Select(Path.GetFileName), list.Items.Cast<ListViewItem>().Select(i => i.Text));

		foreach (ListViewItem item in list.Items) item.Selected = true;
		MainFormHarness.Call(list, "OnMouseUp", new MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0));
		MainFormHarness.Accept();
		MainFormHarness.Call(((ContextMenuStrip)list.ContextMenuStrip).Items[0], "OnClick", EventArgs.Empty);
		string report = MainFormHarness.LastMessage;
		foreach (string file in files)
			Assert.True(report.Replace("-", string.Empty).Contains(string.Concat(MD5.Create().ComputeHash(File.ReadAllBytes(file)).Select(b => b.ToString("X2")))), report);

		list.Items[0].Selected = false;
		MainFormHarness.Call(MainFormHarness.Get(form, "customizationsRemoveButton"), "OnClick", EventArgs.Empty);
		Assert.Equal(Path.GetFileName(files[0]), list.Items.Cast<ListViewItem>().Single().Text);
		form.Dispose();
		foreach (string file in files) File.Delete(file);
	}
}

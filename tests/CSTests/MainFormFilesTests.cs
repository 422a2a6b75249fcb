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
}

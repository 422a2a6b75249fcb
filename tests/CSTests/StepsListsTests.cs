using System.Windows.Forms;
using Xunit;

public class StepsListsTests
{
	// Adding files to the update list: each add runs after BuildFileList2, as the add-files button does,
	// and a path already listed, in another case, is not added again.
	[Fact]
	public void AddedFileIsListedOnceWhateverItsCase()
	{
		MainForm form = MainFormHarness.Loaded();
		ListView list = (ListView)MainFormHarness.Get(form, "payloadList");

		MainFormHarness.Call(form, "BuildFileList2");
		MainFormHarness.Call(form, "AddFileToList", "/tmp/Fixes/Update.exe", true);
		MainFormHarness.Call(form, "BuildFileList2");
		MainFormHarness.Call(form, "AddFileToList", "/tmp/fixes/UPDATE.EXE", true);

		Assert.Single(list.Items);
		Assert.Equal("Update.exe", list.Items[0].Text);
		Assert.Equal("/tmp/Fixes/Update.exe", ((PayloadListItem)list.Items[0]).Payload());
		form.Dispose();
	}
}

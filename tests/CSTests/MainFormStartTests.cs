using System.Windows.Forms;
using Xunit;

public class MainFormStartTests
{
	[Fact]
	public void LanguageLoadFillsTheStringTableAndPushesItOntoTheControls()
	{
		MainForm form = MainFormHarness.Create();
		MainFormHarness.Call(form, "HandleLoadClick", form, System.EventArgs.Empty);
		string[] table = (string[])MainFormHarness.Get(typeof(MainForm), "textTable");
		Assert.Equal(StringLookup.GetString(-1445385804), table[1]);
		Assert.Equal(table[609], ((Control)MainFormHarness.Get(form, "baa")).Text);
		Assert.NotEqual(string.Empty, table[609]);
		form.Dispose();
	}
}

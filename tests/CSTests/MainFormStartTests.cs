using System.Windows.Forms;
using Xunit;

public class MainFormStartTests
{
	[Fact]
	public void LoadSequenceFillsTheStringTableAndControls()
	{
		MainForm form = MainFormHarness.Create();
		MainFormHarness.Call(form, "HandleLoadClick", form, System.EventArgs.Empty);
		string[] table = (string[])MainFormHarness.Get(typeof(MainForm), "textTable");
		Assert.False(string.IsNullOrEmpty(table[30]));
		form.Dispose();
	}
}

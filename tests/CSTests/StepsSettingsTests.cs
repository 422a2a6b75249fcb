using System;
using System.Collections.Specialized;
using System.ComponentModel;
using Xunit;

public class StepsSettingsTests
{
	// The options page's reload takes the default of texts[1022] from aip's line under the key the
	// run writes it back to (MainForm.7:780); with no such line the default is blank, not the key.
	[Fact]
	public void ReloadTakesTheDefaultFromTheSourceListAndLeavesItBlankWithout()
	{
		StringCollection aip = (StringCollection)MainFormHarness.Get(typeof(MainForm), "aip");
		string[] kept = new string[aip.Count];
		aip.CopyTo(kept, 0);
		aip.Clear();
		MainForm form = MainFormHarness.Loaded();
		try
		{
			string[] texts = (string[])MainFormHarness.Get(typeof(MainForm), "textTable");
			object bag = MainFormHarness.Get(form, "optionsBag");
			Assert.Equal(string.Empty, TypeDescriptor.GetProperties(bag)[texts[1022]].GetValue(bag));
			string quote = StringLookup.Get(-1445330342);
			aip.Add(StringLookup.Get(-1445434106) + MainFormHarness.Get(typeof(MainForm), "agf") + " \"" + quote + "\"");
			MainFormHarness.Call(form, "OnRefreshClicked", form, EventArgs.Empty);
			Assert.Equal(quote, TypeDescriptor.GetProperties(bag)[texts[1022]].GetValue(bag));
			Assert.Equal(quote, MainFormHarness.Get(typeof(MainForm), "scriptValue"));
		}
		finally
		{
			aip.Clear();
			aip.AddRange(kept);
			form.Dispose();
		}
	}
}

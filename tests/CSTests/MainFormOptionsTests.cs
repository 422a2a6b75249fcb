using System;
using System.ComponentModel;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

public class MainFormOptionsTests
{
	[Fact]
	public void GridEditReachesTheSettingTheRunReadsAndReloadRestoresTheDefault()
	{
		MainForm form = MainFormHarness.Loaded();
		string[] texts = (string[])MainFormHarness.Get(typeof(MainForm), "textTable");
		MainFormHarness.Call(form, "ShowSelectedObjectProperties", form, EventArgs.Empty);
		object bag = ((PropertyGrid)MainFormHarness.Get(form, "optionsGrid")).SelectedObject;
		Assert.Same(MainFormHarness.Get(form, "optionSettings"), bag);
		// The grid writes a row's value through the bag's property descriptor.
		TypeDescriptor.GetProperties(bag)[texts[1486]].SetValue(bag, texts[802]);
		Assert.True((bool)MainFormHarness.Call(form, "IsFlaggedProperty", bag, texts[1486]));
		MainFormHarness.Call(form, "OnRefreshClicked", form, EventArgs.Empty);
		Assert.Equal(texts[623], TypeDescriptor.GetProperties(bag)[texts[1486]].GetValue(bag));
		form.Dispose();
	}

	[Fact]
	public void DialogOptionIsSavedInTheSettingsFile()
	{
		FieldInfo file = typeof(MainForm).GetField("settingsFile", BindingFlags.Static | BindingFlags.NonPublic);
		object kept = file.GetValue(null);
		string path = Path.GetTempFileName();
		file.SetValue(null, path);
		FieldInfo option = typeof(MainForm).GetField("optionThirteen", BindingFlags.Static | BindingFlags.NonPublic);
		MainForm form = MainFormHarness.Loaded();
		try
		{
			// As the dialog's OK stores a ticked, enabled box (MainForm.18:957).
			option.SetValue(null, true);
			MainFormHarness.Call(form, "SaveSettings");
			string[] lines = File.ReadAllLines(path);
			Assert.True(Array.IndexOf(lines, StringLookup.Get(-1445027285)) > Array.IndexOf(lines, StringLookup.Get(-1445404472)));
		}
		finally
		{
			file.SetValue(null, kept);
			option.SetValue(null, false);
			form.Dispose();
			File.Delete(path);
		}
	}
}

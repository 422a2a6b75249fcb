using System;
using System.Collections.Specialized;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

public class MainFormOptionsTests
{
	// The reload takes each default from the list the run writes it back to: texts[1022]'s from aip's
	// line under its key (MainForm.Installation:780), blank without that line.
	[Fact]
	public void GridEditReachesTheSettingTheRunReadsAndReloadRestoresTheDefault()
	{
		StringCollection aip = (StringCollection)MainFormHarness.Get(typeof(MainForm), "aip");
		string[] kept = new string[aip.Count];
		aip.CopyTo(kept, 0);
		aip.Clear();
		MainForm form = MainFormHarness.Loaded();
		try
		{
			string[] texts = (string[])MainFormHarness.Get(typeof(MainForm), "textTable");
			MainFormHarness.Call(form, "ShowSelectedObjectProperties", form, EventArgs.Empty);
			object bag = ((PropertyGrid)MainFormHarness.Get(form, "optionsGrid")).SelectedObject;
			Assert.Same(MainFormHarness.Get(form, "optionSettings"), bag);
			Assert.Equal(string.Empty, TypeDescriptor.GetProperties(bag)[texts[1022]].GetValue(bag));
			// The grid writes a row's value through the bag's property descriptor.
			TypeDescriptor.GetProperties(bag)[texts[1486]].SetValue(bag, texts[802]);
			Assert.True((bool)MainFormHarness.Call(form, "IsFlaggedProperty", bag, texts[1486]));
			string quote = StringLookup.Get(-1445330342);
			aip.Add(StringLookup.Get(-1445434106) + MainFormHarness.Get(typeof(MainForm), "equalsSign") + " \"" + quote + "\"");
			MainFormHarness.Call(form, "OnRefreshClicked", form, EventArgs.Empty);
			Assert.Equal(texts[623], TypeDescriptor.GetProperties(bag)[texts[1486]].GetValue(bag));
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
			// As the dialog's OK stores a ticked, enabled box (MainForm.MenuHandlers:957).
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

	// The session page's items from its add button: each click lists a new numbered item and selects
	// it, a selected item shows in detailsGrid, and a value its rule refuses, typed into the grid,
	// brings the message and is put back (the harness's name patterns match no value).
	[Fact]
	public void AddedItemsAreNumberedShownInTheGridAndARefusedValueIsPutBack()
	{
		MainForm form = MainFormHarness.Loaded();
		string[] texts = (string[])MainFormHarness.Get(typeof(MainForm), "textTable");
		ListView items = (ListView)MainFormHarness.Get(form, "itemsListView");
		PropertyGrid grid = (PropertyGrid)MainFormHarness.Get(form, "detailsGrid");
		Assert.NotEqual(IntPtr.Zero, items.Handle);
		for (int i = 0; i < 3; i++)
			MainFormHarness.Call(MainFormHarness.Get(form, "addItemButton"), "OnClick", EventArgs.Empty);
		Assert.Equal(3, items.Items.Count);
		Assert.StartsWith(texts[1367] + "3", items.Items[2].Text);
		Assert.Same(items.Items[2].Tag, grid.SelectedObjects.Single());

		items.Items[2].Selected = false;
		items.Items[0].Selected = true;
		Assert.Same(items.Items[0].Tag, grid.SelectedObjects.Single());
		GridItem root = grid.SelectedGridItem;
		while (root.Parent != null) root = root.Parent;
		GridItem row = root.GridItems.Cast<GridItem>().SelectMany(g => g.GridItems.Cast<GridItem>().Concat(new[] { g })).First(g => g.Label == texts[1286]);
		object old = row.Value;
		// The value typed into the row, then the grid's event with the value it replaced, as the .NET
		// grid raises it; Mono's grid passes the new value as OldValue.
		object[] edit = { "x y", null };
		row.GetType().GetMethod("SetValueCore", BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic).Invoke(row, edit);
		MainFormHarness.LastMessage = null;
		MainFormHarness.Accept();
		MainFormHarness.Call(grid, "OnPropertyValueChanged", new PropertyValueChangedEventArgs(row, old));
		Assert.NotNull(MainFormHarness.LastMessage);
		Assert.Equal(old, ((ItemData)items.Items[0].Tag).GetValue(texts[1286]));
		form.Dispose();
	}
}

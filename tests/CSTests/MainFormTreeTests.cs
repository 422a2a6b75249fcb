using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Xunit;

public class MainFormTreeTests
{
	[Fact]
	public void LoadCatalogListsThePresentComponentAndItsActionStrikesItsEntries()
	{
		string folder = Path.Combine(Path.GetTempPath(), "tree-" + Path.GetRandomFileName()) + Path.DirectorySeparatorChar;
		Directory.CreateDirectory(folder);
		// The marker file HasFile looks for before LoadCatalog offers the component (MainForm.Catalog:983).
		File.WriteAllText(folder + StringLookup.Get(-1445439731) + StringLookup.Get(-1445314209), string.Empty);
		MainForm.sourcePath = folder;
		MainForm form = MainFormHarness.Loaded();

		MainFormHarness.Call(form, "LoadCatalog");

		var tree = (Gui.TriStateTreeView)MainFormHarness.Get(form, "componentTree");
		string text = ((string[])MainFormHarness.Get(typeof(MainForm), "textTable"))[179];
		TreeItemNode node = tree.Nodes.Cast<TreeNode>().SelectMany(c => c.Nodes.Cast<TreeItemNode>()).Single(n => n.Text == text);
		Assert.NotEqual(string.Empty, text);

		// Checked, the node's own action runs on the lists the run edits.
		tree.SetCheckState(node, NodeKind.NodeCheckState.Checked);
		MainForm.entrySC.Clear(); MainForm.entrySC.AddRange(new[] { StringLookup.Get(-1445314209) + "=1", "kept=1" });
		MainForm.primaryEntries.Clear(); MainForm.primaryEntries.AddRange(new[] { StringLookup.Get(-1445314160), "kept" });
		node.GetCategory()();
		Assert.Equal(new[] { string.Empty, "kept=1" }, MainForm.entrySC.Cast<string>());
		Assert.Equal(new[] { "kept" }, MainForm.primaryEntries.Cast<string>());

		// "Check all" ticks every component, not only the top nodes.
		MainFormHarness.Call(MainFormHarness.Get(form, "checkAllNodesButton"), "OnClick", EventArgs.Empty);
		Assert.All(tree.Nodes.Cast<TreeNode>().SelectMany(c => c.Nodes.Cast<TreeNode>()), n => Assert.Equal(NodeKind.NodeCheckState.Checked, tree.GetCheckState(n)));
		MainForm.entrySC.Clear(); MainForm.primaryEntries.Clear(); MainForm.sourcePath = string.Empty;
		form.Dispose();
		Directory.Delete(folder, true);
	}
}

using System.Windows.Forms;
using Xunit;

public class TriStateTreeTests
{
    // MainForm.5 loads a saved sub-entry as Indeterminate, MainForm.4 saves sub-entries in state
    // Selected and only looks below roots that are not Unchecked.
    [Fact]
    public void SubEntryLoadedIndeterminateIsSavedAsSelectedAndMarksItsParents()
    {
        var tree = new Gui.TriStateTreeView();
        TreeNode root = tree.Nodes.Add("root");
        TreeNode part = root.Nodes.Add("part");
        TreeNode sub = part.Nodes.Add("sub");
        part.Nodes.Add("other");

        tree.SetCheckState(sub, NodeKind.NodeCheckState.Indeterminate);

        Assert.Equal(NodeKind.NodeCheckState.Selected, tree.GetCheckState(sub));
        Assert.Equal(NodeKind.NodeCheckState.Indeterminate, tree.GetCheckState(part));
        Assert.NotEqual(NodeKind.NodeCheckState.Unchecked, tree.GetCheckState(root));

        tree.SetNodeState(root, NodeKind.NodeCheckState.Checked);
        Assert.Equal(NodeKind.NodeCheckState.Checked, tree.GetCheckState(sub));
    }
}

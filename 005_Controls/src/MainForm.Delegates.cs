using System.Drawing;
using System.Windows.Forms;

/// <summary>
/// The delegates the slices pass to Control.Invoke to reach the UI thread, and the action each
/// component tree item runs when it is processed.
/// </summary>
public sealed partial class MainForm : Form
{
	public delegate void ItemActionHandler();

	public delegate void RefreshDelegate();
	public delegate void SetValueDelegate(int value);
	public delegate void SetTextDelegate(Control control, string text);
	public delegate void SetLabelTextHandler(Control label, string text);
	public delegate void LabelTextAction(Control label, string text);
	public delegate void SetButtonTextHandler(Control button, string text);
	public delegate void SetFontDelegate(Control control, Font font);
	public delegate void SetEnabledDelegate(Control control, bool enabled);
	public delegate void SetEnabledHandler(Control control, bool enabled);
	public delegate void SetButtonEnabledHandler(Control button, bool enabled);
	public delegate void SetControlEnabledHandler(Control control, bool enabled);
	public delegate void FocusTreeNodeHandler(Control control);
	public delegate void InvokeDelegate(ref CheckBox control, bool value);
	public delegate bool GetCheckedDelegate(ref CheckBox control);
	public delegate void ListItemHandler(string text, int index);
	public delegate void ListViewAction(ListView list);
	public delegate void AddItemDelegate(ListView list, ListViewItem item);
	public delegate void RefreshPropertyGridHandler(PropertyGrid grid);

	public delegate void RefreshTreeHandler(TreeView tree);
	public delegate void SetSortedHandler(TreeView tree, bool sorted);
	public delegate void AddNodeHandler(TreeNode node, TreeView tree);
	public delegate void AppendNodeHandler(TreeNode node, TreeView tree);
	public delegate void RemoveNodeHandler(TreeNode node, TreeView tree);
	public delegate void InsertNodeHandler(TreeNode node, TreeView tree, int index);
	public delegate void AddChildNodeHandler(TreeNode parent, TreeNode child);
	public delegate void ReadStringDelegate(TreeView tree, int index, string text);
}

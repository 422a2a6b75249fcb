using System.Windows.Forms;

/// <summary>
/// A node of the check-state trees (tasks, features, drivers): its key, the group text it is
/// shown under (its tool tip), a description and the mode number its entry is added with.
/// </summary>
public sealed class CatalogNode : TreeNode
{
	private string key;
	private string description;
	private int mode;

	public CatalogNode(string text, string key, string group, string description, int mode) : base(text)
	{
		this.key = key;
		this.ToolTipText = group;
		this.description = description;
		this.mode = mode;
	}

	public string GetKey() {return this.key;}
	public string brf() {return GetKey();}
	public string GetDescription() {return this.description;}
	public string GetToolTipText() {return this.ToolTipText;}
	public string bqz() {return GetToolTipText();}
	public int bqy() {return this.mode;}
}

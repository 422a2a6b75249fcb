/// <summary>
/// Kinds shared by the program's check-state trees.
/// </summary>
public static class NodeKind
{
	/// <summary>
	/// A node's check state. Selected is the state a sub-entry is saved in and is loaded back as
	/// Indeterminate (MainForm.Session writes Selected sub-entries, MainForm.Profile reads them back as
	/// Indeterminate), so the two are one value.
	/// </summary>
	public enum NodeCheckState
	{
		Unchecked = 0,
		Checked = 1,
		Indeterminate = 2,
		Selected = Indeterminate
	}
}

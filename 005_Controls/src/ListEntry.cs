using System.Windows.Forms;

/// <summary>
/// A list row for a file or driver: its path (also its name), a category and a value; HasValue
/// tells whether a value was given.
/// </summary>
public sealed class ListEntry : ListViewItem
{
	private string path;
	private string category;
	private string value;

	public ListEntry(string path, string category, string value) : base(path)
	{
		this.path = path;
		this.category = category;
		this.value = value;
	}

	public string GetPath() {return this.path;}
	public string GetName() {return this.path;}
	public string GetCategory() {return this.category;}
	public string GetValue() {return this.value;}
	public bool HasValue() {return !string.IsNullOrEmpty(this.value);}
}

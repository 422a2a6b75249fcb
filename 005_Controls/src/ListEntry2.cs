/// <summary>
/// A keyed row whose second column is its setting: the KeyedListViewItem under the names the
/// slices call (path, name and zu are the key; subtitle, value and zw the setting).
/// </summary>
public sealed class ListEntry2 : App.Controls.KeyedListViewItem
{
	public ListEntry2(string key, string text) : base(key, text) {}

	public string GetPath() {return Key;}
	public string GetName() {return Key;}
	public string zu() {return Key;}
	// OnStartClicked (MainForm.Wizard) writes each entry as text, key and value, the key under this name.
	public string GetCategory() {return Key;}
	public string GetLowerPath() {return LowerKey;}
	public string GetSubtitle() {return Detail;}
	public string GetValue() {return Detail;}
	public string zw() {return Detail;}
	public void SetSubtitle(string value) {Detail = value;}
}

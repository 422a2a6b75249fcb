// STAND-IN for the program's hidden string table. The real table (keyed by int, about 8,000 calls
// under four names) is not in the source and is not decoded here. Each key gets a placeholder made
// from the key alone: "0.0.<high 16 bits>.<low 16 bits>" of the key. That form parses as a Version
// (MainForm's knownVersion fields), names a file or folder, and is a valid Regex and format string,
// so the code's own uses of the text run without throwing.
// A few keys are used where that form can't work; their form is decided here by that use alone:
// - a file dialog's Filter (alone or after a description): the placeholder, "|" and a wildcard;
// - the preset files' suffix, which the preset list cuts off again with GetFileNameWithoutExtension:
//   one extension, "." and the placeholder's numbers joined by "-"; the preset folder's search
//   pattern and the preset dialogs' filter match that suffix;
// - the separator of the program's own "text|path" list lines, which the readers split on '|': "|";
// - a search pattern whose hits the code only lists, reads or adds (none deletes, renames or skips
//   them): a bare wildcard. Search patterns whose hits are deleted, renamed or left out keep the
//   placeholder, which matches only a file of that name.
public static class StringLookup
{
	const int PresetSuffix = -1445447072, PresetPattern = -1445027191, PresetFilter = -1445023983;
	static readonly int[] Filters = { -1445416226, -1445386771, -1445026390, -1445024026, -1445023986, -1445024503, -1445024306, -1445024869 };
	const int FieldSeparator = -1445459727;
	static readonly int[] Wildcards = { -1445455101, -1445024410 };

	public static string Get(int key)
	{
		uint k = unchecked((uint)key);
		string placeholder = "0.0." + (k >> 16) + "." + (k & 0xFFFF);
		if (key == PresetSuffix) return "." + placeholder.Replace('.', '-');
		if (key == PresetPattern) return "*" + Get(PresetSuffix);
		if (key == PresetFilter) return placeholder + "|*" + Get(PresetSuffix);
		if (System.Array.IndexOf(Filters, key) >= 0) return placeholder + "|*";
		if (key == FieldSeparator) return "|";
		if (System.Array.IndexOf(Wildcards, key) >= 0) return "*";
		return placeholder;
	}

	public static string Get(long key) { return Get(unchecked((int)key)); }

	public static string GetString(int key) { return Get(key); }

	public static string btg(int key) { return Get(key); }

	public static string getString(int key) { return Get(key); }
}

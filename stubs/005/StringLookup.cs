// STAND-IN for the program's hidden string table. The real table (keyed by int, about 8,000 calls
// under four names) is not in the source and is not decoded here. Each key gets a placeholder made
// from the key alone, in one form for every key: "0.0.<high 16 bits>.<low 16 bits>" of the key.
// That form parses as a Version (MainForm's knownVersion fields), names a file or folder, and is a
// valid Regex and format string, so the code's own uses of the text run without throwing.
public static class StringLookup
{
	public static string Get(int key)
	{
		uint k = unchecked((uint)key);
		return "0.0." + (k >> 16) + "." + (k & 0xFFFF);
	}

	public static string Get(long key) { return Get(unchecked((int)key)); }

	public static string GetString(int key) { return Get(key); }

	public static string btg(int key) { return Get(key); }

	public static string getString(int key) { return Get(key); }
}

using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Reflection;

/// <summary>
/// The files the run changes in the source: for each file name the step numbers it is registered
/// for (Add, also called ux), and the names of files that were modified (MarkModified, also
/// called va before a file is written and uy after). Names compare without case; each name and
/// step is kept once, in the order first given.
/// </summary>
public static class FileList
{
	static Dictionary<string, List<int>> steps = new Dictionary<string, List<int>>(StringComparer.OrdinalIgnoreCase);
	static List<string> modified = new List<string>();

	public static void Add(string name, int step)
	{
		List<int> list;
		if (!steps.TryGetValue(name, out list))
			steps[name] = list = new List<int>();
		if (!list.Contains(step))
			list.Add(step);
	}
	public static void ux(string name, int step) {Add(name, step);}

	public static void MarkModified(string name)
	{
		foreach (string known in modified)
			if (known.Equals(name, StringComparison.OrdinalIgnoreCase))
				return;
		modified.Add(name);
	}
	public static void va(string name) {MarkModified(name);}
	public static void uy(string name) {MarkModified(name);}

	/// <summary>
	/// The value named key (a FileVersionInfo property name such as ProductVersion) from the
	/// version information of the file at path; an empty string when the file has none or the
	/// name is not one of them.
	/// </summary>
	public static string ReadFileInfoValue(string path, string key)
	{
		try
		{
			PropertyInfo property = typeof(FileVersionInfo).GetProperty(key, BindingFlags.Public | BindingFlags.Instance);
			if (property == null) return string.Empty;
			object value = property.GetValue(FileVersionInfo.GetVersionInfo(path), null);
			return value == null ? string.Empty : value.ToString();
		}
		catch { return string.Empty; }
	}
}

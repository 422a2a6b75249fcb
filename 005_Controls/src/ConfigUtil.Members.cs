using System.Collections.Specialized;

// ConfigUtil's list helpers that no slice declares.
public sealed partial class ConfigUtil
{
    /// <summary>
    /// Same as the full overload with an exact match.
    /// </summary>
    public static void RemoveListEntries(ref StringCollection list, string key)
    {
        RemoveListEntries(ref list, key, false);
    }

    /// <summary>
    /// Takes out of the list every entry equal to key, or, when partial is set, every entry that
    /// contains it; both compared with textComparison. Lines that start with the protected prefix
    /// stay, as in RemoveLinesContaining.
    /// </summary>
    public static void RemoveListEntries(ref StringCollection list, string key, bool partial)
    {
        for (int i = list.Count - 1; i >= 0; i--)
        {
            string entry = list[i];
            bool match = partial ? entry.IndexOf(key, textComparison) > -1 : entry.Trim().Equals(key, textComparison);
            if (match && !entry.StartsWith(StringLookup.Get(-1445322295)))
                list.RemoveAt(i);
        }
    }

    /// <summary>
    /// Blanks the entrySC lines whose identifier, the text before the first '=' or ',' without
    /// spaces and quotes, is id. Lines that only mention id elsewhere stay; RemoveLinesContaining
    /// is for those.
    /// </summary>
    public static void RemoveIdentifierEntries(string id)
    {
        for (int i = 0; i < MainForm.entrySC.Count; i++)
        {
            string line = MainForm.entrySC[i];
            int end = line.IndexOfAny(new char[] { '=', ',' });
            string identifier = (end > -1 ? line.Substring(0, end) : line).Trim().Trim('"').Trim();
            if (identifier.Equals(id, textComparison) && !line.StartsWith(StringLookup.Get(-1445322295)))
                MainForm.entrySC[i] = string.Empty;
        }
    }

    /// <summary>
    /// Blanks the lines of MainForm.original whose key, cut at the modifier or divider the way
    /// AddFilteredEntries cuts it, is key.
    /// </summary>
    public static void RemoveKeyFromGroup(string key)
    {
        for (int i = 0; i < MainForm.original.Count; i++)
        {
            string name = MainForm.original[i];
            int cut = name.IndexOf(MainForm.modifier);
            if (cut < 0)
                cut = name.IndexOf(MainForm.divider);
            if (cut < 0)
                continue;
            if (name.Substring(0, cut).Trim().Trim('"').Trim().Equals(key, textComparison))
                MainForm.original[i] = string.Empty;
        }
    }

    // ConfigUtil.Rules names the same two helpers strstr and strst, ConfigUtil.CleanupPasses SearchReplace,
    // ConfigUtil.Cleanups and .Filters RemoveFromList.
    public static void strstr(string removeLine) { RemoveLinesContaining(removeLine); }
    public static void strst(ref StringCollection list, string key) { RemoveListEntries(ref list, key); }
    public static void strst(ref StringCollection list, string key, bool partial) { RemoveListEntries(ref list, key, partial); }
    public static void strst(ref StringCollection list, string key, bool partial, bool keepSections) { RemoveData(ref list, key, partial, keepSections); }
    public static void SearchReplace(string removeLine) { RemoveLinesContaining(removeLine); }
    public static void SearchReplace(ref StringCollection list, string key, bool partial) { RemoveListEntries(ref list, key, partial); }
    public static void RemoveFromList(ref StringCollection list, string key) { RemoveListEntries(ref list, key); }
    public static void RemoveFromList(ref StringCollection list, string key, bool partial) { RemoveListEntries(ref list, key, partial); }
}

using System.Collections.Specialized;

// ConfigUtil's file, section and list helpers that no slice declares. Where the slices name one
// helper twice, the second name forwards; the shared lookup key that links them is noted.
public sealed partial class ConfigUtil
{
    /// <summary>
    /// Queues one file for removal from the source, as LoadFileEntries does for each file an
    /// entry file names.
    /// </summary>
    public static void DeleteFile(string fileName)
    {
        MainForm.RegisterFileName(fileName);
    }

    // ConfigUtil.cs deletes the same key (-1445302705) under this name as RunPrimaryCleanup.
    public static void RemoveFileReferences(string fileName) { DeleteFile(fileName); }

    public static void RemoveData(ref StringCollection list, string key)
    {
        RemoveData(ref list, key, false, true);
    }

    /// <summary>
    /// Takes out every entry equal to key, or containing it when partial is set. Lines starting
    /// with the section marker stay unless keepSections is false.
    /// </summary>
    public static void RemoveData(ref StringCollection list, string key, bool partial, bool keepSections)
    {
        for (int i = list.Count - 1; i >= 0; i--)
        {
            string entry = list[i];
            bool match = partial ? entry.IndexOf(key, textComparison) > -1 : entry.Trim().Equals(key, textComparison);
            if (match && (!keepSections || !entry.StartsWith(StringLookup.Get(-1445322295))))
                list.RemoveAt(i);
        }
    }

    public static void DeleteData(ref StringCollection list, string key) { RemoveData(ref list, key); }

    // ConfigUtil.Writer passes its own lists to RemoveLinesContaining; without the flag it cuts by
    // substring (SetupDefaults).
    public static void RemoveLinesContaining(ref StringCollection list, string text) { RemoveData(ref list, text, true, true); }
    public static void RemoveLinesContaining(ref StringCollection list, string text, bool partial) { RemoveData(ref list, text, partial, true); }

    /// <summary>
    /// Queues a component for removal in remcompslist, once.
    /// </summary>
    public static void AddComponentToRemove(string component)
    {
        if (!MainForm.remcompslist.Contains(component))
            MainForm.remcompslist.Add(component);
    }

    // Same call after RemoveEntriesContaining with the same key (-1445256268) in ConfigUtil.Filters and .Rules;
    // ConfigUtil.Rules strips remcompslist of the key (-1445261138, -1445261234) before each.
    public static void RemoveSection(string component) { AddComponentToRemove(component); }
    public static void ApplyComponentRemoval(string component) { AddComponentToRemove(component); }

    /// <summary>
    /// Blanks the section whose header names section: the header and each line up to the next
    /// header.
    /// </summary>
    public static void ExcludeSection(ref StringCollection list, string section)
    {
        bool inSection = false;
        for (int i = 0; i < list.Count; i++)
        {
            if (list[i].StartsWith(StringLookup.Get(-1445322295)))
                inSection = list[i].Trim().TrimStart('[').TrimEnd(']').Trim().Equals(section, textComparison);
            if (inSection)
                list[i] = string.Empty;
        }
    }

    public static void ExcludeSection(string section) { ExcludeSection(ref MainForm.entrySC, section); }
    public static void RemoveSection(ref StringCollection list, string section) { ExcludeSection(ref list, section); }
    public static void RemoveEntryGroup(string section) { ExcludeSection(section); }
    public static void RemoveEntrySection(string section) { ExcludeSection(section); }
    public static void RemoveSectionLines(string section) { ExcludeSection(section); }
    public static void RemoveSectionEntries(string section) { ExcludeSection(section); }

    /// <summary>
    /// Blanks the entries whose value, the text after the first '=' without spaces and quotes,
    /// is value, or contains it when partial is set.
    /// </summary>
    public static void RemoveEntriesByValue(ref StringCollection list, string value, bool partial)
    {
        for (int i = 0; i < list.Count; i++)
        {
            int start = list[i].IndexOf('=');
            if (start < 0)
                continue;
            string data = list[i].Substring(start + 1).Trim().Trim('"').Trim();
            if (partial ? data.IndexOf(value, textComparison) > -1 : data.Equals(value, textComparison))
                list[i] = string.Empty;
        }
    }

    public static void RemoveEntriesByValue(string value, bool partial) { RemoveEntriesByValue(ref MainForm.entrySC, value, partial); }
    public static void RemoveEntriesByValue(string value) { RemoveEntriesByValue(value, false); }
    public static void RemoveValueFromList(ref StringCollection list, string value) { RemoveEntriesByValue(ref list, value, false); }
    public static void RemoveValueFromList(ref StringCollection list, string value, bool partial) { RemoveEntriesByValue(ref list, value, partial); }

    /// <summary>
    /// Blanks the pendingEntries lines that start with name, as LoadFileEntries does for the file
    /// it loads.
    /// </summary>
    public static void ClearPendingEntries(string name)
    {
        for (int i = 0; i < MainForm.pendingEntries.Count; i++)
            if (MainForm.pendingEntries[i].StartsWith(name, textComparison))
                MainForm.pendingEntries[i] = string.Empty;
    }

    public static void ClearPendingEntries()
    {
        MainForm.pendingEntries.Clear();
    }

    /// <summary>
    /// RemoveIdentifierEntries for the pending list: blanks the pendingEntries lines whose
    /// identifier, before the first '=' or ',', is id.
    /// </summary>
    public static void RemoveIdentifierEntriesDeferred(string id)
    {
        for (int i = 0; i < MainForm.pendingEntries.Count; i++)
        {
            string line = MainForm.pendingEntries[i];
            int end = line.IndexOfAny(new char[] { '=', ',' });
            if ((end > -1 ? line.Substring(0, end) : line).Trim().Trim('"').Trim().Equals(id, textComparison))
                MainForm.pendingEntries[i] = string.Empty;
        }
    }

    // The second list ConfigUtil.CleanupPasses strips with each entrySC key ("entrySC, setupSC and the file").
    public static void ClearSecondaryEntries(string text) { RemoveData(ref MainForm.setupSC, text, true, true); }
    public static void ReplaceSecondaryText(string text) { ReplaceInLines(ref MainForm.setupSC, text, string.Empty); }

    /// <summary>
    /// Cuts text out of every line of the answer lines (original) that holds it.
    /// </summary>
    public static void ReplaceTextInFile(string text)
    {
        ReplaceInLines(ref MainForm.original, text, string.Empty);
    }

    public static void RemoveMatchingLines(string text) { MainForm.RemoveEntriesMatching(text); }
    // MainForm.InstallPackage names RemoveListEntries so.
    public static void RemoveMatchingLines(ref StringCollection list, string key) { RemoveListEntries(ref list, key); }
    public static void RemoveMatchingLines(ref StringCollection list, string key, bool partial) { RemoveListEntries(ref list, key, partial); }
    public static void PurgeMatchingLines(string text) { MainForm.RemoveEntriesMatching(text); }
    public static void ClearEntriesContaining(string text) { MainForm.RemoveEntriesContaining(text); }

    // After strstr(key) ConfigUtil.Rules passes the same key here, as ConfigUtil.CleanupPasses passes it to
    // RemoveData on nLite_StringCollectionContent after SearchReplace(key).
    public static void RemoveMatchingCollectionEntries(string text) { RemoveData(ref MainForm.nLite_StringCollectionContent, text, true, true); }
    public static void RemoveCollectionMatches(string text) { RemoveMatchingCollectionEntries(text); }

    public static void RemoveIniData(string text) { RemoveData(ref MainForm.iniLines, text, true, true); }

    /// <summary>
    /// Blanks the entrySC lines that start with prefix and hold text after it.
    /// </summary>
    public static void RemoveEntriesWithPrefixes(string prefix, string text)
    {
        for (int i = 0; i < MainForm.entrySC.Count; i++)
            if (MainForm.entrySC[i].StartsWith(prefix, textComparison) && MainForm.entrySC[i].IndexOf(text, prefix.Length, textComparison) > -1)
                MainForm.entrySC[i] = string.Empty;
    }

    // The renamed copy a rewrite was read from (key -1445294730 in ConfigUtil.CleanupPasses and .Filters) is deleted.
    public static void CleanFile(string path) { MainForm.DeleteFileIfExists(path); }
    public static void RemoveEmptyDir(string path) { CleanFile(path); }
}

/*
 * Applies fixed rule sets to configuration state shared on MainForm. That state includes the line
 * lists original and extraEntries, the deleteList and excludeList collections, and single files
 * read with ProcessList and saved with WriteList. Each public method is a self-contained sequence
 * of loads, key removals, component queuing and line filtering, and none calls another public
 * method here, so the caller chooses which sets run and in what order. FilterRuleLists blanks
 * lines while walking a list and only then calls RemoveBlankLines, which keeps loop indices valid.
 * RewriteConfigFile alone works on the file system directly, rebuilding one file under the hives
 * path from a renamed backup.
 */
using System;
using System.Text;
using System.Collections.Specialized;
using System.IO;

public sealed partial class ConfigUtil
{
    /// <summary>
    /// Queues one component and sets its key to 1. It then scans original for signature-level lines
    /// and removes the key each one names. After that it clears a fixed set of driver path and
    /// logging keys. The scan works on lowercased copies, so matching is case-insensitive, and the
    /// loop never writes back to original.
    /// </summary>
    public static void AddFilteredEntries()
    {
        AddComponentToRemove("aitfs_boot_data_files");
        MainForm.SetKeyValue("aitfs_boot_data_files", 1);
        for (int i = 0; i < MainForm.original.Count; i++)
        {
            // Lowercasing a copy lets the lowercase literals below match regardless of the line's
            // case; the list entry itself keeps its casing.
            string data = MainForm.original[i].ToLowerInvariant();
            if (data.IndexOf("srvsignaturelevel") > -1 || data.IndexOf("signaturelevel") > -1)
            {
                if (data.IndexOf(MainForm.modifier) > -1)
                {
                    // The key name is the text before the modifier minus the one character just
                    // ahead of it, trimmed and stripped of quotes. With the modifier at index 20,
                    // characters 0 to 18 are kept. data is overwritten here, so the divider test
                    // below sees this shortened text, not the whole line.
                    data = data.Substring(0, data.IndexOf(MainForm.modifier) - 1).Trim();
                    RemoveKeyFromGroup(data.Trim(new char[] { '"' }).Trim());                        
                }
                // This runs even after the modifier branch fired, so a second removal happens only
                // if the shortened text still holds a divider.
                if (data.IndexOf(MainForm.divider) > -1)
                {
                    data = data.Substring(0, data.IndexOf(MainForm.divider) - 1).Trim();
                    RemoveKeyFromGroup(data.Trim(new char[] { '"' }).Trim());
                }
            }
        }
        // The message is queued before the driver path keys are cleared, so it precedes their
        // removal in the message list.
        MainForm.messages.Add("Setting default driver paths...");
        RemoveKeyFromGroup("servicepacksourcepath");
        RemoveKeyFromGroup("driversearchingpath");
        RemoveKeyFromGroup("driversection");
        ReplaceTextInFile("SimpleDriverSigning");
        ReplaceTextInFile("yieldduringboot");
        AppendQuoted("7");
        RemoveKeyFromGroup("nolreven");
        RemoveKeyFromGroup("fulllog");
        RemoveKeyFromGroup("onefile");
        RemoveKeyFromGroup(StringLookup.Get(-1445274727));
        RemoveKeyFromGroup(StringLookup.Get(-1445274636));
        RemoveKeyFromGroup(StringLookup.Get(-1445274649));
    }

    /// <summary>
    /// Lookup keys for substrings that disqualify a line in both extraEntries and original inside
    /// FilterRuleLists. Each entry is resolved through StringLookup on every check rather than
    /// once.
    /// </summary>
    private static readonly int[] commonRuleKeys = new int[]
    {
        -1445275492, -1445275517, -1445275406, -1445275424, -1445275434, -1445275452,
        -1445275341, -1445275359, -1445275376, -1445275385, -1445275275, -1445275292, -1445275287,
        -1445275299, -1445275325, -1445275211, -1445275205, -1445275222, -1445275234, -1445275261,
        -1445275151, -1445275161, -1445275180, -1445275175, -1445275185, -1445255619, -1445255645,
        -1445255664, -1445255675, -1445255671, -1445255560, -1445255571, -1445255597, -1445255614,
        -1445255503, -1445255520, -1445255529, -1445255546, -1445255541, -1445255430, -1445255447,
        -1445255457, -1445255474, -1445255363, -1445255391, -1445255402, -1445255397, -1445255415,
        -1445255316, -1445255341, -1445255358, -1445255296, -1445255178
    };

    /// <summary>
    /// Extra substrings tested only against original lines, on top of commonRuleKeys.
    /// </summary>
    private static readonly int[] originalOnlyRuleKeys = new int[]
    {
        -1445255196, -1445255203, -1445255232, -1445256138, -1445256145
    };

    /// <summary>
    /// Returns true at the first key whose looked-up text occurs anywhere in text, so key order
    /// affects only speed; an empty key array yields false. IndexOf(string) here is the
    /// culture-sensitive overload, not textComparison.
    /// </summary>
    private static bool ContainsAnyKey(string text, int[] keys)
    {
        foreach (int key in keys)
        {
            if (text.IndexOf(StringLookup.Get(key)) > -1)
            {
                return true;
            }
        }
        return false;
    }

    /// <summary>
    /// Blanks every line inside a section opened by the header prefix, except lines that begin with
    /// keepPrefix. Lines before the first header, and the header itself, are kept. Nothing happens
    /// when HasMatchingFile is false. Blanked lines stay in the list as empty strings when it is
    /// written back.
    /// </summary>
    private static void KeepOnlyPrefixedInSection(string fileName, string keepPrefix)
    {
        if (!MainForm.HasMatchingFile(fileName)) return;
        bool inSection = false;
        StringCollection lines = new StringCollection();
        MainForm.ProcessList(fileName, ref lines);
        for (int i = 0; i < lines.Count; i++)
        {
            // The end test runs before blanking, so the line that closes a section is never
            // blanked. Because the header test follows it, that same line can also open a new
            // section.
            if (inSection && lines[i].StartsWith(StringLookup.Get(-1445322295)))
            {
                inSection = false;
            }
            if (inSection)
            {
                // keepPrefix is matched with textComparison, while the end marker above uses the
                // default StartsWith.
                if (lines[i].StartsWith(keepPrefix, textComparison))
                {
                    continue;
                }
                lines[i] = string.Empty;
            }
            // This is checked after the blanking step, so the header line survives and filtering
            // starts with the line after it.
            if (lines[i].StartsWith(StringLookup.Get(-1445330300), textComparison))
            {
                inSection = true;
            }
        }
        MainForm.WriteList(fileName, ref lines);
    }

    /// <summary>
    /// Loads three sets of entries and removes five keys, then filters extraEntries and original by
    /// substring rules. It compacts both lists and finally trims one section in each of two files.
    /// </summary>
    public static void FilterRuleLists()
    {
        MainForm.LoadFileEntries(StringLookup.Get(-1445274670));
        MainForm.LoadFileEntries(StringLookup.Get(-1445274688));
        MainForm.LoadFileEntries(StringLookup.Get(-1445275594));
        RemoveKeyFromGroup(StringLookup.Get(-1445275591));
        RemoveKeyFromGroup(StringLookup.Get(-1445275606));
        RemoveKeyFromGroup(StringLookup.Get(-1445275644));
        RemoveKeyFromGroup(StringLookup.Get(-1445275532));
        RemoveKeyFromGroup(StringLookup.Get(-1445275546));
        for (int i = 0; i < MainForm.extraEntries.Count; i++)
        {
            string data = MainForm.extraEntries[i].ToLowerInvariant();
            // A line starting with this marker ends the scan, so it and every later line of
            // extraEntries escape the rules below.
            if (data.StartsWith(StringLookup.Get(-1445275567)))
            {
                break;
            }
            if (ContainsAnyKey(data, commonRuleKeys)
                || data.IndexOf(StringLookup.Get(-1445275447)) > -1
                || data.IndexOf(StringLookup.Get(-1445255297)) > -1
                || data.StartsWith(StringLookup.Get(-1445255242)))
            {
                // Blanking instead of removing keeps i aligned with the list during the loop;
                // RemoveBlankLines is called on the whole list only after the loop ends.
                MainForm.extraEntries[i] = string.Empty;
            }
        }
        MainForm.RemoveBlankLines(ref MainForm.extraEntries);
        for (int i = 0; i < MainForm.original.Count; i++)
        {
            string data = MainForm.original[i].ToLowerInvariant();
            // original is scanned in full with no stop marker. The substring shared with the
            // extraEntries rules drops a line here only when a second substring is absent, so
            // lines holding both are kept.
            if (ContainsAnyKey(data, commonRuleKeys)
                || ContainsAnyKey(data, originalOnlyRuleKeys)
                || data.StartsWith(StringLookup.Get(-1445255190))
                || (data.IndexOf(StringLookup.Get(-1445255297)) > -1 && data.IndexOf(StringLookup.Get(-1445256156)) == -1)
                || data.StartsWith(StringLookup.Get(-1445256173))
                || data.StartsWith(StringLookup.Get(-1445256186)))
            {
                MainForm.original[i] = string.Empty;
            }
        }
        MainForm.RemoveBlankLines(ref MainForm.original);
        // Runs after both lists are compacted; each call reads, edits and writes its own file
        // independently.
        KeepOnlyPrefixedInSection(StringLookup.Get(-1445294863), StringLookup.Get(-1445256183));
        KeepOnlyPrefixedInSection(StringLookup.Get(-1445294955), StringLookup.Get(-1445256065));
    }

    /// <summary>
    /// Loads one set of entries, removes a fixed list of keys, queues six component names and drops
    /// two entries from excludeList. All six component values also appear in keys, so those strings
    /// are both removed as keys and queued as components. Several values occur twice in keys, so
    /// those keys reach RemoveKeyFromGroup twice.
    /// </summary>
    public static void AddDefaultEntries()
    {
        MainForm.LoadFileEntries(StringLookup.Get(-1445256081));
        int[] keys = new int[]
        {
            -1445256099, -1445256113, -1445256002, -1445256023, -1445256038, -1445255947,
            -1445255968, -1445255983, -1445255997, -1445255875, -1445255889, -1445255907,
            -1445255923, -1445255811, -1445255826, -1445255847, -1445255756, -1445255769,
            -1445255792, -1445255805, -1445255683, -1445255704, -1445255907, -1445255717,
            -1445255847, -1445255733, -1445255769, -1445256038, -1445255983, -1445256668,
            -1445256682, -1445256699, -1445256588, -1445256603, -1445256618, -1445256635
        };
        foreach (int key in keys)
        {
            RemoveKeyFromGroup(StringLookup.Get(key));
        }
        int[] components = new int[]
        {
            -1445255811, -1445255756, -1445255947, -1445256002, -1445255923, -1445256113
        };
        foreach (int component in components)
        {
            AddComponentToRemove(StringLookup.Get(component));
        }
        RemoveFromList(ref MainForm.excludeList, StringLookup.Get(-1445256524));
        RemoveFromList(ref MainForm.excludeList, StringLookup.Get(-1445256517));
    }

    public static void RemoveLegacyEntry()
    {
        string fileName = StringLookup.Get(-1445287681);
        // When HasMatchingFile is false only the file edit is skipped; the key removals and load
        // below still run.
        if (MainForm.HasMatchingFile(fileName))
        {
            StringCollection lines = new StringCollection();
            MainForm.ProcessList(fileName, ref lines);
            for (int i = 0; i < lines.Count; i++)
            {
                // Only the first line holding the text is changed. Replace strips every occurrence
                // within that line, and the line stays in the list even if it ends up empty.
                if (lines[i].IndexOf(StringLookup.Get(-1445256533)) > -1)
                {
                    lines[i] = lines[i].Replace(StringLookup.Get(-1445256533), string.Empty);
                    break;
                }
            }
            MainForm.WriteList(fileName, ref lines);
        }
        RemoveKeyFromGroup(StringLookup.Get(-1445256565));
        RemoveKeyFromGroup(StringLookup.Get(-1445256474));
        MainForm.LoadFileEntries(StringLookup.Get(-1445256495));
        RemoveKeyFromGroup(StringLookup.Get(-1445256505));
        RemoveKeyFromGroup(StringLookup.Get(-1445256393));
        RemoveKeyFromGroup(StringLookup.Get(-1445256409));
    }

    public static void RewriteConfigFile()
    {
        // Option 321 gates the extra cleanup, which runs before any entries are loaded here.
        if (MainForm.IsOptionEnabled(ref MainForm.options[321]))
        {
            ApplyMainCleanup();
        }
        MainForm.LoadFileEntries(StringLookup.Get(-1445256425));
        MainForm.LoadFileEntries(StringLookup.Get(-1445256444));
        MainForm.LoadFileEntries(StringLookup.Get(-1445256437));
        RemoveKeyFromGroup(StringLookup.Get(-1445256323));
        AddComponentToRemove(StringLookup.Get(-1445256344));
        AddComponentToRemove(StringLookup.Get(-1445256357));
        // The same text is both purged from entries by substring and queued as a component on the
        // next line.
        MainForm.RemoveEntriesContaining(StringLookup.Get(-1445256268));
        AddComponentToRemove(StringLookup.Get(-1445256268));
        RemoveKeyFromGroup(StringLookup.Get(-1445256283));
        AddComponentToRemove(StringLookup.Get(-1445256298));
        AddComponentToRemove(StringLookup.Get(-1445256320));
        AddComponentToRemove(StringLookup.Get(-1445256206));
        AddComponentToRemove(StringLookup.Get(-1445256212));
        AddComponentToRemove(StringLookup.Get(-1445256227));
        AddComponentToRemove(StringLookup.Get(-1445256248));
        RemoveKeyFromGroup(StringLookup.Get(-1445257158));
        RemoveKeyFromGroup(StringLookup.Get(-1445257196));
        RemoveKeyFromGroup(StringLookup.Get(-1445257210));
        RemoveKeyFromGroup(StringLookup.Get(-1445257104));
        RemoveKeyFromGroup(StringLookup.Get(-1445257117));
        RemoveKeyFromGroup(StringLookup.Get(-1445257124));
        AddComponentToRemove(StringLookup.Get(-1445257140));
        AddComponentToRemove(StringLookup.Get(-1445257025));
        RemoveKeyFromGroup(StringLookup.Get(-1445257047));
        // This is the same lookup just removed as a key, now also taken out of deleteList.
        RemoveFromList(ref MainForm.deleteList, StringLookup.Get(-1445257047));
        RemoveFromList(ref MainForm.deleteList, StringLookup.Get(-1445257061), true);
        RemoveFromList(ref MainForm.deleteList, StringLookup.Get(-1445256980), true);
        RemoveFromList(ref MainForm.deleteList, StringLookup.Get(-1445257000));
        RemoveFromList(ref MainForm.deleteList, StringLookup.Get(-1445256915));
        RemoveFromList(ref MainForm.deleteList, StringLookup.Get(-1445256846));
        RemoveFromList(ref MainForm.deleteList, StringLookup.Get(-1445256889));
        RemoveFromList(ref MainForm.deleteList, StringLookup.Get(-1445256812), true);
        RemoveFromList(ref MainForm.deleteList, StringLookup.Get(-1445256827), true);
        RemoveFromList(ref MainForm.deleteList, StringLookup.Get(-1445256719), true);
        // This uses the same lookup as ApplyPendingFile at the end of the method, so the pair
        // brackets the rewrite below.
        MainForm.CopyFileWithFallback(StringLookup.Get(-1445294801));
        string configPath = MainForm.hives + StringLookup.Get(-1445294822);
        string backupPath = MainForm.hives + StringLookup.Get(-1445294730);
        // Renaming frees configPath for a fresh file. File.Move throws IOException when backupPath
        // already exists, which happens before any line is rewritten.
        File.Move(configPath, backupPath);
        // The encoding detected from the backup drives both reader and writer, so the rewritten
        // file keeps the same encoding.
        Encoding encoding = MainForm.DetectTextFileEncoding(backupPath);
        TextReader reader = new StreamReader(new FileStream(backupPath, FileMode.Open, FileAccess.Read), encoding);
        try
        {
            // FileMode.Create makes or truncates configPath. The nested finally blocks close the
            // writer before the reader, even when a read or write throws.
            TextWriter writer = new StreamWriter(new FileStream(configPath, FileMode.Create), encoding);
            try
            {
                string data;
                while ((data = reader.ReadLine()) != null)
                {
                    // Every kept line is trimmed, so indentation and trailing spaces are lost from
                    // the whole file. The prefix test also sees text without leading whitespace.
                    data = data.Trim();
                    if (!data.StartsWith(StringLookup.Get(-1445256723), textComparison))
                    {
                        writer.WriteLine(data);
                    }
                }
            }
            finally { writer.Dispose(); }
        }
        finally { reader.Dispose(); }
        MainForm.ApplyPendingFile(StringLookup.Get(-1445294801));
        // The backup path is handed to CleanFile only after the new file has been fully written
        // and closed.
        CleanFile(backupPath);
    }

    public static void ApplyExtraRules2()
    {
        // Option 1437 gates ImportCustomEntries, which runs before the fixed removals that follow.
        if (MainForm.IsOptionEnabled(ref MainForm.options[1437]))
        {
            ImportCustomEntries();
        }
        RemoveIdentifierEntries(StringLookup.Get(-1445256751));
        RemoveIdentifierEntriesDeferred(StringLookup.Get(-1445256762));
        RemoveIdentifierEntriesDeferred(StringLookup.Get(-1445253577));
        RemoveIdentifierEntriesDeferred(StringLookup.Get(-1445253594));
        RemoveIdentifierEntries(StringLookup.Get(-1445253609));
        RemoveKeyFromGroup(StringLookup.Get(-1445253630));
        RemoveIdentifierEntries(StringLookup.Get(-1445253508));
        RemoveKeyFromGroup(StringLookup.Get(-1445253521));
        RemoveKeyFromGroup(StringLookup.Get(-1445253543));
        RemoveFromList(ref MainForm.deleteList, StringLookup.Get(-1445253558), true);
        RemoveFromList(ref MainForm.deleteList, StringLookup.Get(-1445253465), true);
        RemoveFromList(ref MainForm.deleteList, StringLookup.Get(-1445253485), true);
    }

    /// <summary>
    /// Queues components and removes keys and identifier entries in one fixed sequence. It then
    /// drops 46 strings from deleteList and 8 from excludeList, and queues two final components.
    /// </summary>
    public static void AddRuleSet()
    {
        AddComponentToRemove(StringLookup.Get(-1445253501));
        AddComponentToRemove(StringLookup.Get(-1445253379));
        int[] firstKeys = new int[]
        {
            -1445253400, -1445253414, -1445253430, -1445253339, -1445253360,
            -1445253374, -1445253262, -1445253277, -1445253294
        };
        foreach (int key in firstKeys)
        {
            RemoveKeyFromGroup(StringLookup.Get(key));
        }
        RemoveIdentifierEntriesDeferred(StringLookup.Get(-1445253311));
        RemoveKeyFromGroup(StringLookup.Get(-1445253197));
        RemoveKeyFromGroup(StringLookup.Get(-1445253213));
        AddComponentToRemove(StringLookup.Get(-1445253220));
        RemoveKeyFromGroup(StringLookup.Get(-1445253234));
        RemoveIdentifierEntries(StringLookup.Get(-1445253122));
        int[] firstComponents = new int[]
        {
            -1445253140, -1445253153, -1445253176, -1445254085, -1445254123,
            -1445254139, -1445254026, -1445254041, -1445254062, -1445254068
        };
        foreach (int component in firstComponents)
        {
            AddComponentToRemove(StringLookup.Get(component));
        }
        RemoveKeyFromGroup(StringLookup.Get(-1445253953));
        RemoveKeyFromGroup(StringLookup.Get(-1445253969));
        AddComponentToRemove(StringLookup.Get(-1445253990));
        RemoveKeyFromGroup(StringLookup.Get(-1445254005));
        AddComponentToRemove(StringLookup.Get(-1445253914));
        AddComponentToRemove(StringLookup.Get(-1445253936));
        AddComponentToRemove(StringLookup.Get(-1445253952));
        RemoveKeyFromGroup(StringLookup.Get(-1445253837));
        RemoveKeyFromGroup(StringLookup.Get(-1445253844));
        AddComponentToRemove(StringLookup.Get(-1445253857));
        AddComponentToRemove(StringLookup.Get(-1445253880));
        RemoveKeyFromGroup(StringLookup.Get(-1445253766));
        AddComponentToRemove(StringLookup.Get(-1445253803));
        RemoveKeyFromGroup(StringLookup.Get(-1445253818));
        RemoveIdentifierEntries(StringLookup.Get(-1445253712));
        AddComponentToRemove(StringLookup.Get(-1445253725));
        AddComponentToRemove(StringLookup.Get(-1445253730));
        AddComponentToRemove(StringLookup.Get(-1445253751));
        AddComponentToRemove(StringLookup.Get(-1445253660));
        RemoveIdentifierEntriesDeferred(StringLookup.Get(-1445253673));
        RemoveIdentifierEntries(StringLookup.Get(-1445253690));
        AddComponentToRemove(StringLookup.Get(-1445254602));
        AddComponentToRemove(StringLookup.Get(-1445254619));
        AddComponentToRemove(StringLookup.Get(-1445254634));
        RemoveKeyFromGroup(StringLookup.Get(-1445254650));
        AddComponentToRemove(StringLookup.Get(-1445254543));
        AddComponentToRemove(StringLookup.Get(-1445254553));
        RemoveKeyFromGroup(StringLookup.Get(-1445254570));
        RemoveKeyFromGroup(StringLookup.Get(-1445254591));
        RemoveKeyFromGroup(StringLookup.Get(-1445254477));
        AddComponentToRemove(StringLookup.Get(-1445254482));
        AddComponentToRemove(StringLookup.Get(-1445254503));
        RemoveIdentifierEntriesDeferred(StringLookup.Get(-1445254517));
        RemoveKeyFromGroup(StringLookup.Get(-1445254427));
        RemoveKeyFromGroup(StringLookup.Get(-1445254442));
        AddComponentToRemove(StringLookup.Get(-1445254457));
        AddComponentToRemove(StringLookup.Get(-1445254345));
        RemoveKeyFromGroup(StringLookup.Get(-1445254366));
        AddComponentToRemove(StringLookup.Get(-1445254371));
        AddComponentToRemove(StringLookup.Get(-1445254387));
        int[] deleteKeys = new int[]
        {
            -1445254275, -1445254292, -1445254307, -1445254322, -1445254209, -1445254231,
            -1445254241, -1445254263, -1445254149, -1445254194, -1445255151, -1445255068,
            -1445255089, -1445255022, -1445254939, -1445254968, -1445254893, -1445254810,
            -1445254839, -1445254756, -1445254681, -1445254710, -1445251555, -1445251488,
            -1445251509, -1445251426, -1445251359, -1445251276, -1445251297, -1445251230,
            -1445251147, -1445251176, -1445251101, -1445252042, -1445252071, -1445251988,
            -1445251913, -1445251942, -1445251859, -1445251792, -1445251813, -1445251730,
            -1445251663, -1445251708, -1445251601, -1445252558
        };
        foreach (int key in deleteKeys)
        {
            RemoveFromList(ref MainForm.deleteList, StringLookup.Get(key));
        }
        // All eight of these keys are also in deleteKeys, so those strings are taken out of both
        // lists.
        int[] excludeKeys = new int[]
        {
            -1445254263, -1445254275, -1445254292, -1445254307,
            -1445254322, -1445254209, -1445254231, -1445254241
        };
        foreach (int key in excludeKeys)
        {
            RemoveFromList(ref MainForm.excludeList, StringLookup.Get(key));
        }
        AddComponentToRemove(StringLookup.Get(-1445252603));
        AddComponentToRemove(StringLookup.Get(-1445252490));
    }

    /// <summary>
    /// Removes five keys from the group and from excludeList in the same pass, then removes one
    /// more key and edits two files. The first file is edited only when option 257 is on, and only
    /// its first matching line changes. In the second file, every line with any of five prefixes is
    /// blanked.
    /// </summary>
    public static void RemoveMatchingEntries()
    {
        int[] keys = new int[] { -1445252511, -1445252526, -1445252532, -1445252418, -1445252439 };
        foreach (int key in keys)
        {
            RemoveKeyFromGroup(StringLookup.Get(key));
            RemoveFromList(ref MainForm.excludeList, StringLookup.Get(key));
        }
        RemoveKeyFromGroup(StringLookup.Get(-1445252476));
        string fileName = StringLookup.Get(-1445252364);
        // && short-circuits, so HasMatchingFile is not consulted when option 257 is off.
        if (MainForm.IsOptionEnabled(ref MainForm.options[257]) && MainForm.HasMatchingFile(fileName))
        {
            StringCollection lines = new StringCollection();
            MainForm.ProcessList(fileName, ref lines);
            for (int i = 0; i < lines.Count; i++)
            {
                // textComparison sets the case rule here. The break stops at the first match, so
                // later matching lines remain.
                if (lines[i].IndexOf(StringLookup.Get(-1445252377), textComparison) > -1)
                {
                    lines[i] = string.Empty;
                    break;
                }
            }
            MainForm.WriteList(fileName, ref lines);
        }
        fileName = StringLookup.Get(-1445311702);
        if (MainForm.HasMatchingFile(fileName))
        {
            StringCollection lines = new StringCollection();
            MainForm.ProcessList(fileName, ref lines);
            for (int i = 0; i < lines.Count; i++)
            {
                // Unlike the loop above, this scans the whole file with the default StartsWith and
                // no break. Blanked lines stay in the list as empty strings.
                if (lines[i].StartsWith(StringLookup.Get(-1445252400)) || lines[i].StartsWith(StringLookup.Get(-1445252411)) || lines[i].StartsWith(StringLookup.Get(-1445252300)) || lines[i].StartsWith(StringLookup.Get(-1445252294)) || lines[i].StartsWith(StringLookup.Get(-1445252311)))
                {
                    lines[i] = string.Empty;
                }
            }
            MainForm.WriteList(fileName, ref lines);
        }
    }
}

using System;
using System.Collections.Specialized;

public sealed partial class ConfigUtil
{
    /// <summary>
    /// Removes browser setting references in a fixed order. It works on primaryEntries and
    /// registryEntries first, then on the named entries, then on registryEntries again, then on
    /// more named entries.
    /// </summary>
    public static void ClearBrowserSettings()
    {
        foreach (int id in new int[] { -1445301202, -1445301147, -1445301073 })
            RemoveFromList(ref MainForm.primaryEntries, StringLookup.Get(id), true);
        foreach (int id in new int[] { -1445301089, -1445301034, -1445300960, -1445300886 })
            RemoveFromList(ref MainForm.registryEntries, StringLookup.Get(id), true);
        foreach (int id in new int[] { -1445300836, -1445300849, -1445300742 })
            RemoveEntry(StringLookup.Get(id));
        foreach (int id in new int[] {
            -1445300780, -1445301730, -1445301696, -1445301622, -1445301444, -1445301402, -1445301336,
            -1445301294, -1445302268, -1445302194, -1445302020, -1445301982, -1445301936, -1445301882,
            -1445298636, -1445298566, -1445298520, -1445298466, -1445298420, -1445298254, -1445298208,
            -1445299178, -1445299132, -1445299062, -1445298888, -1445298834, -1445298788, -1445298750,
            -1445299600, -1445299546, -1445299500, -1445299426, -1445299392, -1445299318, -1445300164,
            -1445300122, -1445300076, -1445300006 })
            RemoveFromList(ref MainForm.registryEntries, StringLookup.Get(id), true);
        foreach (int id in new int[] { -1445299956, -1445299843, -1445299864, -1445299877, -1445299787 })
            RemoveEntry(StringLookup.Get(id));
    }

    /// <summary>
    /// Removes recent-document references: one named entry, one value each from registryEntries and
    /// primaryEntries, then the remaining named entries.
    /// </summary>
    public static void ClearRecentDocuments()
    {
        RemoveEntry(StringLookup.Get(-1445299808));
        RemoveFromList(ref MainForm.registryEntries, StringLookup.Get(-1445299823));
        RemoveFromList(ref MainForm.primaryEntries, StringLookup.Get(-1445299834));
        foreach (int id in new int[] {
            -1445299724, -1445299738, -1445299759, -1445299764, -1445312961, -1445312982,
            -1445313019, -1445312912, -1445312925, -1445312930, -1445312951, -1445312860,
            -1445312873, -1445312894, -1445312771, -1445312792, -1445312805, -1445312714 })
            RemoveEntry(StringLookup.Get(id));
    }

    /// <summary>
    /// Clears the temp folder references: one whole group, then three single entries.
    /// </summary>
    public static void ClearTempFolders()
    {
        RemoveEntryGroup(StringLookup.Get(-1445312735));
        RemoveEntry(StringLookup.Get(-1445312751));
        RemoveEntry(StringLookup.Get(-1445312756));
        RemoveEntry(StringLookup.Get(-1445312641));
    }

    /// <summary>
    /// Removes autorun-related entries, then every entry named by a setup line that starts with
    /// either of two prefixes. The name is the part before the first separator.
    /// </summary>
    public static void ScanAutorunEntries()
    {
        RemoveIdentifierEntriesDeferred(StringLookup.Get(-1445312662));
        RemoveIdentifierEntriesDeferred(StringLookup.Get(-1445312677));
        RemoveIdentifierEntries(StringLookup.Get(-1445312588));
        RemoveIdentifierEntries(StringLookup.Get(-1445312601));
        foreach (int id in new int[] { -1445312624, -1445312638, -1445312516, -1445312530 })
            RemoveIdentifierEntriesDeferred(StringLookup.Get(id));
        RemoveEntry(StringLookup.Get(-1445312551));
        RemoveEntry(StringLookup.Get(-1445312565));
        RemoveEntry(StringLookup.Get(-1445313500));
        RemoveEntryGroup(StringLookup.Get(-1445313495));
        // Only a lowercased copy of each setup line is inspected, so setupEntries itself is not
        // changed here. Names passed to RemoveEntry come out lowercased.
        for (int i = 0; i < MainForm.setupEntries.Count; i++) {
            string line = MainForm.setupEntries[i].ToLowerInvariant();
            if (line.StartsWith(StringLookup.Get(-1445313532), textComparison) || line.StartsWith(StringLookup.Get(-1445313528), textComparison)) {
                if (line.IndexOf(MainForm.valueSeparator) > -1) {
                    // Cutting at index - 1 also drops the character just before the separator,
                    // which suits the "name = value" form. With '=' as the separator, "abc =x" has
                    // it at index 4, so Substring(0, 3) keeps "abc". Surrounding quotes and spaces
                    // are stripped next.
                    line = line.Substring(0, line.IndexOf(MainForm.valueSeparator) - 1).Trim();
                    RemoveEntry(line.Trim('"').Trim());
                }
                // This test sees the line already cut at valueSeparator when that was found. A
                // name can therefore be shortened twice, and RemoveEntry is then called twice for
                // one setup line.
                if (line.IndexOf(MainForm.alternateSeparator) > -1) {
                    line = line.Substring(0, line.IndexOf(MainForm.alternateSeparator) - 1).Trim();
                    RemoveEntry(line.Trim('"').Trim());
                }
            }
        }
        RemoveFromList(ref MainForm.primaryEntries, StringLookup.Get(-1445313422), false);
        MainForm.LoadFileEntries(StringLookup.Get(-1445313439));
        MainForm.LoadFileEntries(StringLookup.Get(-1445313456));
        MainForm.LoadFileEntries(StringLookup.Get(-1445313466));
        RemoveFromList(ref MainForm.registryEntries, StringLookup.Get(-1445313355));
    }

    /// <summary>
    /// The last step edits a list file directly, blanking lines that contain the second string.
    /// </summary>
    public static void ClearRunHistory()
    {
        RemoveEntry(StringLookup.Get(-1445313370));
        // ScanAutorunEntries also removes this value from registryEntries. Each method removes it
        // itself, so this one works whether or not the other has run.
        RemoveFromList(ref MainForm.registryEntries, StringLookup.Get(-1445313355));
        RemoveFromList(ref MainForm.registryEntries, StringLookup.Get(-1445313391));
        RemoveFromList(ref MainForm.registryEntries, StringLookup.Get(-1445313408));
        RemoveLinesContaining(StringLookup.Get(-1445313296), StringLookup.Get(-1445313311));
    }

    /// <summary>
    /// The last step removes a whole section, not a single entry or group.
    /// </summary>
    public static void ClearMruLists()
    {
        RemoveEntry(StringLookup.Get(-1445313313));
        RemoveFromList(ref MainForm.registryEntries, StringLookup.Get(-1445313335));
        // The second of these strings is removed from both primaryEntries and fileEntries.
        RemoveFromList(ref MainForm.primaryEntries, StringLookup.Get(-1445313219));
        RemoveFromList(ref MainForm.primaryEntries, StringLookup.Get(-1445313247));
        RemoveFromList(ref MainForm.fileEntries, StringLookup.Get(-1445313259));
        RemoveFromList(ref MainForm.fileEntries, StringLookup.Get(-1445313247));
        RemoveEntrySection(StringLookup.Get(-1445313160));
    }

    /// <summary>
    /// Blanks every line in the named list file that contains the text under textComparison. Lines
    /// that start with a fixed prefix are kept even when they contain it. Nothing happens when
    /// HasMatchingFile finds no such file.
    /// </summary>
    private static void RemoveLinesContaining(string fileName, string text)
    {
        if (!MainForm.HasMatchingFile(fileName)) {
            return;
        }
        StringCollection lines = new StringCollection();
        MainForm.ProcessList(fileName, ref lines);
        for (int i = 0; i < lines.Count; i++) {
            // The prefix test uses the plain StartsWith, which compares case-sensitively under the
            // current culture. The containment test beside it uses textComparison instead.
            if (lines[i].IndexOf(text, textComparison) > -1 && !lines[i].StartsWith(StringLookup.Get(-1445322295))) {
                // Lines are emptied rather than removed, so the count stays fixed and the index
                // loop visits every line exactly once.
                lines[i] = string.Empty;
            }
        }
        MainForm.SaveList(fileName, ref lines);
    }

    public static void ClearCookies()
    {
        RemoveEntry(StringLookup.Get(-1445313181));
        RemoveEntry(StringLookup.Get(-1445313188));
    }

    public static void ClearBrowserHistory()
    {
        // Each row: entry to remove, value to drop from the registry list; 0 means none.
        int[,] pairs = {
            { -1445313203, -1445313090 }, { -1445313112, -1445313128 }, { -1445313143, -1445313029 },
            { -1445313071, -1445313087 }, { -1445313998, -1445314004 }, { -1445314030, -1445314036 },
            { -1445313934, -1445313939 }, { -1445313960, -1445313973 }, { -1445313888, -1445313901 },
            { -1445313803, -1445313818 }, { -1445313813, -1445313829 }, { -1445313841, -1445313736 },
            { -1445313747, -1445313762 }, { -1445313789, -1445313678 }, { -1445313691, 0 },
            { -1445313707, 0 }, { -1445313722, 0 }, { -1445313610, -1445313626 },
            { -1445313622, -1445313637 }, { 0, -1445313654 }, { -1445313543, -1445313558 },
            { -1445313569, -1445313591 }, { -1445314497, -1445314497 }, { 0, -1445314520 },
            { -1445314536, -1445314552 }, { -1445314436, -1445314449 }, { -1445314466, -1445314487 },
            { -1445314376, -1445314389 }, { -1445314406, -1445314315 }, { -1445314332, -1445314345 },
            { -1445314362, -1445314255 }, { -1445314272, -1445314285 }, { -1445314302, -1445314179 }
        };
        // GetLength(0) is the row count, 33 here. A 0 in either column skips only that half of the
        // row, and the other half still runs.
        for (int i = 0; i < pairs.GetLength(0); i++) {
            if (pairs[i, 0] != 0) {
                RemoveEntry(StringLookup.Get(pairs[i, 0]));
            }
            if (pairs[i, 1] != 0) {
                RemoveFromList(ref MainForm.registryEntries, StringLookup.Get(pairs[i, 1]));
            }
        }
    }

    public static void ClearFlashData()
    {
        foreach (int id in new int[] { -1445314196, -1445314209, -1445314230, -1445314139 })
            RemoveIdentifierEntries(StringLookup.Get(id));
        // The same string is removed from both primaryEntries and registryEntries.
        RemoveFromList(ref MainForm.primaryEntries, StringLookup.Get(-1445314160));
        RemoveFromList(ref MainForm.registryEntries, StringLookup.Get(-1445314160));
    }

    public static void ClearSearchHistory()
    {
        RemoveEntryGroup(StringLookup.Get(-1445314169));
    }

    public static void ClearDownloadHistory()
    {
        RemoveEntryGroup(StringLookup.Get(-1445314063));
        RemoveEntryGroup(StringLookup.Get(-1445314068));
        foreach (int id in new int[] { -1445314081, -1445314102, -1445310940, -1445310953, -1445310975, -1445310861 })
            RemoveEntry(StringLookup.Get(id));
        RemoveFromList(ref MainForm.primaryEntries, StringLookup.Get(-1445310866));
        RemoveFromList(ref MainForm.fileEntries, StringLookup.Get(-1445310907));
        // The same string is removed from both fileEntries and registryEntries.
        RemoveFromList(ref MainForm.fileEntries, StringLookup.Get(-1445310809));
        RemoveFromList(ref MainForm.registryEntries, StringLookup.Get(-1445310809));
    }

    public static void ClearTypedUrls()
    {
        RemoveEntry(StringLookup.Get(-1445310832));
        RemoveEntry(StringLookup.Get(-1445310845));
        RemoveEntry(StringLookup.Get(-1445310722));
        RemoveFromList(ref MainForm.registryEntries, StringLookup.Get(-1445310743));
    }

    /// <summary>
    /// The two SetEntryMode calls use mode 1, the same mode ClearSystemLogs uses for most of its
    /// entries.
    /// </summary>
    public static void ClearCacheFolders()
    {
        foreach (int id in new int[] { -1445310760, -1445310776, -1445310662, -1445310699, -1445310720 })
            RemoveEntry(StringLookup.Get(id));
        MainForm.SetEntryMode(StringLookup.Get(-1445310608), 1);
        MainForm.SetEntryMode(StringLookup.Get(-1445310535), 1);
        // This string is removed from primaryEntries with false, and from registryEntries two
        // lines below with the default form.
        RemoveFromList(ref MainForm.primaryEntries, StringLookup.Get(-1445310496), false);
        RemoveFromList(ref MainForm.registryEntries, StringLookup.Get(-1445310508));
        RemoveFromList(ref MainForm.registryEntries, StringLookup.Get(-1445310496));
    }

    /// <summary>
    /// The four gated steps run first, each only when its option is enabled. Everything from the
    /// first LoadFileEntries on runs regardless of the options.
    /// </summary>
    public static void RunOptionalCleanups()
    {
        if (MainForm.IsOptionEnabled(ref MainForm.options[187])) {
            ClearSystemLogs();
        }
        if (MainForm.IsOptionEnabled(ref MainForm.options[285])) {
            ClearPendingEntries();
        }
        if (MainForm.IsOptionEnabled(ref MainForm.options[243])) {
            ClearStoredList();
        }
        if (MainForm.IsOptionEnabled(ref MainForm.options[499])) {
            RemoveMarkedBlocks();
        }
        MainForm.LoadFileEntries(StringLookup.Get(-1445310503));
        MainForm.LoadFileEntries(StringLookup.Get(-1445310514));
        MainForm.SetEntryMode(StringLookup.Get(-1445311428), 2);
        RemoveFromList(ref MainForm.registryEntries, StringLookup.Get(-1445311370), true);
        RemoveFromList(ref MainForm.fileEntries, StringLookup.Get(-1445311328), true);
        RemoveFromList(ref MainForm.fileEntries, StringLookup.Get(-1445311239), true);
        RemoveEntry(StringLookup.Get(-1445311272));
        RemoveEntryGroup(StringLookup.Get(-1445311285));
        RemoveEntry(StringLookup.Get(-1445311195));
        RemoveEntryGroup(StringLookup.Get(-1445311210));
        RemoveEntry(StringLookup.Get(-1445311225));
        foreach (int id in new int[] {
            -1445311118, -1445311123, -1445311137, -1445311159, -1445311046,
            -1445311084, -1445311099, -1445310992, -1445311006 })
            RemoveEntryGroup(StringLookup.Get(id));
        RemoveEntry(StringLookup.Get(-1445311012));
        foreach (int id in new int[] { -1445311026, -1445311943, -1445311959, -1445311973 })
            RemoveEntryGroup(StringLookup.Get(id));
        RemoveEntry(StringLookup.Get(-1445311883));
        RemoveFromList(ref MainForm.registryEntries, StringLookup.Get(-1445311897));
        RemoveEntryGroup(StringLookup.Get(-1445311918));
        // These three shortcut removals differ only in the final argument: the first two pass
        // false and the third passes true.
        RemoveFromList(ref MainForm.shortcutEntries, StringLookup.Get(-1445311924), false);
        RemoveFromList(ref MainForm.shortcutEntries, StringLookup.Get(-1445311817), false);
        RemoveFromList(ref MainForm.shortcutEntries, StringLookup.Get(-1445311825), true);
        RemoveFromList(ref MainForm.registryEntries, StringLookup.Get(-1445311817));
        MainForm.SetEntryMode(StringLookup.Get(-1445311865), 2);
        RemoveEntry(StringLookup.Get(-1445311763));
        RemoveEntry(StringLookup.Get(-1445311789));
    }

    /// <summary>
    /// Removes a command entry from the lists and from two files. In each file only the first
    /// matching line is blanked, because the loop stops there.
    /// </summary>
    public static void RemoveCommandEntry()
    {
        RemoveEntryGroup(StringLookup.Get(-1445311794));
        RemoveEntry(StringLookup.Get(-1445311688));
        string fileName = StringLookup.Get(-1445311702);
        if (MainForm.HasMatchingFile(fileName)) {
            StringCollection lines = new StringCollection();
            MainForm.ProcessList(fileName, ref lines);
            for (int i = 0; i < lines.Count; i++) {
                // The plain StartsWith is case-sensitive and culture-dependent, unlike the
                // textComparison used in the second file below.
                if (lines[i].StartsWith(StringLookup.Get(-1445311739))) {
                    lines[i] = string.Empty;
                    break;
                }
            }
            MainForm.SaveList(fileName, ref lines);
        }
        // This is the same string already passed to RemoveEntry above. It is also taken out of
        // registryEntries.
        RemoveFromList(ref MainForm.registryEntries, StringLookup.Get(-1445311688));
        RemoveEntryGroup(StringLookup.Get(-1445311735));
        RemoveEntry(StringLookup.Get(-1445311622));
        RemoveEntry(StringLookup.Get(-1445311660));
        RemoveEntryGroup(StringLookup.Get(-1445311673));
        RemoveEntry(StringLookup.Get(-1445311567));
        RemoveEntry(StringLookup.Get(-1445311581));
        RemoveEntry(StringLookup.Get(-1445311586));
        fileName = StringLookup.Get(-1445311602);
        if (MainForm.HasMatchingFile(fileName)) {
            StringCollection lines = new StringCollection();
            MainForm.ProcessList(fileName, ref lines);
            for (int i = 0; i < lines.Count; i++) {
                // This matches the string just passed to RemoveEntry, found anywhere in the line
                // rather than only at its start.
                if (lines[i].IndexOf(StringLookup.Get(-1445311586), textComparison) > -1) {
                    lines[i] = string.Empty;
                    break;
                }
            }
            MainForm.SaveList(fileName, ref lines);
        }
    }

    /// <summary>
    /// Unlike ScanAutorunEntries, a setup line matches when the text appears anywhere in it. The
    /// name is then cut out with the same separator rules, including dropping the character before
    /// the separator.
    /// </summary>
    public static void RemoveDefaultEntries()
    {
        for (int i = 0; i < MainForm.setupEntries.Count; i++) {
            string line = MainForm.setupEntries[i].ToLowerInvariant();
            if (line.IndexOf(StringLookup.Get(-1445311495), textComparison) > -1) {
                if (line.IndexOf(MainForm.valueSeparator) > -1) {
                    line = line.Substring(0, line.IndexOf(MainForm.valueSeparator) - 1).Trim();
                    RemoveEntry(line.Trim('"').Trim());
                }
                if (line.IndexOf(MainForm.alternateSeparator) > -1) {
                    line = line.Substring(0, line.IndexOf(MainForm.alternateSeparator) - 1).Trim();
                    RemoveEntry(line.Trim('"').Trim());
                }
            }
        }
        // Options 321 and 211 each gate one file. Within that file every line with the prefix is
        // blanked, not just the first one.
        if (MainForm.IsOptionEnabled(ref MainForm.options[321])) {
            string fileName = StringLookup.Get(-1445311508);
            if (MainForm.HasMatchingFile(fileName)) {
                StringCollection lines = new StringCollection();
                MainForm.ProcessList(fileName, ref lines);
                for (int i = 0; i < lines.Count; i++) {
                    if (lines[i].StartsWith(StringLookup.Get(-1445311534), textComparison)) {
                        lines[i] = string.Empty;
                    }
                }
                MainForm.SaveList(fileName, ref lines);
            }
        }
        if (MainForm.IsOptionEnabled(ref MainForm.options[211])) {
            string fileName = StringLookup.Get(-1445311539);
            if (MainForm.HasMatchingFile(fileName)) {
                StringCollection lines = new StringCollection();
                MainForm.ProcessList(fileName, ref lines);
                for (int i = 0; i < lines.Count; i++) {
                    if (lines[i].StartsWith(StringLookup.Get(-1445312462), textComparison)) {
                        lines[i] = string.Empty;
                    }
                }
                MainForm.SaveList(fileName, ref lines);
            }
        }
    }

    /// <summary>
    /// The file list is loaded before the entries tied to it are removed.
    /// </summary>
    public static void ClearIndexFiles()
    {
        MainForm.LoadFileEntries(StringLookup.Get(-1445312479));
        RemoveEntry(StringLookup.Get(-1445312490));
        RemoveEntry(StringLookup.Get(-1445312505));
        RemoveEntry(StringLookup.Get(-1445312393));
        RemoveFromList(ref MainForm.primaryEntries, StringLookup.Get(-1445312416));
    }

    public static void ClearSystemLogs()
    {
        RemoveEntryGroup(StringLookup.Get(-1445312425));
        foreach (int id in new int[] { -1445312447, -1445312379, -1445312213, -1445312066 })
            MainForm.SetEntryMode(StringLookup.Get(id), 1);
        // Mode 5 is set only when currentVersion is at least requiredVersion. Below that, this
        // step leaves the entry unchanged.
        if (MainForm.currentVersion >= MainForm.requiredVersion) {
            MainForm.SetEntryMode(StringLookup.Get(-1445312031), 5);
        }
        MainForm.DisableEntry(StringLookup.Get(-1445308828), true);
        MainForm.DisableEntry(StringLookup.Get(-1445308752), true);
        foreach (int id in new int[] {
            -1445308678, -1445308725, -1445308641, -1445308565,
            -1445308488, -1445308543, -1445308461, -1445309393 })
            MainForm.SetEntryMode(StringLookup.Get(id), 1);
        MainForm.SetEntryMode(StringLookup.Get(-1445309328), 2);
        // The second string goes through both RemoveEntriesContaining and RemoveEntriesMatching,
        // in that order.
        MainForm.RemoveEntriesContaining(StringLookup.Get(-1445309266));
        MainForm.RemoveEntriesContaining(StringLookup.Get(-1445309287));
        MainForm.RemoveEntriesMatching(StringLookup.Get(-1445309287));
        MainForm.LoadFileEntries(StringLookup.Get(-1445309196));
        foreach (int id in new int[] {
            -1445309187, -1445309201, -1445309222, -1445309132, -1445309146,
            -1445309167, -1445309183, -1445309060, -1445309075 })
            RemoveEntryGroup(StringLookup.Get(id));
        RemoveIdentifierEntriesDeferred(StringLookup.Get(-1445309089));
        foreach (int id in new int[] { -1445309112, -1445308997, -1445309015, -1445309052, -1445308939 })
            RemoveEntryGroup(StringLookup.Get(id));
        foreach (int id in new int[] { -1445308953, -1445308974, -1445308979 })
            RemoveEntry(StringLookup.Get(id));
        foreach (int id in new int[] { -1445309891, -1445309906, -1445309922, -1445309937 })
            RemoveEntryGroup(StringLookup.Get(id));
        // The string already given to RemoveEntriesContaining above is also removed here as a
        // single entry.
        foreach (int id in new int[] {
            -1445309831, -1445309868, -1445309861, -1445309266, -1445309770, -1445309792,
            -1445309807, -1445309812, -1445309699, -1445309713, -1445309730, -1445309752,
            -1445309638, -1445309675, -1445309690, -1445309584, -1445309597, -1445309602,
            -1445309623, -1445309532, -1445309546, -1445309568, -1445309454, -1445309460 })
            RemoveEntry(StringLookup.Get(id));
        RemoveEntryGroup(StringLookup.Get(-1445309474));
        foreach (int id in new int[] {
            -1445309491, -1445310408, -1445310421, -1445310459, -1445310345, -1445310366,
            -1445310371, -1445310385, -1445310279, -1445310293, -1445310331, -1445310219,
            -1445310233, -1445310249, -1445310267, -1445310156, -1445310171 })
            RemoveEntry(StringLookup.Get(id));
        RemoveEntryGroup(StringLookup.Get(-1445310192));
        RemoveEntry(StringLookup.Get(-1445310207));
        // Matching service entries are blanked in place, so the list length and the indices of the
        // other entries stay the same.
        for (int i = 0; i < MainForm.serviceEntries.Count; i++) {
            if (MainForm.serviceEntries[i].StartsWith(StringLookup.Get(-1445310093), textComparison) || MainForm.serviceEntries[i].StartsWith(StringLookup.Get(-1445310097), textComparison)) {
                MainForm.serviceEntries[i] = string.Empty;
            }
        }
        foreach (int id in new int[] { -1445310139, -1445310019, -1445310040, -1445309962, -1445309991, -1445306836 })
            RemoveFromList(ref MainForm.registryEntries, StringLookup.Get(id));
        RemoveEntry(StringLookup.Get(-1445306761));
    }

    public static void ClearUserTraces()
    {
        // The flag is set before any removal runs, so it stays set even if a later step throws.
        MainForm.userTracesCleared = true;
        MainForm.LoadFileEntries(StringLookup.Get(-1445306783));
        foreach (int id in new int[] { -1445306794, -1445306809, -1445306704 })
            RemoveEntry(StringLookup.Get(id));
        // This removal targets profileEntries by value, not the entry lists used elsewhere in this
        // method.
        RemoveValueFromList(ref MainForm.profileEntries, StringLookup.Get(-1445306718));
        foreach (int id in new int[] { -1445306722, -1445306743, -1445306630, -1445306668, -1445306682, -1445306576, -1445306590 })
            RemoveEntry(StringLookup.Get(id));
        RemoveValueFromList(ref MainForm.profileEntries, StringLookup.Get(-1445306595));
        foreach (int id in new int[] { -1445306609, -1445306497, -1445306520, -1445306535, -1445306550, -1445306460, -1445306473 })
            RemoveEntry(StringLookup.Get(id));
        string fileName = StringLookup.Get(-1445316733);
        if (MainForm.HasMatchingFile(fileName)) {
            StringCollection lines = new StringCollection();
            MainForm.ProcessList(fileName, ref lines);
            // The first value is removed twice: once plainly, and once after the second value with
            // the extra true argument.
            RemoveValueFromList(ref lines, StringLookup.Get(-1445306489));
            RemoveValueFromList(ref lines, StringLookup.Get(-1445306485));
            RemoveValueFromList(ref lines, StringLookup.Get(-1445306489), true);
            MainForm.SaveList(fileName, ref lines);
        }
        foreach (int id in new int[] {
            -1445306375, -1445306389, -1445306406, -1445307339, -1445307353, -1445307375,
            -1445307380, -1445307265, -1445307286, -1445307323, -1445307216, -1445307229,
            -1445307234, -1445307256, -1445307142, -1445307158 })
            RemoveEntry(StringLookup.Get(id));
    }

    public static void ClearJumpLists()
    {
        RemoveEntryGroup(StringLookup.Get(-1445307196));
        RemoveEntryGroup(StringLookup.Get(-1445307082));
        RemoveFromList(ref MainForm.shortcutEntries, StringLookup.Get(-1445307104), false);
    }

    public static void ClearTaskbarItems()
    {
        foreach (int id in new int[] { -1445307093, -1445307107, -1445307129, -1445307127 })
            MainForm.LoadFileEntries(StringLookup.Get(id));
        // One string appears in both loops, so it is loaded first and then passed to
        // RemoveEntriesContaining.
        foreach (int id in new int[] { -1445307014, -1445307032, -1445307042, -1445307127 })
            MainForm.RemoveEntriesContaining(StringLookup.Get(id));
        MainForm.RemoveEntriesMatching(StringLookup.Get(-1445307060));
        foreach (int id in new int[] {
            -1445306958, -1445306975, -1445306989, -1445306995, -1445306881, -1445306904, -1445306919,
            -1445306933, -1445307847, -1445307857, -1445307878, -1445307788, -1445307801, -1445307822,
            -1445307828, -1445307713, -1445307736, -1445307750, -1445307659 })
            RemoveEntry(StringLookup.Get(id));
        foreach (int id in new int[] { -1445307674, -1445307692, -1445307686, -1445307701, -1445307612 })
            RemoveEntryGroup(StringLookup.Get(id));
        foreach (int id in new int[] { -1445307626, -1445307647, -1445307524, -1445307537, -1445307558 })
            RemoveEntry(StringLookup.Get(id));
        // The first string loaded above is also dropped from registryEntries here.
        RemoveFromList(ref MainForm.registryEntries, StringLookup.Get(-1445307093));
        foreach (int id in new int[] {
            -1445307467, -1445307488, -1445307501, -1445307506, -1445307399, -1445307436, -1445307449,
            -1445308366, -1445308371, -1445308392, -1445308405, -1445308314, -1445308335, -1445308340 })
            RemoveEntry(StringLookup.Get(id));
        AppendQuoted(StringLookup.Get(-1445308225));
    }

    /// <summary>
    /// This only loads two file lists; no entries are removed here.
    /// </summary>
    public static void ClearNetworkLists()
    {
        MainForm.LoadFileEntries(StringLookup.Get(-1445308261));
        MainForm.LoadFileEntries(StringLookup.Get(-1445308274));
    }

    /// <summary>
    /// This only loads two file lists; no entries are removed here.
    /// </summary>
    public static void ClearDnsCache()
    {
        MainForm.LoadFileEntries(StringLookup.Get(-1445308163));
        MainForm.LoadFileEntries(StringLookup.Get(-1445308180));
    }

    public static void ClearFormData()
    {
        MainForm.LoadFileEntries(StringLookup.Get(-1445308205));
        MainForm.LoadFileEntries(StringLookup.Get(-1445308224));
        MainForm.LoadFileEntries(StringLookup.Get(-1445315244));
        // Entries containing either string are blanked unless they end with the third string,
        // which keeps them.
        for (int i = 0; i < MainForm.primaryEntries.Count; i++) {
            if (MainForm.primaryEntries[i].IndexOf(StringLookup.Get(-1445308105), textComparison) > -1 || MainForm.primaryEntries[i].IndexOf(StringLookup.Get(-1445308122), textComparison) > -1) {
                // The suffix test also uses textComparison, so it follows the same case rules as
                // the containment tests.
                if (!MainForm.primaryEntries[i].EndsWith(StringLookup.Get(-1445308140), textComparison)) {
                    MainForm.primaryEntries[i] = string.Empty;
                }
            }
        }
        foreach (int id in new int[] { -1445308044, -1445308037, -1445308055, -1445308065, -1445308081 })
            RemoveEntry(StringLookup.Get(id));
    }

    /// <summary>
    /// Entries containing the string are removed right after the file list is loaded, before the
    /// named entries.
    /// </summary>
    public static void ClearOfficeMru()
    {
        MainForm.LoadFileEntries(StringLookup.Get(-1445307974));
        MainForm.RemoveEntriesContaining(StringLookup.Get(-1445307985));
        foreach (int id in new int[] { -1445308008, -1445308018, -1445307907, -1445307922, -1445307943 })
            RemoveEntry(StringLookup.Get(id));
        RemoveEntryGroup(StringLookup.Get(-1445288396));
    }

    /// <summary>
    /// One deferred identifier removal runs first, then three immediate ones.
    /// </summary>
    public static void ClearThumbnailCache()
    {
        RemoveIdentifierEntriesDeferred(StringLookup.Get(-1445288411));
        foreach (int id in new int[] { -1445288432, -1445288445, -1445288322 })
            RemoveIdentifierEntries(StringLookup.Get(id));
        // The same string is removed from both primaryEntries and registryEntries.
        RemoveFromList(ref MainForm.primaryEntries, StringLookup.Get(-1445288343));
        RemoveFromList(ref MainForm.registryEntries, StringLookup.Get(-1445288343));
        RemoveFromList(ref MainForm.fileEntries, StringLookup.Get(-1445288360));
        RemoveEntry(StringLookup.Get(-1445288373));
        RemoveFromList(ref MainForm.registryEntries, StringLookup.Get(-1445288283));
        RemoveEntry(StringLookup.Get(-1445288277));
        RemoveFromList(ref MainForm.registryEntries, StringLookup.Get(-1445288315));
        RemoveEntry(StringLookup.Get(-1445288309));
    }

    /// <summary>
    /// RemoveEntriesContaining runs before the three file lists are loaded. RemoveEntriesMatching
    /// runs after them.
    /// </summary>
    public static void ClearWebStorage()
    {
        MainForm.RemoveEntriesContaining(StringLookup.Get(-1445288219));
        foreach (int id in new int[] { -1445288216, -1445288225, -1445288242 })
            MainForm.LoadFileEntries(StringLookup.Get(id));
        MainForm.RemoveEntriesMatching(StringLookup.Get(-1445288132));
        foreach (int id in new int[] {
            -1445288146, -1445288132, -1445288168, -1445288177, -1445288072, -1445288085, -1445288123,
            -1445288011, -1445288026, -1445288041, -1445288057, -1445287952, -1445287966, -1445287981,
            -1445287987, -1445288898, -1445288919, -1445288919, -1445288934, -1445288949 })
            RemoveEntry(StringLookup.Get(id));
        foreach (int id in new int[] {
            -1445288859, -1445288888, -1445288813, -1445288707, -1445288768, -1445288655,
            -1445288700, -1445288707, -1445288585, -1445288888, -1445288614, -1445288531 })
            RemoveFromList(ref MainForm.fileEntries, StringLookup.Get(id));
    }

    /// <summary>
    /// The group is removed and the mode is set before AppendQuoted adds its string.
    /// </summary>
    public static void ClearClipboardHistory()
    {
        MainForm.LoadFileEntries(StringLookup.Get(-1445288464));
        RemoveEntryGroup(StringLookup.Get(-1445288475));
        MainForm.SetEntryMode(StringLookup.Get(-1445288489), 1);
        AppendQuoted(StringLookup.Get(-1445289468));
    }

    public static void ClearPrivacyMarkers()
    {
        foreach (int id in new int[] { -1445289351, -1445289365, -1445289403, -1445289289, -1445289311, -1445289325 })
            RemoveEntry(StringLookup.Get(id));
    }
}

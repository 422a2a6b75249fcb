using System;
using System.Collections.Specialized;

public sealed partial class ConfigUtil
{
    /// <summary>
    /// This runs a fixed sequence of steps and rebuilds MainForm.ain from a filtered copy. Steps
    /// after the rebuild see ain already filtered.
    /// </summary>
    public static void RebuildFilteredEntries()
    {
        FileList.ux(StringLookup.btg(-1445293066), 7);
        FileList.ux(StringLookup.btg(-1445293066), 12);
        FileList.ux(StringLookup.btg(-1445293087), 8);
        FileList.va(StringLookup.btg(-1445293087));
        hq(StringLookup.btg(-1445293092));
        ho(StringLookup.btg(-1445293118));
        ho(StringLookup.btg(-1445294032));
        ho(StringLookup.btg(-1445294042));
        ho(StringLookup.btg(-1445294063));
        hq(StringLookup.btg(-1445294068));
        RemoveIdentifierEntries(StringLookup.btg(-1445293953));
        ho(StringLookup.btg(-1445293974));
        hq(StringLookup.btg(-1445294011));
        StringCollection keptFolders = new StringCollection();
        // ain cannot change while foreach walks it, since the StringCollection enumerator would
        // throw. Survivors are therefore gathered in keptFolders first.
        foreach (string folder in MainForm.ain)
        {
            // Branch order matters. A folder matching the first or second text is kept with every
            // occurrence of that text removed, and the later tests never see it. These two IndexOf
            // calls use the default culture-sensitive, case-sensitive match, unlike the
            // textComparison tests below.
            if (folder.IndexOf(StringLookup.btg(-1445293900)) > -1)
            {
                keptFolders.Add(folder.Replace(StringLookup.btg(-1445293900), string.Empty));
            }
            else if (folder.IndexOf(StringLookup.btg(-1445293914)) > -1)
            {
                keptFolders.Add(folder.Replace(StringLookup.btg(-1445293914), string.Empty));
            }
            else if (folder.IndexOf(StringLookup.btg(-1445293936), textComparison) <= -1 && folder.IndexOf(StringLookup.btg(-1445293945), textComparison) <= -1 || (folder.IndexOf(StringLookup.btg(-1445293833), textComparison) != -1 || folder.StartsWith(StringLookup.btg(-1445293854), textComparison)))
            {
                keptFolders.Add(folder);
            }
        }
        // Clearing and refilling keeps the same collection instance, so any other reference to
        // MainForm.ain sees the filtered list. If nothing survived, ain is left empty.
        MainForm.ain.Clear();
        foreach (string folder in keptFolders)
        {
            MainForm.ain.Add(folder);
        }
        keptFolders.Clear();
        ho(ref MainForm.aip, StringLookup.btg(-1445293789), false);
        ho(ref MainForm.aik, StringLookup.btg(-1445293794));
        ho(ref MainForm.aik, StringLookup.btg(-1445293936));
        ho(ref MainForm.optionEntries, StringLookup.btg(-1445293794), false);
        ho(ref MainForm.optionEntries, StringLookup.btg(-1445293815), true);
        ho(StringLookup.btg(-1445293727));
        ho(StringLookup.btg(-1445293742));
        ho(StringLookup.btg(-1445293747));
        ho(ref MainForm.aji, StringLookup.btg(-1445293640), true, false);
        hr(StringLookup.btg(-1445293654));
    }

    public static void ApplyCoreSettings()
    {
        MainForm.LoadFileEntries(StringLookup.btg(-1445293671));
        MainForm.LoadFileEntries(StringLookup.btg(-1445293682));
        MainForm.RemoveEntriesContaining(StringLookup.btg(-1445293571));
        MainForm.RemoveEntriesContaining(StringLookup.btg(-1445293586));
        // -1445290269 and -1445293607 appear in both arrays, so those texts go through ho in this
        // loop and later through hq.
        foreach (int id in new int[] { -1445293607, -1445290444, -1445290459, -1445290480, -1445290494, -1445290381, -1445290387, -1445290401, -1445290422, -1445290332, -1445290347, -1445290361, -1445290256, -1445290269, -1445290276, -1445290291, -1445290184, -1445290197, -1445290235, -1445290128, -1445290141 })
        {
            ho(StringLookup.btg(id));
        }
        foreach (int id in new int[] { -1445290146, -1445290269, -1445293607, -1445290161, -1445290054, -1445290069 })
        {
            hq(StringLookup.btg(id));
        }
        ho(StringLookup.btg(-1445290106));
        ho(StringLookup.btg(-1445289999));
        MainForm.LoadFileEntries(StringLookup.btg(-1445290004));
        ho(StringLookup.btg(-1445290025));
        ho(StringLookup.btg(-1445290046));
    }

    public static void ApplyPolicyDefaults()
    {
        foreach (int id in new int[] { -1445290957, -1445290963, -1445290978, -1445290999, -1445290908, -1445290902, -1445290917, -1445290828, -1445290843, -1445290864, -1445290877, -1445290755, -1445290770, -1445290792, -1445290807, -1445290694, -1445290709, -1445290746, -1445290639, -1445290654, -1445290659, -1445290680, -1445282644, -1445290565, -1445290604, -1445290617, -1445290510, -1445290516, -1445290807, -1445290530 })
        {
            ho(StringLookup.btg(id));
        }
        hq(StringLookup.btg(-1445290551));
        ho(ref MainForm.aik, StringLookup.btg(-1445290792));
        hq(StringLookup.btg(-1445282644));
        foreach (int id in new int[] { -1445291458, -1445291480, -1445291494, -1445291404, -1445291418, -1445291439, -1445291444 })
        {
            ho(StringLookup.btg(id));
        }
    }

    public static void ApplyTimingOptions()
    {
        MainForm.LoadFileEntries(StringLookup.btg(-1445291330));
        ho(StringLookup.btg(-1445291358));
        MainForm.RemoveEntriesContaining(StringLookup.btg(-1445291374));
    }

    public static void ApplyNetworkOptions()
    {
        MainForm.LoadFileEntries(StringLookup.btg(-1445291380));
        MainForm.RemoveEntriesContaining(StringLookup.btg(-1445291279));
        ho(StringLookup.btg(-1445291284));
    }

    public static void ApplyDisplayOptions()
    {
        ho(StringLookup.btg(-1445291299));
        ho(StringLookup.btg(-1445291313));
        ho(StringLookup.btg(-1445291207));
        hq(StringLookup.btg(-1445291221));
    }

    public static void ApplyCacheOptions()
    {
        MainForm.LoadFileEntries(StringLookup.btg(-1445291259));
        MainForm.RemoveEntriesContaining(StringLookup.btg(-1445291253));
    }

    public static void ApplyHistoryOptions()
    {
        MainForm.LoadFileEntries(StringLookup.btg(-1445291163));
        ho(StringLookup.btg(-1445291157));
        ho(StringLookup.btg(-1445291195));
        ho(StringLookup.btg(-1445291084));
        ho(StringLookup.btg(-1445291077));
        ho(StringLookup.btg(-1445291116));
        ho(StringLookup.btg(-1445291130));
        ho(ref MainForm.ain, StringLookup.btg(-1445291023));
    }

    public static void ApplyPrivacyOptions()
    {
        MainForm.LoadFileEntries(StringLookup.btg(-1445291036));
        MainForm.LoadFileEntries(StringLookup.btg(-1445291029));
        ho(StringLookup.btg(-1445291048));
        ho(StringLookup.btg(-1445291063));
        ho(StringLookup.btg(-1445291996));
    }

    public static void ApplyAutoStartOptions()
    {
        RemoveIdentifierEntries(StringLookup.btg(-1445292009));
        ho(ref MainForm.ain, StringLookup.btg(-1445292032), false);
        ho(ref MainForm.ain, StringLookup.btg(-1445291915), true);
        ho(ref MainForm.aik, StringLookup.btg(-1445292032));
    }

    public static void ApplyUpdateOptions()
    {
        // Only the SetEntryMode call depends on the textTable[511] check. The removals below run either way.
        if (MainForm.IsOptionSet(ref MainForm.LangStrings[511]))
        {
            MainForm.SetEntryMode(StringLookup.btg(-1445291910), 1);
        }
        RemoveIdentifierEntries(StringLookup.btg(-1445291857));
        RemoveIdentifierEntries(StringLookup.btg(-1445291879));
        RemoveIdentifierEntries(StringLookup.btg(-1445291893));
        // -1445291893 and -1445291857 were already passed to RemoveIdentifierEntries above, and
        // -1445291879 comes back in the hq loop below.
        foreach (int id in new int[] { -1445291803, -1445291893, -1445291818, -1445291857, -1445291840, -1445291726, -1445291731, -1445291757, -1445291775, -1445291661 })
        {
            ho(StringLookup.btg(id));
        }
        RemoveIdentifierEntriesDeferred(StringLookup.btg(-1445291678));
        foreach (int id in new int[] { -1445291879, -1445291683, -1445291697, -1445291591, -1445291607, -1445291621 })
        {
            hq(StringLookup.btg(id));
        }
        ho(ref MainForm.ain, StringLookup.btg(-1445291637), false);
        ho(ref MainForm.ain, StringLookup.btg(-1445291522), true);
        ho(ref MainForm.extraEntries, StringLookup.btg(-1445291562));
        ho(ref MainForm.aik, StringLookup.btg(-1445291557));
        hr(StringLookup.btg(-1445291557));
        AppendQuoted(StringLookup.btg(-1445291575));
    }

    public static void ApplyLayoutOptions()
    {
        RemoveIdentifierEntriesDeferred(StringLookup.btg(-1445272042));
        RemoveIdentifierEntries(StringLookup.btg(-1445272063));
        hq(StringLookup.btg(-1445271951));
        ho(ref MainForm.ain, StringLookup.btg(-1445271956), false);
        ho(ref MainForm.aik, StringLookup.btg(-1445271956));
        ho(ref MainForm.extraEntries, StringLookup.btg(-1445271981));
        MainForm.SetEntryMode(StringLookup.btg(-1445271993), 2);
        MainForm.SetEntryMode(StringLookup.btg(-1445271904), 2);
        MainForm.SetEntryMode(StringLookup.btg(-1445271935), 1);
        hr(StringLookup.btg(-1445271956));
    }

    public static void ApplyInputOptions()
    {
        MainForm.LoadFileEntries(StringLookup.btg(-1445271867));
        hq(StringLookup.btg(-1445271756));
        ho(StringLookup.btg(-1445271769));
        ho(StringLookup.btg(-1445271791));
    }

    public static void ApplySecurityOptions()
    {
        hq(StringLookup.btg(-1445271805));
        ho(StringLookup.btg(-1445271683));
        ho(ref MainForm.aik, StringLookup.btg(-1445271698));
        ho(ref MainForm.aik, StringLookup.btg(-1445271725));
    }

    public static void ApplyExtensionOptions()
    {
        MainForm.LoadFileEntries(StringLookup.btg(-1445271732));
        MainForm.RemoveEntriesContaining(StringLookup.btg(-1445271631));
        ho(StringLookup.btg(-1445271631));
    }

    public static void ApplyScriptOptions()
    {
        MainForm.LoadFileEntries(StringLookup.btg(-1445271646));
        ho(StringLookup.btg(-1445271659));
        ho(StringLookup.btg(-1445271676));
        ho(StringLookup.btg(-1445271561));
        ho(StringLookup.btg(-1445271582));
        // These are the same two texts passed to ho above, now passed to hq after ho has run.
        hq(StringLookup.btg(-1445271659));
        hq(StringLookup.btg(-1445271676));
        MainForm.LoadFileEntries(StringLookup.btg(-1445271587));
        MainForm.RemoveEntriesContaining(StringLookup.btg(-1445271613));
        ho(StringLookup.btg(-1445271613));
    }

    /// <summary>
    /// The list file is changed only when the textTable[187] check passes and the file exists. The ho
    /// step before it always runs.
    /// </summary>
    public static void ClearStoredList()
    {
        ho(StringLookup.btg(-1445272516));
        string listFile = StringLookup.btg(-1445287405);
        // The file is read and rewritten only when both the textTable[187] check and HasMatchingFile
        // pass. Otherwise it is left untouched.
        if (MainForm.IsOptionSet(ref MainForm.LangStrings[187]) && MainForm.HasMatchingFile(listFile))
        {
            StringCollection lines = new StringCollection();
            MainForm.ProcessList(listFile, ref lines);
            // Matching lines are blanked rather than removed, so indexes and Count stay fixed
            // during the loop. A RemoveAt(i) would skip the line that shifts into slot i.
            for (int i = 0; i < lines.Count; i++)
            {
                if (lines[i].IndexOf(StringLookup.btg(-1445272529), textComparison) > -1)
                {
                    lines[i] = string.Empty;
                }
            }
            // Blanked lines reach SaveList as empty strings; they are not dropped here.
            MainForm.SaveList(listFile, ref lines);
        }
    }

    /// <summary>
    /// ApplyToolbarOptions also calls this method when its textTable[245] check passes, so these steps
    /// can run twice if both groups are applied.
    /// </summary>
    public static void ApplyExceptionRules()
    {
        ClearEntriesContaining(StringLookup.btg(-1445272547));
        ho(StringLookup.btg(-1445272573));
        ho(ref MainForm.ain, StringLookup.btg(-1445272547));
    }

    public static void TrimEndingEntries()
    {
        ho(StringLookup.btg(-1445272463));
        // ain is edited in place by index. Entries are blanked, not removed, so no item is skipped
        // and the count is unchanged when ho runs after the loop.
        for (int i = 0; i < MainForm.ain.Count; i++)
        {
            // This test comes first, so an entry that also starts with the prefix tested below is
            // blanked, not rewritten.
            if (MainForm.ain[i].EndsWith(StringLookup.btg(-1445272468), textComparison) || MainForm.ain[i].StartsWith(StringLookup.btg(-1445272483), textComparison) || MainForm.ain[i].StartsWith(StringLookup.btg(-1445272444), textComparison))
            {
                MainForm.ain[i] = string.Empty;
            }
            else if (MainForm.ain[i].StartsWith(StringLookup.btg(-1445272437), textComparison))
            {
                // Replace strips every occurrence of its text anywhere in the entry, not only at
                // the start. That text differs from the prefix just tested.
                MainForm.ain[i] = MainForm.ain[i].Replace(StringLookup.btg(-1445272274), string.Empty);
            }
        }
        // This runs after the loop, so it sees the blanked and rewritten entries.
        ho(ref MainForm.ain, StringLookup.btg(-1445272296), true);
    }

    public static void ApplyRenderOptions()
    {
        ho(StringLookup.btg(-1445272214));
        hq(StringLookup.btg(-1445272229));
        ho(StringLookup.btg(-1445272140));
        MainForm.SetEntryMode(StringLookup.btg(-1445272155), 2);
        MainForm.SetEntryMode(StringLookup.btg(-1445272190), 2);
        ho(ref MainForm.aik, StringLookup.btg(-1445272082));
        ho(ref MainForm.aik, StringLookup.btg(-1445272111));
        ho(ref MainForm.aip, StringLookup.btg(-1445272082), false);
        ho(ref MainForm.optionEntries, StringLookup.btg(-1445272124), true);
        ho(ref MainForm.aig, StringLookup.btg(-1445273036), false);
        ho(ref MainForm.ain, StringLookup.btg(-1445273036));
        ho(StringLookup.btg(-1445273043));
        ho(StringLookup.btg(-1445273059));
        ho(StringLookup.btg(-1445273075));
        hq(StringLookup.btg(-1445272961));
    }

    public static void ApplyMediaOptions()
    {
        foreach (int id in new int[] { -1445272977, -1445272993, -1445273015, -1445272903, -1445272940, -1445272953, -1445282934, -1445272848, -1445272862 })
        {
            ho(StringLookup.btg(id));
        }
        hq(StringLookup.btg(-1445272868));
        foreach (int id in new int[] { -1445272884, -1445272770, -1445272786, -1445272802, -1445272823, -1445272709, -1445272746 })
        {
            ho(StringLookup.btg(id));
        }
        // Only this one step is skipped when the textTable[261] check passes.
        if (!MainForm.IsOptionSet(ref MainForm.LangStrings[261]))
        {
            ho(StringLookup.btg(-1445272767));
        }
        ho(ref MainForm.aik, StringLookup.btg(-1445272644));
    }

    public static void ApplyToolbarOptions()
    {
        // ApplyExceptionRules runs before every other step here, and only when the textTable[245] check
        // passes.
        if (MainForm.IsOptionSet(ref MainForm.LangStrings[245]))
        {
            ApplyExceptionRules();
        }
        MainForm.LoadFileEntries(StringLookup.btg(-1445272672));
        hq(StringLookup.btg(-1445272786));
        ho(StringLookup.btg(-1445272688));
        hq(StringLookup.btg(-1445272701));
        hq(StringLookup.btg(-1445272578));
        hq(StringLookup.btg(-1445272599));
        hq(StringLookup.btg(-1445272636));
        foreach (int id in new int[] { -1445273548, -1445273564, -1445273578, -1445273594, -1445273481, -1445273503, -1445273518 })
        {
            ho(StringLookup.btg(id));
        }
        ClearEntriesContaining(StringLookup.btg(-1445273524));
        hs(StringLookup.btg(-1445273413));
        ClearEntriesContaining(StringLookup.btg(-1445273425));
        PurgeMatchingLines(StringLookup.btg(-1445273441));
        ho(ref MainForm.ain, StringLookup.btg(-1445273441));
        ho(ref MainForm.ain, StringLookup.btg(-1445273458));
        ho(ref MainForm.aik, StringLookup.btg(-1445273441));
        ho(ref MainForm.aik, StringLookup.btg(-1445273351));
        ho(ref MainForm.aik, StringLookup.btg(-1445273458));
        ho(ref MainForm.extraEntries, StringLookup.btg(-1445273441));
        ho(ref MainForm.extraEntries, StringLookup.btg(-1445273363));
        ho(ref MainForm.extraEntries, StringLookup.btg(-1445273380));
        ho(ref MainForm.extraEntries, StringLookup.btg(-1445273305));
        ho(ref MainForm.extraEntries, StringLookup.btg(-1445273334));
        ho(ref MainForm.extraEntries, StringLookup.btg(-1445273251));
    }

    public static void ApplySearchOptions()
    {
        MainForm.LoadFileEntries(StringLookup.btg(-1445273164));
        MainForm.RemoveEntriesContaining(StringLookup.btg(-1445273158));
        hq(StringLookup.btg(-1445273196));
        ho(ref MainForm.ain, StringLookup.btg(-1445273212), false);
        ho(ref MainForm.ain, StringLookup.btg(-1445273207), false);
        ho(ref MainForm.ain, StringLookup.btg(-1445273114), true);
        ho(ref MainForm.aik, StringLookup.btg(-1445273124));
        ho(ref MainForm.aik, StringLookup.btg(-1445273152));
        ho(ref MainForm.aik, StringLookup.btg(-1445273212));
        ho(StringLookup.btg(-1445269954));
        ho(StringLookup.btg(-1445269970));
        ho(StringLookup.btg(-1445269985));
        hq(StringLookup.btg(-1445270007));
    }

    public static void ApplyNotificationOptions()
    {
        hq(StringLookup.btg(-1445269916));
        hq(StringLookup.btg(-1445269924));
        hq(StringLookup.btg(-1445269938));
        ho(StringLookup.btg(-1445269831));
        ho(StringLookup.btg(-1445269845));
        ho(StringLookup.btg(-1445269882));
        ho(StringLookup.btg(-1445269776));
        ho(StringLookup.btg(-1445269790));
        ho(ref MainForm.extraEntries, StringLookup.btg(-1445269796));
        ho(ref MainForm.extraEntries, StringLookup.btg(-1445269809));
    }

    public static void ResetServiceEntries()
    {
        foreach (int id in new int[] { -1445269701, -1445269739, -1445269759, -1445269636, -1445269662, -1445269668, -1445269681, -1445269574, -1445269611 })
        {
            RemoveIdentifierEntries(StringLookup.btg(id));
        }
        string listFile = StringLookup.btg(-1445269632);
        // The file is read, passed through hq and written back by SaveList. Nothing is written when
        // HasMatchingFile fails.
        if (MainForm.HasMatchingFile(listFile))
        {
            StringCollection lines = new StringCollection();
            MainForm.ProcessList(listFile, ref lines);
            hq(ref lines, StringLookup.btg(-1445269518));
            MainForm.SaveList(listFile, ref lines);
        }
        MainForm.LoadFileEntries(StringLookup.btg(-1445269528));
        MainForm.LoadFileEntries(StringLookup.btg(-1445269538));
        MainForm.RemoveEntriesContaining(StringLookup.btg(-1445269566));
        // These two identifiers are removed only when the textTable[279] check fails.
        if (!MainForm.IsOptionSet(ref MainForm.LangStrings[279]))
        {
            RemoveIdentifierEntries(StringLookup.btg(-1445270478));
            RemoveIdentifierEntries(StringLookup.btg(-1445270493));
        }
        ho(StringLookup.btg(-1445270498));
        ho(StringLookup.btg(-1445270520));
        ho(StringLookup.btg(-1445270407));
        ho(StringLookup.btg(-1445270417));
    }

    public static void ApplyProxyOptions()
    {
        MainForm.LoadFileEntries(StringLookup.btg(-1445270439));
        ho(ref MainForm.aik, StringLookup.btg(-1445270439));
        ho(ref MainForm.aik, StringLookup.btg(-1445293794));
        // The gate here is HasComponent on textTable[307], not IsOptionSet. Only AppendQuoted depends on it.
        if (MainForm.HasComponent(ref MainForm.LangStrings[307]))
        {
            AppendQuoted(StringLookup.btg(-1445270456));
        }
    }

    public static void ApplyDownloadOptions()
    {
        MainForm.LoadFileEntries(StringLookup.btg(-1445270356));
        hq(StringLookup.btg(-1445270381));
        ho(StringLookup.btg(-1445270388));
        ho(StringLookup.btg(-1445270275));
    }

    /// <summary>
    /// Besides its own steps, this applies ApplyDownloadOptions and ApplyProxyOptions. It rewrites
    /// one list file and reads another, each only when that file exists.
    /// </summary>
    public static void ImportCustomEntries()
    {
        MainForm.LoadFileEntries(StringLookup.btg(-1445270289));
        MainForm.LoadFileEntries(StringLookup.btg(-1445270308));
        MainForm.LoadFileEntries(StringLookup.btg(-1445270333));
        hq(StringLookup.btg(-1445270222));
        hq(StringLookup.btg(-1445270237));
        hq(StringLookup.btg(-1445270244));
        hq(StringLookup.btg(-1445270257));
        hq(StringLookup.btg(-1445270145));
        MainForm.SetEntryMode(StringLookup.btg(-1445270166), 1);
        // This repeats the first step of ApplyProxyOptions, which runs again near the end of this
        // method.
        MainForm.LoadFileEntries(StringLookup.btg(-1445270439));
        hq(StringLookup.btg(-1445270439));
        string listFile = StringLookup.btg(-1445284007);
        // When the file is absent, no section lines are read and no ho calls are made for them.
        if (MainForm.HasMatchingFile(listFile))
        {
            StringCollection sectionLines = new StringCollection();
            MainForm.ProcessList(listFile, ref sectionLines);
            foreach (string line in MainForm.GetFilteredSectionLines(ref sectionLines, StringLookup.btg(-1445270093), string.Empty))
            {
                ho(line);
            }
        }
        ho(StringLookup.btg(-1445270112));
        for (int i = 0; i < MainForm.aie.Count; i++)
        {
            // Only a lowercased copy is made. aie keeps its original casing, and every value
            // passed to ho in this loop is lowercase.
            string entry = MainForm.aie[i].ToLowerInvariant();
            // The first test passes no comparison, so it is culture-sensitive and case-sensitive
            // against already lowercased text. A search text with capitals would not match there.
            // The other three tests use textComparison.
            if (entry.IndexOf(StringLookup.btg(-1445270125)) > -1 || entry.IndexOf(StringLookup.btg(-1445284436), textComparison) > -1 || entry.IndexOf(StringLookup.btg(-1445284423), textComparison) > -1 || entry.IndexOf(StringLookup.btg(-1445284457), textComparison) > -1)
            {
                if (entry.IndexOf(MainForm.equalsSign) > -1)
                {
                    // The cut also drops the character just before the marker, then trims. With
                    // the marker at index 12, Substring(0, 11) keeps characters 0 to 10. The
                    // marker must not sit at index 0: the length would be -1 and Substring would
                    // throw ArgumentOutOfRangeException.
                    entry = entry.Substring(0, entry.IndexOf(MainForm.equalsSign) - 1).Trim();
                    ho(entry.Trim('"').Trim());
                }
                if (entry.IndexOf(MainForm.comma) > -1)
                {
                    // This searches the entry already shortened above, so the second marker is
                    // found only if it lies before the first cut. When both match, ho is called
                    // twice, with two different prefixes. The same index-0 precondition applies
                    // here.
                    entry = entry.Substring(0, entry.IndexOf(MainForm.comma) - 1).Trim();
                    ho(entry.Trim('"').Trim());
                }
            }
        }
        MainForm.SetEntryMode(StringLookup.btg(-1445270139), 1);
        MainForm.SetEntryMode(StringLookup.btg(-1445270977), 1);
        // Each row is one call. Column 0 is the first argument of RemoveEntriesWithPrefixes and
        // column 1 the second. A new row needs both columns.
        int[,] prefixPairs = new int[,]
        {
            { -1445270959, -1445270971 },
            { -1445270959, -1445270965 },
            { -1445270856, -1445270965 },
            { -1445270866, -1445270883 },
            { -1445270910, -1445270883 },
            { -1445270799, -1445270811 },
            { -1445270799, -1445270828 },
            { -1445270799, -1445270821 },
            { -1445270799, -1445270839 },
            { -1445270799, -1445270733 },
            { -1445270752, -1445270743 },
            { -1445270760, -1445270769 },
            { -1445270760, -1445270670 },
            { -1445270760, -1445270688 },
            { -1445270760, -1445270698 },
            { -1445270760, -1445270715 },
            { -1445270760, -1445270604 },
            { -1445270599, -1445270616 },
            { -1445270599, -1445297853 },
            { -1445270599, -1445270626 },
            { -1445270643, -1445270532 },
            { -1445270643, -1445270557 },
            { -1445270643, -1445270575 },
            { -1445270585, -1445271498 },
            { -1445271496, -1445271505 },
            { -1445271524, -1445291259 },
            { -1445271550, -1445271440 },
            { -1445271450, -1445271445 },
            { -1445271450, -1445271458 },
            { -1445271450, -1445271487 },
            { -1445271450, -1445271372 },
            { -1445271450, -1445271361 },
            { -1445271390, -1445271401 },
            { -1445271390, -1445271419 },
            { -1445271413, -1445271299 },
            { -1445271413, -1445271316 },
            { -1445271413, -1445271341 },
            { -1445271413, -1445271353 },
            { -1445271413, -1445271243 },
            { -1445271413, -1445271237 },
            { -1445271413, -1445271249 },
            { -1445271413, -1445271268 },
            { -1445271413, -1445271296 },
            { -1445271413, -1445271178 },
            { -1445271195, -1445271299 },
            { -1445271195, -1445271185 },
            { -1445271195, -1445271203 },
            { -1445271195, -1445271220 },
            { -1445271118, -1445271129 },
            { -1445271126, -1445271137 },
            { -1445271156, -1445271055 },
            { -1445271066, -1445271061 },
            { -1445271066, -1445271078 },
            { -1445271066, -1445271089 },
            { -1445271066, -1445267918 },
            { -1445267936, -1445267945 },
            { -1445267936, -1445267942 },
            { -1445267936, -1445267959 },
            { -1445267842, -1445267860 },
            { -1445267886, -1445267899 },
            { -1445267788, -1445267784 },
            { -1445267788, -1445267806 },
            { -1445267788, -1445267823 }
        };
        // GetLength(0) is the row count, 63 here, so added rows are picked up without touching the
        // loop.
        for (int p = 0; p < prefixPairs.GetLength(0); p++)
        {
            RemoveEntriesWithPrefixes(StringLookup.btg(prefixPairs[p, 0]), StringLookup.btg(prefixPairs[p, 1]));
        }
        // Both methods run in full here, so this group also applies the download and proxy groups.
        // Running those groups on their own as well repeats their steps.
        ApplyDownloadOptions();
        ApplyProxyOptions();
        listFile = StringLookup.btg(-1445267833);
        if (MainForm.HasMatchingFile(listFile))
        {
            StringCollection lines = new StringCollection();
            MainForm.ProcessList(listFile, ref lines);
            // Only the first qualifying line is blanked. The break leaves any later matches in
            // place before the file is written back.
            for (int n = 0; n < lines.Count; n++)
            {
                // Lines that start with the second text are never blanked. That StartsWith has no
                // comparison argument, so it is culture-sensitive and case-sensitive.
                if (lines[n].IndexOf(StringLookup.btg(-1445267723), textComparison) > -1 && !lines[n].StartsWith(StringLookup.btg(-1445322295)))
                {
                    lines[n] = string.Empty;
                    break;
                }
            }
            MainForm.SaveList(listFile, ref lines);
        }
        ho(StringLookup.btg(-1445295955));
        ho(ref MainForm.aik, StringLookup.btg(-1445267736), true);
        ho(ref MainForm.aik, StringLookup.btg(-1445267692), true);
    }

    public static void ApplyTrackingOptions()
    {
        // LoadOptionalModules runs before the loads below, and only when the textTable[133] check
        // passes.
        if (MainForm.IsOptionSet(ref MainForm.LangStrings[133]))
        {
            LoadOptionalModules();
        }
        foreach (int id in new int[] { -1445267711, -1445267600, -1445267610, -1445267607, -1445267620, -1445267641, -1445267638, -1445267523, -1445267552, -1445267561, -1445267578, -1445267467, -1445267484, -1445267477, -1445267495 })
        {
            MainForm.LoadFileEntries(StringLookup.btg(id));
        }
        foreach (int id in new int[] { -1445267505, -1445268422, -1445268459, -1445268480, -1445268366, -1445268372, -1445268388, -1445268401, -1445268294, -1445268311 })
        {
            ho(StringLookup.btg(id));
        }
        hq(StringLookup.btg(-1445268328));
        foreach (int id in new int[] { -1445268343, -1445268225, -1445268247, -1445268262, -1445268280, -1445268162, -1445268183, -1445268198, -1445268107, -1445268128, -1445268142, -1445268147, -1445268033, -1445268054, -1445268091, -1445267984, -1445267997, -1445268003 })
        {
            ho(StringLookup.btg(id));
        }
        MainForm.LoadFileEntries(StringLookup.btg(-1445268017));
        MainForm.LoadFileEntries(StringLookup.btg(-1445268930));
    }

    public static void ApplyFontOptions()
    {
        MainForm.LoadFileEntries(StringLookup.btg(-1445268957));
        MainForm.RemoveEntriesContaining(StringLookup.btg(-1445268971));
        ho(StringLookup.btg(-1445268965));
        hq(StringLookup.btg(-1445268983));
    }

    public static void ApplyHostBlocklist()
    {
        MainForm.RemoveEntryFiles(StringLookup.btg(-1445268865));
        MainForm.LoadFileEntries(StringLookup.btg(-1445268886));
        MainForm.LoadFileEntries(StringLookup.btg(-1445268900));
        MainForm.RemoveEntriesContaining(StringLookup.btg(-1445268927));
        hq(StringLookup.btg(-1445268814));
        hq(StringLookup.btg(-1445268831));
        foreach (int id in new int[] { -1445268848, -1445268861, -1445268738, -1445268753, -1445268769, -1445268792, -1445268679, -1445268694, -1445268709, -1445268620, -1445268635, -1445268651, -1445268672, -1445268559, -1445268564, -1445268578, -1445268599, -1445268508, -1445268521, -1445268543, -1445269453, -1445269459, -1445269475, -1445269491, -1445269390, -1445269395, -1445269411, -1445269427, -1445269315, -1445269331, -1445269347, -1445269363, -1445269250, -1445269265, -1445269288, -1445269302, -1445269189, -1445269227, -1445269248 })
        {
            ho(StringLookup.btg(id));
        }
    }

    public static void ApplyLanguageOptions()
    {
        foreach (int id in new int[] { -1445269133, -1445269139, -1445269154, -1445269169, -1445269064, -1445269079, -1445272993, -1445269096, -1445296072 })
        {
            ho(StringLookup.btg(id));
        }
        ho(ref MainForm.aik, StringLookup.btg(-1445269112));
    }

    public static void ApplyFileOptions()
    {
        MainForm.LoadFileEntries(StringLookup.btg(-1445268994));
        ho(StringLookup.btg(-1445269011));
        ho(ref MainForm.optionEntries, StringLookup.btg(-1445269028), true);
        ho(ref MainForm.optionEntries, StringLookup.btg(-1445265868), true);
        ho(ref MainForm.optionEntries, StringLookup.btg(-1445311825), true);
        ho(ref MainForm.optionEntries, StringLookup.btg(-1445265876), true);
        ho(ref MainForm.optionEntries, StringLookup.btg(-1445265916), true);
        ho(ref MainForm.optionEntries, StringLookup.btg(-1445265796), false);
        ho(ref MainForm.ain, StringLookup.btg(-1445265811));
        ho(ref MainForm.ain, StringLookup.btg(-1445265839));
    }
}

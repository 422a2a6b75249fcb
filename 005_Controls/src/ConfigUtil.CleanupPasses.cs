using System;
using System.IO;
using System.Text;
using System.Collections.Specialized;

public sealed partial class ConfigUtil
{
    /// <summary>
    /// Deletes a fixed list of files first, then edits the in-memory lists and files, and ends with
    /// the AppendPath calls. Every name comes from StringLookup.
    /// </summary>
    public static void RunPrimaryCleanup()
    {
        DeleteFile(StringLookup.Get(-1445284454));
        DeleteFile(StringLookup.Get(-1445284469));
        DeleteFile(StringLookup.Get(-1445284379));
        DeleteFile(StringLookup.Get(-1445284396));
        DeleteFile(StringLookup.Get(-1445284410));
        DeleteFile(StringLookup.Get(-1445285327));
        DeleteFile(StringLookup.Get(-1445285332));
        DeleteFile(StringLookup.Get(-1445285345));
        DeleteFile(StringLookup.Get(-1445285368));
        DeleteFile(StringLookup.Get(-1445285253));
        DeleteFile(StringLookup.Get(-1445285290));
        DeleteFile(StringLookup.Get(-1445285305));
        DeleteFile(StringLookup.Get(-1445285200));
        DeleteFile(StringLookup.Get(-1445285214));
        DeleteFile(StringLookup.Get(-1445285219));
        DeleteFile(StringLookup.Get(-1445285234));
        DeleteFile(StringLookup.Get(-1445285122));
        DeleteFile(StringLookup.Get(-1445285138));
        DeleteFile(StringLookup.Get(-1445285160));
        DeleteFile(StringLookup.Get(-1445285174));
        DeleteFile(StringLookup.Get(-1445285061));
        DeleteFile(StringLookup.Get(-1445285100));
        DeleteFile(StringLookup.Get(-1445285115));
        DeleteFile(StringLookup.Get(-1445285001));
        DeleteFile(StringLookup.Get(-1445285017));
        DeleteFile(StringLookup.Get(-1445285033));
        DeleteFile(StringLookup.Get(-1445285056));
        DeleteFile(StringLookup.Get(-1445284943));
        DeleteFile(StringLookup.Get(-1445302705));
        DeleteFile(StringLookup.Get(-1445284958));
        DeleteFile(StringLookup.Get(-1445284974));
        DeleteFile(StringLookup.Get(-1445284992));
        DeleteFile(StringLookup.Get(-1445284874));
        DeleteFile(StringLookup.Get(-1445284889));
        DeleteFile(StringLookup.Get(-1445284907));
        DeleteFile(StringLookup.Get(-1445284921));
        DeleteFile(StringLookup.Get(-1445285839));
        DeleteFile(StringLookup.Get(-1445285853));
        DeleteFile(StringLookup.Get(-1445285869));
        DeleteFile(StringLookup.Get(-1445285885));
        DeleteFile(StringLookup.Get(-1445285762));
        DeleteFile(StringLookup.Get(-1445285783));
        DeleteFile(StringLookup.Get(-1445285820));
        DeleteFile(StringLookup.Get(-1445285705));
        DeleteFile(StringLookup.Get(-1445285727));
        DeleteFile(StringLookup.Get(-1445285741));
        DeleteFile(StringLookup.Get(-1445285747));
        DeleteFile(StringLookup.Get(-1445285633));
        DeleteFile(StringLookup.Get(-1445285650));
        DeleteFile(StringLookup.Get(-1445285666));
        DeleteFile(StringLookup.Get(-1445285687));
        DeleteFile(StringLookup.Get(-1445285573));
        DeleteFile(StringLookup.Get(-1445285611));
        DeleteFile(StringLookup.Get(-1445285605));
        DeleteFile(StringLookup.Get(-1445285516));
        DeleteFile(StringLookup.Get(-1445285530));
        DeleteFile(StringLookup.Get(-1445285546));
        DeleteFile(StringLookup.Get(-1445285568));
        DeleteFile(StringLookup.Get(-1445285449));
        DeleteFile(StringLookup.Get(-1445285465));
        DeleteFile(StringLookup.Get(-1445285487));
        DeleteFile(StringLookup.Get(-1445285503));
        DeleteFile(StringLookup.Get(-1445285389));
        DeleteFile(StringLookup.Get(-1445285396));
        DeleteFile(StringLookup.Get(-1445285409));
        DeleteFile(StringLookup.Get(-1445285427));
        DeleteFile(StringLookup.Get(-1445282241));
        DeleteFile(StringLookup.Get(-1445282262));
        DeleteFile(StringLookup.Get(-1445282278));
        DeleteFile(StringLookup.Get(-1445282187));
        DeleteFile(StringLookup.Get(-1445282208));
        DeleteFile(StringLookup.Get(-1445282224));
        DeleteFile(StringLookup.Get(-1445282238));
        DeleteFile(StringLookup.Get(-1445282115));
        DeleteFile(StringLookup.Get(-1445282132));
        DeleteFile(StringLookup.Get(-1445282157));
        DeleteFile(StringLookup.Get(-1445282174));
        DeleteFile(StringLookup.Get(-1445282061));
        DeleteFile(StringLookup.Get(-1445282067));
        DeleteFile(StringLookup.Get(-1445282088));
        DeleteFile(StringLookup.Get(-1445282097));
        DeleteFile(StringLookup.Get(-1445281985));
        DeleteFile(StringLookup.Get(-1445282008));
        DeleteFile(StringLookup.Get(-1445282023));
        DeleteFile(StringLookup.Get(-1445281932));
        DeleteFile(StringLookup.Get(-1445281946));
        DeleteFile(StringLookup.Get(-1445281963));
        DeleteFile(StringLookup.Get(-1445281977));
        DeleteFile(StringLookup.Get(-1445281870));
        DeleteFile(StringLookup.Get(-1445281876));
        DeleteFile(StringLookup.Get(-1445281890));
        DeleteFile(StringLookup.Get(-1445281912));
        SearchReplace(StringLookup.Get(-1445281799));
        MainForm.DeleteEmptyDirectories(StringLookup.Get(-1445281836), 2);
        // Uses the key of the last file deleted above, so its entry also leaves
        // nLite_StringCollectionContent.
        RemoveData(ref MainForm.nLite_StringCollectionContent, StringLookup.Get(-1445281890));
        SearchReplace(ref MainForm.shellSC, StringLookup.Get(-1445282754), false);
        // One key is removed from both cmdSC and setupSC.
        RemoveData(ref MainForm.cmdSC, StringLookup.Get(-1445282796));
        RemoveData(ref MainForm.setupSC, StringLookup.Get(-1445282796));
        SearchReplace(StringLookup.Get(-1445282786));
        SearchReplace(StringLookup.Get(-1445282807));
        SearchReplace(StringLookup.Get(-1445282694));
        SearchReplace(StringLookup.Get(-1445282732));
        DeleteFile(StringLookup.Get(-1445282745));
        DeleteFile(StringLookup.Get(-1445282639));
        DeleteFile(StringLookup.Get(-1445282644));
        DeleteFile(StringLookup.Get(-1445282657));
        DeleteFile(StringLookup.Get(-1445282679));
        SearchReplace(StringLookup.Get(-1445282567));
        SearchReplace(StringLookup.Get(-1445304894));
        SearchReplace(StringLookup.Get(-1445282582));
        SearchReplace(StringLookup.Get(-1445282599));
        SearchReplace(StringLookup.Get(-1445282615));
        SearchReplace(StringLookup.Get(-1445282503));
        SearchReplace(StringLookup.Get(-1445282520));
        SearchReplace(StringLookup.Get(-1445282534));
        SearchReplace(StringLookup.Get(-1445282550));
        SearchReplace(StringLookup.Get(-1445282459));
        // Same key as the SearchReplace just before, now applied to nLite_StringCollectionContent
        // as well.
        RemoveData(ref MainForm.nLite_StringCollectionContent, StringLookup.Get(-1445282459));
        SearchReplace(StringLookup.Get(-1445282480));
        SearchReplace(StringLookup.Get(-1445282496));
        SearchReplace(StringLookup.Get(-1445282384));
        SearchReplace(StringLookup.Get(-1445282400));
        SearchReplace(StringLookup.Get(-1445282414));
        SearchReplace(StringLookup.Get(-1445282432));
        // Skipped when the nLite_CommandList entry at this index is included.
        if (!MainForm.IsIncluded(ref MainForm.nLite_CommandList[149]))
        {
            SearchReplace(StringLookup.Get(-1445282318));
        }
        AppendPath(StringLookup.Get(-1445282334));
        AppendPath(StringLookup.Get(-1445282365));
        AppendPath(StringLookup.Get(-1445283294));
        AppendPath(StringLookup.Get(-1445283323));
    }
    /// <summary>
    /// The same key goes to cmdSC, setupSC, executeSC and RemoveLangCont, so a change to it must
    /// reach all four calls.
    /// </summary>
    public static void RunSecondaryCleanup()
    {
        RemoveIdentifierEntries(StringLookup.Get(-1445283205));
        RemoveData(ref MainForm.cmdSC, StringLookup.Get(-1445283242));
        RemoveData(ref MainForm.setupSC, StringLookup.Get(-1445283242));
        ClearPendingEntries(StringLookup.Get(-1445283259));
        ClearPendingEntries(StringLookup.Get(-1445283161));
        ReplaceInLines(ref MainForm.executeSC, StringLookup.Get(-1445283176), string.Empty);
        RemoveData(ref MainForm.executeSC, StringLookup.Get(-1445283242), true, false);
        RemoveLangCont(StringLookup.Get(-1445283242));
    }
    /// <summary>
    /// Replaces every occurrence of search inside each line, in place; lines are never added or
    /// removed. Both the test and Replace are case-sensitive, unlike the textComparison checks
    /// elsewhere. An empty search matches every line and then makes Replace throw, and a null line
    /// throws as well, so callers pass a non-empty search. Example: "x abc y abc" with search "abc"
    /// and an empty replace becomes "x  y ".
    /// </summary>
    public static void ReplaceInLines(ref StringCollection SR_StringCollection, string search, string replace)
    {
        for (int i = 0; i < SR_StringCollection.Count; i++)
        {
            if (SR_StringCollection[i].IndexOf(search) > -1)
            {
                SR_StringCollection[i] = SR_StringCollection[i].Replace(search, replace);
            }
        }
    }
    public static void RunTertiaryCleanup()
    {
        SearchReplace(StringLookup.Get(-1445283189));
        SearchReplace(StringLookup.Get(-1445283100));
        RemoveData(ref MainForm.setupSC, StringLookup.Get(-1445283114));
        RemoveData(ref MainForm.cmdSC, StringLookup.Get(-1445283114));
        ClearPendingEntries(StringLookup.Get(-1445283132));
        ClearPendingEntries(StringLookup.Get(-1445283035));
        ReplaceInLines(ref MainForm.executeSC, StringLookup.Get(-1445283053), string.Empty);
        RemoveData(ref MainForm.executeSC, StringLookup.Get(-1445283114), true, false);
        RemoveLangCont(StringLookup.Get(-1445283114));
    }
    public static void RunLegacyCleanup()
    {
        ClearPendingEntries(StringLookup.Get(-1445283059));
        ClearPendingEntries(StringLookup.Get(-1445282974));
        ClearPendingEntries(StringLookup.Get(-1445282981));
        ReplaceInLines(ref MainForm.executeSC, StringLookup.Get(-1445282890), string.Empty);
        RemoveData(ref MainForm.executeSC, StringLookup.Get(-1445282908), true, false);
    }
    public static void CleanupPendingEntries()
    {
        // These two run only below minorVersionForWin10 and when isVista is false. The rest of the
        // method runs for every version.
        if (MainForm.selectedMinorVersion < MainForm.minorVersionForWin10 && !MainForm.isVista)
        {
            SearchReplace(StringLookup.Get(-1445282898));
            SearchReplace(StringLookup.Get(-1445282919));
        }
        SearchReplace(StringLookup.Get(-1445282934));
        SearchReplace(StringLookup.Get(-1445282844));
        SearchReplace(StringLookup.Get(-1445282859));
        ClearPendingEntries(StringLookup.Get(-1445282880));
        ClearPendingEntries(StringLookup.Get(-1445283802));
        // The text is stripped from executeSC lines before the RemoveData call, so the removal
        // tests the edited lines. Swapping the two calls changes which lines match. The other
        // methods that touch executeSC keep the same replace-then-remove order.
        ReplaceInLines(ref MainForm.executeSC, StringLookup.Get(-1445283822), string.Empty);
        // One key is removed from executeSC, setupSC and cmdSC in turn. Keep the three calls in
        // step.
        RemoveData(ref MainForm.executeSC, StringLookup.Get(-1445283839), true, false);
        RemoveData(ref MainForm.setupSC, StringLookup.Get(-1445283839));
        RemoveData(ref MainForm.cmdSC, StringLookup.Get(-1445283839));
        AppendQuoted(StringLookup.Get(-1445283724));
        SearchReplace(StringLookup.Get(-1445283755));
        SearchReplace(ref MainForm.nLite_StringCollectionContent, StringLookup.Get(-1445283769), true);
        SearchReplace(ref MainForm.setupSC, StringLookup.Get(-1445283688), true);
    }
    public static void CleanupSectionEntries()
    {
        MainForm.LoadFileEntries(StringLookup.Get(-1445283642));
        MainForm.LoadFileEntries(StringLookup.Get(-1445283532));
        RemoveIdentifierEntries(StringLookup.Get(-1445283525));
        SearchReplace(StringLookup.Get(-1445283541));
        SearchReplace(StringLookup.Get(-1445283579));
        SearchReplace(StringLookup.Get(-1445283573));
        SearchReplace(StringLookup.Get(-1445283484));
        DeleteFile(StringLookup.Get(-1445283497));
    }
    public static void CleanupAltEntries()
    {
        SearchReplace(StringLookup.Get(-1445283513));
        SearchReplace(StringLookup.Get(-1445283408));
        SearchReplace(StringLookup.Get(-1445283423));
        SearchReplace(StringLookup.Get(-1445283438));
    }
    public static void CleanupShortcutEntries()
    {
        MainForm.LoadFileEntries(StringLookup.Get(-1445283453));
        MainForm.LoadFileEntries(StringLookup.Get(-1445283342));
    }
    public static void CleanupMenuEntries()
    {
        MainForm.LoadFileEntries(StringLookup.Get(-1445283359));
        SearchReplace(StringLookup.Get(-1445283372));
        // The same key goes to SearchReplace and to RemoveEntriesContaining.
        SearchReplace(StringLookup.Get(-1445283365));
        MainForm.RemoveEntriesContaining(StringLookup.Get(-1445283365));
        SearchReplace(StringLookup.Get(-1445296587));
        SearchReplace(StringLookup.Get(-1445296601));
        SearchReplace(StringLookup.Get(-1445296513));
        SearchReplace(StringLookup.Get(-1445296458));
        SearchReplace(StringLookup.Get(-1445296393));
    }
    public static void CleanupStartupEntries()
    {
        MainForm.LoadFileEntries(StringLookup.Get(-1445296422));
        MainForm.LoadFileEntries(StringLookup.Get(-1445296439));
    }
    public static void CleanupRunKeyEntries()
    {
        MainForm.LoadFileEntries(StringLookup.Get(-1445296328));
        MainForm.LoadFileEntries(StringLookup.Get(-1445315469));
        // The first key loaded above is also removed from setupSC and serves as the prefix tested
        // below.
        RemoveData(ref MainForm.setupSC, StringLookup.Get(-1445296328));
        for (int i = 0; i < MainForm.entrySC.Count; i++)
        {
            // A line goes if it starts with the key or contains the second string anywhere. Both
            // tests use textComparison.
            if (MainForm.entrySC[i].StartsWith(StringLookup.Get(-1445296328), textComparison) || MainForm.entrySC[i].IndexOf(StringLookup.Get(-1445296339), textComparison) > -1)
            {
                MainForm.entrySC[i] = string.Empty;
            }
        }
        SearchReplace(StringLookup.Get(-1445296356));
        SearchReplace(StringLookup.Get(-1445296370));
        MainForm.LoadFileEntries(StringLookup.Get(-1445296264));
    }
    public static void CleanupServiceEntries()
    {
        MainForm.LoadFileEntries(StringLookup.Get(-1445296276));
    }
    /// <summary>
    /// Blanks two kinds of line in cmdInitWizardSC. The first is any line holding the marker that
    /// does not begin with the protected prefix. The second is each block that opens with a start
    /// line and runs until the next line beginning with the protected prefix. Example: for the
    /// lines start, a, b, P1, c, with P1 protected, the lines start, a and b are blanked, P1 is
    /// kept, and c is tested afresh.
    /// </summary>
    public static void RemoveMarkedBlocks()
    {
        SearchReplace(StringLookup.Get(-1445296301));
        MainForm.LoadFileEntries(StringLookup.Get(-1445296319));
        // True while inside a block. It carries across iterations and only a line starting with
        // the protected prefix clears it, so a block still open at the end blanks every remaining
        // line.
        bool remSectionLine = false;
        for (int i = 0; i < MainForm.cmdInitWizardSC.Count; i++)
        {
            // The marker test comes first, so a marker line inside an open block is blanked
            // without reading or changing the block state. The protected-prefix check has no
            // comparison argument and is therefore case-sensitive under the current culture,
            // unlike the marker test.
            if (MainForm.cmdInitWizardSC[i].IndexOf(StringLookup.Get(-1445296309), textComparison) > -1 && !MainForm.cmdInitWizardSC[i].StartsWith(StringLookup.Get(-1445322295)))
            {
                MainForm.cmdInitWizardSC[i] = string.Empty;
            }
            else
            {
                // Lines are overwritten with an empty string rather than removed, so the index
                // never shifts and Count stays fixed during the loop.
                if (remSectionLine)
                {
                    // The closing line is kept and then falls through to the start test below. A
                    // protected line that also matches the start prefix therefore opens the next
                    // block at once and is itself blanked.
                    if (MainForm.cmdInitWizardSC[i].StartsWith(StringLookup.Get(-1445322295)))
                    {
                        remSectionLine = false;
                    }
                    else
                    {
                        MainForm.cmdInitWizardSC[i] = string.Empty;
                        // Skips the start test, so a start line met inside an open block is
                        // blanked as part of the current block and does not restart it.
                        continue;
                    }
                }
                if (MainForm.cmdInitWizardSC[i].StartsWith(StringLookup.Get(-1445296194), textComparison))
                {
                    // The start line is blanked along with everything after it, up to the closing
                    // line.
                    remSectionLine = true;
                    MainForm.cmdInitWizardSC[i] = string.Empty;
                }
            }
        }
    }
    public static void CleanupUninstallEntries()
    {
        MainForm.LoadFileEntries(StringLookup.Get(-1445296222));
        SearchReplace(StringLookup.Get(-1445296240));
        DeleteFile(StringLookup.Get(-1445296254));
        DeleteFile(StringLookup.Get(-1445296131));
        DeleteFile(StringLookup.Get(-1445296147));
        DeleteFile(StringLookup.Get(-1445296162));
        DeleteFile(StringLookup.Get(-1445296178));
        SearchReplace(StringLookup.Get(-1445297096));
        SearchReplace(StringLookup.Get(-1445297109));
        SearchReplace(StringLookup.Get(-1445297127));
        DeleteFile(StringLookup.Get(-1445297137));
        DeleteFile(StringLookup.Get(-1445297030));
        DeleteFile(StringLookup.Get(-1445297046));
        SearchReplace(StringLookup.Get(-1445297061));
        RemoveMatchingLines(StringLookup.Get(-1445297061));
        SearchReplace(StringLookup.Get(-1445296971));
        RemoveMatchingLines(StringLookup.Get(-1445296971));
        SearchReplace(ref MainForm.setupSC, StringLookup.Get(-1445296992), false);
        SearchReplace(ref MainForm.setupSC, StringLookup.Get(-1445296982), false);
        SearchReplace(ref MainForm.setupSC, StringLookup.Get(-1445296222), false);
        SearchReplace(ref MainForm.setupSC, StringLookup.Get(-1445296899), true);
        // One key drives the setupSC rewrite above, this entrySC pass and the file scan below.
        // Change it in all three places together.
        RemoveLinesContaining(StringLookup.Get(-1445296222));
        string setupSys = StringLookup.Get(-1445296917);
        // Runs only for versions at or above minorVersionForWin10 and when the file is present.
        // The file is read whole, edited in memory and written back in one pass.
        if (MainForm.selectedMinorVersion >= MainForm.minorVersionForWin10 && MainForm.HasMatchingFile(setupSys))
        {
            StringCollection setupSysSC = new StringCollection();
            MainForm.ProcessList(setupSys, ref setupSysSC);
            for (int j = 0; j < setupSysSC.Count; j++)
            {
                // && binds tighter than ||, so the test reads: starts with A, or (starts with B
                // and contains A). Here A is the key passed to SearchReplace and
                // RemoveLinesContaining above, and B is the second prefix. Example: a line
                // beginning with B is blanked only when it also holds A. A line beginning with A
                // is always blanked.
                if (setupSysSC[j].StartsWith(StringLookup.Get(-1445296222), textComparison) || setupSysSC[j].StartsWith(StringLookup.Get(-1445283916), textComparison) && setupSysSC[j].IndexOf(StringLookup.Get(-1445296222), textComparison) > -1)
                {
                    setupSysSC[j] = string.Empty;
                }
            }
            MainForm.WriteFileFromStringCollection(setupSys, ref setupSysSC);
        }
        DeleteFile(StringLookup.Get(-1445296956));
    }
    public static void CleanupTaskEntries()
    {
        SearchReplace(StringLookup.Get(-1445296844));
        MainForm.DeleteEmptyDirectories(StringLookup.Get(-1445296857), 1);
        MainForm.DeleteEmptyDirectories(StringLookup.Get(-1445296784), 1);
    }
    public static void CleanupBrowserEntries()
    {
        RemoveIdentifierEntries(StringLookup.Get(-1445296714));
        RemoveIdentifierEntries(StringLookup.Get(-1445296730));
        RemoveIdentifierEntries(StringLookup.Get(-1445296745));
        RemoveIdentifierEntries(StringLookup.Get(-1445296767));
        RemoveIdentifierEntries(StringLookup.Get(-1445296654));
        RemoveIdentifierEntries(StringLookup.Get(-1445296659));
        RemoveIdentifierEntries(StringLookup.Get(-1445296674));
        RemoveIdentifierEntries(StringLookup.Get(-1445296695));
        RemoveIdentifierEntries(StringLookup.Get(-1445297628));
        RemoveIdentifierEntries(StringLookup.Get(-1445297643));
        RemoveIdentifierEntries(StringLookup.Get(-1445297660));
        RemoveIdentifierEntries(StringLookup.Get(-1445297547));
        RemoveIdentifierEntries(StringLookup.Get(-1445297568));
        RemoveIdentifierEntries(StringLookup.Get(-1445297581));
        RemoveIdentifierEntries(StringLookup.Get(-1445297588));
        RemoveIdentifierEntries(StringLookup.Get(-1445297473));
        SearchReplace(StringLookup.Get(-1445297494));
        SearchReplace(StringLookup.Get(-1445297531));
        for (int i = 0; i < MainForm.entrySC.Count; i++)
        {
            // Any one of the six tests blanks the line; three match a prefix and three match
            // anywhere in the line. The first and fourth strings are keys already passed to
            // RemoveIdentifierEntries above.
            if (MainForm.entrySC[i].IndexOf(StringLookup.Get(-1445296714), textComparison) > -1 || MainForm.entrySC[i].StartsWith(StringLookup.Get(-1445297424), textComparison) || MainForm.entrySC[i].IndexOf(StringLookup.Get(-1445297413), textComparison) > -1 || MainForm.entrySC[i].IndexOf(StringLookup.Get(-1445297660), textComparison) > -1 || MainForm.entrySC[i].StartsWith(StringLookup.Get(-1445297432), textComparison) || MainForm.entrySC[i].StartsWith(StringLookup.Get(-1445297442), textComparison))
            {
                MainForm.entrySC[i] = string.Empty;
            }
        }
        // The first and third keys here are also tested in entrySC above, so the matching entries
        // leave both lists.
        SearchReplace(ref MainForm.setupSC, StringLookup.Get(-1445297424), false);
        SearchReplace(ref MainForm.setupSC, StringLookup.Get(-1445297460), false);
        SearchReplace(ref MainForm.setupSC, StringLookup.Get(-1445297413), false);
        SearchReplace(ref MainForm.setupSC, StringLookup.Get(-1445297359), false);
        SearchReplace(ref MainForm.setupSC, StringLookup.Get(-1445297376), false);
        // The fourth setupSC key is also removed from cmdSC and passed to RemoveLangCont.
        RemoveData(ref MainForm.cmdSC, StringLookup.Get(-1445297359));
        RemoveLangCont(StringLookup.Get(-1445297359));
        SearchReplace(StringLookup.Get(-1445297386));
    }
    public static void CleanupDriverEntries()
    {
        MainForm.LoadFileEntries(StringLookup.Get(-1445297407));
        MainForm.LoadFileEntries(StringLookup.Get(-1445297291));
        MainForm.LoadFileEntries(StringLookup.Get(-1445297308));
        MainForm.LoadFileEntries(StringLookup.Get(-1445297302));
        MainForm.LoadFileEntries(StringLookup.Get(-1445297319));
        MainForm.LoadFileEntries(StringLookup.Get(-1445297331));
        MainForm.LoadFileEntries(StringLookup.Get(-1445297229));
        MainForm.LoadFileEntries(StringLookup.Get(-1445297246));
        MainForm.LoadFileEntries(StringLookup.Get(-1445297263));
        MainForm.LoadFileEntries(StringLookup.Get(-1445297280));
        MainForm.LoadFileEntries(StringLookup.Get(-1445297161));
        MainForm.LoadFileEntries(StringLookup.Get(-1445297178));
        SearchReplace(StringLookup.Get(-1445297195));
        if (!MainForm.IsIncluded(ref MainForm.nLite_CommandList[121]))
        {
            MainForm.LoadFileEntries(StringLookup.Get(-1445297210));
        }
    }
    public static void CleanupLibraryEntries()
    {
        MainForm.LoadFileEntries(StringLookup.Get(-1445298124));
        MainForm.LoadFileEntries(StringLookup.Get(-1445298117));
        MainForm.LoadFileEntries(StringLookup.Get(-1445298135));
        MainForm.LoadFileEntries(StringLookup.Get(-1445298152));
        MainForm.LoadFileEntries(StringLookup.Get(-1445298161));
        MainForm.LoadFileEntries(StringLookup.Get(-1445298050));
    }
    public static void CleanupExtensionEntries()
    {
        MainForm.LoadFileEntries(StringLookup.Get(-1445298067));
        MainForm.LoadFileEntries(StringLookup.Get(-1445298084));
        MainForm.LoadFileEntries(StringLookup.Get(-1445298110));
        MainForm.LoadFileEntries(StringLookup.Get(-1445297994));
        MainForm.LoadFileEntries(StringLookup.Get(-1445297989));
        MainForm.LoadFileEntries(StringLookup.Get(-1445298007));
        MainForm.LoadFileEntries(StringLookup.Get(-1445298017));
        MainForm.LoadFileEntries(StringLookup.Get(-1445298035));
        MainForm.LoadFileEntries(StringLookup.Get(-1445297933));
        MainForm.LoadFileEntries(StringLookup.Get(-1445297952));
        MainForm.LoadFileEntries(StringLookup.Get(-1445297963));
        MainForm.LoadFileEntries(StringLookup.Get(-1445297960));
        MainForm.LoadFileEntries(StringLookup.Get(-1445297971));
        MainForm.LoadFileEntries(StringLookup.Get(-1445297870));
        MainForm.LoadFileEntries(StringLookup.Get(-1445297888));
        MainForm.LoadFileEntries(StringLookup.Get(-1445297898));
        MainForm.LoadFileEntries(StringLookup.Get(-1445297916));
        MainForm.LoadFileEntries(StringLookup.Get(-1445297911));
        MainForm.LoadFileEntries(StringLookup.Get(-1445297800));
        MainForm.LoadFileEntries(StringLookup.Get(-1445297810));
    }
    public static void CleanupHelperEntries()
    {
        MainForm.LoadFileEntries(StringLookup.Get(-1445297828));
        DeleteFile(StringLookup.Get(-1445297853));
        SearchReplace(StringLookup.Get(-1445297744));
        MainForm.RemoveEntriesContaining(StringLookup.Get(-1445297759));
        SearchReplace(StringLookup.Get(-1445297764));
        SearchReplace(StringLookup.Get(-1445297791));
        SearchReplace(StringLookup.Get(-1445297674));
        SearchReplace(StringLookup.Get(-1445297689));
        SearchReplace(StringLookup.Get(-1445297708));
        // The key passed to SearchReplace and cmdSC in this method is also applied to winnt32SC
        // and shellSC, so all four places drop it together.
        SearchReplace(ref MainForm.winnt32SC, StringLookup.Get(-1445297744), true);
        SearchReplace(ref MainForm.winnt32SC, StringLookup.Get(-1445297701), true);
        SearchReplace(ref MainForm.winnt32SC, StringLookup.Get(-1445297717), true);
        SearchReplace(ref MainForm.winnt32SC, StringLookup.Get(-1445294556), true);
        SearchReplace(ref MainForm.winnt32SC, StringLookup.Get(-1445294572), true);
        SearchReplace(ref MainForm.shellSC, StringLookup.Get(-1445297744), false);
        RemoveData(ref MainForm.nLite_StringCollectionContent, StringLookup.Get(-1445294581));
        RemoveData(ref MainForm.nLite_StringCollectionContent, StringLookup.Get(-1445294489));
        RemoveData(ref MainForm.nLite_StringCollectionContent, StringLookup.Get(-1445294518));
        RemoveData(ref MainForm.cmdSC, StringLookup.Get(-1445297744));
        // Same key already removed from nLite_StringCollectionContent above.
        RemoveData(ref MainForm.cmdSC, StringLookup.Get(-1445294489));
        RemoveData(ref MainForm.cmdSC, StringLookup.Get(-1445294435));
        string cmdSC_classRegFilePath = StringLookup.Get(-1445287681);
        // Only runs when the file is present. The file is read whole, filtered and written back.
        if (MainForm.HasMatchingFile(cmdSC_classRegFilePath))
        {
            StringCollection cmdSC_classReg = new StringCollection();
            MainForm.ProcessList(cmdSC_classRegFilePath, ref cmdSC_classReg);
            for (int x = 0; x < cmdSC_classReg.Count; x++)
            {
                // A line goes only when both tests hold: it starts with the first string and
                // contains the second.
                if (cmdSC_classReg[x].StartsWith(StringLookup.Get(-1445294451), textComparison) && cmdSC_classReg[x].IndexOf(StringLookup.Get(-1445294344), textComparison) > -1)
                {
                    cmdSC_classReg[x] = string.Empty;
                }
            }
            MainForm.WriteFileFromStringCollection(cmdSC_classRegFilePath, ref cmdSC_classReg);
        }
    }
    /// <summary>
    /// Shares a pattern with the cleanups below it. One key is stripped from entrySC, setupSC and
    /// the file that RemoveMatchingEntries edits, and further strings are removed from that file
    /// only.
    /// </summary>
    public static void CleanupUpdateEntries()
    {
        SearchReplace(StringLookup.Get(-1445294379));
        RemoveLinesContaining(StringLookup.Get(-1445294394));
        RemoveData(ref MainForm.setupSC, StringLookup.Get(-1445294394));
        RemoveMatchingEntries(StringLookup.Get(-1445294394));
        RemoveMatchingEntries(StringLookup.Get(-1445294389));
        RemoveMatchingEntries(StringLookup.Get(-1445294273));
    }
    public static void CleanupDesktopEntries()
    {
        SearchReplace(StringLookup.Get(-1445294291));
        RemoveLinesContaining(StringLookup.Get(-1445294306));
        RemoveData(ref MainForm.setupSC, StringLookup.Get(-1445294306));
    }
    public static void CleanupCacheEntries()
    {
        SearchReplace(StringLookup.Get(-1445294333));
        RemoveLinesContaining(StringLookup.Get(-1445294210));
        RemoveData(ref MainForm.setupSC, StringLookup.Get(-1445294210));
        RemoveMatchingEntries(StringLookup.Get(-1445294210));
        RemoveMatchingEntries(StringLookup.Get(-1445294227));
        RemoveMatchingEntries(StringLookup.Get(-1445294254));
    }
    public static void CleanupLogEntries()
    {
        SearchReplace(StringLookup.Get(-1445294270));
        RemoveLinesContaining(StringLookup.Get(-1445294157));
        // entrySC also goes through DeleteData with its own key, between the entrySC and setupSC
        // passes.
        DeleteData(ref MainForm.entrySC, StringLookup.Get(-1445294176));
        RemoveData(ref MainForm.setupSC, StringLookup.Get(-1445294157));
        RemoveMatchingEntries(StringLookup.Get(-1445294157));
        RemoveMatchingEntries(StringLookup.Get(-1445294189));
        RemoveMatchingEntries(StringLookup.Get(-1445294202));
        RemoveMatchingEntries(StringLookup.Get(-1445294090));
    }
    public static void CleanupHistoryEntries()
    {
        SearchReplace(StringLookup.Get(-1445294108));
        RemoveLinesContaining(StringLookup.Get(-1445294123));
        RemoveData(ref MainForm.setupSC, StringLookup.Get(-1445294123));
        RemoveMatchingEntries(StringLookup.Get(-1445294123));
        RemoveMatchingEntries(StringLookup.Get(-1445294118));
        RemoveMatchingEntries(StringLookup.Get(-1445294131));
        RemoveMatchingEntries(StringLookup.Get(-1445295047));
    }
    public static void CleanupTempEntries()
    {
        SearchReplace(StringLookup.Get(-1445295057));
        RemoveLinesContaining(StringLookup.Get(-1445295080));
        RemoveData(ref MainForm.setupSC, StringLookup.Get(-1445295080));
        RemoveMatchingEntries(StringLookup.Get(-1445295080));
        RemoveMatchingEntries(StringLookup.Get(-1445295091));
        RemoveMatchingEntries(StringLookup.Get(-1445294992));
    }
    public static void CleanupPrefetchEntries()
    {
        SearchReplace(StringLookup.Get(-1445295002));
        RemoveLinesContaining(StringLookup.Get(-1445295017));
        RemoveData(ref MainForm.setupSC, StringLookup.Get(-1445295017));
        RemoveMatchingEntries(StringLookup.Get(-1445295017));
        RemoveMatchingEntries(StringLookup.Get(-1445295036));
        RemoveMatchingEntries(StringLookup.Get(-1445295029));
    }
    /// <summary>
    /// Reads one fixed file and blanks every line containing removeLine, compared with
    /// textComparison, except lines starting with the protected prefix. It then writes the file
    /// back. Nothing happens when the file is missing. Each call is a full read and write, so the
    /// three calls per cleanup method rewrite the file three times. An empty removeLine matches
    /// every unprotected line.
    /// </summary>
    public static void RemoveMatchingEntries(string removeLine)
    {
        string setupxmlPath = StringLookup.Get(-1445294939);
        if (MainForm.HasMatchingFile(setupxmlPath))
        {
            StringCollection setupxmlSC = new StringCollection();
            MainForm.ProcessList(setupxmlPath, ref setupxmlSC);
            for (int i = 0; i < setupxmlSC.Count; i++)
            {
                if (setupxmlSC[i].IndexOf(removeLine, textComparison) > -1 && !setupxmlSC[i].StartsWith(StringLookup.Get(-1445322295)))
                {
                    setupxmlSC[i] = string.Empty;
                }
            }
            MainForm.WriteFileFromStringCollection(setupxmlPath, ref setupxmlSC);
        }
    }
    /// <summary>
    /// Each file that is present is read into a collection and written straight back with nothing
    /// edited in between. Any change to the file comes only from ProcessList and
    /// WriteFileFromStringCollection. Missing files are skipped one at a time. The first path is
    /// the same file that RemoveMatchingEntries edits.
    /// </summary>
    public static void ClearListedFiles()
    {
        string file = string.Empty;
        file = StringLookup.Get(-1445294939);
        if (MainForm.HasMatchingFile(file))
        {
            // A fresh collection for each file, so lines from one file never carry into the next.
            StringCollection tempSC = new StringCollection();
            MainForm.ProcessList(file, ref tempSC);
            MainForm.WriteFileFromStringCollection(file, ref tempSC);
        }
        file = StringLookup.Get(-1445294955);
        if (MainForm.HasMatchingFile(file))
        {
            StringCollection tempSC = new StringCollection();
            MainForm.ProcessList(file, ref tempSC);
            MainForm.WriteFileFromStringCollection(file, ref tempSC);
        }
        file = StringLookup.Get(-1445294969);
        if (MainForm.HasMatchingFile(file))
        {
            StringCollection tempSC = new StringCollection();
            MainForm.ProcessList(file, ref tempSC);
            MainForm.WriteFileFromStringCollection(file, ref tempSC);
        }
        file = StringLookup.Get(-1445294863);
        if (MainForm.HasMatchingFile(file))
        {
            StringCollection tempSC = new StringCollection();
            MainForm.ProcessList(file, ref tempSC);
            MainForm.WriteFileFromStringCollection(file, ref tempSC);
        }
    }
    /// <summary>
    /// The entrySC counterpart of RemoveMatchingEntries: it blanks unprotected lines that contain
    /// removeLine. An empty removeLine blanks every unprotected line.
    /// </summary>
    public static void RemoveLinesContaining(string removeLine)
    {
        for (int i = 0; i < MainForm.entrySC.Count; i++)
        {
            if (MainForm.entrySC[i].IndexOf(removeLine, textComparison) > -1 && !MainForm.entrySC[i].StartsWith(StringLookup.Get(-1445322295)))
            {
                MainForm.entrySC[i] = string.Empty;
            }
        }
    }
    /// <summary>
    /// Rewrites one working file without the lines that begin with either of two prefixes. The file
    /// is renamed first, then read from its new name while a fresh file is written under the old
    /// one.
    /// </summary>
    public static void FilterFileLines()
    {
        SearchReplace(StringLookup.Get(-1445294880));
        SearchReplace(StringLookup.Get(-1445294893));
        DeleteFile(StringLookup.Get(-1445294898));
        DeleteFile(StringLookup.Get(-1445294787));
        MainForm.CopyFileWithFallback(StringLookup.Get(-1445294801));
        // File.Move throws if a file already exists under the new name or the source is missing,
        // and that exception ends the method here.
        File.Move(MainForm.nLite_WorkingFilesPath + StringLookup.Get(-1445294822), MainForm.nLite_WorkingFilesPath + StringLookup.Get(-1445294730));
        // The encoding is detected on the renamed file and reused for writing, so the rewritten
        // file keeps the encoding it was read in.
        Encoding encode = MainForm.FileLevelEncoding(MainForm.nLite_WorkingFilesPath + StringLookup.Get(-1445294730));
        using (TextReader reader = new StreamReader(new FileStream(MainForm.nLite_WorkingFilesPath + StringLookup.Get(-1445294730), FileMode.Open, FileAccess.Read), encode))
        {
            // FileMode.Create recreates the file under the old name and truncates anything already
            // there.
            using (TextWriter writer = new StreamWriter(new FileStream(MainForm.nLite_WorkingFilesPath + StringLookup.Get(-1445294822), FileMode.Create), encode))
            {
                while (true)
                {
                    string data = reader.ReadLine();
                    // ReadLine returns null only at end of stream. An empty line comes back as an
                    // empty string and is kept.
                    if (data == null) break;
                    // Every kept line is trimmed, so leading and trailing whitespace is lost
                    // throughout the file. Trimming first also lets indented lines match the
                    // prefixes.
                    data = data.Trim();
                    if (!data.StartsWith(StringLookup.Get(-1445294738), textComparison) && !data.StartsWith(StringLookup.Get(-1445294768), textComparison))
                    {
                        writer.WriteLine(data);
                    }
                }
            }
        }
        // Runs after both using blocks, so the writer has been flushed and both streams closed
        // before the file is handed on.
        MainForm.ApplyPendingFile(StringLookup.Get(-1445294801));
        // The renamed file is not read again after the rewrite, and this is the only place it is
        // passed on afterwards.
        RemoveEmptyDir(MainForm.nLite_WorkingFilesPath + StringLookup.Get(-1445294730));
        RemoveData(ref MainForm.nLite_StringCollectionContent, StringLookup.Get(-1445294777));
        RemoveData(ref MainForm.nLite_StringCollectionContent, StringLookup.Get(-1445294660));
        SearchReplace(StringLookup.Get(-1445294719));
        SearchReplace(StringLookup.Get(-1445294601));
        RemoveData(ref MainForm.cmdSC, StringLookup.Get(-1445294617));
    }
    public static void CleanupMiscEntries()
    {
        SearchReplace(StringLookup.Get(-1445295553));
        SearchReplace(StringLookup.Get(-1445295575));
        SearchReplace(StringLookup.Get(-1445295612));
        DeleteFile(StringLookup.Get(-1445295498));
    }
    public static void CleanupRegistryTraces()
    {
        SearchReplace(StringLookup.Get(-1445295519));
        SearchReplace(StringLookup.Get(-1445295529));
        SearchReplace(StringLookup.Get(-1445295548));
        // These three keys are also deleted as files in RunPrimaryCleanup. Keep both lists in step
        // when either changes.
        SearchReplace(StringLookup.Get(-1445282208));
        SearchReplace(StringLookup.Get(-1445282115));
        SearchReplace(StringLookup.Get(-1445282097));
        SearchReplace(StringLookup.Get(-1445295436));
        SearchReplace(StringLookup.Get(-1445295451));
        SearchReplace(StringLookup.Get(-1445295445));
        SearchReplace(StringLookup.Get(-1445295482));
        SearchReplace(StringLookup.Get(-1445295376));
        SearchReplace(StringLookup.Get(-1445295386));
        SearchReplace(StringLookup.Get(-1445295408));
        SearchReplace(StringLookup.Get(-1445295421));
        SearchReplace(StringLookup.Get(-1445324336));
        SearchReplace(StringLookup.Get(-1445295310));
        SearchReplace(StringLookup.Get(-1445295328));
        SearchReplace(StringLookup.Get(-1445295344));
        SearchReplace(StringLookup.Get(-1445295360));
        SearchReplace(StringLookup.Get(-1445295248));
        SearchReplace(StringLookup.Get(-1445295258));
        SearchReplace(StringLookup.Get(-1445295279));
        SearchReplace(StringLookup.Get(-1445295294));
        SearchReplace(StringLookup.Get(-1445295181));
        SearchReplace(StringLookup.Get(-1445295198));
        SearchReplace(StringLookup.Get(-1445295204));
        SearchReplace(StringLookup.Get(-1445295220));
        SearchReplace(StringLookup.Get(-1445295118));
        SearchReplace(StringLookup.Get(-1445295482));
        SearchReplace(StringLookup.Get(-1445295136));
        SearchReplace(StringLookup.Get(-1445295149));
        SearchReplace(StringLookup.Get(-1445295155));
        SearchReplace(StringLookup.Get(-1445296072));
        SearchReplace(StringLookup.Get(-1445296085));
        SearchReplace(StringLookup.Get(-1445296123));
        SearchReplace(StringLookup.Get(-1445296118));
        SearchReplace(StringLookup.Get(-1445296007));
        SearchReplace(StringLookup.Get(-1445296023));
        SearchReplace(StringLookup.Get(-1445296040));
        SearchReplace(StringLookup.Get(-1445296049));
        SearchReplace(StringLookup.Get(-1445295938));
        SearchReplace(StringLookup.Get(-1445295955));
        SearchReplace(StringLookup.Get(-1445295972));
        SearchReplace(StringLookup.Get(-1445295997));
        SearchReplace(StringLookup.Get(-1445295886));
        SearchReplace(StringLookup.Get(-1445295891));
        SearchReplace(StringLookup.Get(-1445295906));
        SearchReplace(StringLookup.Get(-1445295927));
        SearchReplace(StringLookup.Get(-1445295836));
        SearchReplace(StringLookup.Get(-1445295850));
    }
    public static void DeleteInstallFolders()
    {
        MainForm.DeleteDirectoryForce(MainForm.nLite_WorkingFilesPath + StringLookup.Get(-1445295867));
        MainForm.DeleteDirectoryForce(MainForm.nLite_WorkingFilesPath + StringLookup.Get(-1445295754));
    }
    public static void CleanupServiceFolders()
    {
        MainForm.LoadFileEntries(StringLookup.Get(-1445295776));
        MainForm.LoadFileEntries(StringLookup.Get(-1445295786));
        DeleteFile(StringLookup.Get(-1445295803));
        SearchReplace(StringLookup.Get(-1445295696));
        RemoveCollectionMatches(StringLookup.Get(-1445295709));
        // The second key loaded above is also passed to RemoveIniData. The key on the next call is
        // also removed from cmdSC at the end.
        RemoveIniData(StringLookup.Get(-1445295786));
        RemoveIniData(StringLookup.Get(-1445295731));
        SearchReplace(StringLookup.Get(-1445295632));
        // Only for versions at or above minorVersion78.
        if (MainForm.selectedMinorVersion >= MainForm.minorVersion78)
        {
            SearchReplace(StringLookup.Get(-1445295642));
            SearchReplace(StringLookup.Get(-1445295664));
        }
        RemoveData(ref MainForm.cmdSC, StringLookup.Get(-1445295731));
    }
    public static void CleanupFinalEntries()
    {
        RemoveIdentifierEntries(StringLookup.Get(-1445295678));
        DeleteFile(StringLookup.Get(-1445292493));
        SearchReplace(StringLookup.Get(-1445292500));
        SearchReplace(StringLookup.Get(-1445292515));
        RemoveSetupActionJsonExecuteValues();
        RemoveIdentifierEntriesDeferred(StringLookup.Get(-1445292536));
        RemoveIdentifierEntriesDeferred(StringLookup.Get(-1445292423));
        RemoveData(ref MainForm.nLite_StringCollectionContent, StringLookup.Get(-1445292423));
        SearchReplace(ref MainForm.setupSC, StringLookup.Get(-1445292438), true);
    }
    public static void CleanupAllEntries()
    {
        // The file is deleted only below minorVersionForWin10 and when isVista is false.
        if (MainForm.selectedMinorVersion < MainForm.minorVersionForWin10 && !MainForm.isVista)
        {
            DeleteFile(StringLookup.Get(-1445292413));
        }
        // This loop runs for every version, so cmdInitWizardSC lines naming the file above are
        // cleared even where that deletion is skipped. Any one of the four tests blanks the line.
        for (int i = 0; i < MainForm.cmdInitWizardSC.Count; i++)
        {
            if (MainForm.cmdInitWizardSC[i].IndexOf(StringLookup.Get(-1445292292), textComparison) > -1 || MainForm.cmdInitWizardSC[i].IndexOf(StringLookup.Get(-1445292305), textComparison) > -1 || MainForm.cmdInitWizardSC[i].IndexOf(StringLookup.Get(-1445292327), textComparison) > -1 || MainForm.cmdInitWizardSC[i].IndexOf(StringLookup.Get(-1445292413), textComparison) > -1)
            {
                MainForm.cmdInitWizardSC[i] = string.Empty;
            }
        }
        SearchReplace(StringLookup.Get(-1445292343));
        SearchReplace(StringLookup.Get(-1445292252));
        SearchReplace(StringLookup.Get(-1445292265));
        SearchReplace(StringLookup.Get(-1445292283));
        SearchReplace(StringLookup.Get(-1445292170));
        SearchReplace(StringLookup.Get(-1445292191));
        SearchReplace(StringLookup.Get(-1445292206));
        SearchReplace(StringLookup.Get(-1445292222));
        SearchReplace(StringLookup.Get(-1445292110));
        SearchReplace(StringLookup.Get(-1445292115));
        DeleteFile(StringLookup.Get(-1445292136));
        // Built on imagePath rather than nLite_WorkingFilesPath, so this folder is
        // removed under a different base than the ones in DeleteInstallFolders.
        MainForm.DeleteDirectoryForce(MainForm.imagePath + StringLookup.Get(-1445292151));
        SearchReplace(StringLookup.Get(-1445292036));
        SearchReplace(StringLookup.Get(-1445292052));
        DeleteFile(StringLookup.Get(-1445292066));
        SearchReplace(StringLookup.Get(-1445292088));
        SearchReplace(StringLookup.Get(-1445292998));
        SearchReplace(StringLookup.Get(-1445293014));
        SearchReplace(StringLookup.Get(-1445293030));
        DeleteFile(StringLookup.Get(-1445293045));
        SearchReplace(StringLookup.Get(-1445292955));
        SearchReplace(StringLookup.Get(-1445292969));
        RemoveData(ref MainForm.nLite_StringCollectionContent, StringLookup.Get(-1445292986));
        SearchReplace(StringLookup.Get(-1445292879));
        SearchReplace(StringLookup.Get(-1445292895));
        SearchReplace(StringLookup.Get(-1445292910));
        DeleteFile(StringLookup.Get(-1445292925));
        SearchReplace(StringLookup.Get(-1445292802));
        SearchReplace(StringLookup.Get(-1445292823));
        RemoveData(ref MainForm.nLite_StringCollectionContent, StringLookup.Get(-1445292860));
        RemoveData(ref MainForm.nLite_StringCollectionContent, StringLookup.Get(-1445292745));
        RemoveData(ref MainForm.nLite_StringCollectionContent, StringLookup.Get(-1445292766));
        RemoveData(ref MainForm.nLite_StringCollectionContent, StringLookup.Get(-1445292771));
        RemoveData(ref MainForm.nLite_StringCollectionContent, StringLookup.Get(-1445292792));
        RemoveData(ref MainForm.nLite_StringCollectionContent, StringLookup.Get(-1445292677));
        RemoveData(ref MainForm.nLite_StringCollectionContent, StringLookup.Get(-1445292714));
        RemoveData(ref MainForm.nLite_StringCollectionContent, StringLookup.Get(-1445292735));
        RemoveData(ref MainForm.nLite_StringCollectionContent, StringLookup.Get(-1445292612));
        RemoveData(ref MainForm.nLite_StringCollectionContent, StringLookup.Get(-1445292625));
        RemoveData(ref MainForm.nLite_StringCollectionContent, StringLookup.Get(-1445292646));
        RemoveData(ref MainForm.cmdSC, StringLookup.Get(-1445292662));
        RemoveData(ref MainForm.cmdSC, StringLookup.Get(-1445292677));
        RemoveData(ref MainForm.nLite_StringCollectionContent, StringLookup.Get(-1445292548));
        DeleteFile(StringLookup.Get(-1445292563));
        SearchReplace(StringLookup.Get(-1445292584));
        MainForm.DeleteEmptyDirectories(StringLookup.Get(-1445292598), 2);
        MainForm.DeleteEmptyDirectories(StringLookup.Get(-1445293556), 2);
        MainForm.DeleteEmptyDirectories(StringLookup.Get(-1445293498), 2);
        MainForm.DeleteEmptyDirectories(StringLookup.Get(-1445293263), 2);
        MainForm.LoadFileEntries(StringLookup.Get(-1445293204));
        // This pair takes the same key. In the next pair the keys differ, and the second key is
        // also passed to SearchReplace.
        MainForm.RemoveEntriesContaining(StringLookup.Get(-1445293204));
        MainForm.LoadFileEntries(StringLookup.Get(-1445293229));
        MainForm.RemoveEntriesContaining(StringLookup.Get(-1445293242));
        SearchReplace(StringLookup.Get(-1445293242));
        SearchReplace(StringLookup.Get(-1445293136));
        DeleteFile(StringLookup.Get(-1445293151));
        SearchReplace(StringLookup.Get(-1445293168));
        // The menu cleanup runs last, after every step above.
        CleanupMenuEntries();
    }
    public static void CleanupLastEntries()
    {
        MainForm.LoadFileEntries(StringLookup.Get(-1445293182));
    }
}

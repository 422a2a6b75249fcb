/*
 * Edits line lists kept in static fields of MainForm, above all scriptLines, by blanking lines in
 * place and by passing patterns to RemoveLinesContaining, ExcludeSection, RemoveEntriesByValue and
 * MainForm's entry helpers. Fixed pattern texts come from StringLookup.GetString, and many
 * comparisons use the class-wide textComparison. Most methods are fixed call sequences.
 * FilterEntries, RemoveEntry and ProcessEntry start from a name the caller passes, while
 * BuildSectionList, ProcessBlocks, CollectFiles and the layout loops derive further patterns from
 * the lines or from files in MainForm.workFolder. Blanked lines stay in their lists as empty
 * strings, so indices hold steady during the loops.
 */
using System;
using System.Collections.Specialized;
using System.IO;
using System.Windows.Forms;

public sealed partial class ConfigUtil
{
    /// <summary>
    /// Loads one looked-up entry file and drops entries containing one pattern. It then applies
    /// RemoveEntriesByValue to two values, the first with the flag true and the second with false.
    /// The first of these values is also passed to RemoveLinesContaining for MainForm.hiveLines.
    /// </summary>
    public static void SetupDefaults()
    {
        MainForm.LoadFileEntries(StringLookup.GetString(-1445271440));
        MainForm.RemoveEntriesContaining(StringLookup.GetString(-1445258879));
        RemoveEntriesByValue(StringLookup.GetString(-1445258765), true);
        RemoveEntriesByValue(StringLookup.GetString(-1445258772), false);
        RemoveLinesContaining(ref MainForm.hiveLines, StringLookup.GetString(-1445258765));
    }

    /// <summary>
    /// Finds the first script line that contains driver framed on both sides by the same looked-up
    /// text, and reads a name (matchingInf) and a section from it. Unless keptDrivers holds that
    /// name, it blanks lines tied to the name, marks lines that start with a looked-up prefix plus
    /// the name, and finally excludes two sections named after it. In freeMode the section-wide and
    /// prefix-based removals are skipped.
    /// </summary>
    public static void FilterEntries(string driver)
    {
        // matchingInf and section both start as the same looked-up value. While matchingInf still
        // equals that value, no line has matched yet, so only the first matching line is ever
        // parsed.
        string matchingInf = StringLookup.GetString(-1445258798);
        string section = StringLookup.GetString(-1445258798);
        string driverLC = StringLookup.GetString(-1445258816) + driver + StringLookup.GetString(-1445258816);

        for (int i = 0; i < MainForm.scriptLines.Count; i++)
        {
            if (MainForm.scriptLines[i].IndexOf(driverLC, textComparison) > -1 && matchingInf.Equals(StringLookup.GetString(-1445258798)))
            {
                // The name is the text before MainForm.keySeparator, minus the one character just
                // before it, then trimmed: with the separator at index 9, Substring(0, 8) keeps
                // indices 0 to 7. The section is the second field between valueSeparator marks, so
                // for fields a, b and c it is b.
                matchingInf = MainForm.scriptLines[i].Substring(0, MainForm.scriptLines[i].IndexOf(MainForm.keySeparator) - 1).Trim();
                section = MainForm.scriptLines[i].Substring(MainForm.scriptLines[i].IndexOf(MainForm.valueSeparator) + 1).Trim();
                section = section.Substring(0, section.IndexOf(MainForm.valueSeparator)).Trim();
                // A kept name leaves this line in place and lets it fall through to the checks
                // below with the new matchingInf.
                if (!MainForm.keptDrivers.Contains(matchingInf))
                {
                    // Outside freeMode, the section framed between two looked-up texts is also
                    // handed to RemoveLinesContaining.
                    if (!MainForm.freeMode)
                    {
                        RemoveLinesContaining(StringLookup.GetString(-1445258808) + section + StringLookup.GetString(-1445239247));
                    }
                    // The matching line is blanked rather than removed, so i keeps pointing into
                    // the same list positions; continue skips the checks below for this line.
                    MainForm.scriptLines[i] = string.Empty;
                    continue;
                }
            }
            // Before the first match, matchingInf still holds its starting value, so these checks
            // compare lines with that value. They apply to every line, including lines above the
            // match. Outside freeMode, lines containing a looked-up prefix plus the name are
            // blanked first, and the other branches run only when that did not happen.
            if (!MainForm.freeMode && MainForm.scriptLines[i].IndexOf(StringLookup.GetString(-1445239260) + matchingInf, textComparison) > -1)
            {
                MainForm.scriptLines[i] = string.Empty;
            }
            else if (!MainForm.keptDrivers.Contains(matchingInf))
            {
                if (MainForm.scriptLines[i].StartsWith(StringLookup.GetString(-1445239254) + matchingInf, textComparison))
                {
                    // Lines starting with another prefix plus the name get a looked-up suffix
                    // appended instead of being blanked. BuildSectionList ignores lines containing
                    // that same text when it checks whether a section is clear.
                    MainForm.scriptLines[i] = MainForm.scriptLines[i] + StringLookup.GetString(-1445239277);
                }
                else if (MainForm.scriptLines[i].StartsWith(driver, textComparison) || MainForm.scriptLines[i].StartsWith(StringLookup.GetString(-1445239292) + matchingInf + StringLookup.GetString(-1445239204), textComparison))
                {
                    // Lines that start with driver itself, or with the name framed by two more
                    // looked-up texts, are blanked.
                    MainForm.scriptLines[i] = string.Empty;
                }
            }
        }
        // After the scan, a name not in keptDrivers has two sections excluded from scriptLines:
        // its own, and one named by a looked-up prefix plus matchingInf without its first four
        // characters. Substring(4) therefore needs a name of at least four characters.
        if (!MainForm.keptDrivers.Contains(matchingInf))
        {
            ExcludeSection(ref MainForm.scriptLines, matchingInf);
            ExcludeSection(ref MainForm.scriptLines, StringLookup.GetString(-1445239228) + matchingInf.Substring(4));
        }
    }

    /// <summary>
    /// Treats devInf as comma-separated fields and reads the first two, so a value without a comma
    /// throws IndexOutOfRangeException; later fields are ignored. For "x,y" it blanks script lines
    /// that start with a looked-up prefix plus x, or with y plus MainForm.pathSuffix. It also
    /// blanks layout lines that start with x.
    /// </summary>
    public static void RemoveEntry(string devInf)
    {
        string[] devSplit = devInf.Split(',');
        string matchingInf = StringLookup.GetString(-1445239113) + devSplit[0];
        string newPath = devSplit[1] + MainForm.pathSuffix;
        for (int i = 0; i < MainForm.scriptLines.Count; i++)
        {
            if (MainForm.scriptLines[i].StartsWith(matchingInf, textComparison))
            {
                // When such a line contains one looked-up marker, the section name is everything
                // from a second looked-up text to the end of the line, with trailing double quotes
                // trimmed.
                if (MainForm.scriptLines[i].IndexOf(StringLookup.GetString(-1445239050), textComparison) > -1)
                {
                    string tmp = MainForm.scriptLines[i].Substring(MainForm.scriptLines[i].IndexOf(StringLookup.GetString(-1445239072), textComparison));
                    string section = tmp.TrimEnd('"');
                    // Sections equal to MainForm.reservedSection or reservedSectionAlt are not
                    // passed to RemoveLinesContaining from here; any other section name is.
                    if (!section.Equals(MainForm.reservedSection, textComparison) && !section.Equals(MainForm.reservedSectionAlt, textComparison))
                    {
                        RemoveLinesContaining(section);
                    }
                }
                MainForm.scriptLines[i] = string.Empty;
            }
            else if (MainForm.scriptLines[i].StartsWith(newPath, textComparison))
            {
                MainForm.scriptLines[i] = string.Empty;
            }
        }
        // Layout lines are matched on the bare first field, without the prefix used for script
        // lines.
        for (int i = 0; i < MainForm.layoutLines.Count; i++)
        {
            if (MainForm.layoutLines[i].StartsWith(devSplit[0], textComparison))
            {
                MainForm.layoutLines[i] = string.Empty;
            }
        }
    }

    /// <summary>
    /// Finds the same section names RemoveEntry would find for this devInf, using the same prefix
    /// and marker rules, but passes each to MainForm.AppendCommand instead of removing anything. No
    /// line is blanked and reserved sections are not skipped. Only the first comma field is read,
    /// so devInf needs no comma here.
    /// </summary>
    public static void ProcessEntry(string devInf)
    {
        string[] devSplit = devInf.Split(',');
        string matchingInf = StringLookup.GetString(-1445239113) + devSplit[0];
        for (int i = 0; i < MainForm.scriptLines.Count; i++)
        {
            if (MainForm.scriptLines[i].StartsWith(matchingInf, textComparison))
            {
                if (MainForm.scriptLines[i].IndexOf(StringLookup.GetString(-1445239050), textComparison) > -1)
                {
                    string tmp = MainForm.scriptLines[i].Substring(MainForm.scriptLines[i].IndexOf(StringLookup.GetString(-1445239072), textComparison));
                    string section = tmp.TrimEnd('"');
                    MainForm.AppendCommand(section);
                }
            }
        }
    }

    /// <summary>
    /// Checks seventeen numbered sections of scriptLines. For each section found clear, it queues a
    /// fixed list of names and sometimes deletes a subfolder of MainForm.workFolder. It then walks,
    /// for each queued name, the block of scriptLines that starts at that name's header line, and
    /// passes the key of every line in the block to RemoveLinesContaining. The queue is a
    /// StringCollection, which keeps duplicates, so the name queued by both sections 16 and 17 is
    /// walked twice when both are clear.
    /// </summary>
    public static void BuildSectionList()
    {
        StringCollection dllsToRemove = new StringCollection();

        for (int section = 1; section <= 17; section++)
        {
            bool tagOk = true;
            // Each section name is one looked-up stem with the loop number, 1 through 17,
            // appended.
            string[] contents = MainForm.GetSectionLines(ref MainForm.scriptLines, StringLookup.GetString(-1445239062) + section);
            // A section is clear unless it holds a line that lacks the marker FilterEntries
            // appends, starts with a looked-up prefix (compared with the current culture) and
            // matches none of that section's exempt prefixes. Sections 1, 2, 7, 8 and 16 exempt
            // one prefix, 9 exempts six, 10 exempts four, and the rest exempt none. An empty array
            // of section lines leaves the section clear.
            foreach (string str in contents)
                if (str.IndexOf(StringLookup.GetString(-1445239277), textComparison) <= -1 && str.StartsWith(StringLookup.GetString(-1445239099)))
                    if (section != 1 || !str.StartsWith(StringLookup.GetString(-1445239091), textComparison))
                        if (section != 2 || !str.StartsWith(StringLookup.GetString(-1445238978), textComparison))
                            if (section != 7 || !str.StartsWith(StringLookup.GetString(-1445238993), textComparison))
                                if (section != 8 || !str.StartsWith(StringLookup.GetString(-1445239016), textComparison))
                                    if (section != 9
                                        || (!str.StartsWith(StringLookup.GetString(-1445239031), textComparison)
                                            && !str.StartsWith(StringLookup.GetString(-1445238918), textComparison)
                                            && !str.StartsWith(StringLookup.GetString(-1445238933), textComparison)
                                            && !str.StartsWith(StringLookup.GetString(-1445238972), textComparison)
                                            && !str.StartsWith(StringLookup.GetString(-1445238859), textComparison)
                                            && !str.StartsWith(StringLookup.GetString(-1445238874), textComparison)))
                                        if (section != 10
                                            || (!str.StartsWith(StringLookup.GetString(-1445238889), textComparison)
                                                && !str.StartsWith(StringLookup.GetString(-1445238912), textComparison)
                                                && !str.StartsWith(StringLookup.GetString(-1445238799), textComparison)
                                                && !str.StartsWith(StringLookup.GetString(-1445238814), textComparison)))
                                            if (section != 16 || !str.StartsWith(StringLookup.GetString(-1445238829), textComparison))
                                            {
                                                // One offending line is enough, so the scan of this
                                                // section stops there.
                                                tagOk = false;
                                                break;
                                            }
            // Each clear section adds its own fixed names. Sections 7 to 13 and 15 also delete a
            // looked-up subfolder of MainForm.workFolder at once, before any script line is
            // touched.
            if (tagOk)
            {
                switch (section)
                {
                    case 1:
                        dllsToRemove.AddRange(new string[]
                        {
                            StringLookup.GetString(-1445238836),
                            StringLookup.GetString(-1445239788),
                            StringLookup.GetString(-1445239691),
                            StringLookup.GetString(-1445239727)
                        }
                        );
                        break;
                    case 2:
                        dllsToRemove.AddRange(new string[]
                        {
                            StringLookup.GetString(-1445239619),
                            StringLookup.GetString(-1445239675),
                            StringLookup.GetString(-1445239578),
                            StringLookup.GetString(-1445239614)
                        }
                        );
                        break;
                    case 3:
                        dllsToRemove.AddRange(new string[]
                        {
                            StringLookup.GetString(-1445239506),
                            StringLookup.GetString(-1445239537)
                        }
                        );
                        break;
                    case 4:
                        dllsToRemove.AddRange(new string[]
                        {
                            StringLookup.GetString(-1445239455),
                            StringLookup.GetString(-1445239487),
                            StringLookup.GetString(-1445239366),
                            StringLookup.GetString(-1445239394)
                        }
                        );
                        break;
                    case 5:
                        dllsToRemove.AddRange(new string[]
                        {
                            StringLookup.GetString(-1445239310),
                            StringLookup.GetString(-1445239331),
                            StringLookup.GetString(-1445240271),
                            StringLookup.GetString(-1445240304)
                        }
                        );
                        break;
                    case 6:
                        dllsToRemove.AddRange(new string[]
                        {
                            StringLookup.GetString(-1445240201),
                            StringLookup.GetString(-1445240239),
                            StringLookup.GetString(-1445240140),
                            StringLookup.GetString(-1445240150)
                        }
                        );
                        break;
                    case 7:
                        dllsToRemove.AddRange(new string[]
                        {
                            StringLookup.GetString(-1445240184),
                            StringLookup.GetString(-1445240085),
                            StringLookup.GetString(-1445240126),
                            StringLookup.GetString(-1445240002),
                            StringLookup.GetString(-1445240020),
                            StringLookup.GetString(-1445240060),
                            StringLookup.GetString(-1445239962),
                            StringLookup.GetString(-1445239972),
                            StringLookup.GetString(-1445239985),
                            StringLookup.GetString(-1445239879),
                            StringLookup.GetString(-1445239914),
                            StringLookup.GetString(-1445239933),
                            StringLookup.GetString(-1445239840),
                            StringLookup.GetString(-1445239865)
                        }
                        );
                        MainForm.DeleteDirectoryForce(MainForm.workFolder + StringLookup.GetString(-1445240794));
                        break;
                    case 8:
                        dllsToRemove.AddRange(new string[]
                        {
                            StringLookup.GetString(-1445240811),
                            StringLookup.GetString(-1445240714),
                            StringLookup.GetString(-1445240745),
                            StringLookup.GetString(-1445240754),
                            StringLookup.GetString(-1445240669),
                            StringLookup.GetString(-1445240704),
                            StringLookup.GetString(-1445240586),
                            StringLookup.GetString(-1445240606),
                            StringLookup.GetString(-1445240609),
                            StringLookup.GetString(-1445240521),
                            StringLookup.GetString(-1445240556)
                        }
                        );
                        MainForm.DeleteDirectoryForce(MainForm.workFolder + StringLookup.GetString(-1445240569));
                        break;
                    case 9:
                        dllsToRemove.AddRange(new string[]
                        {
                            StringLookup.GetString(-1445240458),
                            StringLookup.GetString(-1445240492),
                            StringLookup.GetString(-1445240502),
                            StringLookup.GetString(-1445240415),
                            StringLookup.GetString(-1445240431),
                            StringLookup.GetString(-1445240439),
                            StringLookup.GetString(-1445240349),
                            StringLookup.GetString(-1445240358),
                            StringLookup.GetString(-1445237199),
                            StringLookup.GetString(-1445237215),
                            StringLookup.GetString(-1445237221)
                        }
                        );
                        MainForm.DeleteDirectoryForce(MainForm.workFolder + StringLookup.GetString(-1445237123));
                        break;
                    case 10:
                        dllsToRemove.AddRange(new string[]
                        {
                            StringLookup.GetString(-1445237140),
                            StringLookup.GetString(-1445237182),
                            StringLookup.GetString(-1445237088),
                            StringLookup.GetString(-1445237101),
                            StringLookup.GetString(-1445237110),
                            StringLookup.GetString(-1445236998),
                            StringLookup.GetString(-1445237039),
                            StringLookup.GetString(-1445237042),
                            StringLookup.GetString(-1445236954),
                            StringLookup.GetString(-1445236968),
                            StringLookup.GetString(-1445236878)
                        }
                        );
                        MainForm.DeleteDirectoryForce(MainForm.workFolder + StringLookup.GetString(-1445236908));
                        break;
                    case 11:
                        dllsToRemove.AddRange(new string[]
                        {
                            StringLookup.GetString(-1445236901),
                            StringLookup.GetString(-1445236806),
                            StringLookup.GetString(-1445236846),
                            StringLookup.GetString(-1445236747),
                            StringLookup.GetString(-1445236760)
                        }
                        );
                        MainForm.DeleteDirectoryForce(MainForm.workFolder + StringLookup.GetString(-1445236785));
                        break;
                    case 12:
                        dllsToRemove.AddRange(new string[]
                        {
                            StringLookup.GetString(-1445237698),
                            StringLookup.GetString(-1445237729),
                            StringLookup.GetString(-1445237647),
                            StringLookup.GetString(-1445237674)
                        }
                        );
                        MainForm.DeleteDirectoryForce(MainForm.workFolder + StringLookup.GetString(-1445237685));
                        break;
                    case 13:
                        dllsToRemove.AddRange(new string[]
                        {
                            StringLookup.GetString(-1445237574),
                            StringLookup.GetString(-1445237605),
                            StringLookup.GetString(-1445237507),
                            StringLookup.GetString(-1445237550)
                        }
                        );
                        MainForm.DeleteDirectoryForce(MainForm.workFolder + StringLookup.GetString(-1445237449));
                        break;
                    case 14:
                        dllsToRemove.AddRange(new string[]
                        {
                            StringLookup.GetString(-1445237466)
                        }
                        );
                        break;
                    case 15:
                        dllsToRemove.AddRange(new string[]
                        {
                            StringLookup.GetString(-1445237500),
                            StringLookup.GetString(-1445237403)
                        }
                        );
                        MainForm.DeleteDirectoryForce(MainForm.workFolder + StringLookup.GetString(-1445237409));
                        break;
                    case 16:
                        dllsToRemove.AddRange(new string[]
                        {
                            StringLookup.GetString(-1445237426)
                        }
                        );
                        break;
                    case 17:
                        dllsToRemove.AddRange(new string[]
                        {
                            StringLookup.GetString(-1445237426)
                        }
                        );
                        break;

                }
            }
        }
        // Each queued name is handled separately. The scan finds the first header line for the
        // name, then treats the lines after it as its block, up to the next line that begins with
        // the header prefix.
        foreach (string dll in dllsToRemove)
        {
            bool foundEntry = false;
            // The header is the name framed by two looked-up texts. The header is not lowercased
            // while each script line is, so whether they match on case depends on textComparison.
            string startLine = StringLookup.GetString(-1445322295) + dll + StringLookup.GetString(-1445281426);
            foreach (string str in MainForm.scriptLines)
            {
                string strLC = str.ToLowerInvariant();
                if (strLC.StartsWith(startLine, textComparison))
                {
                    foundEntry = true;
                }
                else if (foundEntry)
                {
                    // Any line starting with the header prefix, including another name's header,
                    // ends the block. break then stops reading scriptLines for this name, so a
                    // later block with the same header is never visited.
                    if (strLC.StartsWith(StringLookup.GetString(-1445322295)))
                    {
                        foundEntry = false;
                        break;
                    }
                    // Lines that start with the looked-up marker are skipped. In the rest, the
                    // text is cut from the character before the marker onward, then likewise from
                    // the character before valueSeparator, and the trimmed remainder is passed on.
                    // Because the line does not start with the marker, the marker's index is at
                    // least 1, so the first cut never goes negative: a marker at index 15 keeps
                    // indices 0 to 13.
                    if (!strLC.StartsWith(StringLookup.GetString(-1445237342)))
                    {
                        if (strLC.IndexOf(StringLookup.GetString(-1445237342)) > -1)
                        {
                            strLC = strLC.Substring(0, strLC.IndexOf(StringLookup.GetString(-1445237342)) - 1);
                        }
                        if (strLC.IndexOf(MainForm.valueSeparator) > -1)
                        {
                            strLC = strLC.Substring(0, strLC.IndexOf(MainForm.valueSeparator) - 1);
                        }
                        RemoveLinesContaining(strLC.Trim());
                    }
                }
            }
        }
    }

    /// <summary>
    /// Removes lines for four looked-up patterns, loads two entry files and drops entries
    /// containing two more patterns. It then excludes two sections and removes one pattern from
    /// MainForm.registryLines.
    /// </summary>
    public static void AppendFooter()
    {
        RemoveLinesContaining(StringLookup.GetString(-1445237334));
        RemoveLinesContaining(StringLookup.GetString(-1445237372));
        RemoveLinesContaining(StringLookup.GetString(-1445237258));
        RemoveLinesContaining(StringLookup.GetString(-1445237372));
        MainForm.LoadFileEntries(StringLookup.GetString(-1445237280));
        MainForm.LoadFileEntries(StringLookup.GetString(-1445237290));
        MainForm.RemoveEntriesContaining(StringLookup.GetString(-1445237308));
        MainForm.RemoveEntriesContaining(StringLookup.GetString(-1445238218));
        ExcludeSection(StringLookup.GetString(-1445238240));
        ExcludeSection(StringLookup.GetString(-1445238250));
        RemoveLinesContaining(ref MainForm.registryLines, StringLookup.GetString(-1445238268));
    }

    /// <summary>
    /// Runs a long fixed sequence of entry loads, line removals and section exclusions, with one
    /// removal aimed at MainForm.hiveLines. It then derives further patterns from layout lines, and
    /// ends with three ClearSecondaryEntries calls and one RemoveSectionEntries call.
    /// </summary>
    public static void WriteSettingsBlock()
    {
        MainForm.LoadFileEntries(StringLookup.GetString(-1445238160));
        MainForm.LoadFileEntries(StringLookup.GetString(-1445238171));
        MainForm.RemoveEntriesContaining(StringLookup.GetString(-1445238166));
        RemoveLinesContaining(StringLookup.GetString(-1445295220));
        RemoveLinesContaining(StringLookup.GetString(-1445295118));
        RemoveLinesContaining(StringLookup.GetString(-1445238181));
        RemoveLinesContaining(StringLookup.GetString(-1445238091));
        ExcludeSection(StringLookup.GetString(-1445238112));
        RemoveLinesContaining(StringLookup.GetString(-1445238126));
        RemoveLinesContaining(StringLookup.GetString(-1445238141));
        RemoveLinesContaining(StringLookup.GetString(-1445238018));
        RemoveLinesContaining(StringLookup.GetString(-1445238040));
        RemoveLinesContaining(StringLookup.GetString(-1445238056));
        RemoveLinesContaining(StringLookup.GetString(-1445238066));
        RemoveLinesContaining(StringLookup.GetString(-1445237959));
        RemoveLinesContaining(StringLookup.GetString(-1445237973));
        RemoveLinesContaining(StringLookup.GetString(-1445238010));
        RemoveLinesContaining(StringLookup.GetString(-1445237904));
        RemoveLinesContaining(StringLookup.GetString(-1445323282));
        RemoveLinesContaining(StringLookup.GetString(-1445237919));
        RemoveLinesContaining(StringLookup.GetString(-1445237934));
        RemoveLinesContaining(StringLookup.GetString(-1445237949));
        RemoveLinesContaining(StringLookup.GetString(-1445237826));
        ExcludeSection(StringLookup.GetString(-1445237847));
        RemoveLinesContaining(StringLookup.GetString(-1445237862));
        RemoveLinesContaining(StringLookup.GetString(-1445237771));
        RemoveLinesContaining(StringLookup.GetString(-1445237792));
        RemoveLinesContaining(ref MainForm.hiveLines, StringLookup.GetString(-1445237805));
        // Layout lines are lowercased, so every pattern derived from them and handed to
        // RemoveLinesContaining is lowercase; only lines starting with a looked-up prefix are
        // used.
        for (int i = 0; i < MainForm.layoutLines.Count; i++)
        {
            string str = MainForm.layoutLines[i].ToLowerInvariant();
            if (str.StartsWith(StringLookup.GetString(-1445237812)))
            {
                if (str.IndexOf(MainForm.keySeparator) > -1)
                {
                    // The key is the text before keySeparator, without the character just before
                    // the separator, trimmed. Surrounding double quotes are stripped only from the
                    // copy passed on, so str keeps them for the next step.
                    str = str.Substring(0, str.IndexOf(MainForm.keySeparator) - 1).Trim();
                    RemoveLinesContaining(str.Trim('"').Trim());
                }
                // This second cut runs on str as the first cut left it. For a line with both
                // separators, it trims the key again at valueSeparator rather than reading the
                // value. A line with only valueSeparator is cut there from its full text.
                if (str.IndexOf(MainForm.valueSeparator) > -1)
                {
                    str = str.Substring(0, str.IndexOf(MainForm.valueSeparator) - 1).Trim();
                    RemoveLinesContaining(str.Trim('"').Trim());
                }
            }
        }
        RemoveLinesContaining(StringLookup.GetString(-1445238729));
        ClearSecondaryEntries(StringLookup.GetString(-1445238750));
        ClearSecondaryEntries(StringLookup.GetString(-1445238758));
        ClearSecondaryEntries(StringLookup.GetString(-1445238671));
        RemoveSectionEntries(StringLookup.GetString(-1445238677));
    }

    /// <summary>
    /// Drops entries containing one pattern, loads one entry file and rewrites
    /// MainForm.optionLines. It then takes patterns from layout lines as WriteSettingsBlock does,
    /// except that a layout line qualifies when it contains the looked-up text anywhere, not only
    /// at its start.
    /// </summary>
    public static void CleanLines()
    {
        MainForm.RemoveEntriesContaining(StringLookup.GetString(-1445238696));
        MainForm.LoadFileEntries(StringLookup.GetString(-1445238712));
        for (int i = 0; i < MainForm.optionLines.Count; i++)
        {
            // Option lines containing the first looked-up text are blanked; the truncation below
            // is tried only on the other lines.
            if (MainForm.optionLines[i].IndexOf(StringLookup.GetString(-1445238596), textComparison) > -1)
            {
                MainForm.optionLines[i] = string.Empty;
            }
            else if (MainForm.optionLines[i].StartsWith(StringLookup.GetString(-1445238617), textComparison) && MainForm.optionLines[i].IndexOf(StringLookup.GetString(-1445238653)) > -1)
            {
                if (MainForm.optionLines[i].IndexOf(StringLookup.GetString(-1445238532), textComparison) > -1
                    || MainForm.optionLines[i].IndexOf(StringLookup.GetString(-1445238558), textComparison) > -1)
                {
                    // A line that starts with one looked-up prefix, holds a looked-up marker and
                    // contains either of two other texts keeps only the text up to 10 characters
                    // past where the marker begins, then gets a looked-up ending. With the marker
                    // at index 12, it keeps indices 0 to 21. The marker search here uses the
                    // current culture, not textComparison.
                    MainForm.optionLines[i] = MainForm.optionLines[i].Substring(0, MainForm.optionLines[i].IndexOf(StringLookup.GetString(-1445238653)) + 10) + StringLookup.GetString(-1445281771);
                }
            }
        }
        // These are the same key and value cuts as in WriteSettingsBlock, including the second cut
        // working on the result of the first.
        for (int i = 0; i < MainForm.layoutLines.Count; i++)
        {
            string str = MainForm.layoutLines[i].ToLowerInvariant();
            if (str.IndexOf(StringLookup.GetString(-1445238576)) > -1)
            {
                if (str.IndexOf(MainForm.keySeparator) > -1)
                {
                    str = str.Substring(0, str.IndexOf(MainForm.keySeparator) - 1).Trim();
                    RemoveLinesContaining(str.Trim('"').Trim());
                }
                if (str.IndexOf(MainForm.valueSeparator) > -1)
                {
                    str = str.Substring(0, str.IndexOf(MainForm.valueSeparator) - 1).Trim();
                    RemoveLinesContaining(str.Trim('"').Trim());
                }
            }
        }
    }

    /// <summary>
    /// Walks scriptLines once with a remove flag. A lowercased line that matches a looked-up start
    /// and end opens a removal block and is blanked. Every later line is reduced to a bare key,
    /// passed to RemoveLinesContaining and blanked, until a line starts with the header prefix
    /// BuildSectionList also uses. That line clears the flag and is kept. Afterwards twenty-five
    /// fixed patterns go to RemoveLinesContaining, one pattern also goes to MainForm's entries, and
    /// two go to MainForm.appLines.
    /// </summary>
    public static void ProcessBlocks()
    {
        bool remove = false;
        for (int i = 0; i < MainForm.scriptLines.Count; i++)
        {
            string cmdLC = MainForm.scriptLines[i].ToLowerInvariant();
            // Regardless of blocks, a line starting with either of two prefixes and containing a
            // third text is blanked and skipped. Even inside an open block, such a line is
            // therefore never reduced to a key.
            if (cmdLC.StartsWith(StringLookup.GetString(-1445238585)) || cmdLC.StartsWith(StringLookup.GetString(-1445238476)))
            {
                if (cmdLC.IndexOf(StringLookup.GetString(-1445238492)) > -1)
                {
                    MainForm.scriptLines[i] = string.Empty;
                    continue;
                }
            }
            // This test runs before the closing test, so a line that opens a block while another
            // is open keeps removal going instead of ending it.
            if (cmdLC.StartsWith(StringLookup.GetString(-1445238500), textComparison) && cmdLC.EndsWith(StringLookup.GetString(-1445238410), textComparison))
            {
                remove = true;
                MainForm.scriptLines[i] = string.Empty;
                continue;
            }
            if (remove && cmdLC.StartsWith(StringLookup.GetString(-1445322295)))
            {
                remove = false;
            }
            if (remove)
            {
                // Inside a block, up to two leading prefixes are stripped, each by dropping
                // everything through the first valueSeparator. The first prefix is the same
                // looked-up text that frames driver names in FilterEntries.
                if (cmdLC.StartsWith(StringLookup.GetString(-1445258816)))
                {
                    cmdLC = cmdLC.Substring(cmdLC.IndexOf(MainForm.valueSeparator) + 1).Trim();
                }
                if (cmdLC.StartsWith(StringLookup.GetString(-1445238405)))
                {
                    cmdLC = cmdLC.Substring(cmdLC.IndexOf(MainForm.valueSeparator) + 1).Trim();
                }
                // The key then ends at the first of: a looked-up marker, valueSeparator,
                // keySeparator, or one more looked-up text, each cut applied to what the previous
                // one left. Unlike BuildSectionList, these cuts keep the character before the
                // stop, so a marker at index 15 keeps indices 0 to 14.
                if (cmdLC.IndexOf(StringLookup.GetString(-1445237342)) > -1)
                {
                    cmdLC = cmdLC.Substring(0, cmdLC.IndexOf(StringLookup.GetString(-1445237342)));
                }
                if (cmdLC.IndexOf(MainForm.valueSeparator) > -1)
                {
                    cmdLC = cmdLC.Substring(0, cmdLC.IndexOf(MainForm.valueSeparator));
                }
                if (cmdLC.IndexOf(MainForm.keySeparator) > -1)
                {
                    cmdLC = cmdLC.Substring(0, cmdLC.IndexOf(MainForm.keySeparator));
                }
                if (cmdLC.IndexOf(StringLookup.GetString(-1445330342)) > -1)
                {
                    cmdLC = cmdLC.Substring(0, cmdLC.IndexOf(StringLookup.GetString(-1445330342)));
                }
                RemoveLinesContaining(cmdLC.Trim());
                MainForm.scriptLines[i] = string.Empty;
            }
        }
        RemoveLinesContaining(StringLookup.GetString(-1445238420));
        RemoveLinesContaining(StringLookup.GetString(-1445238433));
        MainForm.RemoveEntriesContaining(StringLookup.GetString(-1445238433));
        RemoveLinesContaining(StringLookup.GetString(-1445238454));
        RemoveLinesContaining(StringLookup.GetString(-1445238342));
        RemoveLinesContaining(StringLookup.GetString(-1445238380));
        RemoveLinesContaining(StringLookup.GetString(-1445238394));
        RemoveLinesContaining(StringLookup.GetString(-1445238282));
        RemoveLinesContaining(StringLookup.GetString(-1445238303));
        RemoveLinesContaining(StringLookup.GetString(-1445238319));
        RemoveLinesContaining(StringLookup.GetString(-1445238329));
        RemoveLinesContaining(StringLookup.GetString(-1445235145));
        RemoveLinesContaining(StringLookup.GetString(-1445235166));
        RemoveLinesContaining(StringLookup.GetString(-1445235171));
        RemoveLinesContaining(StringLookup.GetString(-1445235185));
        RemoveLinesContaining(StringLookup.GetString(-1445235079));
        RemoveLinesContaining(StringLookup.GetString(-1445235093));
        RemoveLinesContaining(StringLookup.GetString(-1445235132));
        RemoveLinesContaining(StringLookup.GetString(-1445235018));
        RemoveLinesContaining(StringLookup.GetString(-1445235033));
        RemoveLinesContaining(StringLookup.GetString(-1445235049));
        RemoveLinesContaining(StringLookup.GetString(-1445235066));
        RemoveLinesContaining(StringLookup.GetString(-1445234953));
        RemoveLinesContaining(StringLookup.GetString(-1445234976));
        RemoveLinesContaining(StringLookup.GetString(-1445234989));
        RemoveLinesContaining(StringLookup.GetString(-1445235005));
        RemoveLinesContaining(ref MainForm.appLines, StringLookup.GetString(-1445234883), false);
        RemoveLinesContaining(ref MainForm.appLines, StringLookup.GetString(-1445234911), true);
    }

    /// <summary>
    /// Lists only the files directly in MainForm.workFolder, not its subfolders;
    /// DirectoryInfo.GetFiles throws DirectoryNotFoundException if the folder is missing. Each name
    /// is lowercased. A name that starts with any of seven looked-up prefixes is rewritten by three
    /// replacements and passed to RemoveLinesContaining; other files are ignored.
    /// </summary>
    public static void CollectFiles()
    {
        DirectoryInfo di = new DirectoryInfo(MainForm.workFolder);
        FileInfo[] Files = di.GetFiles();
        foreach (FileInfo Fi in Files)
        {
            string fiLC = Fi.Name.ToLowerInvariant();
            if (fiLC.StartsWith(StringLookup.GetString(-1445234927)) || fiLC.StartsWith(StringLookup.GetString(-1445234940))
                || fiLC.StartsWith(StringLookup.GetString(-1445234929)) || fiLC.StartsWith(StringLookup.GetString(-1445234830))
                || fiLC.StartsWith(StringLookup.GetString(-1445234843)) || fiLC.StartsWith(StringLookup.GetString(-1445234840))
                || fiLC.StartsWith(StringLookup.GetString(-1445234861)))
            {
                // The replacements run in order, each on the result of the one before, so text
                // produced by an earlier replacement can be changed again by a later one.
                fiLC = fiLC.Replace(StringLookup.GetString(-1445234874), StringLookup.GetString(-1445234871));
                fiLC = fiLC.Replace(StringLookup.GetString(-1445234756), StringLookup.GetString(-1445234777));
                fiLC = fiLC.Replace(StringLookup.GetString(-1445234774), StringLookup.GetString(-1445234787));
                RemoveLinesContaining(fiLC);
            }
        }
    }

    /// <summary>
    /// Loads one entry file, adds a looked-up name to FileList with the value 5, removes two
    /// patterns and appends one quoted setting through AppendQuoted. It then excludes seven
    /// sections from MainForm.iniLines and removes one value there with the flag false, before two
    /// final removals.
    /// </summary>
    public static void WriteHeaderSection()
    {
        MainForm.LoadFileEntries(StringLookup.GetString(-1445234816));
        FileList.Add(StringLookup.GetString(-1445293066), 5);
        RemoveLinesContaining(StringLookup.GetString(-1445234805));
        RemoveLinesContaining(StringLookup.GetString(-1445234714));
        AppendQuoted(StringLookup.GetString(-1445234736));
        ExcludeSection(ref MainForm.iniLines, StringLookup.GetString(-1445235663));
        ExcludeSection(ref MainForm.iniLines, StringLookup.GetString(-1445235671));
        ExcludeSection(ref MainForm.iniLines, StringLookup.GetString(-1445235707));
        ExcludeSection(ref MainForm.iniLines, StringLookup.GetString(-1445235600));
        ExcludeSection(ref MainForm.iniLines, StringLookup.GetString(-1445235603));
        ExcludeSection(ref MainForm.iniLines, StringLookup.GetString(-1445235647));
        ExcludeSection(ref MainForm.iniLines, StringLookup.GetString(-1445235537));
        RemoveEntriesByValue(ref MainForm.iniLines, StringLookup.GetString(-1445235465), false);
        RemoveLinesContaining(StringLookup.GetString(-1445235488));
        RemoveLinesContaining(StringLookup.GetString(-1445235502));
    }

    /// <summary>
    /// Frames fileName between two looked-up texts and passes the result to MainForm.AppendSetting
    /// with true. The closing text is the same one AppendPath uses for names that contain its
    /// marker.
    /// </summary>
    public static void AppendQuoted(string fileName)
    {
        MainForm.AppendSetting(StringLookup.GetString(-1445235517) + fileName + StringLookup.GetString(-1445235417), true);
    }

    /// <summary>
    /// Chooses the framing by whether fileName contains a looked-up text, compared with the current
    /// culture. Without that text, one prefix and suffix pair is used and the method returns early;
    /// with it, another prefix is used with the closing text from AppendQuoted.
    /// </summary>
    public static void AppendPath(string fileName)
    {
        if (fileName.IndexOf(StringLookup.GetString(-1445235414)) == -1)
        {
            MainForm.AppendSetting(StringLookup.GetString(-1445235438) + fileName + StringLookup.GetString(-1445235446), true);
            return;
        }
        MainForm.AppendSetting(StringLookup.GetString(-1445235341) + fileName + StringLookup.GetString(-1445235417), true);
    }

    /// <summary>
    /// Excludes one section, loads an entry file and removes a pattern from registryLines.
    /// Identifier entries for a looked-up name are dropped only while option slot 355 is unset.
    /// </summary>
    public static void WriteOptions()
    {
        ExcludeSection(StringLookup.GetString(-1445235376));
        MainForm.LoadFileEntries(StringLookup.GetString(-1445235389));
        RemoveLinesContaining(ref MainForm.registryLines, StringLookup.GetString(-1445235280));
        if (!MainForm.IsOptionSet(ref MainForm.options[355]))
        {
            RemoveIdentifierEntries(StringLookup.GetString(-1445235295));
        }
        RemoveLinesContaining(StringLookup.GetString(-1445235300));
        string path = StringLookup.GetString(-1445287405);
        // When option slot 187 is set and a file matching the looked-up path exists, ProcessList
        // reads that list into a fresh collection, one value is removed with the flag false, and
        // SaveList writes the collection back to the same path. The read must finish before the
        // filter, and the filter before the save.
        if (MainForm.IsOptionSet(ref MainForm.options[187]) && MainForm.HasMatchingFile(path))
        {
            StringCollection parts = new StringCollection();
            MainForm.ProcessList(path, ref parts);
            RemoveEntriesByValue(ref parts, StringLookup.GetString(-1445235314), false);
            MainForm.SaveList(path, ref parts);
        }
    }

    public static void WriteFooterLines()
    {
        RemoveLinesContaining(StringLookup.GetString(-1445235204));
        RemoveLinesContaining(StringLookup.GetString(-1445235219));
        RemoveLinesContaining(StringLookup.GetString(-1445235240));
    }

    /// <summary>
    /// Excludes one section, appends one looked-up command, loads three entry files and sets flag
    /// value 2 on one looked-up file. It then removes two patterns from registryLines and two more
    /// patterns, drops matching entries and excludes a last section. The command is appended before
    /// any of these removals run.
    /// </summary>
    public static void WriteTail()
    {
        ExcludeSection(StringLookup.GetString(-1445235255));
        MainForm.AppendCommand(StringLookup.GetString(-1445268865));
        MainForm.LoadFileEntries(StringLookup.GetString(-1445236166));
        MainForm.LoadFileEntries(StringLookup.GetString(-1445236177));
        MainForm.LoadFileEntries(StringLookup.GetString(-1445236205));
        MainForm.SetFileFlags(StringLookup.GetString(-1445236222), 2);
        RemoveLinesContaining(ref MainForm.registryLines, StringLookup.GetString(-1445236114));
        RemoveLinesContaining(ref MainForm.registryLines, StringLookup.GetString(-1445236156));
        RemoveLinesContaining(StringLookup.GetString(-1445236049));
        RemoveLinesContaining(StringLookup.GetString(-1445236070));
        MainForm.RemoveEntriesContaining(StringLookup.GetString(-1445235979));
        ExcludeSection(StringLookup.GetString(-1445236000));
    }
}

/*
 * Reads the state of the wizard's controls and writes a plain text configuration file into
 * workingFolder, one line at a time, through a StreamWriter that uses the system default encoding.
 * Each region writes a heading fetched through StringLookup.btg, then adds lines chosen by
 * selected indexes, check boxes and numeric values, with control text placed between fixed lookup
 * strings. Alongside the file, the method records entries through SetEntryMode and AppendSetting
 * and rewrites a component list through biz, ConfigUtil.hp and SaveList. It may also call
 * WriteProfileFiles, bke and bkf, and it assigns the members aqx, aqt, aqw and agr along the way.
 * The method returns at once when cbDriverSource has no selection, and the writer is disposed in a
 * finally block, so the file is closed even when a section throws.
 */
using System;
using System.Collections.Specialized;
using System.Text;
using System.IO;
using System.Windows.Forms;
using si = System.IO;

/// <summary>
/// Wizard form.
/// </summary>
public sealed partial class MainForm : Form
{
   #region Automated scripts

    /// <summary>
    /// Creates the configuration file.
    /// </summary>
    void WriteSettingsFile()
    {
        // The guard comes before any deletion, so when nothing is selected the output files from
        // an earlier run are left untouched.
        if (cbDriverSource.SelectedItem == null)
            return;

        // aqx needs a particular source choice in cbDriverSource together with a non-first pick in bfl or
        // bfs; it decides whether aqt gets the fixed name or is looked up from afm.
        aqx = cbDriverSource.SelectedItem.Equals(textTable[1435]) && (bfl.SelectedIndex > 0 || bfs.SelectedIndex > 0);
        
        // try to find out the name of the ISO file or Collection
        if (aqx)
            aqt = StringLookup.btg(-1445402172);
        else
        {
            // If afm is empty, or no entry matches, aqt keeps whatever value it had before this
            // call, and that value still decides the optional components section later (aqt.Length
            // > 0).
            if (afm.Count > 0)
            {
                // Only entries whose Index equals selectedImageIndex can match, and only while
                // cbDriverSource.SelectedIndex is above 1. The first matching entry ends the loop.
                foreach (FileEntry i in afm)
                {
                    // A shortcut entry supplies the file name part of its ResolvedPath. For
                    // example, a path ending in a separator followed by "image.ext" gives
                    // "image.ext".
                    if (i.IsShortcut && cbDriverSource.SelectedIndex > 1 && i.Index.Equals(selectedImageIndex))
                    {
                        aqt = Path.GetFileName(i.ResolvedPath);
                        break;
                    }

                    // A matching entry that is not a shortcut gets a fixed looked-up name instead.
                    // The shortcut test runs first and breaks, so a matching shortcut never
                    // reaches this branch.
                    if (cbDriverSource.SelectedIndex > 1 && i.Index.Equals(selectedImageIndex))
                    {
                        aqt = StringLookup.btg(-1445398810);
                        break;
                    }
                }
            }
        }

        // DeleteFileIfExists is applied to both output files before anything is written. FileMode.Create then
        // truncates the configuration file if it already exists.
        string cfgFile = workingFolder + StringLookup.btg(-1445399069);
        // Deleting first means a stale file cannot be mistaken for the new one if creation fails.
        DeleteFileIfExists(cfgFile);
        // This second file is removed here even though this method never writes it.
        DeleteFileIfExists(workingFolder + StringLookup.btg(-1445399085));

        // ok is true when compParent has a non-first selection. Several sections below switch on it:
        // source selection, the installer options and the keyboard lookup.
        bool ok = compParent.SelectedIndex > 0;
        // semiUnattended is true only for bfh index 1. Later sections use it to write fallback
        // lines when their own fields are empty.
        bool semiUnattended = bfh.SelectedIndex == 1;

        // so, let's create the file
        si.TextWriter tw = new si.StreamWriter(new si.FileStream(cfgFile, FileMode.Create), Encoding.Default);

        // Every write below runs inside this try, so the finally always disposes the writer, even
        // if a section throws partway through.
        try
        {
            // The file opens with a blank line, then a prefix followed by avv.Text exactly as
            // typed.
            tw.WriteLine();
            tw.WriteLine(StringLookup.btg(-1445399090) + avv.Text);
            tw.WriteLine();

            #region Which ISO file to use

            // This heading is written whether or not bca contributes anything to the section.
            tw.WriteLine(StringLookup.btg(-1445400030));

            // When bca is disabled or has no selection, the whole block is skipped, including the
            // bby, bbx, bcf and bcd options.
            if (bca.SelectedItem != null && bca.Enabled)
            {
                // Indexes 1, 2 and 3 write the same line and differ only in the string passed to
                // SetEntryMode. Index 0 writes nothing here unless ok is set.
                if (bca.SelectedIndex == 1)
                {
                    tw.WriteLine(StringLookup.btg(-1445400041));
                    SetEntryMode(StringLookup.btg(-1445399948), 1);
                }

                else if (bca.SelectedIndex == 2)
                {
                    tw.WriteLine(StringLookup.btg(-1445400041));
                    SetEntryMode(StringLookup.btg(-1445399884), 1);
                }

                else if (bca.SelectedIndex == 3)
                {
                    tw.WriteLine(StringLookup.btg(-1445400041));
                    SetEntryMode(StringLookup.btg(-1445399820), 1);
                }

                else if (bca.SelectedIndex == 4 || ok)
                {
                    // This branch is reached for index 4, or for index 0 or above 4 when ok is
                    // true. Indexes 1 to 3 still take their own branches even when ok is true.
                    tw.WriteLine(StringLookup.btg(-1445399756));
                    SetEntryMode(StringLookup.btg(-1445399768), 1);
                }

                // bby and bbx each add two entries and are independent, so both can apply.
                if (bby.Checked)
                {
                    SetEntryMode(StringLookup.btg(-1445399704), 1);
                    SetEntryMode(StringLookup.btg(-1445399680), 1);
                }

                if (bbx.Checked)
                {
                    SetEntryMode(StringLookup.btg(-1445399601), 1);
                    SetEntryMode(StringLookup.btg(-1445400471), 1);
                }
                
                // Index 5 is left out as the default. Any other index, including -1, is appended
                // as a number: for example, index 2 appends "2".
                if (bcf.SelectedIndex != 5)
                    SetEntryMode(StringLookup.btg(-1445400417) + bcf.SelectedIndex, 1);

                // A value of 15 is left out as the default. Otherwise the decimal Value is
                // appended through its string form: for example, 20 appends "20".
                if (bcd.Value != 15)
                    SetEntryMode(StringLookup.btg(-1445400384) + bcd.Value, 1);

            }

            tw.WriteLine(StringLookup.btg(-1445400310));

            #endregion
            
            #region Where to install

            // IsOptionSet receives textTable[518] by reference. The extra line is written only
            // when it returns false.
            if (!IsOptionSet(ref textTable[518]))
                tw.WriteLine(StringLookup.btg(-1445400224));
            // These two lines are written on every run, whatever the options.
            tw.WriteLine(StringLookup.btg(-1445400237));
            tw.WriteLine(StringLookup.btg(-1445400246));

            // Indexes 0 to 4 enter this block and index 5 or higher skips it. SelectedIndex -1
            // also passes the test.
            if (bfh.SelectedIndex < 5)
            {
                tw.WriteLine(string.Empty);
                tw.WriteLine(StringLookup.btg(-1445436039));

                // Exactly one line is written for indexes 0 to 4. Index -1 matches no case, so
                // only the surrounding lines are written.
                switch (bfh.SelectedIndex)
                {
                    case 0:
                        tw.WriteLine(StringLookup.btg(-1445400152));
                        break;

                    case 1:
                        tw.WriteLine(StringLookup.btg(-1445400182));
                        break;

                    case 2:
                        tw.WriteLine(StringLookup.btg(-1445400108));
                        break;

                    case 3:
                        tw.WriteLine(StringLookup.btg(-1445400117));
                        break;

                    case 4:
                        tw.WriteLine(StringLookup.btg(-1445396945));
                        break;
                }

                // ok takes precedence: when it is true the first line is chosen whatever bim's
                // state. Without ok, bim has to be both checked and enabled.
                if (ok || (bim.Checked && bim.Enabled))
                    tw.WriteLine(StringLookup.btg(-1445396978));
                else
                    tw.WriteLine(StringLookup.btg(-1445396895));

                // Index 0 picks the first line; any other index, including -1, picks the second.
                if (bfu.SelectedIndex == 0)
                    tw.WriteLine(StringLookup.btg(-1445396901));
                else
                    tw.WriteLine(StringLookup.btg(-1445396803));

                // Written unconditionally inside this block.
                tw.WriteLine(StringLookup.btg(-1445396842));

                // Source lines need bey index 1 and an azg text that is not blank. The text is
                // trimmed once and reused in every line below.
                if (bey.SelectedIndex == 1 && azg.Text.Trim().Length > 0)
                {
                    string nbpsource = azg.Text.Trim();
                    tw.WriteLine(StringLookup.btg(-1445396850) + nbpsource + StringLookup.btg(-1445330342));
                    // The trimmed source, the platform directory separator and anj are joined in
                    // that order.
                    tw.WriteLine(StringLookup.btg(-1445396762) + nbpsource + Path.DirectorySeparatorChar + anj + StringLookup.btg(-1445330342));
                    // includeSecondaryFolders adds two more lines built from the same source.
                    if (includeSecondaryFolders)
                    {
                        tw.WriteLine(StringLookup.btg(-1445396796) + nbpsource + StringLookup.btg(-1445396679));
                        tw.WriteLine(StringLookup.btg(-1445396690) + nbpsource + StringLookup.btg(-1445396727) + anj + StringLookup.btg(-1445330342));
                        // The extra SetEntryMode entries are added only for sources that do not start with
                        // a directory separator.
                        if (!nbpsource.StartsWith(Path.DirectorySeparatorChar.ToString()))
                        {
                            SetEntryMode(StringLookup.btg(-1445396610) + nbpsource + StringLookup.btg(-1445396727) + anj + StringLookup.btg(-1445330342), 1);
                            SetEntryMode(StringLookup.btg(-1445396592) + nbpsource + StringLookup.btg(-1445396727) + anj + StringLookup.btg(-1445330342), 1);

                            SetEntryMode(StringLookup.btg(-1445397456) + nbpsource + StringLookup.btg(-1445396679), 1);
                            SetEntryMode(StringLookup.btg(-1445397397) + nbpsource + StringLookup.btg(-1445396679), 1);
                        }
                    }
                }

                // The empty catch swallows any exception from this single write, so the rest of
                // the file is still produced. Index 0 counts as no choice.
                try { if (awb.SelectedItem != null && awb.SelectedIndex > 0) tw.WriteLine(StringLookup.btg(-1445397260) + awb.SelectedItem + StringLookup.btg(-1445397279)); }
                catch { }

                // These fixed lines are written for every index from 0 to 4. avz adds one more
                // line at the end.
                tw.WriteLine(StringLookup.btg(-1445397295));

                tw.WriteLine(StringLookup.btg(-1445397300));
                tw.WriteLine(StringLookup.btg(-1445397211));
                tw.WriteLine(StringLookup.btg(-1445397223));
                tw.WriteLine(StringLookup.btg(-1445397124));
                tw.WriteLine(StringLookup.btg(-1445397155));
                if (avz.Checked)
                    tw.WriteLine(StringLookup.btg(-1445397063));
            }
            
            #endregion
            
            #region System options

            // A section is written only when aws has a selection other than the textTable[549]
            // item. Its text is lowercased with invariant culture, so "Value" becomes "value".
            if (aws.SelectedItem != null && !aws.SelectedItem.Equals(textTable[549]))
            {
                tw.WriteLine();
                tw.WriteLine(StringLookup.btg(-1445416361));
                tw.WriteLine(StringLookup.btg(-1445397104) + aws.Text.ToLowerInvariant() + StringLookup.btg(-1445330342));
            }

            // Only atc is checked for null, yet ate and atg are compared through
            // SelectedItem.Equals. This block therefore expects both of them to have a selection
            // whenever atc has one.
            if (atc.SelectedItem != null && (!atc.SelectedItem.Equals(textTable[549]) || !ate.SelectedItem.Equals(textTable[549]) || !atg.SelectedItem.Equals(textTable[549])))
            {
                tw.WriteLine();
                tw.WriteLine(StringLookup.btg(-1445396996));
                // The ate values are written before the atc and atg values, so the lines appear in
                // that order within the section.
                if (!ate.SelectedItem.Equals(textTable[549]))
                {
                    // The item is split at the first 'x' into at most two parts: "1024x768" gives
                    // "1024" and "768". An item with no 'x' yields one part, and parts[1] is then
                    // out of range.
                    string[] parts = ate.SelectedItem.ToString().Split(new char[] { 'x' }, 2);
                    tw.WriteLine(StringLookup.btg(-1445397012) + parts[0]);
                    tw.WriteLine(StringLookup.btg(-1445397025) + parts[1]);
                }
                if (!atc.SelectedItem.Equals(textTable[549]))
                {
                    // The text is cut at the first space; if space is missing, IndexOf returns -1 and
                    // Substring throws.
                    string l = atc.SelectedItem.ToString().Substring(0, atc.SelectedItem.ToString().IndexOf(space)).Trim();
                    // The written value is the text before the first space: "abc def" gives "abc".
                    tw.WriteLine(StringLookup.btg(-1445397046) + l);
                }
                if (!atg.SelectedItem.Equals(textTable[549]))
                {
                    // Same cut as above, applied to atg.
                    string b = atg.SelectedItem.ToString().Substring(0, atg.SelectedItem.ToString().IndexOf(space)).Trim();
                    tw.WriteLine(StringLookup.btg(-1445397980) + b);
                }
            }

            // Nothing is written unless axy is enabled. bex index 0 writes only values that differ
            // from 12 and 30; any other index writes fixed lines plus two entries.
            if (axy.Enabled)
            {
                if (bex.SelectedIndex == 0)
                {
                    tw.WriteLine();
                    tw.WriteLine(StringLookup.btg(-1445397996));
                    if (axg.Value != 12)
                    {
                        decimal val = axg.Value;
                        // Values below 10 and values of 10 or more use different prefixes. For
                        // example, 9 goes after the first prefix and 11 after the second; 12 is
                        // never written.
                        if (val < 10)
                            tw.WriteLine(StringLookup.btg(-1445398014) + val);
                        else
                            tw.WriteLine(StringLookup.btg(-1445397912) + val);
                    }

                    // 30 is treated as the default and is left out.
                    if (bbq.Value != 30)
                        tw.WriteLine(StringLookup.btg(-1445397835) + bbq.Value.ToString());
                }
                else
                {
                    tw.WriteLine();
                    tw.WriteLine(StringLookup.btg(-1445397996));
                    tw.WriteLine(StringLookup.btg(-1445397843));
                    tw.WriteLine(StringLookup.btg(-1445397857));
                    SetEntryMode(StringLookup.btg(-1445397776), 1);
                    SetEntryMode(StringLookup.btg(-1445397718), 1);
                }
            }
            #endregion

            #region XP Autorun hal

            // This blank line is written even when the block below is skipped.
            tw.WriteLine();
            // This block is written only when targetBuild is below apc; the product-key section below
            // picks its key by the same comparison.
            if (targetBuild < apc)
            {
                // The targetBuild < apc comparison is the same one that chooses the prefix in the
                // misc options section.
                tw.WriteLine(StringLookup.btg(-1445397672));
                tw.WriteLine(StringLookup.btg(-1445397580));
                tw.WriteLine();
            }

            #endregion

            #region Keyboard and languages

            // Item 0 of compList is treated as the hardware bundle and has to exist; aqw falls back to
            // it when no title matches compParent.
            EntryListViewItem hwBundle = (EntryListViewItem)compList.Items[0];

            // The heading is always written; ok adds the bundle lines below it.
            tw.WriteLine(StringLookup.btg(-1445397591));
            if (ok)
            {
                tw.WriteLine(StringLookup.btg(-1445397625));
                SetEntryMode(StringLookup.btg(-1445397535), 1);

                // find out the config file to use
                bke();
                // aqw starts as hwBundle, so if no title matches it stays on item 0 rather than
                // being null.
                aqw = hwBundle;
                foreach (EntryListViewItem bundle in compList.Items)
                {
                    // Title() is compared through Equals with the selected item object of
                    // compParent, and the first match wins.
                    if (bundle.Title().Equals(compParent.SelectedItem))
                    {
                        aqw = bundle;
                        break;
                    }
                }

                // The chosen bundle's title is placed between two lookup strings.
                SetEntryMode(StringLookup.btg(-1445398476) + aqw.Title() + StringLookup.btg(-1445330342), 1);
                tw.WriteLine(StringLookup.btg(-1445398504));
                // A positive, enabled bdv writes its value. Otherwise semiUnattended writes a
                // fallback line, and if neither holds nothing is written.
                if (bdv.Value > 0 && bdv.Enabled)
                {
                    tw.WriteLine(StringLookup.btg(-1445398410) + bdv.Value);
                }
                else if (semiUnattended)
                    tw.WriteLine(StringLookup.btg(-1445398420));

                // && binds tighter than ||, so the test reads as (empty target and semiUnattended)
                // or (aqw expanded). Otherwise a non-empty target is passed on. An empty target
                // with semiUnattended false and not expanded writes nothing.
                if (aqw.Target().Length == 0 && semiUnattended != false || aqw != null && aqw.Expanded())
                    SetEntryMode(StringLookup.btg(-1445398437), 1);
                else if (aqw != null && aqw.Target().Length > 0)
                    SetEntryMode(StringLookup.btg(-1445398360) + aqw.Target() + StringLookup.btg(-1445330342), 1);

            }

            // The same rule is applied to hwBundle, but the result goes into the file instead of
            // to SetEntryMode, and it runs whether or not ok is set.
            if (hwBundle.Target().Length == 0 && semiUnattended != false || hwBundle.Expanded())
            {
                tw.WriteLine(StringLookup.btg(-1445398276));
            }
            else if (hwBundle.Target().Length > 0)
            {
                tw.WriteLine(StringLookup.btg(-1445398294) + hwBundle.Target() + StringLookup.btg(-1445330342));
            }
            // The value returned by bwm() follows the prefix.
            if (axa.SelectedItem != null)
            {
                tw.WriteLine(StringLookup.btg(-1445398336) + bwm());
            }
            // This line is also written when axa has no selection, provided semiUnattended is set.
            if (axa.SelectedItem != null || semiUnattended)
            {
                tw.WriteLine(StringLookup.btg(-1445398224));
            }


            #endregion

            #region Optional components

            // The heading is always written. The block below needs bew, cbDriverSource index 1, or
            // a non-empty aqt, and aqt must not be null here because its Length is read.
            tw.WriteLine(StringLookup.btg(-1445398232));
            if (bew.Checked || cbDriverSource.SelectedIndex == 1 || aqt.Length > 0)
            {
                tw.WriteLine();
                tw.WriteLine(StringLookup.btg(-1445398265));
                // Index 1 wins over aqt: the aqt line and the component-list rewrite happen only
                // when the index is not 1.
                if (cbDriverSource.SelectedIndex == 1)
                {
                    tw.WriteLine(StringLookup.btg(-1445398155));
                }
                else if (aqt.Length > 0)
                {
                    // aqt is placed between a prefix and the closing lookup string.
                    tw.WriteLine(StringLookup.btg(-1445398166) + aqt + StringLookup.btg(-1445330342));
                    SetEntryMode(StringLookup.btg(-1445398109), 1);

                    // The component file is adjusted only when the path exists. Both ConfigUtil.hp
                    // passes run on the list before SaveList writes it back.
                    bje(StringLookup.btg(-1445398022), StringLookup.btg(-1445398060));
                    string path = StringLookup.btg(-1445398070);
                    if (HasMatchingFile(path))
                    {
                        // biz fills the collection from the file at path. The two hp passes run
                        // with false, and SaveList writes the result back to the same path.
                        StringCollection files = new StringCollection();
                        biz(path, ref files);
                        ConfigUtil.hp(ref files, StringLookup.btg(-1445411291), false);
                        ConfigUtil.hp(ref files, StringLookup.btg(-1445411328), false);
                        SaveList(path, ref files);
                    }
                }

                // The bew line can follow either branch above, or stand alone.
                if (bew.Checked)
                    tw.WriteLine(StringLookup.btg(-1445411217));

            }

            // ahh must also be true. Without it, neither check box writes anything.
            if (axe.Checked || axd.Checked)
            {
                if (ahh)
                {
                    tw.WriteLine();
                    tw.WriteLine(StringLookup.btg(-1445411256));

                    if (axd.Checked)
                    {
                        tw.WriteLine(StringLookup.btg(-1445411155));
                        // axf.Value follows the axd line.
                        tw.WriteLine(StringLookup.btg(-1445411194) + axf.Value);
                    }

                    if (axe.Checked)
                        tw.WriteLine(StringLookup.btg(-1445411081));
                }
            }

            #endregion
            
            #region Network options

            // The network heading is always written.
            tw.WriteLine();
            tw.WriteLine(StringLookup.btg(-1445435786));

            // A disabled awo, or index 0, writes nothing. Index 1 writes five fixed lines and
            // index 2 writes twelve; other indexes write none.
            if (awo.Enabled && awo.SelectedIndex != 0)
            {
                if (awo.SelectedIndex == 1)
                {
                    tw.WriteLine(StringLookup.btg(-1445411090));
                    tw.WriteLine(StringLookup.btg(-1445411110));
                    tw.WriteLine(StringLookup.btg(-1445411017));
                    tw.WriteLine(StringLookup.btg(-1445411025));
                    tw.WriteLine(StringLookup.btg(-1445411048));
                }

                else if (awo.SelectedIndex == 2)
                {
                    tw.WriteLine(StringLookup.btg(-1445411063));
                    tw.WriteLine(StringLookup.btg(-1445410970));
                    tw.WriteLine(StringLookup.btg(-1445410992));
                    tw.WriteLine(StringLookup.btg(-1445410994));
                    tw.WriteLine(StringLookup.btg(-1445410902));
                    tw.WriteLine(StringLookup.btg(-1445410939));
                    tw.WriteLine(StringLookup.btg(-1445410842));
                    tw.WriteLine(StringLookup.btg(-1445410863));
                    tw.WriteLine(StringLookup.btg(-1445410872));
                    tw.WriteLine(StringLookup.btg(-1445411803));
                    tw.WriteLine(StringLookup.btg(-1445411817));
                    tw.WriteLine(StringLookup.btg(-1445411722));
                }
            }

            // Same pattern as awo, with one line for each of indexes 1 and 2.
            if (awq.Enabled && awq.SelectedIndex != 0)
            {
                if (awq.SelectedIndex == 1)
                {
                    tw.WriteLine(StringLookup.btg(-1445411744));
                }
                else if (awq.SelectedIndex == 2)
                {
                    tw.WriteLine(StringLookup.btg(-1445411755));
                }
            }

            #endregion

            #region Misc options

            // The misc heading is always written.
            tw.WriteLine();
            tw.WriteLine(StringLookup.btg(-1445411749));

            // The key is written only when all five boxes hold exactly 5 characters. The parts are
            // joined with one repeated separator, and the prefix depends on targetBuild versus
            // apc.
            if (axm.Text.Length == 5 && axl.Text.Length == 5 && axk.Text.Length == 5 && axj.Text.Length == 5 && axi.Text.Length == 5)
            {
                if (targetBuild >= apc)
                    tw.WriteLine(StringLookup.btg(-1445411660) + axm.Text + StringLookup.btg(-1445460137) + axl.Text + StringLookup.btg(-1445460137) + axk.Text + StringLookup.btg(-1445460137) + axj.Text + StringLookup.btg(-1445460137) + axi.Text + StringLookup.btg(-1445330342));
                else
                    tw.WriteLine(StringLookup.btg(-1445411673) + axm.Text + StringLookup.btg(-1445460137) + axl.Text + StringLookup.btg(-1445460137) + axk.Text + StringLookup.btg(-1445460137) + axj.Text + StringLookup.btg(-1445460137) + axi.Text + StringLookup.btg(-1445330342));
            }

            // Spaces become underscores: "my name" becomes "my_name". An empty box writes a
            // fallback line only when semiUnattended is set.
            if (azq.Text.Length > 0)
                tw.WriteLine(StringLookup.btg(-1445411695) + azq.Text.Replace(' ', '_'));
            else if (semiUnattended)
                tw.WriteLine(StringLookup.btg(-1445411699));

            // semiUnattended != false is simply semiUnattended, giving the same empty-or-fallback
            // pattern as azq.
            if (bif.Text.Length == 0 && semiUnattended != false)
                tw.WriteLine(StringLookup.btg(-1445411590));
            else if (bif.Text.Length > 0)
                tw.WriteLine(StringLookup.btg(-1445411605) + bif.Text + StringLookup.btg(-1445330342));

            // bih has no fallback; an empty box writes nothing.
            if (bih.Text.Length > 0)
                tw.WriteLine(StringLookup.btg(-1445411644) + bih.Text + StringLookup.btg(-1445330342));

            #endregion

            #region Final Display
            // The display section depends on axn having a selection.
            if (axn.SelectedItem != null)
            {
                tw.WriteLine();
                tw.WriteLine(StringLookup.btg(-1445411532));

                // res, refresh and bpp remain empty when their searches find nothing, and are then
                // written as empty values between their prefix and suffix.
                string res = string.Empty;
                string refresh = string.Empty;
                string bpp = string.Empty;

                // curr is reused across all the searches below. A search that finds nothing leaves
                // the previous split in place, and that split then feeds the next find string.
                string[] curr = new string[2];
                int i;
                // aje entries are comma lists: a first field equal to axo.Text selects the entry,
                // and its second field becomes bpp.
                for (i = 0; i < aje.Count; i++)
                {
                    curr = aje[i].Split(',');

                    if (curr[0].Equals(axo.Text))
                    {
                        bpp = curr[1];
                        break;
                    }
                }

                // The first ajc entry whose text ends with axn.Text supplies curr[0].
                for (i = 0; i < ajc.Count; i++)
                {
                    if (ajc[i].EndsWith(axn.Text))
                    {
                        curr = ajc[i].Split(',');
                        break;
                    }
                }

                // curr[0] is wrapped in the same lookup string on both sides, so an akz line must
                // contain it with those delimiters, not just as a bare substring.
                string find = StringLookup.btg(-1445258816) + curr[0] + StringLookup.btg(-1445258816);
                string hz = string.Empty;

                int j;
                for (j = 0; j < akz.Count; j++)
                {
                    // Matching uses the ignoreCase setting, and the first matching akz line wins.
                    if (akz[j].IndexOf(find, ignoreCase) > -1)
                    {
                        // res is four characters starting at index 4, and hz is the third comma
                        // field. For example, "xxxx1024,y,60" gives res "1024" and hz "60". A line
                        // shorter than 8 characters would throw here.
                        res = akz[j].Substring(4, 4);

                        hz = akz[j].Split(',')[2];

                        break;
                    }
                }

                // The second lookup repeats the steps with axq.Text and fills refresh from the
                // same four-character slice.
                for (j = 0; j < ajc.Count; j++)
                {
                    if (ajc[j].EndsWith(axq.Text))
                    {
                        curr = ajc[j].Split(',');
                        break;
                    }
                }

                find = StringLookup.btg(-1445258816) + curr[0] + StringLookup.btg(-1445258816);

                int k;
                for (k = 0; k < akz.Count; k++)
                {
                    if (akz[k].IndexOf(find, ignoreCase) > -1)
                    {
                        refresh = akz[k].Substring(4, 4);
                        break;
                    }
                }

                // hzs starts from the base value and grows with each ajd entry whose second field
                // matches a selected axs item, joined by comma. For example, a base of "60" plus
                // selected entries "75" and "85" gives "60" comma "75" comma "85". An entry equal to
                // hz is skipped, so the base never appears twice.
                string hzs = hz;

                int n;
                for (n = 0; n < axs.SelectedItems.Count; n++)
                {
                    for (int l = 0; l < ajd.Count; l++)
                    {
                        curr = ajd[l].Split(',');
                        // An ajd entry is added once for each selected axs item that equals its
                        // second field. Repeated first fields are not filtered out, except for the
                        // one equal to hz.
                        if (axs.SelectedItems[n].Equals(curr[1]) && !curr[0].Equals(hz))
                        {
                            if (hzs.Equals(string.Empty))
                                hzs = curr[0];
                            else
                                hzs += comma + curr[0];
                        }
                    }
                }

                // write the display settings
                if (hz.Length > 0 || axs.SelectedItems.Count > 0)
                    tw.WriteLine(StringLookup.btg(-1445411539) + hzs);

                // baz writes five lines that reuse res, refresh and bpp, with res and bpp joined
                // by a separator lookup. Otherwise only a single res line is written.
                if (baz.Checked)
                {
                    tw.WriteLine(StringLookup.btg(-1445411558) + res + StringLookup.btg(-1445330342));
                    tw.WriteLine(StringLookup.btg(-1445411465) + refresh + StringLookup.btg(-1445330342));
                    tw.WriteLine(StringLookup.btg(-1445411486) + refresh + StringLookup.btg(-1445330342));
                    tw.WriteLine(StringLookup.btg(-1445411519) + res + StringLookup.btg(-1445417940) + bpp + StringLookup.btg(-1445330342));
                    tw.WriteLine(StringLookup.btg(-1445411395) + res + StringLookup.btg(-1445417940) + bpp + StringLookup.btg(-1445330342));

                    // The bii index is shifted by one into aeq: index 0 means no choice and index
                    // 1 maps to aeq[0].
                    if (bii.SelectedIndex > 0)
                        SetEntryMode(StringLookup.btg(-1445411427) + aeq[bii.SelectedIndex - 1] + StringLookup.btg(-1445330342), 1);
                }
                else
                    tw.WriteLine(StringLookup.btg(-1445411375) + res + StringLookup.btg(-1445330342));
            }
            #endregion

            #region Boot menu options

            tw.WriteLine();
            tw.WriteLine(StringLookup.btg(-1445411389));
            // Index 0 writes a single line. Any other index writes all the boot subsections below.
            if (bfv.SelectedIndex == 0)
            {
                tw.WriteLine(StringLookup.btg(-1445412290));
            }
            else
            {
                tw.WriteLine(StringLookup.btg(-1445412325));
                // agr is only ever set to true here; this method never resets it to false.
                agr = true;

                tw.WriteLine();
                tw.WriteLine(StringLookup.btg(-1445412249));

                // Each boot extra is written only when its propertyBag flag equals the marker value
                // textTable[802].
                if (propertyBag.vk(textTable[1273]).Equals(textTable[802]))
                    tw.WriteLine(StringLookup.btg(-1445412270));

                // This flag adds three lines to the same subsection.
                if (propertyBag.vk(textTable[433]).Equals(textTable[802]))
                {
                    tw.WriteLine(StringLookup.btg(-1445412161));
                    tw.WriteLine(StringLookup.btg(-1445412220));
                    tw.WriteLine(StringLookup.btg(-1445412097));
                }

                tw.WriteLine();
                tw.WriteLine(StringLookup.btg(-1445412138));
                // Each flag in this group adds one line under the heading written just above.
                if (propertyBag.vk(textTable[1275]).Equals(textTable[802]))
                    tw.WriteLine(StringLookup.btg(-1445412158));
                if (propertyBag.vk(textTable[231]).Equals(textTable[802]))
                    tw.WriteLine(StringLookup.btg(-1445412061));
                if (propertyBag.vk(textTable[1277]).Equals(textTable[802]))
                    tw.WriteLine(StringLookup.btg(-1445412084));

                tw.WriteLine();
                tw.WriteLine(StringLookup.btg(-1445412011));
                // When bbk holds items, this option writes a numbered list of them.
                if (propertyBag.vk(textTable[1278]).Equals(textTable[802]))
                {
                    tw.WriteLine(StringLookup.btg(-1445412030));
                    tw.WriteLine();
                    tw.WriteLine(StringLookup.btg(-1445411935));
                    if (bbk.Items.Count > 0)
                    {
                        string files = string.Empty;
                        // Each entry is its prefix, its 1-based number and comma; for example, 3
                        // items give three entries. TrimEnd(',') then removes the trailing
                        // separator.
                        for (int l = 0; l < bbk.Items.Count; l++)
                            files += StringLookup.btg(-1445411943) + (l + 1) + comma;
                        tw.WriteLine(StringLookup.btg(-1445411841) + files.TrimEnd(','));
                    }
                }
                // Same as the previous option, with its own prefix for each numbered entry and one
                // more fixed line.
                if (propertyBag.vk(textTable[1279]).Equals(textTable[802]))
                {
                    tw.WriteLine(StringLookup.btg(-1445411882));
                    tw.WriteLine();
                    tw.WriteLine(StringLookup.btg(-1445412811));
                    tw.WriteLine(StringLookup.btg(-1445412819));
                    if (bbk.Items.Count > 0)
                    {
                        string files = string.Empty;
                        for (int l = 0; l < bbk.Items.Count; l++)
                            files += StringLookup.btg(-1445412855) + (l + 1) + comma;
                        tw.WriteLine(StringLookup.btg(-1445411841) + files.TrimEnd(','));
                    }
                }
                // Each remaining flag adds a single line.
                if (propertyBag.vk(textTable[1280]).Equals(textTable[802]))
                    tw.WriteLine(StringLookup.btg(-1445412753));
                if (propertyBag.vk(textTable[1281]).Equals(textTable[802]))
                    tw.WriteLine(StringLookup.btg(-1445412682));
                if (propertyBag.vk(textTable[1282]).Equals(textTable[802]))
                    tw.WriteLine(StringLookup.btg(-1445412695));
                if (propertyBag.vk(textTable[1283]).Equals(textTable[802]))
                    tw.WriteLine(StringLookup.btg(-1445412620));

                // Item subsections are written only when bbk has items, numbered from 1.
                if (bbk.Items.Count > 0)
                {
                    tw.WriteLine();
                    tw.WriteLine(StringLookup.btg(-1445412651));
                    int l;
                    // WriteLine(format, arg) treats the lookup string as a composite format and
                    // fills it with l + 1, so 3 items give the numbers 1, 2 and 3.
                    for (l = 0; l < bbk.Items.Count; l++)
                        tw.WriteLine(StringLookup.btg(-1445412671), l + 1);
                    for (l = 0; l < bbk.Items.Count; l++)
                    {
                        // Each item's Tag must hold an ItemData, or the cast throws.
                        ItemData bun = (ItemData)bbk.Items[l].Tag;

                        tw.WriteLine();
                        tw.WriteLine(StringLookup.btg(-1445412564), l + 1);
                        // biz builds a whole line from bun, a prefix and a key, and that line is
                        // written as it is.
                        tw.WriteLine(biz(ref bun, StringLookup.btg(-1445412602), textTable[1284]));
                        // Values read through vk are cast to string and their Length is read, so
                        // each one must be a non-null string.
                        string o = (string)bun.vk(textTable[1302]);
                        if (o.Length > 0)
                            tw.WriteLine(StringLookup.btg(-1445412482) + o + StringLookup.btg(-1445330342));
                        o = null;

                        tw.WriteLine(StringLookup.btg(-1445412523), l + 1);
                        tw.WriteLine(StringLookup.btg(-1445412432), l + 1);
                        o = (string)bun.vk(textTable[1285]);
                        // A non-empty value writes two lines; an empty one writes a single
                        // fallback line.
                        if (o.Length > 0)
                        {
                            tw.WriteLine(StringLookup.btg(-1445412460) +
                                    o);
                            tw.WriteLine(StringLookup.btg(-1445412475));
                        }
                        else
                            tw.WriteLine(StringLookup.btg(-1445412363));

                        o = null;

                        tw.WriteLine(biz(ref bun, StringLookup.btg(-1445412378), textTable[1286]));
                        tw.WriteLine(biz(ref bun, StringLookup.btg(-1445412400), textTable[1287]));

                        string str = (string)bun.vk(textTable[1288]);
                        string d = (string)bun.vk(textTable[1371]);
                        // str and d are joined with comma. When only d is set, nothing is written.
                        if (str.Length > 0 && d.Length > 0)
                            tw.WriteLine(StringLookup.btg(-1445412402) + str + comma + d);
                        else if (str.Length > 0)
                            tw.WriteLine(StringLookup.btg(-1445412402) + str);

                        o = (string)bun.vk(textTable[1289]);
                        if (o.Length > 0)
                        {
                            tw.WriteLine(StringLookup.btg(-1445409246) + o);
                            tw.WriteLine(StringLookup.btg(-1445409256));
                        }

                        else
                            tw.WriteLine(StringLookup.btg(-1445409271));
                        o = (string)bun.vk(textTable[1290]);
                        // Only the three textTable values are recognised; any other value writes
                        // no line.
                        if (o.Equals(textTable[1291]))
                            tw.WriteLine(StringLookup.btg(-1445409159));
                        else if (o.Equals(textTable[1292]))
                            tw.WriteLine(StringLookup.btg(-1445409200));
                        else if (o.Equals(textTable[1293]))
                            tw.WriteLine(StringLookup.btg(-1445409201));

                        // When IsOptionSet is true, each item gets a second numbered subsection
                        // with a five-way choice on w. An unmatched w writes nothing.
                        if (IsOptionSet(ref textTable[429]))
                        {
                            tw.WriteLine(StringLookup.btg(-1445409114), l + 1);
                            tw.WriteLine(StringLookup.btg(-1445412432), l + 1);
                            tw.WriteLine(biz(ref bun, StringLookup.btg(-1445409151), textTable[1294]));
                            string w = (string)bun.vk(textTable[1295]);
                            if (w.Equals(textTable[1296]))
                                tw.WriteLine(StringLookup.btg(-1445409026));
                            else if (w.Equals(textTable[1297]))
                                tw.WriteLine(StringLookup.btg(-1445409047));
                            else if (w.Equals(textTable[1298]))
                                tw.WriteLine(StringLookup.btg(-1445409061));
                            else if (w.Equals(textTable[1299]))
                                tw.WriteLine(StringLookup.btg(-1445408971));
                            else if (w.Equals(textTable[1300]))
                                tw.WriteLine(StringLookup.btg(-1445408985));
                        }
                    }
                }
            }

            // awv must be both checked and enabled.
            if (awv.Checked && awv.Enabled)
            {
                tw.WriteLine();
                tw.WriteLine(StringLookup.btg(-1445409007));
                tw.WriteLine(StringLookup.btg(-1445409015));

                tw.WriteLine();
                tw.WriteLine(StringLookup.btg(-1445408936));
                tw.WriteLine(StringLookup.btg(-1445408864));
            }

            // The heading depends only on text, while the inner writes also need Enabled. If both
            // boxes are disabled, the heading can be written on its own.
            if (asv.Text.Length > 0 || axh.Text.Length > 0)
            {
                tw.WriteLine();
                tw.WriteLine(StringLookup.btg(-1445408875));

                if (asv.Enabled && asv.Text.Length > 0)
                {
                    // Spaces in asx become underscores, as in the misc options section.
                    if (asx.Text != string.Empty)
                        tw.WriteLine(StringLookup.btg(-1445408884) + asx.Text.Replace(' ', '_'));
                    if (asz.Text != string.Empty)
                        tw.WriteLine(StringLookup.btg(-1445408769) + asz.Text + StringLookup.btg(-1445330342));
                    tw.WriteLine(StringLookup.btg(-1445408813) + asv.Text + StringLookup.btg(-1445330342));
                }

                // axh is trimmed before it is written.
                if (axh.Enabled && axh.Text.Length > 0)
                    tw.WriteLine(StringLookup.btg(-1445408818) + axh.Text.Trim() + StringLookup.btg(-1445330342));
            }
            #endregion

            #region Device drivers and privileges

            // Profile files are written only when either of the first two compList items differs from
            // its default text.
            if (!compList.Items[1].Text.Equals(textTable[1433]) || !compList.Items[0].Text.Equals(textTable[50]))
                WriteProfileFiles(compList.Items[0].Text, compList.Items[1].Text);

            // biv removes at most the first ajq line that contains the lookup text, then appends a
            // new one. biu.Value is used when it is positive; otherwise a default lookup value is
            // used.
            if (biv.Checked)
            {
                for (int l = 0; l < ajq.Count; l++)
                    if (ajq[l].IndexOf(StringLookup.btg(-1445409756), ignoreCase) > -1)
                    {
                        ajq.RemoveAt(l);
                        l--;
                        break;
                    }
                string fixhwid = StringLookup.btg(-1445409789);
                if (biu.Value > 0)
                    fixhwid = biu.Value.ToString();

                AppendSetting(StringLookup.btg(-1445409756) + fixhwid, false);
            }

            // f2 wraps titles and keys, and g2 wraps paths and sources.
            string f2 = StringLookup.btg(-1445235417);
            string g2 = StringLookup.btg(-1445235446);

            foreach (EntryListViewItem bundle in compList.Items)
            {
                // isHal is true when Key() equals textTable[1444].
                bool isHal = bundle.Key().Equals(textTable[1444]);
                string args = string.Empty;

                // An unlocked bundle that is not isHal gets one fragment, and a locked isHal
                // bundle gets another. The other two combinations add nothing.
                if (!bundle.Locked() && !isHal)
                    args += StringLookup.btg(-1445409677);
                else
                  if (bundle.Locked())
                    if (isHal)
                        args += StringLookup.btg(-1445409683);

                // Path and source are each wrapped in g2 before being appended.
                if (bundle.Path().Length > 0)
                    args += StringLookup.btg(-1445409704) + g2 + bundle.Path() + g2;
                if (bundle.Source().Length > 0)
                    args += StringLookup.btg(-1445409718) + g2 + bundle.Source() + g2;

                // Same pattern as Locked, applied to Active.
                if (!bundle.Active() && !isHal)
                    args += StringLookup.btg(-1445409605);
                else
                    if (bundle.Active())
                    if (isHal)
                        args += StringLookup.btg(-1445409646);


                // Same pattern again, applied to Marked.
                if (!bundle.Marked() && !isHal)
                    args += StringLookup.btg(-1445409654);
                else
                    if (bundle.Marked())
                    if (isHal)
                        args += StringLookup.btg(-1445409567);

                // Older ajq lines for this bundle's title are removed first so AppendSetting does not leave
                // duplicate entries.
                for (int l = 0; l < ajq.Count; l++)
                    if (ajq[l].IndexOf(StringLookup.btg(-1445409575)) > -1 && ajq[l].IndexOf(f2 + bundle.Title() + f2) > -1)
                    {
                        // Stepping l back after RemoveAt keeps the next element from being
                        // skipped, so consecutive matches are all removed.
                        ajq.RemoveAt(l);
                        l--;
                    }

                // A pinned bundle is appended only when args is non-empty. An unpinned bundle is
                // always appended, with its target added when it has one.
                if (bundle.Pinned() && args.Length > 0)
                {
                    AppendSetting(StringLookup.btg(-1445409483) + f2 + bundle.Title() + f2 + args, false);
                }
                else if (!bundle.Pinned())
                {
                    string dir = string.Empty;
                    // dir begins with space, followed by the target wrapped in f2.
                    if (bundle.Target().Length > 0)
                        dir = space + f2 + bundle.Target() + f2;
                    AppendSetting(StringLookup.btg(-1445409483) + f2 + bundle.Title() + f2 + dir + StringLookup.btg(-1445409490) + args, false);
                    // A key matching textTable[1447] (case rule ignoreCase) gets no second entry.
                    if (!bundle.Key().Equals(textTable[1447], ignoreCase))
                        AppendSetting(StringLookup.btg(-1445409518) + f2 + bundle.Key() + f2 + space + f2 + bundle.Title() + f2 + StringLookup.btg(-1445409490), false);
                }

            }

            // bkf runs after every bundle line has been queued with AppendSetting.
            bkf();

            #region rights

            // The rights section needs agt, or a file matching the looked-up name.
            if (agt || HasMatchingFile(StringLookup.btg(-1445409423)))
            {
                tw.WriteLine();
                tw.WriteLine(StringLookup.btg(-1445433681));
                tw.WriteLine(StringLookup.btg(-1445409439));
            }

            #endregion

            #endregion

            // The file ends with a blank line.
            tw.WriteLine();
		}
		finally 
		{
			// Disposing the StreamWriter flushes buffered text and closes the FileStream under it.
			tw.Dispose();
		}
	}

    #endregion
}

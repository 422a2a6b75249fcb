/*
 * Runs one long finishing pass, RunUpdate, over state held in fields of the form. Flags computed
 * at the start decide which later steps run: aha, isNLiteDropAutoruns, nLiteDropDrivers, and ahk,
 * which is set before RunInstallation. Along the way the pass extracts and applies files, and
 * writes a Unicode file built from the aj lists. It also rebuilds the aie and aif lists line by
 * line and saves them, then saves aip and aik. Controls are changed through Invoke when
 * InvokeRequired is true. The pass ends by building a size summary for the status text, and it may
 * end the process when apn is set.
 */
using System;
using System.Collections.Specialized;
using System.Drawing;
using System.IO;
using System.Text;
using System.Windows.Forms;
using System.Threading;
using System.Collections.Generic;
using CabLib;
using System.Security.Principal;

public sealed partial class MainForm : Form
    {
      
        /// <summary>
        /// Runs every step in a fixed order and returns nothing. Only bjz and the ahz stage catch
        /// their own exceptions; any other exception goes to the caller. Two paths end the whole
        /// process through Environment.Exit.
        /// </summary>
        private void RunUpdate()
        {
            // bjb(false) runs before any flag below is computed, so those flags see the state it
            // leaves.
            if (ahz)
            {
                bjb(false);
            }

            // aha is true only when aja or ajn has at least one item and biz(ref auh) returns
            // true. Because && short-circuits, biz is not called when both lists are empty. aha
            // later decides whether bkg runs, and it feeds the ahk test.
            aha = (aja.Count > 0 || ajn.Count > 0) && biz(ref auh);

            // A WinForms control may only be changed on the thread that created it, so the font is
            // set through Invoke when this runs on another thread.
            if (asg.InvokeRequired)
            {
                asg.Invoke(new SetFontDelegate(biz), new object[] { asg, ams });
            }
            else
            {
                asg.Font = ams;
            }

            // The marker file is created with one line and closed at once. The same path is
            // deleted near the end of the method, so if an exception escapes in between, the file
            // stays on disk.
            using (TextWriter textWriter = File.CreateText(workingFolder + StringLookup.btg(-1445407719)))
            {
                textWriter.WriteLine(StringLookup.btg(-1445407733));
            }

            // isNLiteDropAutoruns needs biz(ref aui) to return true, plus either an enabled file
            // list with a count above zero or aqx.
            bool isNLiteDropAutoruns = biz(ref aui) && ( (fileListEnabled && fileListCount > 0) || aqx );
            // nLiteDropDrivers needs biz(ref chkIntegrate) to return true and afk to hold at least
            // one element.
            bool nLiteDropDrivers = biz(ref chkIntegrate) && afk.Length > 0;

            // Either flag switches aup to the amr font and calls avo.aej with afk.Length +
            // afm.Count. For example, 3 elements in afk and 2 in afm pass 5. Then aei(0) follows.
            if (nLiteDropDrivers || isNLiteDropAutoruns)
            {
                if (aup.InvokeRequired)
                {
                    aup.Invoke(new SetFontDelegate(biz), new object[] { aup, amr });
                }
                else
                {
                    // ForeColor is reset only on this direct path; the Invoke path changes only
                    // the font.
                    aup.Font = amr;
                    aup.ForeColor = SystemColors.WindowText;
                }

                avo.aej(afk.Length + afm.Count);
                avo.aei(0);
            }

            if (isNLiteDropAutoruns)
            {
                // bkc runs before the status text is cleared to an empty string.
                bkc();

                SetStatusText(string.Empty);
            }

            if (nLiteDropDrivers)
            {
                // The file is saved before ProcessUpdateQueue runs and read back after, so akz is rebuilt from
                // the three sections as ProcessUpdateQueue left them.
                if (ahg)
                {
                    SaveList(StringLookup.btg(-1445439643), ref aig);
                }
                // ProcessUpdateQueue runs whenever nLiteDropDrivers is true, whether or not ahg is
                // set. Only the save and the read-back around it depend on ahg.
                ProcessUpdateQueue();

                if (ahg)
                {
                    biz(StringLookup.btg(-1445439643), ref aig);
                    // akz is emptied first so no lines from before remain. The three AddRange
                    // calls then append the filtered sections in this order, each with
                    // string.Empty as the last argument.
                    akz.Clear();
                    akz.AddRange(GetFilteredSectionLines(ref aig, StringLookup.btg(-1445439518), string.Empty));
                    akz.AddRange(GetFilteredSectionLines(ref aig, StringLookup.btg(-1445418073), string.Empty));
                    akz.AddRange(GetFilteredSectionLines(ref aig, StringLookup.btg(-1445418084), string.Empty));
                }
            }

            // Both the ahe flag and the subfolder are required, because Directory.GetFiles throws
            // DirectoryNotFoundException for a missing folder.
            if (ahe && Directory.Exists(workingFolder + StringLookup.btg(-1445416396)))
            {
                // This overload of Directory.GetFiles searches only the top folder, so files
                // matching the pattern in deeper subfolders are not deleted.
                foreach (string infFile in Directory.GetFiles(workingFolder + StringLookup.btg(-1445416396), StringLookup.btg(-1445403697)))
                {
                    DeleteFileIfExists(infFile);
                }
                if (HasMatchingFile(StringLookup.btg(-1445416212)))
                {
                    // A fresh collection is read and passed to ConfigUtil.hp with a fixed
                    // argument. It is then saved under the name it was read from, so that file is
                    // rewritten in place.
                    StringCollection destination = new StringCollection();
                    biz(StringLookup.btg(-1445416212), ref destination);
                    ConfigUtil.hp(ref destination, StringLookup.btg(-1445400649));
                    SaveList(StringLookup.btg(-1445416212), ref destination);
                }
            }

            // This Invoke has no InvokeRequired check. On the owning thread, Control.Invoke runs
            // the delegate directly.
            avo.Invoke(new SetTextDelegate(biz), new object[] { avo, string.Empty });
            if (nLiteDropDrivers || isNLiteDropAutoruns)
            {
                // The font goes back to ams under the same condition that switched it to amr
                // above.
                if (aup.InvokeRequired)
                {
                    aup.Invoke(new SetFontDelegate(biz), new object[] { aup, ams });
                }
                else
                {
                    aup.Font = ams;
                }
            }

            // When ahg or aht is set, two files go through the same pattern. If a file is missing
            // from workingFolder, it is extracted, renamed, applied and registered. If it is
            // already there, it is replaced only when a check passes.
            if (ahg || aht)
            {
                // First file. If it is absent from workingFolder, it is copied with no version
                // check.
                if (File.Exists(workingFolder + StringLookup.btg(-1445407677)) == false)
                {
                    CopyFileWithFallback(StringLookup.btg(-1445293066));
                    // The copy is set to Normal attributes and renamed. ApplyPendingFile then runs
                    // on a third name, and the renamed file is deleted afterwards.
                    File.SetAttributes(sourcePath + StringLookup.btg(-1445407555), FileAttributes.Normal);
                    File.Move(sourcePath + StringLookup.btg(-1445407555), sourcePath + StringLookup.btg(-1445407575));
                    ApplyPendingFile(StringLookup.btg(-1445407612));
                    DeleteFileIfExists(sourcePath + StringLookup.btg(-1445407575));
                    // Each of the three biz calls passes a fixed string, a list and a third
                    // argument. These third arguments are the same constants used as section names
                    // with GetSectionLines and SaveList later. aie gets two of the three calls,
                    // with different section names.
                    biz(StringLookup.btg(-1445407498), ref aif, StringLookup.btg(-1445417558));
                    biz(StringLookup.btg(-1445407517), ref aie, StringLookup.btg(-1445417535));
                    biz(StringLookup.btg(-1445407538), ref aie, StringLookup.btg(-1445418384));
                }
                else
                {
                    // The existing name is extracted and its Version read before that copy is
                    // deleted. The new file is then extracted and read. System.Version compares
                    // part by part, so 5.2.3 beats 5.2.1. An equal or older version leaves the
                    // present file as it is.
                    CopyFileWithFallback(StringLookup.btg(-1445407612));
                    Version existingVersion = biz(sourcePath + StringLookup.btg(-1445407575));
                    DeleteFileIfExists(sourcePath + StringLookup.btg(-1445407575));
                    CopyFileWithFallback(StringLookup.btg(-1445293066));
                    Version newVersion = biz(sourcePath + StringLookup.btg(-1445407555));
                    if (newVersion > existingVersion)
                    {
                        // On the newer-version path, a file in workingFolder is deleted before the
                        // rename and apply.
                        DeleteFileIfExists(workingFolder + StringLookup.btg(-1445407451));
                        File.SetAttributes(sourcePath + StringLookup.btg(-1445407555), FileAttributes.Normal);
                        File.Move(sourcePath + StringLookup.btg(-1445407555), sourcePath + StringLookup.btg(-1445407575));
                        ApplyPendingFile(StringLookup.btg(-1445407612));
                        DeleteFileIfExists(sourcePath + StringLookup.btg(-1445407575));
                    }
                    // The new copy's path is cleared in both cases. After a move, no file remains
                    // at this path.
                    DeleteFileIfExists(sourcePath + StringLookup.btg(-1445407555));
                }
                // Second file. It is extracted when missing. When present, it is read with two
                // true flags, and it is replaced when the entries do not contain aou.
                if (File.Exists(workingFolder + StringLookup.btg(-1445407465)) == false)
                {
                    CopyFileWithFallback(StringLookup.btg(-1445443417));
                    // Unlike the first file, no attributes are changed before this move.
                    File.Move(sourcePath + StringLookup.btg(-1445407487), sourcePath + StringLookup.btg(-1445407363));
                    ApplyPendingFile(StringLookup.btg(-1445407384));
                    DeleteFileIfExists(sourcePath + StringLookup.btg(-1445407363));
                    biz(StringLookup.btg(-1445407398), ref aif, StringLookup.btg(-1445417558));
                    biz(StringLookup.btg(-1445407305), ref aie, StringLookup.btg(-1445417535));
                    biz(StringLookup.btg(-1445407342), ref aie, StringLookup.btg(-1445418384));
                }
                else
                {
                    StringCollection entries = new StringCollection();
                    biz(StringLookup.btg(-1445443417), ref entries, true, true);
                    // StringCollection.Contains uses ordinal, case-sensitive equality, so aou must
                    // match an entry exactly for the file to be left alone.
                    if (!entries.Contains(aou))
                    {
                        DeleteFileIfExists(workingFolder + StringLookup.btg(-1445407351));
                        CopyFileWithFallback(StringLookup.btg(-1445443417));
                        File.Move(sourcePath + StringLookup.btg(-1445407487), sourcePath + StringLookup.btg(-1445407363));
                        ApplyPendingFile(StringLookup.btg(-1445407384));
                        DeleteFileIfExists(sourcePath + StringLookup.btg(-1445407363));
                    }
                }
            }
            // bkg runs only when aha was computed true at the start.
            if (aha)
            {
                bkg();
            }
            // Both the optionsBag test and ayo.Checked must hold. An exception from bjz is shown
            // in a message box, and the method then carries on.
            if (biz(optionsBag, textTable[410]) && ayo.Checked)
            {
                try
                {
                    bjz();
                }
                catch (Exception ex)
                {
                    MessageBox.Show(Owner, ex.Message, textTable[624], MessageBoxButtons.OK, MessageBoxIcon.Hand);
                }
            }
            // Two file patterns under sourcePath are deleted when this option and ayo are both
            // set.
            if (biz(optionsBag, textTable[1487]) && ayo.Checked)
            {
                DeleteMatchingFiles(sourcePath + StringLookup.btg(-1445455724));
                DeleteMatchingFiles(sourcePath + StringLookup.btg(-1445315225));
            }
            // ahk is only set to true here within this method; if it was already true, it stays
            // true. The later SetEntryMode calls, bjt and the final apply step all test it.
            if (aht || aha || nLiteDropDrivers || ayo.Checked || ahg)
            {
                ahk = true;
                RunInstallation();
            }
            // In one branch the helper files are processed with PrepareFolderFiles, in the other with CompressFolderToCab. The
            // same fixed names and every name in aiy are included either way.
            if (biz(optionsBag, textTable[1486]) && ayo.Checked)
            {
                // In this branch the aiy names are prepared first and five fixed names after. The
                // other branch compresses two extra fixed names first and the aiy names last.
                foreach (string fileName in aiy)
                {
                    PrepareFolderFiles(fileName);
                }

                PrepareFolderFiles(StringLookup.btg(-1445413759));
                PrepareFolderFiles(StringLookup.btg(-1445413749));
                PrepareFolderFiles(StringLookup.btg(-1445413635));
                PrepareFolderFiles(StringLookup.btg(-1445413657));
                PrepareFolderFiles(StringLookup.btg(-1445257653));
            }
            else
            {
                CompressFolderToCab(StringLookup.btg(-1445401371));
                CompressFolderToCab(StringLookup.btg(-1445407237));
                CompressFolderToCab(StringLookup.btg(-1445413759));
                CompressFolderToCab(StringLookup.btg(-1445413749));
                CompressFolderToCab(StringLookup.btg(-1445413635));
                CompressFolderToCab(StringLookup.btg(-1445413657));
                CompressFolderToCab(StringLookup.btg(-1445257653));
                foreach (string fileName in aiy)
                {
                    CompressFolderToCab(fileName);
                }
            }
            // bkb runs only when atw has at least one item and auj is checked.
            if (atw.Items.Count > 0 && auj.Checked)
            {
                bkb();
            }
            // ahm adds a ConfigUtil.iq call, an AppendSetting with true, and one SetEntryMode
            // whose second argument is 1.
            if (ahm)
            {
                ConfigUtil.iq(StringLookup.btg(-1445407254));
                AppendSetting(StringLookup.btg(-1445408201), true);
                SetEntryMode(StringLookup.btg(-1445408241), 1);
            }
            // Entries built as aqu plus a fixed name are passed 5 as the second argument
            // throughout this method.
            if (ajo.Count > 0)
            {
                SetEntryMode(aqu + StringLookup.btg(-1445408161), 5);
            }
            // These three entries are added whenever ahk is true at this point.
            if (ahk)
            {
                SetEntryMode(aqu + StringLookup.btg(-1445408127), 5);
                SetEntryMode(aqu + StringLookup.btg(-1445408063), 5);
                SetEntryMode(aqu + StringLookup.btg(-1445407974), 5);
            }
            // Needs aue and auj checked and a subfolder of workingFolder to exist.
            if (aue.Checked && auj.Checked && Directory.Exists(workingFolder + StringLookup.btg(-1445407907)))
            {
                ConfigUtil.iq(StringLookup.btg(-1445407935));
                SetEntryMode(StringLookup.btg(-1445407814), 1);
            }
            // The tree is walked two levels below each root node. A node with children contributes
            // only its children in the Selected state. A leaf contributes itself when it is
            // Checked. foreach casts each node to CatalogNode and throws InvalidCastException for
            // any other node type.
            if (auk.Checked)
            {
                foreach (TreeNode treeNode in azd.Nodes)
                {
                    foreach (CatalogNode node in treeNode.Nodes)
                    {
                        if (node.Nodes.Count > 0)
                        {
                            foreach (CatalogNode childNode in node.Nodes)
                            {
                                if (azd.bzp(childNode) == NodeKind.NodeCheckState.Selected)
                                {
                                    SetEntryMode(childNode.brf(), childNode.bqy());
                                }
                            }
                        }
                        else if (azd.bzp(node) == NodeKind.NodeCheckState.Checked)
                        {
                            // When a leaf's bqz() equals textTable[1730], the entry name is built
                            // from two fixed strings around textTable[50] instead of brf(). The
                            // second argument still comes from bqy().
                            if (node.bqz().Equals(textTable[1730]))
                            {
                                SetEntryMode(StringLookup.btg(-1445407804) + textTable[50] + StringLookup.btg(-1445408646), node.bqy());
                            }
                            else
                            {
                                SetEntryMode(node.brf(), node.bqy());
                            }
                        }
                    }
                }
            }
            // Second auk pass. Each of three files that HasMatchingFile finds is read, extended
            // from ayv's items, and saved under the same name.
            if (auk.Checked)
            {
                string[] array = new string[] { StringLookup.btg(-1445320164), StringLookup.btg(-1445320178), StringLookup.btg(-1445320065) };
                foreach (string fileName in array)
                {
                    if (HasMatchingFile(fileName))
                    {
                        StringCollection destination3 = new StringCollection();
                        biz(fileName, ref destination3);
                        // Each item in ayv is cast to ListEntry2; an item of any other type throws
                        // InvalidCastException.
                        foreach (object obj in ayv.Items)
                        {
                            ListEntry2 value = (ListEntry2)obj;
                            // Entries whose zw() equals textTable[549] are skipped. All others get both
                            // an added entry and a line in the file.
                            if (value.zw().Equals(textTable[549]) == false)
                            {
                                SetEntryMode(StringLookup.btg(-1445408664) + value.zu() + StringLookup.btg(-1445408677) + StatusTextFor(value.zw()), 1);
                                // The line passed is zu(), then comma, then the status text for
                                // zw(), then a fixed suffix, together with a fixed section
                                // argument.
                                biz(value.zu() + comma + StatusTextFor(value.zw()) + StringLookup.btg(-1445281771), ref destination3, StringLookup.btg(-1445398060));
                            }
                        }
                        // Each file is saved once, after every ayv item has been processed for it.
                        SaveList(fileName, ref destination3);
                    }
                }
            }
            // Each of these two files in workingFolder, if present, adds one aqu-based entry with
            // 5.
            if (File.Exists(workingFolder + StringLookup.btg(-1445408577)))
            {
                SetEntryMode(aqu + StringLookup.btg(-1445408599), 5);
            }
            if (File.Exists(workingFolder + StringLookup.btg(-1445408549)))
            {
                SetEntryMode(aqu + StringLookup.btg(-1445408459), 5);
            }
            // ajp or ajs having items adds one fixed entry with 5.
            if (ajp.Count > 0 || ajs.Count > 0)
            {
                SetEntryMode(StringLookup.btg(-1445408409), 5);
            }
            // The file is written when any of the five aj lists has items, or when ahc and
            // nLiteDropDrivers are both set. In the second case, with all lists empty, it holds
            // only the fixed lines.
            if (ajo.Count > 0 || ajq.Count > 0 || ajp.Count > 0 || ajr.Count > 0 || ajs.Count > 0 || (ahc && nLiteDropDrivers))
            {
                // flag records whether any ajp or ajq line contains a fixed substring, compared
                // with ignoreCase. It controls one extra line in the file and the extra
                // registrations after it.
                bool flag = false;
                // FileMode.Create truncates an existing file. Encoding.Unicode writes UTF-16
                // little-endian and the StreamWriter emits a byte order mark first.
                using (StreamWriter streamWriter = new StreamWriter(new FileStream(sourcePath + StringLookup.btg(-1445408296), FileMode.Create), Encoding.Unicode))
                {
                    streamWriter.WriteLine(StringLookup.btg(-1445277592));
                    streamWriter.WriteLine(StringLookup.btg(-1445408311));
                    streamWriter.WriteLine(StringLookup.btg(-1445405163));
                    streamWriter.WriteLine(StringLookup.btg(-1445405175));
                    streamWriter.WriteLine(StringLookup.btg(-1445405059));
                    streamWriter.WriteLine(StringLookup.btg(-1445405085));
                    streamWriter.WriteLine(StringLookup.btg(-1445405120));
                    streamWriter.WriteLine(StringLookup.btg(-1445405047));
                    // After the eight fixed lines, optional lines follow in the order ajr, ajo,
                    // ajq, ajs, each written only when its list has items.
                    if (ajr.Count > 0)
                    {
                        streamWriter.WriteLine(StringLookup.btg(-1445404946));
                    }
                    if (ajo.Count > 0)
                    {
                        streamWriter.WriteLine(StringLookup.btg(-1445404987));
                    }
                    if (ajq.Count > 0)
                    {
                        streamWriter.WriteLine(StringLookup.btg(-1445404868));
                    }
                    if (ajs.Count > 0)
                    {
                        streamWriter.WriteLine(StringLookup.btg(-1445404908));
                    }
                    // These two lines are written in every case, and the ajr line after them
                    // depends only on ajr.
                    streamWriter.WriteLine(StringLookup.btg(-1445404925));
                    streamWriter.WriteLine(StringLookup.btg(-1445404987));
                    if (ajr.Count > 0)
                    {
                        streamWriter.WriteLine(StringLookup.btg(-1445404946));
                    }
                    streamWriter.WriteLine(StringLookup.btg(-1445404811));
                    // ajo lines are written as they are, directly after a fixed line, with no
                    // check on their content.
                    foreach (string line in ajo)
                    {
                        streamWriter.WriteLine(line);
                    }
                    if (ajr.Count > 0)
                    {
                        streamWriter.WriteLine(StringLookup.btg(-1445404801));
                        foreach (string line in ajr)
                        {
                            streamWriter.WriteLine(line);
                        }
                    }

                    // One shared line is written when ajp or ajs has items. ajs then adds its own
                    // line before the ajp and ajq blocks.
                    if (ajp.Count > 0 || ajs.Count > 0)
                    {
                        streamWriter.WriteLine(StringLookup.btg(-1445404831));
                    }

                    if (ajs.Count > 0)
                    {
                        streamWriter.WriteLine(StringLookup.btg(-1445404908));
                    }

                    // ajp lines follow two fixed lines, and any line containing the substring sets
                    // flag.
                    if (ajp.Count > 0)
                    {
                        streamWriter.WriteLine(StringLookup.btg(-1445404821));
                        streamWriter.WriteLine(StringLookup.btg(-1445404861));
                        foreach (string line in ajp)
                        {
                            if (line.IndexOf(StringLookup.btg(-1445404746), ignoreCase) > -1)
                            {
                                flag = true;
                            }
                            streamWriter.WriteLine(line);
                        }
                    }
                    // flag may already be true from an ajp line when ajq is scanned. The extra
                    // line is written only inside this block, so a match found in ajp alone adds
                    // it only when ajq also has items.
                    if (ajq.Count > 0)
                    {
                        streamWriter.WriteLine(StringLookup.btg(-1445404764));
                        foreach (string line in ajq)
                        {
                            if (line.IndexOf(StringLookup.btg(-1445404746), ignoreCase) > -1)
                            {
                                flag = true;
                            }
                            streamWriter.WriteLine(line);
                        }
                        if (flag)
                        {
                            // extraEntry is aqu plus a fixed name. It is skipped when ajq already
                            // holds exactly that string, compared case-sensitively by Contains.
                            string extraEntry = aqu + StringLookup.btg(-1445404753);
                            if (ajq.Contains(extraEntry) == false)
                            {
                                streamWriter.WriteLine(extraEntry);
                            }
                        }
                    }
                    if (ajs.Count > 0)
                    {
                        streamWriter.WriteLine(StringLookup.btg(-1445404701));
                        foreach (string line in ajs)
                        {
                            streamWriter.WriteLine(line);
                        }
                    }
                }
                // The using block has disposed the writer by now, so the file is flushed and
                // closed before ApplyPendingFile runs. It is then registered with three biz calls,
                // in the same way as the two files handled earlier.
                ApplyPendingFile(StringLookup.btg(-1445418945));
                biz(StringLookup.btg(-1445404715), ref aif, StringLookup.btg(-1445417558));
                biz(StringLookup.btg(-1445404736), ref aie, StringLookup.btg(-1445417535));
                biz(StringLookup.btg(-1445405663), ref aie, StringLookup.btg(-1445418384));
                // When flag is set, three more registrations are added, and a file from aop must
                // be copied into workingFolder.
                if (flag)
                {
                    biz(StringLookup.btg(-1445405666), ref aif, StringLookup.btg(-1445417558));
                    biz(StringLookup.btg(-1445405685), ref aie, StringLookup.btg(-1445417535));
                    biz(StringLookup.btg(-1445405611), ref aie, StringLookup.btg(-1445418384));
                    DeleteFileIfExists(workingFolder + StringLookup.btg(-1445405620));
                    // Retry loop: if the source exists, it is copied and result becomes Yes.
                    // Otherwise the user chooses Retry or Cancel. Cancel ends the whole process
                    // with exit code 1.
                    DialogResult result = DialogResult.Retry;
                    while (result == DialogResult.Retry)
                    {
                        if (File.Exists(aop + StringLookup.btg(-1445405506)))
                        {
                            // File.Copy without the overwrite flag throws IOException when the
                            // destination already exists.
                            File.Copy(aop + StringLookup.btg(-1445405506), workingFolder + StringLookup.btg(-1445405527));
                            result = DialogResult.Yes;
                        }
                        else
                        {
                            result = MessageBox.Show(Owner, StringLookup.btg(-1445405541), textTable[624], MessageBoxButtons.RetryCancel, MessageBoxIcon.Hand);
                        }
                    }
                    if (result == DialogResult.Cancel)
                    {
                        Environment.Exit(1);
                    }
                }
                // A list is read, passed to bja, given one more entry under a fixed section
                // argument, and saved under the name it was read from.
                StringCollection destination4 = new StringCollection();
                biz(StringLookup.btg(-1445416046), ref destination4);
                bja(ref destination4);
                biz(StringLookup.btg(-1445405394), ref destination4, StringLookup.btg(-1445434779));
                SaveList(StringLookup.btg(-1445416046), ref destination4);
            }
            // avf shows the amr font during the next stage and is set back to ams near the end.
            if (avf.InvokeRequired)
            {
                avf.Invoke(new SetFontDelegate(biz), new object[] { avf, amr });
            }
            else
            {
                avf.Font = amr;
                avf.ForeColor = SystemColors.WindowText;
            }
            // avo gets aej(13) and aei(0). The ahz stage below then calls aej with bvr() + 1, once
            // for itself and once for each of six folders under sourcePath that exist.
            avo.aej(13);
            avo.aei(0);

            // bhv is enabled for this stage and disabled at its end. If an exception is thrown,
            // the disable and the text reset are skipped.
            if (ahz)
            {
                try
                {
                    bhv.Invoke(new SetEnabledDelegate(biz), new object[] { bhv, true });

                    avo.Invoke(new SetTextDelegate(biz), new object[] { avo, textTable[1201] });
                    avo.aej(avo.bvr() + 1);

                    if (Directory.Exists(sourcePath + StringLookup.btg(-1445455204)))
                    {
                        avo.aej(avo.bvr() + 1);
                    }

                    if (Directory.Exists(sourcePath + StringLookup.btg(-1445455112)))
                    {
                        avo.aej(avo.bvr() + 1);
                    }

                    if (Directory.Exists(sourcePath + StringLookup.btg(-1445455122)))
                    {
                        avo.aej(avo.bvr() + 1);
                    }

                    if (Directory.Exists(sourcePath + StringLookup.btg(-1445455140)))
                    {
                        avo.aej(avo.bvr() + 1);
                    }

                    if (Directory.Exists(sourcePath + StringLookup.btg(-1445455166)))
                    {
                        avo.aej(avo.bvr() + 1);
                    }

                    if (Directory.Exists(sourcePath + StringLookup.btg(-1445455056)))
                    {
                        avo.aej(avo.bvr() + 1);
                    }

                    // Each name in aix is upper-cased with ToUpperInvariant before bjo, and aei is
                    // called with bvm() + 1 after each name.
                    foreach (string fileName in aix)
                    {
                        bjo(fileName.ToUpperInvariant());
                        avo.aei(avo.bvm() + 1);
                    }

                    bhv.Invoke(new SetEnabledDelegate(biz), new object[] { bhv, false });
                    avo.Invoke(new SetTextDelegate(biz), new object[] { avo, string.Empty });
                }
                catch (Exception ex3)
                {
                    // An exception is compared by the type name of its innermost cause, from
                    // GetBaseException. If that name equals a fixed string, nothing is shown; any
                    // other exception is shown with its own message.
                    if (!ex3.GetBaseException().GetType().Name.Equals(StringLookup.btg(-1445434156)))
                    {
                        MessageBox.Show(Owner, ex3.Message, textTable[624], MessageBoxButtons.OK, MessageBoxIcon.Hand);
                    }
                }
            }
            // bjt runs when ahk is true at this point.
            if (ahk)
            {
                bjt();
            }
            // The rewrite of aie and aif runs when any one of seven conditions holds.
            if (aui.Checked || nLiteDropDrivers || bcg.Checked || auj.Checked || auh.Checked || ayo.Checked || auk.Checked)
            {
                // akx is emptied before the loop; it is read back when missing keys are appended
                // to aie further down.
                akx.Clear();
                // aie is copied into amk and cleared, then rebuilt in the original order. Each
                // input line adds one to three entries, and no line is dropped.
                amk = new string[aie.Count];
                aie.CopyTo(amk, 0);
                aie.Clear();
                for (int index = 0; index < amk.Length; index++)
                {
                    // Matching runs on a lower-cased copy, but the kept text is amk[index] in its
                    // original casing.
                    string line = amk[index].ToLowerInvariant();
                    // && binds tighter than ||, so the targetBuild < apc test applies only to the last
                    // EndsWith check. The other matches are kept whatever targetBuild and apc are.
                    if (line.IndexOf(StringLookup.btg(-1445405315)) > -1 || line.IndexOf(StringLookup.btg(-1445405353)) > -1 || line.IndexOf(StringLookup.btg(-1445405366)) > -1 || line.EndsWith(StringLookup.btg(-1445405274)) || line.EndsWith(StringLookup.btg(-1445405294)) || line.EndsWith(StringLookup.btg(-1445405304)) && targetBuild < apc)
                    {
                        // For a line such as "name =value", IndexOf gives 5 and Substring(0, 4)
                        // gives "name". Trim then drops any spaces left around it.
                        aie.Add(amk[index]);
                        // The line must contain equalsSign at index 1 or later. If equalsSign is missing,
                        // IndexOf returns -1, the length becomes -2, and Substring throws
                        // ArgumentOutOfRangeException.
                        AddUniqueEntry(line.Substring(0, line.IndexOf(equalsSign) - 1).Trim().ToLowerInvariant());
                    }
                    else
                    {
                        // These rules apply only when ahg is set. The first rule that matches adds
                        // its replacement and continues to the next line, so later rules are not
                        // tried for that line.
                        if (ahg)
                        {
                            // This rule needs textTable[307] not set and the fixed prefix to be
                            // present in aid. The replacement is one fixed string, not the
                            // original line.
                            if (line.StartsWith(StringLookup.btg(-1445407050)) && !IsOptionSet(ref textTable[307]) && aid.Contains(StringLookup.btg(-1445407050)))
                            {
                                aie.Add(StringLookup.btg(-1445405212));
                                continue;
                            }
                            if (line.StartsWith(StringLookup.btg(-1445410613)) && IsOptionSet(ref textTable[307]) && !IsOptionSet(ref textTable[1437]))
                            {
                                aie.Add(StringLookup.btg(-1445405241));
                                continue;
                            }
                            if (line.StartsWith(StringLookup.btg(-1445265945)) && HasComponent(ref textTable[259]))
                            {
                                aie.Add(StringLookup.btg(-1445406163));
                                continue;
                            }
                            if (line.StartsWith(StringLookup.btg(-1445265967)) && HasComponent(ref textTable[259]))
                            {
                                aie.Add(StringLookup.btg(-1445406200));
                                continue;
                            }
                            if (line.StartsWith(StringLookup.btg(-1445406101)) && HasComponent(ref textTable[259]))
                            {
                                aie.Add(StringLookup.btg(-1445406138));
                                continue;
                            }
                            if (line.StartsWith(StringLookup.btg(-1445406057)) && HasComponent(ref textTable[259]))
                            {
                                aie.Add(StringLookup.btg(-1445406077));
                                continue;
                            }
                            if (line.StartsWith(StringLookup.btg(-1445287793)) && IsOptionSet(ref textTable[207]) && HasComponent(ref textTable[291]))
                            {
                                aie.Add(StringLookup.btg(-1445405987));
                                continue;
                            }
                            // This prefix keeps the original line and may add up to two more after
                            // it. The first extra needs targetBuild >= apc, the opposite of the
                            // build test on the last EndsWith check above.
                            if (line.StartsWith(StringLookup.btg(-1445405893)))
                            {
                                aie.Add(amk[index]);
                                if (IsOptionSet(ref textTable[307]) && !IsOptionSet(ref textTable[1437]) && targetBuild >= apc)
                                {
                                    aie.Add(StringLookup.btg(-1445405924));
                                }
                                if (HasComponent(ref textTable[291]) && IsOptionSet(ref textTable[207]))
                                {
                                    aie.Add(StringLookup.btg(-1445405829));
                                }
                                continue;
                            }
                            // Matches only when the line has this prefix and also contains a
                            // second fixed string anywhere.
                            if (line.StartsWith(StringLookup.btg(-1445443346)) && line.IndexOf(StringLookup.btg(-1445405858)) > -1)
                            {
                                aie.Add(StringLookup.btg(-1445405879));
                                continue;
                            }
                            // Unlike the other prefix tests in this chain, this one uses
                            // ignoreCase. It also records the prefix in aii, which later decides
                            // whether the final apply step runs.
                            if (line.StartsWith(StringLookup.btg(-1445445426), ignoreCase) && HasComponent(ref textTable[327]))
                            {
                                aii.Add(StringLookup.btg(-1445445426));
                                aie.Add(StringLookup.btg(-1445405804));
                                continue;
                            }
                            if (line.StartsWith(StringLookup.btg(-1445405705)) && HasComponent(ref textTable[327]))
                            {
                                aie.Add(StringLookup.btg(-1445405725));
                                continue;
                            }
                        }
                        // The ayo rules see every line that no ahg rule took, including all lines
                        // when ahg is false.
                        if (ayo.Checked)
                        {
                            if (line.StartsWith(StringLookup.btg(-1445406658)) && !biz(optionsBag, textTable[93]))
                            {
                                aie.Add(StringLookup.btg(-1445406677));
                                continue;
                            }
                            // When the textTable[408] option is off, lines starting with any of
                            // eight prefixes get a fixed value in place of their own.
                            if (!biz(optionsBag, textTable[408]))
                            {
                                if (line.StartsWith(StringLookup.btg(-1445406709)) || line.StartsWith(StringLookup.btg(-1445406617)) || line.StartsWith(StringLookup.btg(-1445406628)) || line.StartsWith(StringLookup.btg(-1445406648)) || line.StartsWith(StringLookup.btg(-1445406556)) || line.StartsWith(StringLookup.btg(-1445406569)) || line.StartsWith(StringLookup.btg(-1445406591)) || line.StartsWith(StringLookup.btg(-1445406493)))
                                {
                                    // The original key is kept up to and including equalsSign, and only
                                    // the value is replaced. If equalsSign is absent, IndexOf+1 is 0 and
                                    // just the constant is added.
                                    aie.Add(amk[index].Substring(0, amk[index].IndexOf(equalsSign) + 1) + StringLookup.btg(-1445406522));
                                    continue;
                                }
                            }
                            // The text is read from optionsBag, trimmed, and its spaces turned
                            // into underscores, so " 1.0 beta " becomes "1.0_beta". An empty
                            // result lets the line fall through unchanged. A null value throws at
                            // Trim.
                            if (line.StartsWith(StringLookup.btg(-1445434063)))
                            {
                                string displayVersion = ((string)optionsBag.vk(textTable[56])).Trim().Replace(' ', '_');
                                if (displayVersion.Length > 0)
                                {
                                    aie.Add(StringLookup.btg(-1445406513) + displayVersion);
                                    continue;
                                }
                            }
                        }
                        // Any line not taken by a rule is kept exactly as it was read.
                        aie.Add(amk[index]);
                    }
                }
                // bkh runs after aie is rebuilt and before the keys are collected.
                if (biz(optionsBag, textTable[957]) && ayo.Checked)
                {
                    bkh();
                }
                // An aig entry contributes only when it has both the fixed prefix and the fixed
                // suffix, compared with ignoreCase.
                for (int fileIndex = 0; fileIndex < aig.Count; fileIndex++)
                {
                    if (aig[fileIndex].StartsWith(StringLookup.btg(-1445287734), ignoreCase) && aig[fileIndex].EndsWith(StringLookup.btg(-1445284423), ignoreCase))
                    {
                        // Only the text after the first comma separator is kept. Names without a
                        // separator are used whole.
                        if (aig[fileIndex].IndexOf(comma) > -1)
                        {
                            // For "a,b.ext", IndexOf(comma) is 1, so "b.ext" is kept.
                            AddUniqueEntry(aig[fileIndex].Substring(aig[fileIndex].IndexOf(comma) + 1));
                        }
                        else
                        {
                            AddUniqueEntry(aig[fileIndex]);
                        }
                    }
                }
                // One collection is passed to each of the following reads in turn.
                StringCollection destination5 = new StringCollection();
                if (HasMatchingFile(StringLookup.btg(-1445406405)))
                {
                    biz(StringLookup.btg(-1445406421), ref destination5);
                    foreach (string entry in GetSectionLines(ref destination5, StringLookup.btg(-1445406437)))
                    {
                        AddUniqueEntry(entry);
                    }
                }
                // Each optional file that is found adds its section entries as keys. For "item ,
                // extra", the part before comma is trimmed to "item".
                if (IsOptionSet(ref textTable[267]) && HasMatchingFile(StringLookup.btg(-1445406341)))
                {
                    biz(StringLookup.btg(-1445406378), ref destination5);
                    foreach (string entry in GetSectionLines(ref destination5, StringLookup.btg(-1445406399)))
                    {
                        // Only the part before comma is kept, trimmed. Entries without comma are used
                        // whole.
                        if (entry.IndexOf(comma) > -1)
                        {
                            AddUniqueEntry(entry.Substring(0, entry.IndexOf(comma)).Trim());
                        }
                        else
                        {
                            AddUniqueEntry(entry);
                        }
                    }
                }
                // This section's entries are added whole, with no comma split.
                if (IsOptionSet(ref textTable[299]) && HasMatchingFile(StringLookup.btg(-1445277681)))
                {
                    biz(StringLookup.btg(-1445406276), ref destination5);
                    foreach (string entry in GetSectionLines(ref destination5, StringLookup.btg(-1445406292)))
                    {
                        AddUniqueEntry(entry);
                    }
                }
                // With textTable[1437] set, up to three files are read. All three use the same
                // section name and the same comma handling.
                if (IsOptionSet(ref textTable[1437]))
                {
                    if (HasMatchingFile(StringLookup.btg(-1445406317)))
                    {
                        biz(StringLookup.btg(-1445406324), ref destination5);
                        foreach (string entry in GetSectionLines(ref destination5, StringLookup.btg(-1445406211)))
                        {
                            if (entry.IndexOf(comma) > -1)
                            {
                                AddUniqueEntry(entry.Substring(0, entry.IndexOf(comma)).Trim());
                            }
                            else
                            {
                                AddUniqueEntry(entry);
                            }
                        }
                    }
                    if (HasMatchingFile(StringLookup.btg(-1445406230)))
                    {
                        biz(StringLookup.btg(-1445406267), ref destination5);
                        foreach (string entry in GetSectionLines(ref destination5, StringLookup.btg(-1445406211)))
                        {
                            if (entry.IndexOf(comma) > -1)
                            {
                                AddUniqueEntry(entry.Substring(0, entry.IndexOf(comma)).Trim());
                            }
                            else
                            {
                                AddUniqueEntry(entry);
                            }
                        }
                    }
                    if (HasMatchingFile(StringLookup.btg(-1445386704)))
                    {
                        biz(StringLookup.btg(-1445386717), ref destination5);
                        foreach (string entry in GetSectionLines(ref destination5, StringLookup.btg(-1445406211)))
                        {
                            if (entry.IndexOf(comma) > -1)
                            {
                                AddUniqueEntry(entry.Substring(0, entry.IndexOf(comma)).Trim());
                            }
                            else
                            {
                                AddUniqueEntry(entry);
                            }
                        }
                    }
                }
                // Snapshot of the section after the rewrite. Every key collected in akx that no
                // existing entry starts with (compared with ignoreCase) is appended once.
                string[] existingEntries = GetSectionLines(ref aie, StringLookup.btg(-1445418384));
                // The test is a prefix match, so a key "ab" counts as present in an entry "abc=1".
                // The inner loop scans the whole snapshot even after a match.
                foreach (string requiredEntry in akx)
                {
                    bool found = false;
                    foreach (string existingEntry in existingEntries)
                    {
                        if (existingEntry.StartsWith(requiredEntry, ignoreCase))
                        {
                            found = true;
                        }
                    }
                    if (!found)
                    {
                        // A missing key is lower-cased and given a fixed suffix before bjb adds it
                        // to the section.
                        bjb(requiredEntry.ToLowerInvariant() + StringLookup.btg(-1445417020), ref aie, StringLookup.btg(-1445418384));
                    }
                }
                // Four biz calls with true run on aie sections before aie is saved, and avo then
                // moves on by one step.
                biz(ref aie, StringLookup.btg(-1445417535), true);
                biz(ref aie, StringLookup.btg(-1445418477), true);
                biz(ref aie, StringLookup.btg(-1445418440), true);
                biz(ref aie, StringLookup.btg(-1445418384), true);
                SaveList(StringLookup.btg(-1445417570), ref aie);
                avo.aei(avo.bvm() + 1);

                // aif is rebuilt the same way through amk, with only one replacement rule.
                amk = new string[aif.Count];
                aif.CopyTo(amk, 0);
                aif.Clear();
                foreach (string entry in amk)
                {
                    // Only the matching entry is replaced, and only when the optionsBag check fails and
                    // ayo is checked. All other entries keep their order.
                    if (entry.StartsWith(StringLookup.btg(-1445386722), ignoreCase) && !biz(optionsBag, textTable[93]) && ayo.Checked)
                    {
                        aif.Add(StringLookup.btg(-1445386742));
                    }
                    else
                    {
                        aif.Add(entry);
                    }
                }
                // aif gets one biz call on its section, is saved, and avo moves on by one step.
                biz(ref aif, StringLookup.btg(-1445417558), true);
                SaveList(StringLookup.btg(-1445417543), ref aif);
                avo.aei(avo.bvm() + 1);
            }

            // The check aip.Contains(apa) guards all four additions, so when apa is already in
            // aip, neither aik nor aip is given anything.
            if (ahg || aht)
            {
                if (!aip.Contains(apa))
                {
                    biz(StringLookup.btg(-1445386647), ref aik, StringLookup.btg(-1445238585));
                    biz(StringLookup.btg(-1445421025), ref aik, StringLookup.btg(-1445238585));
                    biz(StringLookup.btg(-1445386603), ref aip, StringLookup.btg(-1445238585));
                    biz(apa, ref aip, StringLookup.btg(-1445238585));
                }
            }
            // secondaryEntries is saved only when its file is found, while aip and aik are saved
            // in every case.
            if (HasMatchingFile(StringLookup.btg(-1445420710)))
            {
                SaveList(StringLookup.btg(-1445420710), ref secondaryEntries);
            }
            SaveList(StringLookup.btg(-1445418400), ref aip);
            SaveList(StringLookup.btg(-1445418588), ref aik);
            // Runs only when agz is false, ahk is true, and aii or aiu has items.
            if (agz == false && ahk)
            {
                if (aii.Count > 0 || aiu.Count > 0)
                {
                    // FileList.va runs before the file named aos is touched, and FileList.uy runs
                    // after the last byd call on it.
                    FileList.va(aos);
                    // The full path is built from sourcePath, the separator and aos. It is also the path
                    // the file is extracted to when missing.
                    string targetPath = string.Concat(sourcePath, System.IO.Path.DirectorySeparatorChar, aos);
                    if (!File.Exists(targetPath))
                    {
                        CopyFileWithFallback(aos);
                    }
                    FileInfo fileInfo = new FileInfo(targetPath);
                    // The file's attributes are set to Normal before byd is called with its path.
                    File.SetAttributes(fileInfo.FullName, FileAttributes.Normal);
                    if (aii.Count > 0)
                    {
                        byd(ref aii, targetPath);
                    }
                    if (aiu.Count > 0)
                    {
                        byd(ref aiu, targetPath);
                    }
                    // The list is updated before ApplyPendingFile processes the file, and both run after every
                    // write to it.
                    FileList.uy(aos);
                    ApplyPendingFile(aos);
                }
            }
            avo.aei(avo.bvm() + 1);
            // Runs only when ahf is set, the folder exists and targetBuild is at least apd.
            if (ahf && Directory.Exists(workingFolder + StringLookup.btg(-1445424115)) && targetBuild >= apd)
            {
                byk(workingFolder + StringLookup.btg(-1445424115));
            }
            // avo moves on once more whether or not byk ran.
            avo.aei(avo.bvm() + 1);

            // The marker file created at the start is deleted only after ProcessConfigFiles
            // returns.
            ProcessConfigFiles();
            avo.aei(avo.bvm() + 1);

            DeleteFileIfExists(workingFolder + StringLookup.btg(-1445407719));

            biz(false);
            avo.aei(avo.bvm() + 1);

            // The summary starts with textTable[113], a space and the Value of bfq's seventh node,
            // at index 6. The cast throws InvalidCastException if that node is not a
            // LabelProvider.
            string summary = textTable[113] + space + ((LabelProvider)bfq.Nodes[6]).Value;
            // Each size stays 0.0 when its folder is missing. A zero size here means either a
            // missing folder or one that biz measured as 0.
            double firstFolderSize = 0.0; double secondFolderSize = 0.0;
            if (Directory.Exists(workingFolder + StringLookup.btg(-1445455277)))
            {
                firstFolderSize = biz(new DirectoryInfo(workingFolder + StringLookup.btg(-1445455277)));
                summary = string.Concat(summary, StringLookup.btg(-1445233652), textTable[1582], space, firstFolderSize.ToString(StringLookup.btg(-1445455066)), textTable[473]);
            }
            if (Directory.Exists(workingFolder + StringLookup.btg(-1445455058)))
            {
                secondFolderSize = biz(new DirectoryInfo(workingFolder + StringLookup.btg(-1445455058)));
                // When firstFolderSize is 0.0, the same constant is appended once before the
                // second part as well.
                if (firstFolderSize == 0.0)
                {
                    summary += StringLookup.btg(-1445439494);
                }
                summary = string.Concat(summary, StringLookup.btg(-1445439494), textTable[1581], space, secondFolderSize.ToString(StringLookup.btg(-1445455066)), textTable[473]);
            }
            // With agb 700, aga 600, the first folder at 80 with apv 50, and the second at 20 with
            // apw 10, the result is 700 − (600 + 30 + 10) = 60. That is shown after
            // textTable[114]. A result of −15 is shown as 15 after textTable[1580].
            double sizeDifference = agb - (aga + (firstFolderSize - apv) + (secondFolderSize - apw));
            // Any difference within ±0.001 counts as none and adds no text.
            if (sizeDifference > 0.001 || sizeDifference < -0.001)
            {
                if (sizeDifference > 0.0)
                {
                    summary = string.Concat(summary, StringLookup.btg(-1445233652), textTable[114], space, sizeDifference.ToString(StringLookup.btg(-1445455066)));
                }
                else
                {
                    summary = string.Concat(summary, StringLookup.btg(-1445233652), textTable[1580], space, (sizeDifference * -1.0).ToString(StringLookup.btg(-1445455066)));
                }
                summary += textTable[473];
            }
            // dot ends the summary in every case, before it becomes the status text.
            summary += dot;
            SetStatusText(summary);


            // avo is disabled, two fields of aur are set, and RefreshWizardBar runs through aur's
            // Invoke.
            avo.Invoke(new SetEnabledDelegate(biz), new object[] { avo, false });
            aur.z = true;
            aur.y = false;
            aur.Invoke(new RefreshDelegate(RefreshWizardBar));
            if (avf.InvokeRequired)
            {
                avf.Invoke(new SetFontDelegate(biz), new object[] { avf, ams });
            }
            else
            {
                avf.Font = ams;
            }
            ActivateWindow();

            // When apn is set, the thread sleeps 2 seconds, and aur.q() + 2 is then passed to bja
            // through Invoke or to aur.c directly. After 3 more seconds the process exits with
            // code 0, so nothing after this method runs.
            if (apn)
            {
                Thread.Sleep(2000);
                if (aur.InvokeRequired)
                {
                    aur.Invoke(new SetValueDelegate(bja), new object[] { aur.q() + 2 });
                }
                else
                {
                    aur.c(aur.q() + 2);
                }
                Thread.Sleep(3000);
                Environment.Exit(0);
            }
        }


    }

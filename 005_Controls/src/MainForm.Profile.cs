/*
 * Loads a saved preset into the main form by reading up to two text files line by line and pushing
 * their values into many controls, flags, lists and settings objects. The loadObject argument
 * picks which groups are refreshed: 0 loads everything, while 1, 2, 3, 4, 5 and 7 each pick a
 * smaller group. Both files go through ReadLines into a StringCollection, then
 * GetFilteredSectionLines pulls out the lines of one named section at a time. Most groups first
 * reset their controls to fixed defaults and then apply only the lines whose prefix matches a
 * looked-up key. The applyingPreset field is true while this runs, and the preset label is updated
 * once the second file has been read.
 */
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.IO;
using System.Text;
using System.Windows.Forms;
using Microsoft.Win32;

public sealed partial class MainForm : Form
{
    /// <summary>
    /// Loads preset.
    /// </summary>
    /// <param name="filename">Name of preset.</param>
    /// <param name="loadObject">Part of the preset to load.</param>
    public void ApplyProfile(string filename, int loadObject, bool builtin)
    {
        // Set for the whole load and cleared only at the end of the method, so other code in the
        // form can tell that control changes come from a preset rather than from the user.
        applyingPreset = true;
        // The first file is only read for a full load (0) or for the group loaded by 2, which also
        // covers the unattend settings read from the second file further down.
        if (loadObject == 0 || loadObject == 2)
        {
            // For a built-in preset the given path's extension is replaced by a looked-up suffix.
            // For example, a built-in "dir/a.x" becomes "dir" + separator + "a" + suffix. A user
            // preset is the bare name joined to presetDirectory with the same suffix.
            string presetPath;
            // The two branches need different inputs: built-in names arrive as full file paths,
            // and user names arrive as bare preset names.
            if (builtin)
                presetPath = Path.GetDirectoryName(filename) + Path.DirectorySeparatorChar +
                    Path.GetFileNameWithoutExtension(filename) + StringLookup.GetString(-1445433574);
            else
                presetPath = presetDirectory + filename + StringLookup.GetString(-1445433574);

            // When this file is missing, nothing in this group is reset, so the controls keep
            // whatever the previous preset or the user left in them.
            if (File.Exists(presetPath))
            {
                // Reset controls
                optionTextBox1.Text = optionTextBox2.Text = optionTextBox3.Text = optionTextBox4.Text = optionTextBox5.Text = optionTextBox6.Text = optionTextBox7.Text =
                optionTextBox8.Text = optionTextBox9.Text = optionTextBox10.Text = customLabelTextBox.Text = string.Empty; // Edit boxes.
                // Chained assignment, so both combo boxes end up holding the same default item.
                optionComboBox1.SelectedItem = optionComboBox2.SelectedItem = defaultComboValue; // Comboboxes
                // Starts from zero so that an option missing from the file does not carry over the
                // previous preset's number.
                optionNumeric.Value = 0; // Numeric updown
                // An empty preferredComboValue makes the fallback value the starting selection
                // instead.
                if (preferredComboValue.Length > 0)
                    optionComboBox3.SelectedItem = preferredComboValue;
                else
                    optionComboBox3.SelectedItem = fallbackComboValue;
                // Clearing first means the codec lines below only add to an empty selection.
                codecListBox.SelectedItems.Clear();

                // The list and the combo box are rebuilt together, because the combo mirrors the
                // list items added further down.
                sourceListView.Items.Clear();
                // The combo box is refilled from scratch, which keeps the fixed first entry at
                // index 0; later code picks that entry with SelectedIndex = 0.
                sourceComboBox.Items.Clear();
                // This fixed text entry always sits at index 0, ahead of any source titles added
                // from the file.
                sourceComboBox.Items.Add(textTable[594]);
                // The mode resets to its first entry and only changes if the file holds a mode
                // line.
                sourceModeComboBox.SelectedIndex = 0;


                // Holds every line of the file. Later section reads filter this same collection
                // instead of reading the file again.
                StringCollection indata = new StringCollection();
                // Fills indata in place through the ref argument, so indata must exist before the
                // call.
                ReadLines(presetPath, ref indata, false, false);


                // Read options.
                string[] options = GetFilteredSectionLines(ref indata, StringLookup.GetString(-1445433995), string.Empty);
                // Each line is tested against the keys in order and the first prefix match wins. A
                // key that is a prefix of a later key would therefore take that later key's lines
                // too.
                for (int i = 0; i < options.Length; i++)
                {
                    // Only the lines of the options section reach this loop.
                    string line = options[i];
                    // Takes the text after the first valueSeparator, trims it, strips surrounding
                    // double quotes and trims again. If the separator is missing, IndexOf gives
                    // -1, so Substring(0) keeps the whole line.
                    string value = line.Substring(line.IndexOf(valueSeparator) + 1).Trim().Trim('\"').Trim();

                    // Keys are compared as prefixes using the form's ignoreCase setting. The combo
                    // boxes below that check Items.Contains keep their reset value when the file
                    // names an item they do not hold.
                    if (line.StartsWith(StringLookup.GetString(-1445434012), ignoreCase))
                        optionTextBox1.Text = value;
                    else if (line.StartsWith(StringLookup.GetString(-1445434008), ignoreCase))
                        optionComboBox4.SelectedItem = value;
                    else if (line.StartsWith(StringLookup.GetString(-1445434017), ignoreCase))
                        optionTextBox6.Text = value;
                    else if (line.StartsWith(StringLookup.GetString(-1445246244), ignoreCase) && optionComboBox2.Items.Contains(value))
                        optionComboBox2.SelectedItem = value;
                    else if (line.StartsWith(StringLookup.GetString(-1445434038), ignoreCase) && optionComboBox1.Items.Contains(value))
                        optionComboBox1.SelectedItem = value;
                    else if (line.StartsWith(StringLookup.GetString(-1445433921), ignoreCase))
                        sourceModeComboBox.SelectedIndex = Convert.ToInt32(value);
                    else if (line.StartsWith(StringLookup.GetString(-1445433938), ignoreCase) && optionComboBox3.Items.Contains(value))
                        optionComboBox3.SelectedItem = value;
                    else if (line.StartsWith(StringLookup.GetString(-1445433955), ignoreCase))
                        optionTextBox7.Text = value;
                    else if (line.StartsWith(StringLookup.GetString(-1445433975), ignoreCase))
                        optionTextBox11.Text = value;
                    else if (line.StartsWith(StringLookup.GetString(-1445433859), ignoreCase))
                        optionTextBox8.Text = value;
                    else if (line.StartsWith(StringLookup.GetString(-1445433874), ignoreCase))
                        optionTextBox9.Text = value;
                    else if (line.StartsWith(StringLookup.GetString(-1445433896), ignoreCase))
                        optionTextBox10.Text = value;
                    else if (line.StartsWith(StringLookup.GetString(-1445433911), ignoreCase))
                        optionNumeric.Value = Convert.ToDecimal(value);

                    else if (line.StartsWith(StringLookup.GetString(-1445434842), ignoreCase))
                    {
                        // The value is a comma-separated list of codec ids. Each id is looked up
                        // in codecEntries, whose entries are "id,label" pairs, and the matching
                        // label is selected in the list box.
                        string[] codecdata = value.Split(',');
                        // Each id is checked against every codec entry, so the cost is the number
                        // of ids times the number of entries.
                        for (int j = 0; j < codecdata.Length; j++)
                        {
                            // An id with no matching entry selects nothing and raises no error.
                            for (int k = 0; k < codecEntries.Count; k++)
                            {
                                // Field 0 is the id compared against the file, and field 1 is the
                                // text shown in codecListBox.
                                string[] codecs = codecEntries[k].Split(',');
                                // The comparison here is plain Equals and ignores the form's
                                // ignoreCase setting.
                                if (codecdata[j].Equals(codecs[0]))
                                    codecListBox.SelectedItem = codecs[1];
                            }
                        }
                    }

                    else if (line.StartsWith(StringLookup.GetString(-1445434862), ignoreCase))
                        customLabelTextBox.Text = value;
                }


                // Reads the sources section from the same collected lines.
                options = GetFilteredSectionLines(ref indata, StringLookup.GetString(-1445434867), string.Empty);
                // The list is cleared again only when the section has lines. It was already
                // emptied during the reset above.
                if (options.Length > 0)
                    sourceListView.Items.Clear();

                // Set again on each pass, so only the first two section lines are marked with this
                // flag.
                bool isisofolder = true;
                // Each line is one source, given as nine '|'-separated fields.
                for (int i = 0; i < options.Length; i++)
                {
                    // Uses the line index, not the number of items added. A skipped malformed line
                    // still uses up one of the two flagged slots.
                    isisofolder = i < 2;

                    // Lines that do not split into exactly nine fields are skipped silently.
                    string[] data = options[i].Split('|');
                    // A line with eight or ten fields is ignored rather than half-applied.
                    if (data.Length == 9)
                    {
                        // The constructor takes fields 4, 0, 1, 2 and 5 as text, then fields 8, 7,
                        // 6 and 3 as booleans. Convert.ToBoolean accepts "True" or "False" in any
                        // letter case and throws on anything else.
                        EntryListViewItem isofile = new EntryListViewItem(data[4], data[0], data[1], data[2], data[5],
                            Convert.ToBoolean(data[8]),
                            Convert.ToBoolean(data[7]),
                            Convert.ToBoolean(data[6]),
                            Convert.ToBoolean(data[3]), isisofolder);

                        // The item is added before the count check below, so that check already
                        // includes this item.
                        sourceListView.Items.Add(isofile);
                        // The second source never goes into the combo box, and when
                        // hideFirstSource is set the first one is left out too. With
                        // hideFirstSource false, sources 1, 3, 4 and so on are listed; with it
                        // true, sources 3, 4 and so on.
                        if (sourceListView.Items.Count != 2 && (!hideFirstSource || sourceListView.Items.Count != 1))
                            sourceComboBox.Items.Add(isofile.Title());
                    }
                }
                // Button state is refreshed only when fewer than two sources were loaded.
                if (sourceListView.Items.Count < 2)
                    UpdateSourceButtons();

                // The first source is selected when the list holds at least one.
                if (sourceListView.Items.Count > 0)
                    sourceListView.Items[0].Selected = true;
            }
        }



        // Built-in presets use the given path unchanged. User presets join presetDirectory, the
        // name and a second looked-up suffix. This file is read for every loadObject value, even
        // when the first file is missing.
        string controllerPath = builtin ? filename : presetDirectory + filename + StringLookup.GetString(-1445447072);
        // Everything from here to the label update needs this file. If it is missing, only the
        // applyingPreset flag is reset.
        if (File.Exists(controllerPath))
        {
            // A new collection, separate from the one used for the first file.
            StringCollection indata = new StringCollection();
            // Every section below filters this one collection, so the file is read only once.
            ReadLines(controllerPath, ref indata, false, false);

            // The checkbox group below is loaded only on a full load.
            if (loadObject == 0)
            {
                #region native/custom
                // Skipped while workerThread is alive, so a running job never has these boxes
                // changed under it.
                if (workerThread == null || !workerThread.IsAlive)
                {
                    // Every box in this group starts unchecked, and only the lines found below
                    // turn boxes back on.
                    SetChecked(ref nativeCheckBox1, false);
                    SetChecked(ref nativeCheckBox2, false);
                    SetChecked(ref nativeCheckBox3, false);
                    SetChecked(ref nativeCheckBox4, false);
                    SetChecked(ref nativeCheckBox5, false);
                    SetChecked(ref nativeCheckBox6, false);
                    SetChecked(ref nativeCheckBox7, false);
                    SetChecked(ref nativeCheckBox8, false);
                    SetChecked(ref nativeCheckBox9, false);

                    // The lines are matched with case-sensitive StartsWith, unlike most other
                    // sections here, which pass ignoreCase.
                    string[] nativeans = GetFilteredSectionLines(ref indata, StringLookup.GetString(-1445434767), string.Empty);
                    // A box is only ever set to true here, so the file can turn boxes on but not
                    // off.
                    for (int i = 0; i < nativeans.Length; i++)
                    {
                        if (nativeans[i].StartsWith(StringLookup.GetString(-1445455524)))
                            SetChecked(ref nativeCheckBox1, true);
                        else if (nativeans[i].StartsWith(StringLookup.GetString(-1445455437)))
                            SetChecked(ref nativeCheckBox2, true);
                        else if (nativeans[i].StartsWith(StringLookup.GetString(-1445455445)))
                            SetChecked(ref nativeCheckBox3, true);
                        else if (nativeans[i].StartsWith(StringLookup.GetString(-1445455486)))
                            SetChecked(ref nativeCheckBox4, true);
                        else if (nativeans[i].StartsWith(StringLookup.GetString(-1445455393)))
                            SetChecked(ref nativeCheckBox6, true);
                        else if (nativeans[i].StartsWith(StringLookup.GetString(-1445435841)))
                            SetChecked(ref nativeCheckBox7, true);
                        else if (nativeans[i].StartsWith(StringLookup.GetString(-1445435860)))
                            SetChecked(ref nativeCheckBox8, true);
                        else if (nativeans[i].StartsWith(StringLookup.GetString(-1445435904)))
                            SetChecked(ref nativeCheckBox9, true);
                    }
                }
                #endregion
            }


            // Components and drivers load on a full load or when 1 is asked for.
            if (loadObject == 0 || loadObject == 1)
            {
                #region Components
                // All component flags start false except flag 11, which returns to its default, and
                // the driver option starts on. Only the matching lines below change them.
                bool processall = false;
                // Resetting every flag first means a flag that is missing from the file ends up
                // false rather than keeping its old value.
                componentFlag14 = processall; componentFlag13 = processall; componentFlag12 = processall; componentFlag10 = processall;
                componentFlag9 = processall; componentFlag8 = processall; componentFlag7 = processall; componentFlag6 = processall;
                componentFlag5 = processall; componentFlag4 = processall; componentFlag3 = processall; componentFlag2 = processall; componentFlag1 = processall;
                // Flag 11 goes back to its default instead of false, and the driver option starts
                // on. A matching line later can turn the driver option off.
                componentFlag11 = componentFlag11Default; driverOption = true;
                // Uncheck everything.
                foreach (TreeNode root in componentTree.Nodes)
                    componentTree.SetCheckState(root, NodeKind.NodeCheckState.Unchecked);

                // Get new state.
                string[] options = GetFilteredSectionLines(ref indata, StringLookup.GetString(-1445434779), string.Empty);
                // Keys for flags 11, 12 and 13 carry extra conditions inside the else-if test.
                // When IsReservedName (or, for flag 12, the version check) fails, the line is not
                // consumed and goes on to be tested against the later keys.
                for (int i = 0; i < options.Length; i++)
                {
                    // Matching here only sets flags. Tree check states are set by the separate
                    // pass below, over the same lines.
                    if (options[i].StartsWith(StringLookup.GetString(-1445435812), ignoreCase)) componentFlag1 = true;
                    else if (options[i].StartsWith(StringLookup.GetString(-1445435837), ignoreCase)) componentFlag2 = true;

                    else if (options[i].StartsWith(StringLookup.GetString(-1445435726), ignoreCase)) componentFlag3 = true;
                    else if (options[i].StartsWith(StringLookup.GetString(-1445435743), ignoreCase)) componentFlag4 = true;

                    else if (options[i].StartsWith(StringLookup.GetString(-1445435760), ignoreCase)) componentFlag5 = true;
                    else if (options[i].StartsWith(StringLookup.GetString(-1445435769), ignoreCase)) componentFlag6 = true;

                    else if (options[i].StartsWith(StringLookup.GetString(-1445435658), ignoreCase)) componentFlag7 = true;
                    else if (options[i].StartsWith(StringLookup.GetString(-1445435675), ignoreCase)) componentFlag8 = true;
                    else if (options[i].StartsWith(StringLookup.GetString(-1445435692), ignoreCase)) componentFlag9 = true;
                    else if (options[i].StartsWith(StringLookup.GetString(-1445435685), ignoreCase)) componentFlag10 = true;

                    else if (options[i].StartsWith(StringLookup.GetString(-1445435702), ignoreCase) && IsReservedName(ref textTable[165])) componentFlag11 = true;
                    else if (options[i].StartsWith(StringLookup.GetString(-1445435591), ignoreCase) && IsReservedName(ref textTable[187]) && systemVersion >= minimumVersion) componentFlag12 = true;
                    else if (options[i].StartsWith(StringLookup.GetString(-1445435608), ignoreCase) && IsReservedName(ref textTable[167])) componentFlag13 = true;
                    else if (options[i].StartsWith(StringLookup.GetString(-1445435617), ignoreCase)) componentFlag14 = true;

                    else if (options[i].StartsWith(StringLookup.GetString(-1445435634), ignoreCase)) driverOption = false;
                }


                // Check new state.
                for (int m = 0; m < options.Length; m++)
                {
                    // For every section line, all tree nodes are searched, so the work grows with
                    // the number of lines times the number of nodes.
                    foreach (TreeNode root in componentTree.Nodes)
                    {
                        // Child nodes with their own children are treated as groups and only their
                        // children are compared. Leaf children are compared directly.
                        foreach (TreeNode node in root.Nodes)
                        {
                            // Only two levels below each root are searched. Deeper nodes are never
                            // matched.
                            if (node.Nodes.Count > 0)
                            {
                                // Sublabel
                                foreach (TreeNode node2 in node.Nodes)
                                {
                                    // The whole line must equal the node text (under ignoreCase),
                                    // so lines with a value part never match a node.
                                    if (node2.Text.Equals(options[m], ignoreCase))
                                    {
                                        // The first match in a group is checked, and the break
                                        // ends the search of that group only.
                                        componentTree.SetCheckState(node2, NodeKind.NodeCheckState.Checked);
                                        // This break only leaves the inner loop, so other groups
                                        // under the same root are still searched.
                                        break;
                                    }
                                }
                            }
                            else
                                if (node.Text.Equals(options[m], ignoreCase))
                                {
                                    // The break leaves the loop over this root's children. The
                                    // next root is still searched for the same line.
                                    componentTree.SetCheckState(node, NodeKind.NodeCheckState.Checked);
                                    // A leaf that matches stops the scan of its siblings, so a
                                    // duplicate leaf text later under the same root stays
                                    // unchecked.
                                    break;
                                }
                        }
                    }
                }
                #endregion

                #region Drivers
                // Defaults are set first: one source entry and three filter entries.
                driverSourceList.Clear();
                // A single fixed source entry is used unless the file gives its own list.
                driverSourceList.Add(StringLookup.GetString(-1445246356));
                driverFilterList.Clear();
                // Three fixed filter entries are used unless the file gives its own list.
                driverFilterList.Add(StringLookup.GetString(-1445285530));
                driverFilterList.Add(StringLookup.GetString(-1445246369));
                driverFilterList.Add(StringLookup.GetString(-1445246385));

                // The defaults are replaced only when the file contains this exact line. If the
                // line is present but its section is empty, the source list ends up empty.
                if (indata.Contains(StringLookup.GetString(-1445435548)))
                {
                    // Clearing here drops the fixed default before the file's entries are added.
                    driverSourceList.Clear();
                    options = GetFilteredSectionLines(ref indata, StringLookup.GetString(-1445434794), string.Empty);
                    // Entries are stored lower-cased with the invariant culture, so later
                    // comparisons against this list do not depend on the file's letter case.
                    for (int i = 0; i < options.Length; i++)
                        driverSourceList.Add(options[i].ToLowerInvariant());
                }

                // The same rule as for sources: the filter defaults are replaced only when this
                // exact line is present.
                if (indata.Contains(StringLookup.GetString(-1445435562)))
                {
                    // As with sources, the three fixed filters are dropped before the file's
                    // entries are added.
                    driverFilterList.Clear();
                    options = GetFilteredSectionLines(ref indata, StringLookup.GetString(-1445434810), string.Empty);
                    // Lower-cased the same way as the source entries.
                    for (int i = 0; i < options.Length; i++)
                        driverFilterList.Add(options[i].ToLowerInvariant());
                }
                #endregion
                // Runs after both driver lists are settled, so it always sees either the defaults
                // or the file's entries.
                LoadDriverList();
            }


            // Unattend settings load on a full load or when 2 is asked for, the same values that
            // read the first file.
            if (loadObject == 0 || loadObject == 2)
            {
                #region Unattend
                // This combo box's items are rebuilt before the reset below picks index 0.
                unattendComboBox1.Items.Clear();
                unattendComboBox1.Items.Add(textTable[549]);
                unattendComboBox1.Items.Add(textTable[59]);
                // The third entry is offered only when IsTextSupported accepts the text-table
                // entry.
                if (IsTextSupported(ref textTable[207]))
                    unattendComboBox1.Items.Add(textTable[1435]);
                // Chained assignment sets all of these indexes and the numeric box to 0. This
                // includes sourceComboBox, whose index 0 is the fixed entry added when the first
                // file was read.
                unattendNumeric1.Value =
                sourceComboBox.SelectedIndex = unattendComboBox2.SelectedIndex = unattendComboBox3.SelectedIndex = unattendComboBox4.SelectedIndex =
                unattendComboBox5.SelectedIndex = unattendComboBox6.SelectedIndex = unattendComboBox7.SelectedIndex = unattendComboBox8.SelectedIndex =
                unattendComboBox9.SelectedIndex = unattendComboBox10.SelectedIndex = unattendComboBox11.SelectedIndex = unattendComboBox1.SelectedIndex =
                unattendComboBox12.SelectedIndex = unattendComboBox13.SelectedIndex = 0;
                // The fixed defaults that follow also serve as fallbacks: the catch blocks below
                // rely on these values staying in place.
                unattendComboBox14.SelectedIndex = 2;
                unattendCheckBox1.Checked = unattendCheckBox2.Checked = unattendCheckBox3.Checked = unattendCheckBox4.Checked = unattendCheckBox5.Checked =
                unattendCheckBox6.Checked = unattendCheckBox7.Checked = unattendCheckBox8.Checked = false;
                unattendCheckBox9.Checked = true;
                unattendNumeric2.Value = 12;
                unattendComboBox15.SelectedIndex = 5;
                unattendNumeric3.Value = 5;
                // The default path is a separator followed by defaultFolderName.
                unattendPathTextBox.Text = Path.DirectorySeparatorChar + defaultFolderName;
                unattendNumeric4.Value = 15;
                ResetSecondaryProperties();

                // The list, the grid selection and the file list are emptied so that lines from
                // the file fully define them.
                unattendListBox.Items.Clear();
                unattendPropertyGrid.SelectedObject = null;
                // Layout is suspended while the sections fill the controls and resumed once the
                // image and list sections are done.
                unattendPropertyGrid.SuspendLayout();
                unattendFileList.Items.Clear();


                // Each line's value, with quotes removed, goes to AddFileIfNew. The method's name
                // suggests it skips entries already present.
                string[] options = GetFilteredSectionLines(ref indata, StringLookup.GetString(-1445434704), string.Empty);
                for (int i = 0; i < options.Length; i++)
                {
                    // The value is taken the same way as in the options section: the text after
                    // the first valueSeparator, trimmed.
                    string val = options[i].Substring(options[i].IndexOf(valueSeparator) + 1).Trim();
                    // Quotes are stripped after the trim.
                    string value = val.Trim('\"');
                    AddFileIfNew(value, true);
                }


                // Second unattend section. Many keys only set a box on or pick index 1, because
                // the reset above left everything off or at index 0.
                options = GetFilteredSectionLines(ref indata, StringLookup.GetString(-1445434708), string.Empty);
                for (int i = 0; i < options.Length; i++)
                {
                    // Same value extraction as the section before.
                    string val = options[i].Substring(options[i].IndexOf(valueSeparator) + 1).Trim();
                    string value = val.Trim('\"');

                    // The same prefix-match rule applies: the first matching key wins.
                    if (options[i].StartsWith(StringLookup.GetString(-1445434723), ignoreCase))
                    {
                        // A non-numeric or out-of-range index falls back to the reset default of
                        // 2.
                        try { unattendComboBox14.SelectedIndex = Convert.ToInt32(value); }
                        catch { unattendComboBox14.SelectedIndex = 2; }
                    }
                    else if (options[i].StartsWith(StringLookup.GetString(-1445436076), ignoreCase))
                        unattendCheckBox10.Checked = true;
                    else if (options[i].StartsWith(StringLookup.GetString(-1445434744), ignoreCase))
                        unattendComboBox12.SelectedIndex = 1;
                    else if (options[i].StartsWith(StringLookup.GetString(-1445434631), ignoreCase))
                        unattendComboBox2.SelectedItem = value;
                    else if (options[i].StartsWith(StringLookup.GetString(-1445434668), ignoreCase))
                        unattendCheckBox2.Checked = true;
                    else if (options[i].StartsWith(StringLookup.GetString(-1445434688), ignoreCase))
                    {
                        // A source title not present in the combo box leaves the index-0 entry
                        // selected.
                        if (sourceComboBox.Items.Contains(value))
                            sourceComboBox.SelectedItem = value;
                    }
                    else if (options[i].StartsWith(StringLookup.GetString(-1445434576), ignoreCase))
                        unattendNumeric1.Value = Convert.ToDecimal(value);
                    else if (options[i].StartsWith(StringLookup.GetString(-1445434591), ignoreCase))
                        unattendCheckBox11.Checked = true;
                    else if (options[i].StartsWith(StringLookup.GetString(-1445434595), ignoreCase))
                        unattendCheckBox1.Checked = true;
                    else if (options[i].StartsWith(StringLookup.GetString(-1445434609), ignoreCase))
                        unattendCheckBox8.Checked = true;
                    else if (options[i].StartsWith(StringLookup.GetString(-1445434499), ignoreCase))
                        unattendComboBox1.SelectedIndex = 1;
                    else if (options[i].StartsWith(StringLookup.GetString(-1445434540), ignoreCase))
                        unattendCheckBox3.Checked = true;
                    else if (options[i].StartsWith(StringLookup.GetString(-1445434545), ignoreCase))
                        unattendComboBox10.SelectedIndex = 1;
                    else if (options[i].StartsWith(StringLookup.GetString(-1445434459), ignoreCase))
                    {
                        // A bad number is ignored, and the box keeps its reset value of 12.
                        try { unattendNumeric2.Value = Convert.ToDecimal(value); }
                        catch { }
                    }
                    else if (options[i].StartsWith(StringLookup.GetString(-1445434495), ignoreCase))
                    {
                        // A bad number is ignored here too. This box has no reset default in this
                        // method.
                        try { unattendNumeric5.Value = Convert.ToDecimal(value); }
                        catch { }
                    }
                    else if (options[i].StartsWith(StringLookup.GetString(-1445434376), ignoreCase))
                        unattendPathTextBox.Text = value;
                    else if (options[i].StartsWith(StringLookup.GetString(-1445434412), ignoreCase))
                        unattendComboBox13.SelectedIndex = 1;
                    else if (options[i].StartsWith(StringLookup.GetString(-1445434432), ignoreCase))
                    {
                        // This key turns the box on and also enables the numeric box, taking its
                        // value from the text after fieldSeparator rather than valueSeparator.
                        unattendCheckBox4.Checked = true;
                        // The numeric value comes from the raw line, not from value, because it is
                        // split on a different separator.
                        unattendNumeric3.Value = Convert.ToDecimal(options[i].Substring(options[i].IndexOf(fieldSeparator) + 1));
                        // Enabled here, and disabled again if the next key's line also appears.
                        unattendNumeric3.Enabled = true;
                    }
                    else if (options[i].StartsWith(StringLookup.GetString(-1445435344), ignoreCase))
                    {
                        // This key and the one above both touch unattendNumeric3. Whichever line
                        // comes later in the section decides whether it is enabled.
                        unattendCheckBox5.Checked = true;
                        // Disabling here leaves the numeric value unchanged.
                        unattendNumeric3.Enabled = false;
                    }
                    else if (options[i].StartsWith(StringLookup.GetString(-1445435354), ignoreCase) && unattendComboBox3.Enabled)
                        unattendComboBox3.SelectedIndex = Convert.ToInt16(value);
                    else if (options[i].StartsWith(StringLookup.GetString(-1445435369), ignoreCase) && unattendComboBox4.Enabled)
                        unattendComboBox4.SelectedIndex = Convert.ToInt16(value);
                    else if (options[i].StartsWith(StringLookup.GetString(-1445435392), ignoreCase) && unattendComboBox5.Items.Contains(value))
                        unattendComboBox5.SelectedItem = value;
                    else if (options[i].StartsWith(StringLookup.GetString(-1445435279), ignoreCase))
                    {
                        // Unlike the combo boxes above, an unknown value is added to the items and
                        // then selected, so the file can extend the list.
                        if (unattendComboBox6.Items.Contains(value))
                            unattendComboBox6.SelectedItem = value;
                        else
                        {
                            // The added item stays in the list for later presets too, because this
                            // combo box's items are not cleared by the reset.
                            unattendComboBox6.Items.Add(value);
                            unattendComboBox6.SelectedItem = value;
                        }
                    }
                    else if (options[i].StartsWith(StringLookup.GetString(-1445435294), ignoreCase))
                    {
                        // Same add-if-missing rule as for unattendComboBox6.
                        if (unattendComboBox8.Items.Contains(value))
                            unattendComboBox8.SelectedItem = value;
                        else
                        {
                            // Adds the file's value as a new item before selecting it.
                            unattendComboBox8.Items.Add(value);
                            unattendComboBox8.SelectedItem = value;
                        }
                    }
                    else if (options[i].StartsWith(StringLookup.GetString(-1445435311), ignoreCase))
                    {
                        // The index is applied only when it is below the item count. Larger values
                        // keep the reset index 0.
                        if (unattendComboBox7.Items.Count > Convert.ToInt16(value))
                            unattendComboBox7.SelectedIndex = Convert.ToInt16(value);
                    }
                    else if (options[i].StartsWith(StringLookup.GetString(-1445435316), ignoreCase))
                    {
                        // Same bound check as above.
                        if (unattendComboBox9.Items.Count > Convert.ToInt16(value))
                            unattendComboBox9.SelectedIndex = Convert.ToInt16(value);
                    }
                    else if (options[i].StartsWith(StringLookup.GetString(-1445435202), ignoreCase))
                        unattendCheckBox6.Checked = true;
                    else if (options[i].StartsWith(StringLookup.GetString(-1445435220), ignoreCase))
                        unattendCheckBox7.Checked = true;
                    else if (options[i].StartsWith(StringLookup.GetString(-1445435236), ignoreCase))
                    {
                        // Larger indexes keep the reset default of 5.
                        if (unattendComboBox15.Items.Count > Convert.ToInt16(value))
                            unattendComboBox15.SelectedIndex = Convert.ToInt16(value);
                    }
                    else if (options[i].StartsWith(StringLookup.GetString(-1445435261), ignoreCase))
                        unattendNumeric4.Value = Convert.ToDecimal(value);
                    else if (options[i].StartsWith(StringLookup.GetString(-1445435149), ignoreCase))
                        unattendComboBox11.SelectedIndex = 1;
                    else if (options[i].StartsWith(StringLookup.GetString(-1445435155), ignoreCase))
                        unattendSettings.SetValue(textTable[1273], textTable[623]);
                    else if (options[i].StartsWith(StringLookup.GetString(-1445435175), ignoreCase))
                        unattendSettings.SetValue(textTable[433], textTable[802]);
                    else if (options[i].StartsWith(StringLookup.GetString(-1445435189), ignoreCase))
                        unattendSettings.SetValue(textTable[1275], textTable[623]);
                    else if (options[i].StartsWith(StringLookup.GetString(-1445435099), ignoreCase))
                        unattendSettings.SetValue(textTable[231], textTable[623]);
                    else if (options[i].StartsWith(StringLookup.GetString(-1445435113), ignoreCase))
                        unattendSettings.SetValue(textTable[1277], textTable[802]);
                    else if (options[i].StartsWith(StringLookup.GetString(-1445435133), ignoreCase))
                        unattendSettings.SetValue(textTable[1278], textTable[623]);
                    else if (options[i].StartsWith(StringLookup.GetString(-1445435012), ignoreCase))
                        unattendSettings.SetValue(textTable[1279], textTable[802]);
                    else if (options[i].StartsWith(StringLookup.GetString(-1445435037), ignoreCase))
                        unattendSettings.SetValue(textTable[1280], textTable[802]);
                    else if (options[i].StartsWith(StringLookup.GetString(-1445435042), ignoreCase))
                        unattendSettings.SetValue(textTable[1281], textTable[802]);
                    else if (options[i].StartsWith(StringLookup.GetString(-1445435069), ignoreCase))
                        unattendSettings.SetValue(textTable[1282], textTable[802]);
                    else if (options[i].StartsWith(StringLookup.GetString(-1445434948), ignoreCase))
                        unattendSettings.SetValue(textTable[1283], textTable[802]);
                    else if (options[i].StartsWith(StringLookup.GetString(-1445434964), ignoreCase))
                    {
                        // The value holds three '|'-separated parts. All three are applied only
                        // when the first part is an item of unattendComboBox1.
                        string[] data = value.Split('|');
                        // A value with any other number of parts is ignored.
                        if (data.Length == 3 && unattendComboBox1.Items.Contains(data[0]))
                        {
                            // This key picks an item by text and can override the index chosen by
                            // an earlier key line.
                            unattendComboBox1.SelectedItem = data[0];
                            // The second and third parts are applied one by one, and each only if
                            // its combo box holds that item.
                            if (unattendComboBox16.Items.Contains(data[1]))
                                unattendComboBox16.SelectedItem = data[1];
                            if (unattendComboBox17.Items.Contains(data[2]))
                                unattendComboBox17.SelectedItem = data[2];
                        }
                    }
                }


                // Image sections are numbered from 1 upward.
                int imageindex = 1;
                // The image list is cleared so that numbering starts again at 1.
                imageListView.Items.Clear();
                // The loop continues while the file contains the exact numbered header line, and
                // stops at the first missing number. With sections 1, 2 and 4, only 1 and 2 are
                // loaded.
                for (; indata.Contains(StringLookup.GetString(-1445437187) + imageindex + StringLookup.GetString(-1445281426)); imageindex++)
                {
                    // AddNewListItem appends an item, and its Tag is expected to be an ItemData.
                    // The last item in the list is taken as the one just added.
                    AddNewListItem();
                    // The cast fails if the new item's Tag is not an ItemData.
                    ItemData imageItem = (ItemData)imageListView.Items[imageListView.Items.Count - 1].Tag;

                    // The section name is a looked-up prefix plus the current number.
                    options = GetFilteredSectionLines(ref indata, StringLookup.GetString(-1445434977) + imageindex, string.Empty);
                    for (int m = 0; m < options.Length; m++)
                    {
                        // Same value extraction as the unattend sections.
                        string val = options[m].Substring(options[m].IndexOf(valueSeparator) + 1).Trim();
                        string value = val.Trim('\"');

                        if (options[m].StartsWith(StringLookup.GetString(-1445435000), ignoreCase))
                            imageItem.SetValue(textTable[1284], value);
                        else if (options[m].StartsWith(StringLookup.GetString(-1445434887), ignoreCase))
                            imageItem.SetValue(textTable[1302], value);
                        else if (options[m].StartsWith(StringLookup.GetString(-1445434904), ignoreCase))
                        {
                            // The old name is removed from the shared UsedNames set before the new
                            // one is added, so the set holds each item's current name only once.
                            ItemData.UsedNames.Remove((string)imageItem.GetValue(textTable[1285]));
                            ItemData.UsedNames.Add(value);
                            // The stored value, the change notice and the display text are all
                            // updated together.
                            imageItem.SetValue(textTable[1285], value);
                            imageItem.OnNameChanged(value);
                            // The display text is a label, the item's position and a separator,
                            // followed by the name. For example, the third image named X shows the
                            // label, then 3, the separator and X.
                            imageListView.Items[imageListView.Items.Count - 1].Text = textTable[1367] + imageListView.Items.Count + StringLookup.GetString(-1445446358) + value;
                        }
                        else if (options[m].StartsWith(StringLookup.GetString(-1445434920), ignoreCase))
                            imageItem.SetValue(textTable[1286], value);
                        else if (options[m].StartsWith(StringLookup.GetString(-1445434935), ignoreCase))
                            imageItem.SetValue(textTable[1287], value);
                        else if (options[m].StartsWith(StringLookup.GetString(-1445431770), ignoreCase))
                            imageItem.SetValue(textTable[1288], value);
                        else if (options[m].StartsWith(StringLookup.GetString(-1445431785), ignoreCase))
                            imageItem.SetValue(textTable[1371], value);
                        else if (options[m].StartsWith(StringLookup.GetString(-1445431808), ignoreCase))
                            imageItem.SetValue(textTable[1289], value);
                        else if (options[m].StartsWith(StringLookup.GetString(-1445431695), ignoreCase))
                        {
                            // Only three known values map to stored text. Any other value leaves
                            // this setting as AddNewListItem created it.
                            if (value.Equals(StringLookup.GetString(-1445239099)))
                                imageItem.SetValue(textTable[1290], textTable[1291]);
                            else if (value.Equals(StringLookup.GetString(-1445247454)))
                                imageItem.SetValue(textTable[1290], textTable[1292]);
                            else if (value.Equals(StringLookup.GetString(-1445247463)))
                                imageItem.SetValue(textTable[1290], textTable[1293]);
                        }
                        else if (options[m].StartsWith(StringLookup.GetString(-1445431698), ignoreCase))
                            imageItem.SetValue(textTable[1294], value);
                        else if (options[m].StartsWith(StringLookup.GetString(-1445431739), ignoreCase))
                        {
                            // Five known values map to stored text. Unrecognised values are
                            // ignored.
                            if (value.Equals(StringLookup.GetString(-1445431617)))
                                imageItem.SetValue(textTable[1295], textTable[1296]);
                            else if (value.Equals(StringLookup.GetString(-1445431646)))
                                imageItem.SetValue(textTable[1295], textTable[1297]);
                            else if (value.Equals(StringLookup.GetString(-1445431660)))
                                imageItem.SetValue(textTable[1295], textTable[1298]);
                            else if (value.Equals(StringLookup.GetString(-1445431650)))
                                imageItem.SetValue(textTable[1295], textTable[1299]);
                            else if (value.Equals(StringLookup.GetString(-1445431680)))
                                imageItem.SetValue(textTable[1295], textTable[1300]);
                        }
                    }
                }


                // On systems below minimumVersion this box is forced on, whatever the file says.
                if (systemVersion < minimumVersion)
                    unattendCheckBox11.Checked = true;


                // Each line of this section is added to the list box unchanged.
                options = GetFilteredSectionLines(ref indata, StringLookup.GetString(-1445431670), string.Empty);
                for (int i = 0; i < options.Length; i++)
                    unattendListBox.Items.Add(options[i]);
                // Pairs with SuspendLayout above, once all unattend controls are filled.
                unattendPropertyGrid.ResumeLayout();
                #endregion
            }


            // Hotfixes load on a full load or when 3 is asked for.
            if (loadObject == 0 || loadObject == 3)
            {
                #region HotFixes
                // The list is emptied, so only the file's entries remain.
                hotfixListView.Items.Clear();
                // A line is used only if it contains a looked-up marker (under ignoreCase) and at
                // least one fieldSeparator.
                string[] options = GetFilteredSectionLines(ref indata, StringLookup.GetString(-1445431557), string.Empty);
                for (int i = 0; i < options.Length; i++)
                {
                    // Lines missing either part are skipped.
                    if (options[i].IndexOf(StringLookup.GetString(-1445431575), ignoreCase) > -1 && options[i].IndexOf(fieldSeparator) > -1)
                    {
                        // The last field picks the mode: one value gives false, a second value
                        // skips the line entirely, and anything else gives true.
                        bool nass = false;
                        // The last field is trimmed and has a trailing quote removed before it is
                        // compared.
                        if (options[i].Substring(options[i].LastIndexOf(fieldSeparator) + 1).Trim().TrimEnd('\"').Equals(StringLookup.GetString(-1445239099)))
                            nass = false;
                        else if (options[i].Substring(options[i].LastIndexOf(fieldSeparator) + 1).Trim().TrimEnd('\"').Equals(StringLookup.GetString(-1445247454)))
                            continue;
                        else
                            nass = true;

                        // The name is the text before the first fieldSeparator with quotes
                        // removed. The third argument is the raw last field, untrimmed.
                        AddHotfix(options[i].Substring(0, options[i].IndexOf(fieldSeparator)).Trim().Trim('\"'),
                        nass, options[i].Substring(options[i].LastIndexOf(fieldSeparator) + 1));
                    }
                }
                #endregion
            }


            // Add-ons load on a full load or when 4 is asked for.
            if (loadObject == 0 || loadObject == 4)
            {
                #region Addons
                // The list may be cleared from a non-UI thread, so the clear is sent through
                // Invoke when needed.
                if (addonListView.InvokeRequired)
                    addonListView.Invoke(new ListViewAction(ClearItems), addonListView);
                else
                    addonListView.Items.Clear();

                // Called after clearing and before any add-on lines are added.
                BuildFileList2();

                // Option 1 starts on and can only be turned off; options 2 to 4 start off and can
                // only be turned on.
                addonOption1 = true;
                addonOption4 = addonOption3 = addonOption2 = false;

                // Lines that match none of the option keys are treated as add-on entries.
                string[] options = GetFilteredSectionLines(ref indata, StringLookup.GetString(-1445431588), string.Empty);
                // Same first-match rule for the option keys.
                for (int i = 0; i < options.Length; i++)
                {
                    if (options[i].StartsWith(StringLookup.GetString(-1445431613), ignoreCase))
                        addonOption1 = false;
                    else if (options[i].StartsWith(StringLookup.GetString(-1445431493), ignoreCase))
                        addonOption2 = true;
                    else if (options[i].StartsWith(StringLookup.GetString(-1445431534), ignoreCase))
                        addonOption3 = true;
                    else if (options[i].StartsWith(StringLookup.GetString(-1445431538), ignoreCase))
                        addonOption4 = true;
                    else if (options[i].IndexOf(addonSeparator) > 2)
                        AddAddon(options[i], false);
                }
                #endregion
            }


            // Autologon loads on a full load or when 7 is asked for.
            if (loadObject == 0 || loadObject == 7)
            {
                #region Autologon
                // Default indexes that the section lines may override.
                autologonComboBox1.SelectedIndex = 1;
                autologonComboBox2.SelectedIndex = 0;
                // This section uses separate ifs rather than else-if, so one line can match
                // several keys.
                string[] options = GetFilteredSectionLines(ref indata, StringLookup.GetString(-1445431431), string.Empty);
                for (int i = 0; i < options.Length; i++)
                {
                    // Same value extraction, then quotes are removed.
                    string val = options[i].Substring(options[i].IndexOf(valueSeparator) + 1).Trim(); ;
                    string val2 = val.Trim('\"');
                    if (options[i].StartsWith(StringLookup.GetString(-1445431441), ignoreCase))
                    {
                        // Clearing the selection first lets the name be set as free text even when
                        // it is not a list item.
                        autologonUserComboBox.SelectedItem = null;
                        autologonUserComboBox.Text = val2;
                    }
                    if (options[i].StartsWith(StringLookup.GetString(-1445431460), ignoreCase))
                        autologonTextBox.Text = val2;
                    if (options[i].StartsWith(StringLookup.GetString(-1445431485), ignoreCase))
                        autologonComboBox1.SelectedIndex = 0;
                    if (options[i].StartsWith(StringLookup.GetString(-1445431373), ignoreCase))
                        autologonComboBox2.SelectedIndex = 1;
                }

                // Runs after the user and account lines are applied and before the settings
                // section, so the state it sets reflects them.
                UpdateAutologonState();
                // The second autologon section maps its keys to autologonSettings values.
                options = GetFilteredSectionLines(ref indata, StringLookup.GetString(-1445431385), string.Empty);
                for (int i = 0; i < options.Length; i++)
                {
                    string val = options[i].Substring(options[i].IndexOf(valueSeparator) + 1).Trim();
                    string value = val.Trim('\"');
                    // The first-match rule applies again here.
                    if (options[i].StartsWith(StringLookup.GetString(-1445431403), ignoreCase))
                        autologonCheckBox.Checked = true;
                    else if (options[i].StartsWith(StringLookup.GetString(-1445431418), ignoreCase))
                        autologonSettings.SetValue(textTable[68], value);
                    else if (options[i].StartsWith(StringLookup.GetString(-1445431312), ignoreCase))
                        autologonSettings.SetValue(textTable[56], value);
                    else if (options[i].StartsWith(StringLookup.GetString(-1445431327), ignoreCase))
                        autologonSettings.SetValue(textTable[1486], textTable[802]);
                    else if (options[i].StartsWith(StringLookup.GetString(-1445431344), ignoreCase))
                        autologonSettings.SetValue(textTable[1485], textTable[623]);
                    else if (options[i].StartsWith(StringLookup.GetString(-1445431360), ignoreCase))
                        autologonSettings.SetValue(textTable[87], textTable[1505]);
                    else if (options[i].StartsWith(StringLookup.GetString(-1445432269), ignoreCase))
                        autologonSettings.SetValue(textTable[489], textTable[1505]);
                    else if (options[i].StartsWith(StringLookup.GetString(-1445432280), ignoreCase))
                        autologonSettings.SetValue(textTable[408], textTable[623]);
                    else if (options[i].StartsWith(StringLookup.GetString(-1445432315), ignoreCase))
                        autologonSettings.SetValue(textTable[93], textTable[623]);
                    else if (options[i].StartsWith(StringLookup.GetString(-1445432207), ignoreCase))
                        autologonSettings.SetValue(textTable[410], textTable[802]);
                    else if (options[i].StartsWith(StringLookup.GetString(-1445432221), ignoreCase))
                        autologonSettings.SetValue(textTable[1487], textTable[802]);
                    else if (options[i].StartsWith(StringLookup.GetString(-1445432237), ignoreCase))
                        autologonSettings.SetValue(textTable[487], textTable[623]);
                    else if (options[i].StartsWith(StringLookup.GetString(-1445432253), ignoreCase))
                        autologonSettings.SetValue(textTable[633], textTable[623]);
                    else if (options[i].StartsWith(StringLookup.GetString(-1445432142), ignoreCase))
                        autologonSettings.SetValue(textTable[804], textTable[1505]);
                    else if (options[i].StartsWith(StringLookup.GetString(-1445432158), ignoreCase))
                        autologonSettings.SetValue(textTable[1235], textTable[623]);
                    else if (options[i].StartsWith(StringLookup.GetString(-1445246174), ignoreCase) && !autologonModeCheckBox.Checked)
                    {
                        // Done only when the box was not already checked, so ApplyAutologonMode
                        // runs at most once per load. The box is not reset first, so a box already
                        // checked stays checked.
                        autologonModeCheckBox.Checked = true;
                        // Runs right after the box is checked, while the rest of the section lines
                        // are still being read.
                        ApplyAutologonMode();
                    }
                    else if (options[i].StartsWith(StringLookup.GetString(-1445432161), ignoreCase))
                        autologonSettings.SetValue(textTable[857], textTable[623]);
                    else if (options[i].StartsWith(StringLookup.GetString(-1445432183), ignoreCase))
                        autologonSettings.SetValue(textTable[957], textTable[802]);
                    else if (options[i].StartsWith(StringLookup.GetString(-1445434106), ignoreCase))
                        autologonSettings.SetValue(textTable[1022], value);
                }
                #endregion
            }


            // Features load on a full load or when 5 is asked for.
            if (loadObject == 0 || loadObject == 5)
            {
                #region Features
                // The lines are read before the tree is touched, and then every top-level family
                // is unchecked.
                string[] options = GetFilteredSectionLines(ref indata, StringLookup.GetString(-1445432091), string.Empty);
                // Unchecking the families here gives the tree a clean state before section lines
                // check nodes again.
                foreach (TreeNode family in featureTree.Nodes)
                    featureTree.SetCheckState(family, NodeKind.NodeCheckState.Unchecked);

                // Keys are compared exactly, without ignoreCase.
                for (int i = 0; i < options.Length; i++)
                {
                    // Each child node of a family is cast to CatalogNode.
                    foreach (TreeNode root in featureTree.Nodes)
                        foreach (CatalogNode part in root.Nodes)
                        {
                            // If that's parent node (no sub)
                            if (part.Nodes.Count == 0 && options[i].Equals(part.GetKey()))
                                featureTree.SetCheckState(part, NodeKind.NodeCheckState.Checked);
                            // Sub label
                            else
                                foreach (CatalogNode subpart in part.Nodes)
                                    if (options[i].Equals(subpart.GetKey()))
                                        featureTree.SetCheckState(subpart, NodeKind.NodeCheckState.Indeterminate);
                        }
                }
                // Rebuilds the feature list from the tree, so the subtitle lines below can find
                // the rebuilt items.
                RebuildItemList(true);


                // Each line is "path,state", split at the first comma only, so the state part may
                // itself contain commas.
                foreach (string feature in GetFilteredSectionLines(ref indata, StringLookup.GetString(-1445432086), string.Empty))
                {
                    // Limiting the split to two parts keeps any later commas inside the state
                    // part.
                    string[] values = feature.Split(new char[] { ',' }, 2);
                    // Every list item whose path exactly equals the first part receives the
                    // subtitle.
                    foreach (ListEntry2 fel in featureListView.Items)
                    {
                        // The path comparison is exact, without ignoreCase.
                        if (fel.GetPath().Equals(values[0]))
                        {
                            // Three state values map to subtitles. Any other value leaves the item
                            // as RebuildItemList made it.
                            if (values[1].Equals(StringLookup.GetString(-1445247463)))
                                fel.SetSubtitle(textTable[471]);
                            else if (values[1].Equals(StringLookup.GetString(-1445247387)))
                                fel.SetSubtitle(textTable[622]);
                            else if (values[1].Equals(StringLookup.GetString(-1445460213)))
                                fel.SetSubtitle(textTable[623]);
                        }
                    }
                }
                #endregion
            }
            // Every section has been read by this point, so the lines are released.
            indata.Clear();
            // LoadCatalog runs for every loadObject except 2.
            if (loadObject != 2)
                LoadCatalog();


            // The label shows a plain name for built-in presets and the name as passed for user
            // presets.
            string presetName;
            // Built-in presets are found by their directory: the extension is dropped, so
            // "dir/a.x" shows as "a".
            if (Path.GetDirectoryName(controllerPath).Equals(builtinPresetDirectory, ignoreCase))
                presetName = Path.GetFileNameWithoutExtension(filename);
            else
                presetName = filename;

            // The label may be updated from a non-UI thread, so the text is set through Invoke
            // when needed.
            if (presetLabel.InvokeRequired)
                presetLabel.Invoke(new LabelTextAction(SetLabelText), presetLabel, textTable[627] + StringLookup.GetString(-1445321141) + presetName);
            else
                presetLabel.Text = textTable[627] + StringLookup.GetString(-1445321141) + presetName;
            // Repaints the panel once after all changes are in place.
            mainPanel.Refresh();
        }
        // Reached whether or not either file existed.
        applyingPreset = false;
    }
}

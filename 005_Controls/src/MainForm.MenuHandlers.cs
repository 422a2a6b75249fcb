/*
 * Event handlers and helpers for a wizard-style main form. The task checkboxes decide whether the
 * wizard may advance and which pages it skips. Preset files in a presets folder are scanned into
 * presetNames, and that list feeds several mode-specific preset menus whose items call ApplyPreset
 * or SavePreset. Form state is saved into a sectioned line file, and static probes check whether a
 * named file exists in any of several folders under sourcePath. ShowMenuForMode(-1), which
 * ReloadRecentMenus calls, has to fill presetNames before a mode menu built from it shows any
 * presets.
 */
using System.Windows.Forms;

public sealed partial class MainForm : Form
{
    /// <summary>
    /// Hides the three preset-area buttons, then re-runs UpdateEnabledStates so the wizard's Next
    /// blocking and page skipping match the current checkboxes.
    /// </summary>
    private void HidePanels(object a, System.EventArgs b)
    {
        presetButton.Visible = importButton.Visible = extraButton.Visible = false;
        UpdateEnabledStates();
    }

    /// <summary>
    /// Mode 11 builds presetMenu entries whose action item calls OnSubItemFourClick, which applies
    /// the chosen preset with mode 4.
    /// </summary>
    private void OnShowMenuEleven(object a, System.EventArgs b)
    {
        this.ShowMenuForMode(11);
    }

    /// <summary>
    /// Refills the combo with exactly three localized entries and keeps the earlier selection. The
    /// index read before clearing must fall in 0..2 to be restored. When nothing was selected
    /// (index -1), the first entry is selected instead.
    /// </summary>
    private void RebuildSortCombo(ref ComboBox a)
    {
        // Read before Clear, because clearing the items resets SelectedIndex to -1.
        int b = a.SelectedIndex;
        a.Items.Clear();
        a.Items.AddRange(new object[] { lang[549], lang[900], lang[901] });
        if (b >= 0)
        {
            a.SelectedIndex = b;
            return;
        }
        a.SelectedIndex = 0;
    }

    /// <summary>
    /// Only an OK result changes the list. The snapshot is taken once, and then each chosen file
    /// goes through AddFileToList with true. The dialog is disposed on every path that reaches the
    /// end of the method.
    /// </summary>
    private void OnAddFilesClick(object a, System.EventArgs b)
    {
        OpenFileDialog c = new OpenFileDialog();
        c.Title = lang[81];
        c.Multiselect = true;
        c.ValidateNames = true;
        c.Filter = lang[479] + StringLookup.Get(-1445026390);
        DialogResult d = c.ShowDialog();
        if (d == DialogResult.OK)
        {
            // Taken before any file is added, so the snapshot holds the list as it stood before
            // this batch.
            BuildFileList2();
            foreach (var e in c.FileNames)
            {
                this.AddFileToList(e, true);
            }
        }
        c.Dispose();
    }

    /// <summary>
    /// Replaces itemSnapshot with a new array the size of payloadList. An empty list gives an empty
    /// array. Every item is cast to PayloadListItem, so an item of any other type throws
    /// InvalidCastException.
    /// </summary>
    private void BuildFileList2()
    {
        itemSnapshot = new string[payloadList.Items.Count];
        for (var a = 0; a < payloadList.Items.Count; a++)
        {
            var b = (PayloadListItem)payloadList.Items[a];
            // Each entry is the item text, a separator, and the payload in lower case. For
            // example, text "A" with payload "XyZ" gives "A", the separator, then "xyz".
            itemSnapshot[a] = b.Text + StringLookup.Get(-1445459727) + b.Payload().ToLowerInvariant();
            b = null;
        }
    }

    /// <summary>
    /// With one item selected, removes it and moves the selection to its neighbour. With several
    /// selected, removes them all and leaves nothing selected. With none selected, it only focuses
    /// the list.
    /// </summary>
    private void RemoveSelectedItems(ref ListView a)
    {
        a.Focus();
        if (a.SelectedItems.Count == 1)
        {
            // Index is read before removal, so after RemoveAt it points at the item that moved up
            // into the gap.
            var b = (a.SelectedItems[0]).Index;
            a.Items.RemoveAt(b);
            a.SelectedItems.Clear();
            // Example: with [A,B,C], removing B (index 1) selects C, now at index 1. Removing C
            // (index 2) makes Items[2] throw, so the catch selects index 1 (B). b-1 is valid here
            // because b > 0.
            if (b > 0)
            {
                try
                {
                    a.Items[b].Selected = true;
                    a.Items[b].Focused = true;
                    a.EnsureVisible(b);
                }
                catch
                {
                    a.Items[b - 1].Selected = true;
                    a.Items[b - 1].Focused = true;
                    a.EnsureVisible(b - 1);
                }
                return;
            }
            else
            {
                // Removing the first item selects the new first item if any remain. Emptying a
                // one-item list leaves no selection.
                if (b == 0 & a.Items.Count > 0)
                {
                    a.Items[b].Selected = true;
                    a.Items[b].Focused = true;
                    a.EnsureVisible(b);
                }
                return;
            }
        }
        else if (a.SelectedItems.Count > 1)
        {
            // Always removes SelectedItems[0], because the selected collection shrinks with each
            // removal; a foreach over it would change the collection while enumerating it.
            while (a.SelectedItems.Count > 0)
                a.Items.Remove(a.SelectedItems[0]);

            a.SelectedItems.Clear();
        }
    }

    /// <summary>
    /// Each button and its menu item share one state. The Count == 1 test short-circuits before
    /// SelectedItems[0] is indexed. Example: with 3 items and index 2 selected, down is off and up
    /// is on.
    /// </summary>
    private void UpdateMoveButtons(object a, System.EventArgs b)
    {
        moveDownButton.Enabled = moveDownMenuItem.Enabled = (payloadList.SelectedItems.Count == 1 && (payloadList.SelectedItems[0]).Index < payloadList.Items.Count - 1);
        moveUpButton.Enabled = moveUpMenuItem.Enabled = (payloadList.SelectedItems.Count == 1 && (payloadList.SelectedItems[0]).Index > 0);
    }

    /// <summary>
    /// Moves sourcePath to the front of recentSources, then rebuilds two sections of the settings
    /// file in memory and writes it back. Any exception is shown in a message box. recentSources
    /// has already changed by then, even if the file write fails.
    /// </summary>
    private void SaveSettings()
    {
        // Removes every copy before inserting, so the path ends up exactly once at index 0. For
        // example, [X,P,Y,P] with P gives [P,X,Y].
        while ((recentSources.Contains(sourcePath)))
            recentSources.Remove(sourcePath);
        recentSources.Insert(0, sourcePath);
        try
        {
            var a = new System.Collections.Specialized.StringCollection();
            // A missing file leaves the collection empty, and the header check below then starts
            // it from the header alone.
            if (System.IO.File.Exists(settingsFile)) {
                 ReadLines(settingsFile, ref a, false, false);
             }
            // Without the header line, the whole collection read from the file is discarded and
            // restarted with the header. With it, only the named section's entries are cleared
            // before being rewritten.
            if (!a.Contains(StringLookup.Get(-1445416798)))
            {
                a.Clear();
                a.Add(StringLookup.Get(-1445416798));
            }
            else
            {
                ConfigUtil.ClearSection(ref a, StringLookup.Get(-1445404472));
            }
            // Values are written only when they differ from their defaults, and flags only when
            // set, so a missing entry means the default. The mode index is always written.
            if (!selectionBox.Text.Equals(defaultSelection))
                this.AddToSection(StringLookup.Get(-1445433394) + selectionBox.Text, ref a, StringLookup.Get(-1445404472));
            this.AddToSection(StringLookup.Get(-1445026359) + modeCombo.SelectedIndex, ref a, StringLookup.Get(-1445404472));
            if (firstSettingCheck.Checked)
                this.AddToSection(StringLookup.Get(-1445027292), ref a, StringLookup.Get(-1445404472));
            if (secondSettingCheck.Checked)
                this.AddToSection(StringLookup.Get(-1445436259), ref a, StringLookup.Get(-1445404472));
            if (optionThirteen)
                this.AddToSection(StringLookup.Get(-1445027285), ref a, StringLookup.Get(-1445404472));
            if (recentSources.Count > 0)
            {
                // Recent entries are numbered from 1: key, number, separator, path.
                // recentSources[0] is written as entry 1.
                for (var b = 1; b <= recentSources.Count; b++)
                    this.AddToSection(StringLookup.Get(-1445321179) + b + StringLookup.Get(-1445416521) + recentSources[b - 1], ref a, StringLookup.Get(-1445404472));
            }
            // An empty entry goes after the section's values.
            this.AddToSection(string.Empty, ref a, StringLookup.Get(-1445404472));
            // Unlike the first section, a missing second header is appended rather than clearing
            // the collection, so the first section just written is kept.
            if (!a.Contains(StringLookup.Get(-1445027323)))
            {
                a.Add(StringLookup.Get(-1445027323));
            }
            else
            {
                ConfigUtil.ClearSection(ref a, StringLookup.Get(-1445027319));
            }
            // Compared with the ignoreCase comparison field, so a case-only difference from the
            // default device text is not saved.
            if (!discDeviceBox.Text.Equals(StringLookup.Get(-1445027213), ignoreCase))
                this.AddToSection(StringLookup.Get(-1445027231) + discDeviceBox.Text, ref a, StringLookup.Get(-1445027319));
            // Index 0 counts as the default and is left out.
            if (discSpeedCombo.SelectedIndex > 0)
                this.AddToSection(StringLookup.Get(-1445027246) + discSpeedCombo.SelectedIndex, ref a, StringLookup.Get(-1445027319));
            // Gated on the combo index but writes discModeValue, not the index itself.
            if (discModeCombo.SelectedIndex > 0)
                this.AddToSection(StringLookup.Get(-1445027252) + discModeValue, ref a, StringLookup.Get(-1445027319));
            if (discOptionCheck1.Checked)
                this.AddToSection(StringLookup.Get(-1445027140), ref a, StringLookup.Get(-1445027319));
            if (discOptionCheck2.Checked)
                this.AddToSection(StringLookup.Get(-1445027155), ref a, StringLookup.Get(-1445027319));
            if (discOptionCheck3.Checked)
                this.AddToSection(StringLookup.Get(-1445027174), ref a, StringLookup.Get(-1445027319));
            this.WriteLines(settingsFile, ref a, true);
        }
        catch (System.Exception c)
        {
            MessageBox.Show(c.Message);
        }
    }

    /// <summary>
    /// Shows a modal dialog with a localized title and message, and disposes it once it closes.
    /// </summary>
    private void OnAboutClick(object a, System.EventArgs b)
    {
        var c = new MainDialog();
        c.Text = lang[82];
        c.MessageLabel.Text = lang[83];
        c.ShowDialog();
        c.Dispose();
    }

    /// <summary>
    /// Each label is a localized caption with colons trimmed from both ends, then a separator, then
    /// the value.
    /// </summary>
    private void OnPropertiesClick(object a, System.EventArgs b)
    {
        var c = new PropertiesForm();
        c.Text = lang[419];
        c.NameBox.Text = (lang[12]).Trim(':') + StringLookup.Get(-1445321141) + selectionBox.Text;
        c.TypeBox.Text = (lang[407]).Trim(':') + StringLookup.Get(-1445321141) + lang[416];
        c.DetailLabel.Text = lang[10] + StringLookup.Get(-1445321141) + detailText;
        c.CaptionLabel.Text = (lang[418]).Trim(':') + StringLookup.Get(-1445321141);
        c.ValueLabel.Text = lang[417];
        c.CloseButton.Text = lang[614];
        // Puts ValueLabel directly to the right of CaptionLabel at its own Y, so the value follows
        // the caption whatever width the localized caption has.
        c.ValueLabel.Location = new System.Drawing.Point(c.CaptionLabel.Location.X + c.CaptionLabel.Width, c.ValueLabel.Location.Y);
        c.ShowDialog();
        c.Dispose();
    }

    /// <summary>
    /// Shared CheckedChanged handler. The image index is 1 when checked, 0 when unchecked, and 2 in
    /// the warning case below.
    /// </summary>
    private void OnOptionCheckedChanged(object a, System.EventArgs b)
    {
        CheckBox c = (CheckBox) a;
        if ((c.Checked))
            c.ImageIndex = 1;
        else
            c.ImageIndex = 0;
        // The non-short-circuit & evaluates all three operands, so the file check runs on every
        // change. When suppressWarnings is set, the message is skipped but image 2 is still
        // applied.
        if ((c.Checked) & c.Text.Equals(lang[19]) & System.IO.File.Exists(workingFolder + StringLookup.Get(-1445447522)))
        {
            if (!suppressWarnings)
                MessageBox.Show(Owner, lang[47], lang[7], MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            c.ImageIndex = 2;
        }
        this.UpdateEnabledStates();
        // Mirrors taskCheck2 into taskTwoSelected after navigation is updated.
        taskTwoSelected = taskCheck2.Checked;
    }

    /// <summary>
    /// Next is blocked only when all nine task checkboxes are clear. Each task page is skipped when
    /// its own checkbox is clear. extraPage is skipped unconditionally here.
    /// </summary>
    private void UpdateEnabledStates()
    {
        if (!taskCheck1.Checked & !taskCheck2.Checked & !taskCheck9.Checked & !taskCheck3.Checked & !taskCheck6.Checked & !taskCheck7.Checked & !taskCheck4.Checked & !taskCheck5.Checked & !taskCheck8.Checked)
            wizard.NextBlocked = true;
        else
            wizard.NextBlocked = false;
        wizard.UpdateNavigation();
        taskPage1.Skip = !taskCheck1.Checked;
        taskPage2.Skip = !taskCheck2.Checked;
        taskPage3.Skip = !taskCheck3.Checked;
        taskPage4.Skip = !taskCheck4.Checked;
        // taskCheck1 and taskCheck5 are not in this test. With only taskCheck1 checked,
        // optionsPage is skipped; checking taskCheck3 brings it back.
        optionsPage.Skip = (!taskCheck9.Checked & !taskCheck2.Checked & !taskCheck3.Checked & !taskCheck6.Checked & !taskCheck4.Checked & !taskCheck7.Checked && !taskCheck8.Checked);
        extraPage.Skip = true;
        taskPage5.Skip = !taskCheck5.Checked;
        taskPage6.Skip = !taskCheck6.Checked;
        taskPage7.Skip = !taskCheck7.Checked;
        taskPage8.Skip = !taskCheck8.Checked;
    }

    private void ReloadRecentMenus()
    {
        this.ShowMenuForMode( - 1);
    }

    /// <summary>
    /// Mode -1 rescans the presets folder into presetNames, presetsList and savedSessionsMenu.
    /// Other modes clear presetMenu and refill it from presetNames. Each preset gets a submenu with
    /// one localized action whose handler calls ApplyPreset with a mode-specific number, and the
    /// mode also sets button visibility. An unlisted mode still leaves presetMenu cleared and
    /// therefore disabled. Layout is suspended throughout so the panel is laid out once.
    /// </summary>
    private void ShowMenuForMode(int a)
    {
        wizard.ContentPanel.SuspendLayout();
        if (a == -1)
        {
            // If the folder is missing, presetNames, the list and the menu all keep their earlier
            // contents.
            if (System.IO.Directory.Exists(presetsDirectory))
            {
                var b = new System.IO.DirectoryInfo(presetsDirectory);
                presetNames.Clear();
                // List changes are marshalled through Invoke when called off the UI thread.
                if (presetsList.InvokeRequired)
                {
                    presetsList.Invoke(new ListViewAction(this.ClearListItems), presetsList);
                }
                else
                {
                    presetsList.Items.Clear();
                }
                // Files whose name ends with the companion suffix (the same suffix CopyIntoFolder
                // uses) are skipped, so each preset is listed once. The second column is the
                // file's last write time.
                foreach (var c in b.GetFiles(StringLookup.Get(-1445027191)))
                {
                    if (!c.Name.EndsWith(StringLookup.Get(-1445433574), ignoreCase))
                    {
                        var d = System.IO.Path.GetFileNameWithoutExtension(c.Name);
                        presetNames.Add(d);
                        var e = new ListViewItem(new[] { d, string.Format(StringLookup.Get(-1445027075), c.LastWriteTime) });
                        if (presetsList.InvokeRequired)
                        {
                            presetsList.Invoke(new AddItemDelegate(this.AddListItem), new object[] { presetsList, e });
                        }
                        else
                        {
                            presetsList.Items.Add(e);
                        }
                    }
                }
                // Each saved-sessions item saves over the preset of that name through
                // OnRecentItemClick. The menu is disabled when there are no presets.
                savedSessionsMenu.DropDownItems.Clear();
                foreach (string f in presetNames)
                {
                    var g = new ToolStripMenuItem();
                    g.Text = f;
                    g.Click += OnRecentItemClick;
                    savedSessionsMenu.DropDownItems.Add(g);
                }
                savedSessionsMenu.Enabled = (savedSessionsMenu.DropDownItems.Count > 0);
            }
        }
        else
        {
            presetMenu.DropDownItems.Clear();
            // Mode 4 calls RefreshUi first. Its action item reaches ApplyPreset with mode 2.
            if (a == 4)
            {
                this.RefreshUi();
                presetButton.Visible = true;
                importButton.Visible = extraButton.Visible = false;
                foreach (string h in presetNames)
                {
                    var i = new ToolStripMenuItem();
                    i.Text = h;
                    var j = new ToolStripMenuItem();
                    j.Text = lang[19];
                    j.Click += OnSubItemTwoClick;
                    i.DropDownItems.Add(j);
                    ((ToolStripDropDownMenu)i.DropDown).ShowImageMargin = false;
                    ((ToolStripDropDownMenu)i.DropDown).ShowCheckMargin = false;
                    presetMenu.DropDownItems.Add(i);
                }
            }
            else if (a == 3)
            {
                // The import and export items are added ahead of the presets, so in mode 3
                // presetMenu stays enabled even with no presets. Actions apply with mode 1.
                extraButton.Visible = false;
                presetButton.Visible = importButton.Visible = true;
                presetMenu.DropDownItems.Add(importMenuItem);
                presetMenu.DropDownItems.Add(exportMenuItem);
                foreach (string k in presetNames)
                {
                    var q = new ToolStripMenuItem();
                    q.Text = k;
                    var w = new ToolStripMenuItem();
                    w.Text = lang[18];
                    w.Click += OnSubItemOneClick;
                    q.DropDownItems.Add(w);
                    ((ToolStripDropDownMenu)q.DropDown).ShowImageMargin = false;
                    ((ToolStripDropDownMenu)q.DropDown).ShowCheckMargin = false;
                    presetMenu.DropDownItems.Add(q);
                }
            }
            else if (a == 9)
            {
                // Mode 9 applies presets with mode 3.
                extraButton.Visible = importButton.Visible = false;
                presetButton.Visible = true;
                foreach (string x in presetNames)
                {
                    var y = new ToolStripMenuItem();
                    y.Text = x;
                    var z = new ToolStripMenuItem();
                    z.Text = lang[20];
                    z.Click += OnSubItemThreeClick;
                    y.DropDownItems.Add(z);
                    ((ToolStripDropDownMenu)y.DropDown).ShowImageMargin = false;
                    ((ToolStripDropDownMenu)y.DropDown).ShowCheckMargin = false;
                    presetMenu.DropDownItems.Add(y);
                }
            }
            else if (a == 13)
            {
                // Mode 13 applies presets with mode 7.
                extraButton.Visible = importButton.Visible = false;
                presetButton.Visible = true;
                foreach (string aa in presetNames)
                {
                    var ad = new ToolStripMenuItem();
                    ad.Text = aa;
                    var ah = new ToolStripMenuItem();
                    ah.Text = lang[1176];
                    ah.Click += OnSubItemSevenClick;
                    ad.DropDownItems.Add(ah);
                    ((ToolStripDropDownMenu)ad.DropDown).ShowImageMargin = false;
                    ((ToolStripDropDownMenu)ad.DropDown).ShowCheckMargin = false;
                    presetMenu.DropDownItems.Add(ad);
                }
            }
            else if (a == 6)
            {
                // extraButton shows only when the first source type is selected. Actions apply
                // with mode 5.
                importButton.Visible = false;
                presetButton.Visible = true;
                extraButton.Visible = sourceTypeCombo.SelectedIndex == 0;
                foreach (string al in presetNames)
                {
                    var @as = new ToolStripMenuItem();
                    @as.Text = al;
                    var by = new ToolStripMenuItem();
                    by.Text = lang[22];
                    by.Click += OnSubItemFiveClick;
                    @as.DropDownItems.Add(by);
                    ((ToolStripDropDownMenu)@as.DropDown).ShowImageMargin = false;
                    ((ToolStripDropDownMenu)@as.DropDown).ShowCheckMargin = false;
                    presetMenu.DropDownItems.Add(@as);
                }
            }
            else if (a == 11)
            {
                // Mode 11 applies presets with mode 4.
                extraButton.Visible = importButton.Visible = false;
                presetButton.Visible = true;
                foreach (string ca in presetNames)
                {
                    var cg = new ToolStripMenuItem();
                    cg.Text = ca;
                    var cj = new ToolStripMenuItem();
                    cj.Text = lang[21];
                    cj.Click += OnSubItemFourClick;
                    cg.DropDownItems.Add(cj);
                    ((ToolStripDropDownMenu)cg.DropDown).ShowImageMargin = false;
                    ((ToolStripDropDownMenu)cg.DropDown).ShowCheckMargin = false;
                    presetMenu.DropDownItems.Add(cg);
                }
            }
            else if (a == 8)
            {
                // Mode 8 adds no items, so presetMenu ends up disabled.
                auxiliaryButton.Visible = true;
                presetButton.Visible = importButton.Visible = extraButton.Visible = false;
            }
            presetMenu.Enabled = (presetMenu.DropDownItems.Count > 0);
        }
        wizard.ContentPanel.ResumeLayout();
    }

    private void OnShowMenuThree(object a, System.EventArgs b)
    {
        this.ShowMenuForMode(3);
    }

    private void UpdateSearchButtons(object a, System.EventArgs b)
    {
        // Both controls are enabled only when the option box is checked and also enabled itself.
        searchTextBox.Enabled = searchButton.Enabled = searchOptionCheck.Checked & searchOptionCheck.Enabled;
    }

    private void OnHelpLinkClicked2(object a, System.Windows.Forms.LinkLabelLinkClickedEventArgs b)
    {
        // Any failure to start the process is swallowed, so the click does nothing.
        try
        {
            System.Diagnostics.Process.Start(StringLookup.Get(-1445027108));
        }
        catch
        {
        }
    }

    /// <summary>
    /// b appends a suffix to the full name, and c replaces the last character with that suffix. d
    /// is the extension length without the dot. c paths count only for a three-character extension
    /// (f), b paths only for a shorter one or none (g). Because &amp;&amp; binds tighter than ||,
    /// each "Exists(...) &amp;&amp; flag" pair is tested as one condition. Example: "x.abc" gives
    /// d=3, so the c form "x.ab"+suffix is tried. "x.ab" gives d=2, so "x.ab"+suffix is tried as b.
    /// An empty name makes Substring throw, and the catch returns false.
    /// </summary>
    public static bool HasMatchingFile(string a)
    {
        try
        {
            string b = a + StringLookup.Get(-1445446493);
            string c = a.Substring(0, a.Length - 1) + StringLookup.Get(-1445446493);
            int d = 0;
            if (a.IndexOf(extensionMark) > -1)
            {
                string e = System.IO.Path.GetExtension(a);
                d = (e.Length - 1);
            }
            bool f = (d == 3);
            bool g = (d < 3);
            if (System.IO.File.Exists(sourcePath + StringLookup.Get(-1445439731) + c) && f != false || System.IO.File.Exists(sourcePath + StringLookup.Get(-1445439731) + a) || System.IO.File.Exists(sourcePath + StringLookup.Get(-1445419215) + a) || System.IO.File.Exists(sourcePath + StringLookup.Get(-1445419246) + a) || System.IO.File.Exists(sourcePath + StringLookup.Get(-1445419178) + c) && f != false || System.IO.File.Exists(sourcePath + StringLookup.Get(-1445439731) + b) && g != false || System.IO.File.Exists(sourcePath + StringLookup.Get(-1445419229) + a) || System.IO.File.Exists(sourcePath + StringLookup.Get(-1445419263) + a) || System.IO.File.Exists(sourcePath + StringLookup.Get(-1445419152) + a) || System.IO.File.Exists(sourcePath + StringLookup.Get(-1445419161) + a) || System.IO.File.Exists(sourcePath + StringLookup.Get(-1445419178) + b) && g != false || System.IO.File.Exists(sourcePath + StringLookup.Get(-1445419323) + a) || knownFiles.Contains(a))
            {
                return true;
            }
            // The secondary folders are probed only when the primary probes and knownFiles found
            // nothing.
            if (includeSecondaryFolders)
            {
                if (System.IO.File.Exists(sourcePath + StringLookup.Get(-1445439713) + c) && f != false || System.IO.File.Exists(sourcePath + StringLookup.Get(-1445439713) + a) || System.IO.File.Exists(sourcePath + StringLookup.Get(-1445419200) + c) && f != false || System.IO.File.Exists(sourcePath + StringLookup.Get(-1445439713) + b) && g != false || (System.IO.File.Exists(sourcePath + StringLookup.Get(-1445419200) + b) && g != false))
                {
                    return true;
                }
            }
        }
        catch
        {
        }
        return false;
    }

    private void OnTreeAfterSelect(object a, TreeViewEventArgs b)
    {
        // SelectedNode is cast to CatalogNode, so the tree holds that node type.
        var c = ((CatalogNode)nodeTree.SelectedNode);
        this.ShowNodeDetails(c);
    }

    private void OnTreeMouseDown(object a, System.Windows.Forms.MouseEventArgs b)
    {
        // GetNodeAt returns null over empty space, which resets the cursor in ShowNodeDetails.
        var c = ((CatalogNode)nodeTree.GetNodeAt(b.X, b.Y));
        this.ShowNodeDetails(c);
    }

    /// <summary>
    /// Index is the node's position among its siblings. The label is rebuilt only when it differs
    /// from lastNodeIndex, so nodes at the same position under different parents count as already
    /// shown.
    /// </summary>
    private void ShowNodeDetails(CatalogNode a)
    {
        if (a != null)
        {
            nodeTree.Cursor = Cursors.Hand;
            int b = a.Index;
            if (b != lastNodeIndex)
            {
                nodeInfoLabel.Text = string.Empty;
                lastNodeIndex = b;
                nodeInfoLabel.Text = a.GetDescription();
                return;
            }
        }
        else
        {
            nodeTree.Cursor = Cursors.Default;
        }
    }

    private void OnShowMenuNine(object a, System.EventArgs b)
    {
        this.ShowMenuForMode(9);
    }

    private void UpdateRenameButton(object a, System.EventArgs b)
    {
        // Enabled only while the filter text is empty.
        renameButton.Enabled = (nameFilterBox.Text.Length == 0);
    }

    private void OnAddPairClick(object a, System.EventArgs b)
    {
        var c = new ScreenSettingsForm();
        c.Text = titlePrefix + lang[553];
        c.CancelButton.Text = lang[4];
        c.OkButton.Text = lang[614];
        DialogResult d = c.ShowDialog();
        if (d == DialogResult.OK)
        {
            // Width, separator, height; for example, 800 and 600 give "800", the separator, then
            // "600". An existing equal entry is selected rather than added again, so the combo
            // holds no duplicates.
            string e = c.WidthBox.Value + StringLookup.Get(-1445436928) + c.HeightBox.Value;
            if ((screenSizeCombo.Items.Contains(e)))
                screenSizeCombo.SelectedItem = e;
            else
            {
                screenSizeCombo.Items.Add(e);
                screenSizeCombo.SelectedItem = e;
            }
        }
        c.Dispose();
    }

    private void OnAddSingleClick(object a, System.EventArgs b)
    {
        var c = new CountLimitForm();
        c.Text = titlePrefix + lang[553];
        c.CancelButton.Text = lang[4];
        c.OkButton.Text = lang[614];
        DialogResult d = c.ShowDialog();
        if (d == DialogResult.OK)
        {
            // Value plus a fixed suffix, deduplicated against existing items as above.
            string e = c.ValueBox.Value + StringLookup.Get(-1445027035);
            if ((countLimitCombo.Items.Contains(e)))
                countLimitCombo.SelectedItem = e;
            else
            {
                countLimitCombo.Items.Add(e);
                countLimitCombo.SelectedItem = e;
            }
        }
        c.Dispose();
    }

    /// <summary>
    /// Example: with a wizard width of 600, the tree is 300 wide, the info box and status label are
    /// 225 wide, and both sit at x=308. The info box starts below the label's height.
    /// </summary>
    private void ResizeTreePanels()
    {
        componentTree.BeginUpdate();
        componentTree.Width = wizard.Width / 2;
        componentInfoBox.Width = componentStatusLabel.Width = (wizard.Width / 2 - 75);
        componentInfoBox.Location = new System.Drawing.Point(wizard.Width / 2 + 8, componentStatusLabel.Height);
        componentStatusLabel.Location = new System.Drawing.Point(componentInfoBox.Location.X, 0);
        componentTree.EndUpdate();
    }

    private void OnRenameProfileClick(object a, System.EventArgs b)
    {
        var c = new NameInputDialog();
        c.DismissButton.Text = lang[4];
        c.ConfirmButton.Text = lang[614];
        c.Text = titlePrefix + lang[597];
        DialogResult d = c.ShowDialog();
        if (d == DialogResult.OK)
        {
            bool e = false;
            string f = c.NameTextBox.Text;
            // Matching is exact and case-sensitive against the saved-sessions menu. A match asks
            // before overwriting. The menus are reloaded whatever the outcome.
            foreach (ToolStripMenuItem g in savedSessionsMenu.DropDownItems)
            {
                if (g.Text.Equals(f))
                {
                    e = true;
                    break;
                }
            }
            if (e)
            {
                d = MessageBox.Show(Owner, lang[600] + StringLookup.Get(-1445399037) + f + StringLookup.Get(-1445027025), lang[598], MessageBoxButtons.YesNo, MessageBoxIcon.Question);
                if (d == DialogResult.Yes)
                {
                    this.SavePreset(f);
                }
            }
            else
            {
                this.SavePreset(f);
            }
        }
        ReloadRecentMenus();
        c.Dispose();
    }

    private void OnRecentItemClick(object a, System.EventArgs b)
    {
        // Saves over the clicked name with no confirmation.
        this.SavePreset((a as ToolStripMenuItem).Text);
    }

    private void OnSubItemOneClick(object a, System.EventArgs b)
    {
        // OwnerItem is the preset-name item above the action, so its Text is the preset to apply.
        // The number matches the one ShowMenuForMode wired for this handler.
        this.ApplyPreset((a as ToolStripMenuItem).OwnerItem.Text, 1);
    }

    private void OnSubItemTwoClick(object a, System.EventArgs b)
    {
        this.ApplyPreset((a as ToolStripMenuItem).OwnerItem.Text, 2);
    }

    private void OnSubItemThreeClick(object a, System.EventArgs b)
    {
        this.ApplyPreset((a as ToolStripMenuItem).OwnerItem.Text, 3);
    }

    private void OnSubItemFourClick(object a, System.EventArgs b)
    {
        this.ApplyPreset((a as ToolStripMenuItem).OwnerItem.Text, 4);
    }

    private void OnSubItemSevenClick(object a, System.EventArgs b)
    {
        this.ApplyPreset((a as ToolStripMenuItem).OwnerItem.Text, 7);
    }

    private void OnSubItemFiveClick(object a, System.EventArgs b)
    {
        this.ApplyPreset((a as ToolStripMenuItem).OwnerItem.Text, 5);
    }

    private void OnExpandAllClick(object a, System.EventArgs b)
    {
        // Sets each top-level node to Checked, then redraws the tree.
        foreach (TreeNode c in componentTree.Nodes)
        {
            componentTree.SetNodeState(c, NodeKind.NodeCheckState.Checked);
        }
        this.RefreshTreeView();
    }

    private void OnCollapseAllClick(object a, System.EventArgs b)
    {
        // Sets each top-level node to Unchecked, then redraws the tree.
        foreach (TreeNode c in componentTree.Nodes)
        {
            componentTree.SetNodeState(c, NodeKind.NodeCheckState.Unchecked);
        }
        this.RefreshTreeView();
    }

    private void OnExpandTopLevelClick(object a, System.EventArgs b)
    {
        foreach (TreeNode c in componentTree.Nodes)
        {
            foreach (TreeNode d in c.Nodes)
            {
                // Only second-level nodes change. Each is checked when its text is in
                // recommendedItems and unchecked otherwise.
                if ((recommendedItems.Contains(d.Text)))
                    componentTree.SetNodeState(d, NodeKind.NodeCheckState.Checked);
                else
                    componentTree.SetNodeState(d, NodeKind.NodeCheckState.Unchecked);
            }
        }
        this.RefreshTreeView();
    }

    private void OnSyncTreeClick(object a, System.EventArgs b)
    {
        foreach (TreeNode c in componentTree.Nodes)
        {
            // Every child is cast to TreeItemNode. The | operator evaluates both tests. Children
            // that report enabled, or that sit under the localized parent, are unchecked; all
            // others are checked.
            foreach (TreeItemNode d in c.Nodes)
            {
                if (d.GetEnabled() | d.Parent.Text.Equals(lang[375]))
                {
                    componentTree.SetNodeState(d, NodeKind.NodeCheckState.Unchecked);
                }
                else
                {
                    componentTree.SetNodeState(d, NodeKind.NodeCheckState.Checked);
                }
            }
        }
        this.RefreshTreeView();
    }

    private void OnLayoutRefresh(object a, System.EventArgs b)
    {
        this.ResizeTreePanels();
        taskPage2.Refresh();
    }

    private void PaintStatusLine(object a, PaintEventArgs b)
    {
        // Draws only for a hovered item with a key whose text differs from the lookup value. Any
        // drawing exception is swallowed so painting goes on.
        if ((hoveredItem != null))
        {
            if (hoveredItem.Text != StringLookup.Get(-1445321028))
            {
                try
                {
                    if (hoveredItem.GetKey() != null)
                    {
                        if ((componentStatusLabel.Text != string.Empty))
                        {
                            // A one-pixel line at the label's Y that fades from the control colour
                            // to black, drawn only while the label has text.
                            System.Drawing.Rectangle c = new System.Drawing.Rectangle(0, componentStatusLabel.Location.Y, componentStatusLabel.Width, 1);
                            b.Graphics.FillRectangle(new System.Drawing.Drawing2D.LinearGradientBrush(c, System.Drawing.SystemColors.Control, System.Drawing.Color.Black, System.Drawing.Drawing2D.LinearGradientMode.Horizontal), c);
                        }
                        System.Drawing.Rectangle d = new System.Drawing.Rectangle(0, componentStatusLabel.Location.Y + 1, componentStatusLabel.Width, 15);
                        System.Drawing.Brush e = System.Drawing.Brushes.DarkBlue;
                        string f = string.Empty;
                        // Weights of 1 or more use one unit. Weights between 0 and 1 are
                        // multiplied by 1000 and use the other, so 0.25 becomes 250. A weight of 0
                        // or below leaves the text empty.
                        if (hoveredItem.GetWeight() >= 1)
                        {
                            var q = hoveredItem.GetWeight();
                            f = q.ToString(StringLookup.Get(-1445455066)) + lang[473];
                        }
                        else if (hoveredItem.GetWeight() > 0)
                        {
                            f = (hoveredItem.GetWeight() * 1000).ToString(StringLookup.Get(-1445384707)) + lang[731];
                        }
                        System.Drawing.StringFormat g = new System.Drawing.StringFormat();
                        g.Alignment = System.Drawing.StringAlignment.Far;
                        // The weight is right-aligned and the red marker left-aligned in the same
                        // 15-pixel band, one pixel below the line.
                        b.Graphics.DrawString(f, statusFont, e, d, g);
                        System.Drawing.StringFormat h = new System.Drawing.StringFormat();
                        h.Alignment = System.Drawing.StringAlignment.Near;
                        if (hoveredItem.GetEnabled())
                        {
                            System.Drawing.Brush i = System.Drawing.Brushes.Red;
                            b.Graphics.DrawString(lang[469], statusFont, i, d, h);
                        }
                    }
                }
                catch
                {
                }
            }
        }
    }

    private void OnResizeWidthChanged(object a, System.EventArgs b)
    {
        // Keeps the target 22 pixels wider than the source.
        widthTarget.Width = widthSource.Width + 22;
    }

    /// <summary>
    /// Acts only on names ending with the lookup suffix. It copies the file into presetsPath, which
    /// must end with a separator because it is concatenated directly, together with any companion
    /// file from the same folder. It then reloads the menus, applies the preset with mode 0 and
    /// unblocks Next.
    /// </summary>
    private void CopyIntoFolder(string a)
    {
        if (!a.EndsWith(StringLookup.Get(-1445447072), ignoreCase))
            return;
        string b = System.IO.Path.GetFileNameWithoutExtension(a);
        string c = System.IO.Path.GetExtension(a);
        string d = System.IO.Path.GetDirectoryName(a);
        string e = d + System.IO.Path.DirectorySeparatorChar + b + StringLookup.Get(-1445433574);
        string f = presetsPath + b + c;
        // A source that is already in the presets folder, compared with the ignoreCase comparison,
        // is left alone.
        if ((f.Equals(a, ignoreCase)))
            return;
        if (System.IO.File.Exists(f))
        {
            DialogResult g = MessageBox.Show(Owner, lang[600] + StringLookup.Get(-1445399037) + b + StringLookup.Get(-1445027025), lang[598], MessageBoxButtons.YesNo, MessageBoxIcon.Question);
            // Declining the overwrite skips only this copy. The companion copy and ApplyPreset
            // below still run.
            if (g == DialogResult.Yes)
            {
                DeleteFileIfExists(f);
                System.IO.File.Copy(a, f);
            }
        }
        else
        {
            System.IO.File.Copy(a, f);
        }
        if (System.IO.File.Exists(e))
        {
            DeleteFileIfExists(presetsPath + b + StringLookup.Get(-1445433574));
            System.IO.File.Copy(e, presetsPath + b + StringLookup.Get(-1445433574));
        }
        this.ReloadRecentMenus();
        this.ApplyPreset(b, 0);
        wizard.NextBlocked = false;
        // Off the UI thread, UpdateWizardButtons is invoked in place of the direct
        // UpdateNavigation call.
        if (wizard.InvokeRequired)
        {
            wizard.Invoke(new RefreshDelegate(this.UpdateWizardButtons));
        }
        else
        {
            wizard.UpdateNavigation();
        }
    }

    private bool IsReservedName(ref string a)
    {
        // True when the name is in any of the three collections.
        return (protectedItems.Contains(a) || keptItems.Contains(a) || requiredItems.Contains(a));
    }

    private void ShowOptionsDialog()
    {
        OptionsDialog a = new OptionsDialog();
        a.Text = titlePrefix + lang[609];
        a.HeaderLabel.Text = lang[613];
        a.OptionSix.Text = lang[610];
        a.OptionTwo.Text = lang[611];
        a.OptionSeven.Text = lang[612];
        a.OptionNine.Text = lang[615];
        a.OptionThirteen.Text = lang[631];
        a.OptionOne.Text = lang[133];
        a.OptionFour.Text = lang[511] + StringLookup.Get(-1445027055) + lang[492];
        a.OptionThree.Text = lang[191];
        a.OptionThree.Enabled = !optionThreeDisabled;
        a.OptionFive.Text = lang[890];
        a.OptionEight.Text = lang[919];
        a.OptionEight.Enabled = optionEightAvailable;
        a.OptionTen.Text = lang[1250];
        a.OptionEleven.Text = lang[165];
        // These boxes are enabled only for names IsReservedName accepts. OptionTwelve also needs
        // sourceVersion at or above minimumVersion.
        a.OptionEleven.Enabled = this.IsReservedName(ref lang[165]);
        a.OptionTwelve.Enabled = this.IsReservedName(ref lang[187]) && sourceVersion >= minimumVersion;
        a.OptionFiftyFour.Text = lang[167];
        a.OptionFiftyFour.Enabled = this.IsReservedName(ref lang[167]);
        a.OptionFiftyFive.Text = lang[1732];
        a.OptionTwelve.Text = lang[187];
        a.OkButton.Text = lang[614];
        a.CancelButton.Text = lang[4];
        a.OptionSix.Checked = optionSix;
        a.OptionTwo.Checked = optionTwo;
        a.OptionSeven.Checked = optionSeven;
        a.OptionNine.Checked = optionNine;
        a.OptionThirteen.Checked = optionThirteen;
        a.OptionOne.Checked = optionOne;
        a.OptionFour.Checked = optionFour;
        a.OptionThree.Checked = optionThree;
        a.OptionFive.Checked = optionFive;
        a.OptionEight.Checked = optionEight;
        a.OptionTen.Checked = optionTen;
        a.OptionEleven.Checked = optionEleven;
        a.OptionTwelve.Checked = optionTwelve;
        a.OptionFiftyFour.Checked = optionFiftyFour;
        a.OptionFiftyFive.Checked = optionFiftyFive;
        DialogResult b = a.ShowDialog();
        if (b == DialogResult.OK)
        {
            // Each option is stored as checked and enabled together, so a disabled box saves false
            // even if it showed a tick. Cancel leaves every option, the catalog and the tree
            // unchanged.
            optionSix = a.OptionSix.Checked && a.OptionSix.Enabled;
            optionTwo = a.OptionTwo.Checked && a.OptionTwo.Enabled;
            optionSeven = a.OptionSeven.Checked && a.OptionSeven.Enabled;
            optionNine = a.OptionNine.Checked && a.OptionNine.Enabled;
            optionThirteen = a.OptionThirteen.Checked && a.OptionThirteen.Enabled;
            optionOne = a.OptionOne.Checked && a.OptionOne.Enabled;
            optionFour = a.OptionFour.Checked && a.OptionFour.Enabled;
            optionThree = a.OptionThree.Checked && a.OptionThree.Enabled;
            optionFive = a.OptionFive.Checked && a.OptionFive.Enabled;
            optionEight = a.OptionEight.Checked && a.OptionEight.Enabled;
            optionTen = a.OptionTen.Checked && a.OptionTen.Enabled;
            optionEleven = a.OptionEleven.Checked && a.OptionEleven.Enabled;
            optionTwelve = a.OptionTwelve.Checked && a.OptionTwelve.Enabled;
            optionFiftyFour = a.OptionFiftyFour.Checked && a.OptionFiftyFour.Enabled;
            optionFiftyFive = a.OptionFiftyFive.Checked && a.OptionFiftyFive.Enabled;
            // The catalog is reloaded and the tree redrawn only after all options are stored.
            this.LoadCatalog();
            this.RefreshTreeView();
        }
        a.Dispose();
    }
}

/*
 * Event handlers and helpers for the main form: they fill and sort its lists, change check states
 * in its two trees, load text files into an output box, read a settings file, manage preset files,
 * and split a pasted key across five boxes. `RebuildItemList` is the entry point for the entry
 * list. It passes each candidate through `AddEntry`, which removes duplicates using the shared
 * `addedEntryKeys` and `excludedEntryKeys` sets. Four `stringTable` values (549, 471, 622 and 623)
 * serve as item states. `CycleSelectedItemState`, the mark handlers and `StatusTextFor` read and
 * write those states.
 */
using System;
using System.IO;
using System.Windows.Forms;

public sealed partial class MainForm : System.Windows.Forms.Form
{
    /// <summary>
    /// Flips the check state of second-level nodes in `featureTree` only; top-level nodes are left
    /// as they are. Any state other than `Unchecked` becomes `Unchecked`. The selection summary is
    /// refreshed once, after all nodes change.
    /// </summary>
    private void InvertTreeChecks(object a, EventArgs b)
    {
        foreach (TreeNode j in featureTree.Nodes)
        {
            foreach (TreeNode i in j.Nodes)
            {
                if (featureTree.GetCheckState(i) == NodeKind.NodeCheckState.Unchecked)
                    featureTree.SetCheckState(i, NodeKind.NodeCheckState.Checked);
                else
                    featureTree.SetCheckState(i, NodeKind.NodeCheckState.Unchecked);
            }
        }


        this.UpdateSelectionSummary();
    }

    /// <summary>
    /// Maps an item state string to its display text. Three of the four state values have their own
    /// text. Anything else, including `stringTable[549]` and unknown strings, falls through to the
    /// default text. If `a` is null, `Equals` throws.
    /// </summary>
    private string StatusTextFor(string a)
    {
        if (a.Equals(stringTable[471]))
            return StringLookup.GetString(-1445247463);
        if (a.Equals(stringTable[622]))
            return StringLookup.GetString(-1445247387);
        if (a.Equals(stringTable[623]))
            return StringLookup.GetString(-1445460213);
        return StringLookup.GetString(-1445239099);
    }

    /// <summary>
    /// Adds one row to `entryList`. `b` is the path or key and `a` is the value, passed to
    /// `ListEntry2` in the order `(b, a)`. `RebuildItemList` calls this for every candidate, so all
    /// filtering happens here rather than at the call sites.
    /// </summary>
    private void AddEntry(string a, string b)
    {

        // True only when `b` is non-empty and matches none of the 16 looked-up names under the
        // `ignoreCase` comparison. A key equal to any of those names is never listed.
        bool bmi = b != null && b.Length > 0 &&
            !b.Equals(StringLookup.GetString(-1445027045), ignoreCase) && !b.Equals(StringLookup.GetString(-1445027057), ignoreCase) &&
            !b.Equals(StringLookup.GetString(-1445026952), ignoreCase) && !b.Equals(StringLookup.GetString(-1445026974), ignoreCase) &&
            !b.Equals(StringLookup.GetString(-1445026987), ignoreCase) && !b.Equals(StringLookup.GetString(-1445026983), ignoreCase) &&
            !b.Equals(StringLookup.GetString(-1445026995), ignoreCase) && !b.Equals(StringLookup.GetString(-1445026894), ignoreCase) &&
            !b.Equals(StringLookup.GetString(-1445026908), ignoreCase) && !b.Equals(StringLookup.GetString(-1445026897), ignoreCase) &&
            !b.Equals(StringLookup.GetString(-1445026915), ignoreCase) && !b.Equals(StringLookup.GetString(-1445026943), ignoreCase) &&
            !b.Equals(StringLookup.GetString(-1445026827), ignoreCase) && !b.Equals(StringLookup.GetString(-1445026821), ignoreCase) &&
            !b.Equals(StringLookup.GetString(-1445026838), ignoreCase) && !b.Equals(StringLookup.GetString(-1445026856), ignoreCase);

        if (bmi)
        {
            // The lowercased key is the dedupe identity, so keys that differ only in case count as
            // one entry. The first one added wins.
            string bmj = b.ToLowerInvariant();
            // The entry is skipped when it is already listed, when the user excluded it, or when
            // the value is null or empty. Lookups that found nothing therefore add no row.
            if (!addedEntryKeys.Contains(bmj) && !excludedEntryKeys.Contains(bmj) && a != null && a.Length > 0)
            {
                ListEntry2 bmk = new ListEntry2(b, a);
                entryList.Items.Add(bmk);
                // The key is recorded only after the row is added, which keeps `addedEntryKeys`
                // and `entryList.Items` in step.
                addedEntryKeys.Add(bmj);
            }
        }
    }

    /// <summary>
    /// Rebuilds the entry list from the installed components and the target build. With `bml` true
    /// the list starts empty and every row ends in state 549. With `bml` false, new candidates are
    /// appended to the existing rows and existing states are kept, because `AddEntry` skips keys
    /// already present.
    /// </summary>
    private void RebuildItemList(bool bml)
    {

        // Returns before `BeginUpdate` while an operation is running, so no `BeginUpdate` call is
        // left without its `EndUpdate`.
        if (runningOperation != null)
            return;
        entryList.BeginUpdate();

        // Both the key set and the rows are cleared together; clearing only one would make
        // `AddEntry` skip or duplicate rows.
        if (bml)
        {
            addedEntryKeys.Clear();
            entryList.Items.Clear();
        }

        // Rows whose lowercased path the user has since excluded are removed, along with their
        // keys, so the key set stays matched to the rows.
        if (excludedEntryKeys.Count > 0)
        {
            foreach (ListEntry2 item in entryList.Items)
            {
                if (excludedEntryKeys.Contains(item.GetLowerPath()))
                {
                    entryList.Items.Remove(item);
                    addedEntryKeys.Remove(item.GetLowerPath());
                }
            }
        }

        if (HasComponent(ref stringTable[271]) && targetBuild >= buildLevel1) AddEntry(stringTable[1308], StringLookup.GetString(-1445279801));
        if (HasComponent(ref stringTable[547]) && targetBuild >= buildLevel1) AddEntry(stringTable[547], StringLookup.GetString(-1445026870));
        if (HasComponent(ref stringTable[275]) && targetBuild >= buildLevel1)
        {
            AddEntry(stringTable[1309], StringLookup.GetString(-1445027777));
            AddEntry(stringTable[1310], StringLookup.GetString(-1445027799));
        }
        if (HasComponent(ref stringTable[239])) AddEntry(stringTable[239], StringLookup.GetString(-1445027815));

        // The entries under this component are nested: 1507 and 1508 also need `buildLevel3`, and
        // 1509 additionally needs `platformFlag` to be false.
        if (HasComponent(ref stringTable[273]))
        {
            AddEntry(stringTable[273], StringLookup.GetString(-1445027827));
            if (targetBuild >= buildLevel3)
            {
                AddEntry(stringTable[1507], StringLookup.GetString(-1445027713));
                AddEntry(stringTable[1508], StringLookup.GetString(-1445027729));

                if (!platformFlag)
                    AddEntry(stringTable[1509], StringLookup.GetString(-1445027770));
            }
        }

        if (HasComponent(ref stringTable[327]))
        {
            AddEntry(stringTable[327], StringLookup.GetString(-1445260561));
            if (targetBuild >= buildLevel1) AddEntry(stringTable[1311], StringLookup.GetString(-1445027677));
        }
        if (HasComponent(ref stringTable[211])) AddEntry(stringTable[211], StringLookup.GetString(-1445457655));
        if (HasComponent(ref stringTable[241])) AddEntry(stringTable[241], StringLookup.GetString(-1445027694));
        // Unlike the others, this entry depends on a file existing under `sourcePath`, not on a
        // component check.
        if (File.Exists(sourcePath + StringLookup.GetString(-1445027707))) AddEntry(stringTable[1510], StringLookup.GetString(-1445027594));
        if (HasComponent(ref stringTable[357]) && targetBuild < buildLevel1) AddEntry(stringTable[357], StringLookup.GetString(-1445027592));
        if (HasComponent(ref stringTable[215]))
        {
            AddEntry(stringTable[215], StringLookup.GetString(-1445297359));
            if (targetBuild >= buildLevel4)
                AddEntry(stringTable[1511], StringLookup.GetString(-1445297376));
        }
        if (HasComponent(ref stringTable[257])) AddEntry(stringTable[1512], StringLookup.GetString(-1445455885));
        if (HasComponent(ref stringTable[536]) && targetBuild < buildLevel5) AddEntry(stringTable[536], StringLookup.GetString(-1445027614));
        if (HasComponent(ref stringTable[237])) AddEntry(stringTable[237], StringLookup.GetString(-1445271956));
        if (HasComponent(ref stringTable[337])) AddEntry(stringTable[337], StringLookup.GetString(-1445027627));

        // Added without any condition; `AddEntry`'s own filters still apply.
        AddEntry(stringTable[1513], StringLookup.GetString(-1445027644));

        // Added when the component is present, or, only when `targetBuild` equals `buildLevel4`,
        // when a matching file is found instead.
        if (HasComponent(ref stringTable[171]) || (targetBuild == buildLevel4 && HasMatchingFile(StringLookup.GetString(-1445299808))))
            AddEntry(stringTable[171], StringLookup.GetString(-1445027532));
        if (HasComponent(ref stringTable[1437])) AddEntry(stringTable[1437], StringLookup.GetString(-1445456989));

        if (HasComponent(ref stringTable[147])) AddEntry(stringTable[147], StringLookup.GetString(-1445027527));
        if (HasComponent(ref stringTable[492]))
            AddEntry(stringTable[1514], StringLookup.GetString(-1445027564));

        if (HasComponent(ref stringTable[149]))
            AddEntry(stringTable[1515], StringLookup.GetString(-1445027560));
        if (HasComponent(ref stringTable[235])) AddEntry(stringTable[235], StringLookup.GetString(-1445027570));
        if (HasComponent(ref stringTable[251])) AddEntry(stringTable[251], StringLookup.GetString(-1445273212));
        if (HasComponent(ref stringTable[307])) AddEntry(stringTable[307], StringLookup.GetString(-1445275014));
        if (HasComponent(ref stringTable[269])) AddEntry(stringTable[269], StringLookup.GetString(-1445027460));

        if (HasComponent(ref stringTable[267]))
        {
            AddEntry(stringTable[267], StringLookup.GetString(-1445267153));
            AddEntry(stringTable[1516], StringLookup.GetString(-1445027486));
        }
        if (HasComponent(ref stringTable[145])) AddEntry(stringTable[145], StringLookup.GetString(-1445354949));
        if (platformFlag) AddEntry(stringTable[1517], StringLookup.GetString(-1445027504));

        if (HasComponent(ref stringTable[321]))
        {
            // Only the first matching file pattern counts. Both branches use key 1603, so at most
            // one of the two entries appears.
            if (HasMatchingFile(StringLookup.GetString(-1445027507)))
                AddEntry(stringTable[1603], StringLookup.GetString(-1445027400));
            else if (HasMatchingFile(StringLookup.GetString(-1445249532)))
                AddEntry(stringTable[1603], StringLookup.GetString(-1445027409));

        }

        if (targetBuild >= buildLevel5) AddEntry(stringTable[1518], StringLookup.GetString(-1445027426));
        // Needs either exactly `buildLevel2`, or exactly `buildLevel5` together with
        // `platformFlag`.
        if ((targetBuild == buildLevel2) || (targetBuild == buildLevel5 && platformFlag)) AddEntry(stringTable[1519], StringLookup.GetString(-1445027456));
        if (HasComponent(ref stringTable[273]) && targetBuild >= buildLevel5 && platformFlag) AddEntry(stringTable[1520], StringLookup.GetString(-1445027344));
        if (targetBuild >= buildLevel6 && HasComponent(ref stringTable[321])) AddEntry(stringTable[1521], StringLookup.GetString(-1445027355));

        // Here the value comes from `FindAlternateValue` for the same key. If the lookup returns
        // null or an empty string, `AddEntry` drops the row.
        if (HasComponent(ref stringTable[455])) AddEntry(FindAlternateValue(StringLookup.GetString(-1445027351)), StringLookup.GetString(-1445027351));
        if (HasComponent(ref stringTable[483])) AddEntry(FindAlternateValue(StringLookup.GetString(-1445027364)), StringLookup.GetString(-1445027364));
        if (HasComponent(ref stringTable[305])) AddEntry(FindAlternateValue(StringLookup.GetString(-1445027389)), StringLookup.GetString(-1445027389));
        if (HasComponent(ref stringTable[951])) AddEntry(FindAlternateValue(StringLookup.GetString(-1445024195)), StringLookup.GetString(-1445024195));
        if (HasComponent(ref stringTable[485])) AddEntry(FindAlternateValue(StringLookup.GetString(-1445024217)), StringLookup.GetString(-1445024217));
        if (HasComponent(ref stringTable[485])) AddEntry(FindAlternateValue(StringLookup.GetString(-1445024235)), StringLookup.GetString(-1445024232));

        // Each custom entry must hold `key|value`: index 0 is the key and index 1 the value. An
        // entry without a `'|'` makes `s[1]` throw `IndexOutOfRangeException` and ends the rebuild
        // before `EndUpdate`.
        foreach (string t in customEntries)
        {
            string[] s = t.Split(new char[] { '|' });
            AddEntry(s[1], s[0]);
        }

        // These use `FindEntryValue`; the three without a component check are always tried.
        AddEntry(FindEntryValue(StringLookup.GetString(-1445024244)), StringLookup.GetString(-1445024244));
        AddEntry(FindEntryValue(StringLookup.GetString(-1445024142)), StringLookup.GetString(-1445024142));
        AddEntry(FindEntryValue(StringLookup.GetString(-1445024153)), StringLookup.GetString(-1445024153));
        if (HasComponent(ref stringTable[249])) AddEntry(FindEntryValue(StringLookup.GetString(-1445024174)), StringLookup.GetString(-1445024174));
        if (HasComponent(ref stringTable[245])) AddEntry(FindEntryValue(StringLookup.GetString(-1445024179)), StringLookup.GetString(-1445024179));

        if (HasComponent(ref stringTable[143]))
            AddEntry(FindPrimarySetting(StringLookup.GetString(-1445326828)), StringLookup.GetString(-1445326828));
        AddEntry(FindPrimarySetting(StringLookup.GetString(-1445024073)), StringLookup.GetString(-1445024073));
        AddEntry(FindPrimarySetting(StringLookup.GetString(-1445024091)), StringLookup.GetString(-1445024091));
        if (HasComponent(ref stringTable[331])) AddEntry(FindPrimarySetting(StringLookup.GetString(-1445356184)), StringLookup.GetString(-1445356184));
        AddEntry(FindPrimarySetting(StringLookup.GetString(-1445024108)), StringLookup.GetString(-1445024108));
        AddEntry(FindPrimarySetting(StringLookup.GetString(-1445024123)), StringLookup.GetString(-1445024123));

        AddEntry(FindSecondarySetting(StringLookup.GetString(-1445024117)), StringLookup.GetString(-1445024117));
        // After a full reload, every row, old or new, is reset to state 549.
        if (bml)
        {
            foreach (ListEntry2 item in entryList.Items)
            {
                item.SetSubtitle(stringTable[549]);
            }
        }
        entryList.EndUpdate();
    }

    private void OnReloadClick(object sender, EventArgs e)
    {
        this.RebuildItemList(true);
    }

    private void OnExpandAllClick2(object a, EventArgs b)
    {
        featureTree.ExpandAll();
    }

    private void OnCollapseAllClick2(object a, EventArgs b)
    {
        featureTree.CollapseAll();
    }

    /// <summary>
    /// Steps the single selected row through four states: 549 → 471 → 622 → 623 → 549. A subtitle
    /// outside these four is left unchanged. Nothing happens when zero rows or more than one row
    /// are selected.
    /// </summary>
    private void CycleSelectedItemState()
    {
        if (entryList.SelectedItems.Count == 1)
        {
            ListEntry2 t = (ListEntry2)entryList.SelectedItems[0];

            if (t.GetSubtitle().Equals(stringTable[549]))
                t.SetSubtitle(stringTable[471]);
            else if (t.GetSubtitle().Equals(stringTable[471]))
                t.SetSubtitle(stringTable[622]);
            else if (t.GetSubtitle().Equals(stringTable[622]))
                t.SetSubtitle(stringTable[623]);
            else if (t.GetSubtitle().Equals(stringTable[623]))
                t.SetSubtitle(stringTable[549]);
        }
    }

    private void OnCycleStateClick(object a, EventArgs e)
    {
        this.CycleSelectedItemState();
    }

    /// <summary>
    /// Fills the list width less 130 pixels with column 0 and fixes column 1 at 100. For example, a
    /// width of 530 gives 400 and 100. The header control is placed 3 pixels left of column 0's
    /// right edge, so it follows any resize.
    /// </summary>
    private void OnResizeColumns(object a, EventArgs b)
    {
        entryList.Columns[0].Width = entryList.Width - 130;
        entryList.Columns[1].Width = 100;

        this.entryHeaderControl.Location = new System.Drawing.Point(entryList.Columns[0].Width - 3, 2);
    }

    /// <summary>
    /// Clicking a different column starts at ascending; clicking the current `sortColumn` again
    /// flips the direction.
    /// </summary>
    private void OnColumnClick(object a, ColumnClickEventArgs b)
    {
        if (b.Column != sortColumn)
        {
            sortColumn = b.Column;
            entryList.Sorting = SortOrder.Ascending;
        }
        else
        {
            entryList.Sorting = ((entryList.Sorting == SortOrder.Ascending) ? SortOrder.Descending : SortOrder.Ascending);
        }

        entryList.Sort();
        // A new `ListViewItemComparer` is built for the clicked column and the current direction
        // on every click.
        entryList.ListViewItemSorter = new ListViewItemComparer(b.Column, entryList.Sorting);
    }

    private void OnShowAboutClick(object a, EventArgs b)
    {
        // The about text joins five `stringTable` values with the same looked-up string between
        // each pair.
        MessageBox.Show(this.Owner, stringTable[620] + StringLookup.GetString(-1445233652) + stringTable[618] + StringLookup.GetString(-1445233652) + stringTable[617] +
             StringLookup.GetString(-1445233652) + stringTable[619] + StringLookup.GetString(-1445233652) + stringTable[1472], stringTable[55],
            MessageBoxButtons.OK, MessageBoxIcon.Information);
    }

    /// <summary>
    /// Only Return triggers a search. `Handled` is set so the key gets no further default
    /// processing.
    /// </summary>
    private void OnSearchKeyDown(object a, KeyEventArgs b)
    {
        if (b.KeyCode.Equals(Keys.Return))
        {
            b.Handled = true;
            this.RunSearch(false);
        }
    }

    private void OnSearchClick(object a, EventArgs e)
    {
        this.RunSearch(false);
    }

    /// <summary>
    /// Reloads the catalog only when at least one of the 14 dirty flags is set. The options dialog
    /// then opens unless `LoadSettings` found the line that sets `suppressOptionsDialog`.
    /// </summary>
    private void OnUpdateCheck(object a, EventArgs b)
    {
        if (catalogDirty1 || catalogDirty2 || catalogDirty3 || catalogDirty4 || catalogDirty5 || catalogDirty6 || catalogDirty7 || catalogDirty8 || catalogDirty9 || catalogDirty10 || catalogDirty11 || catalogDirty12 || catalogDirty13 || catalogDirty14)
            this.LoadCatalog();
        if (!suppressOptionsDialog)
            this.ShowOptionsDialog();
    }

    /// <summary>
    /// Clears the output box, then appends each trimmed line of the chosen file. The platform
    /// directory separator and two other substrings are replaced, and each line is wrapped in a
    /// looked-up prefix and suffix. The file is read with `Encoding.Default`.
    /// </summary>
    private void OnLoadFileClick(object a, EventArgs b)
    {
        OpenFileDialog dlg = new OpenFileDialog();
        dlg.Filter = StringLookup.GetString(-1445024026);
        DialogResult dr = dlg.ShowDialog();
        if (dr == DialogResult.OK)
        {
            outputBox.Clear();
            using (StreamReader sr = new StreamReader((dlg.FileName), System.Text.Encoding.Default))
            {
                for (string s = sr.ReadLine(); s != null; s = sr.ReadLine())
                {
                    s = s.Trim();
                    outputBox.AppendText(StringLookup.GetString(-1445024034) +
                    s.Replace(System.IO.Path.DirectorySeparatorChar.ToString(), StringLookup.GetString(-1445024062)).Replace(StringLookup.GetString(-1445330342), StringLookup.GetString(-1445024053)).Replace(StringLookup.GetString(-1445023940), StringLookup.GetString(-1445023962)) + StringLookup.GetString(-1445023954));
                }
            }


        }
    }

    /// <summary>
    /// Hides all three hint panels, then unlocks the page panel before redrawing it.
    /// </summary>
    private void OnHidePanels(object a, EventArgs b)
    {
        hintPanel1.Visible = hintPanel2.Visible = hintPanel3.Visible = false;
        pagePanel.Locked = false; pagePanel.UpdateView();
    }

    private void OnActivateSelection(object a, EventArgs b)
    {
        LoadSelectedItem();
        return;
    }


    /// <summary>
    /// Acts only when at least one preset is selected, and uses the first selected one.
    /// `LoadPreset` is called with 0 as its second argument. The panel is then unlocked and
    /// redrawn.
    /// </summary>
    private void LoadSelectedItem()
    {

        if (presetList.SelectedItems.Count > 0)
        {
            presetLabel.Text = stringTable[104];
            LoadPreset(presetList.SelectedItems[0].Text, 0);
            pagePanel.Locked = false;
            // When called off the UI thread, the redraw is marshalled through `Invoke` to
            // `RefreshPanelView`; otherwise `UpdateView` runs directly.
            if (pagePanel.InvokeRequired)
                pagePanel.Invoke(new RefreshDelegate(RefreshPanelView));
            else
                pagePanel.UpdateView();
        }

        return;
    }

    private void OnSelectionChanged(object a, EventArgs b)
    {
        // The action button is enabled only for exactly one selection.
        presetActionButton.Enabled = (presetList.SelectedItems.Count == 1);
    }

    /// <summary>
    /// The filter is a `stringTable` label joined with a looked-up pattern; the chosen file is
    /// handed to `CopyIntoFolder`.
    /// </summary>
    private void OnImportFileClick(object a, EventArgs b)
    {
        OpenFileDialog dlg = new OpenFileDialog();
        dlg.Filter = stringTable[599] + StringLookup.GetString(-1445023983);
        DialogResult dr = dlg.ShowDialog();
        if (dr == DialogResult.OK)
        {
            CopyIntoFolder(dlg.FileName);
        }
    }

    private void OnOpenSelectedClick(object a, EventArgs b)
    {

        this.LoadSelectedItem();
    }

    /// <summary>
    /// The menu is rebuilt on every opening: it is empty with no selection, and otherwise holds
    /// four fixed items plus a new item with a looked-up caption in second place.
    /// </summary>
    private void OnListContextMenuOpening(object a, EventArgs b)
    {
        entryContextMenu.MenuItems.Clear();
        if (entryList.SelectedItems.Count > 0)
        {
            entryContextMenu.MenuItems.AddRange(
                new System.Windows.Forms.MenuItem[] {
                    this.entryMenuItem1,
                    new System.Windows.Forms.MenuItem(StringLookup.GetString(-1445460137)),
            this.entryMenuItem2,
            this.entryMenuItem3,
            this.entryMenuItem4});
        }
    }

    /// <summary>
    /// The four mark handlers set the same state on every selected row. These handlers set a state
    /// directly, whereas `CycleSelectedItemState` steps through them.
    /// </summary>
    private void OnMarkSelectedDone(object a, EventArgs e)
    {
        for (int i = 0; i < entryList.SelectedItems.Count; i++)
            ((ListEntry2)entryList.SelectedItems[i]).SetSubtitle(stringTable[623]);
    }

    private void OnMarkSelectedPartial(object a, EventArgs e)
    {
        for (int i = 0; i < entryList.SelectedItems.Count; i++)
            ((ListEntry2)entryList.SelectedItems[i]).SetSubtitle(stringTable[622]);
    }

    private void OnMarkSelectedFlagged(object a, EventArgs e)
    {
        for (int i = 0; i < entryList.SelectedItems.Count; i++)
            ((ListEntry2)entryList.SelectedItems[i]).SetSubtitle(stringTable[471]);
    }

    private void OnMarkSelectedNone(object a, EventArgs e)
    {
        for (int i = 0; i < entryList.SelectedItems.Count; i++)
            ((ListEntry2)entryList.SelectedItems[i]).SetSubtitle(stringTable[549]);
    }

    /// <summary>
    /// Clears the output box and rewrites the chosen log file line by line. Lines ending or
    /// starting with any of the five looked-up markers are skipped, as are lines shorter than 8
    /// characters. A line starting with the header marker is written as a block: its text from
    /// character 8 onward, wrapped in a looked-up prefix and suffix, with a line of its own before
    /// and after.
    /// </summary>
    private void OnLoadLogFile(object a, EventArgs e)
    {
        OpenFileDialog dlg = new OpenFileDialog();
        dlg.Filter = StringLookup.GetString(-1445023986);
        DialogResult dr = dlg.ShowDialog();
        if (dr == DialogResult.OK)
        {
            outputBox.Clear();
            using (StreamReader sr = new StreamReader((dlg.FileName), System.Text.Encoding.Default))
            {
                // The counter starts at -2 and is incremented for every line read, including
                // skipped ones. So the first line counts as -1, the third as 1, and the twelfth as
                // 10.
                int lineNumber = -2;
                for (string s = sr.ReadLine(); s != null; s = sr.ReadLine())
                {
                    s = s.Trim();
                    lineNumber += 1;
                    // The length check guarantees that `Substring(8)` below cannot run past the
                    // end of the line.
                    if (!s.EndsWith(StringLookup.GetString(-1445023898)) && !s.EndsWith(StringLookup.GetString(-1445023894)) && !s.StartsWith(StringLookup.GetString(-1445023936)) && !s.StartsWith(StringLookup.GetString(-1445237342)) && !s.StartsWith(StringLookup.GetString(-1445023927), ignoreCase) && s.Length >= 8)
                    {
                        if (s.StartsWith(StringLookup.GetString(-1445023814), ignoreCase))
                        {
                            outputBox.AppendText(StringLookup.GetString(-1445439494));
                            outputBox.AppendText(StringLookup.GetString(-1445322295) + s.Substring(8) + StringLookup.GetString(-1445023832));
                            outputBox.AppendText(StringLookup.GetString(-1445439494));
                        }
                        else
                        {
                            // Other lines have separators and several substrings replaced,
                            // trailing `';'` characters trimmed, and a looked-up suffix appended.
                            // The `'\''` to `'\''` replacement leaves the text unchanged.
                            s = s.Replace(StringLookup.GetString(-1445024062), System.IO.Path.DirectorySeparatorChar.ToString()).Replace(StringLookup.GetString(-1445023855), StringLookup.GetString(-1445459727)).Replace('\'', '\'').Replace(StringLookup.GetString(-1445023846), StringLookup.GetString(-1445459831)).Replace(StringLookup.GetString(-1445023863), StringLookup.GetString(-1445459831)).TrimEnd(new char[] { ';' }).Replace(StringLookup.GetString(-1445023752), StringLookup.GetString(-1445023774)).Replace(StringLookup.GetString(-1445023765), keyValueSeparator.ToString()) + StringLookup.GetString(-1445439494);
                            // One substitution string is chosen by counter range: below 10, 10 to
                            // 99, or 100 and up. For example, the fifth line (counter 3) uses the
                            // first, and the 105th line (counter 103) uses the last.
                            if (lineNumber < 10)
                            {
                                outputBox.AppendText(s.Replace(StringLookup.GetString(-1445023778), StringLookup.GetString(-1445385869)).Replace(StringLookup.GetString(-1445023801), StringLookup.GetString(-1445385869)));
                            }
                            else if (lineNumber < 100)
                            {
                                outputBox.AppendText(s.Replace(StringLookup.GetString(-1445023778), StringLookup.GetString(-1445385974)).Replace(StringLookup.GetString(-1445023801), StringLookup.GetString(-1445385974)));
                            }
                            else
                            {
                                outputBox.AppendText(s.Replace(StringLookup.GetString(-1445023778), StringLookup.GetString(-1445459831)).Replace(StringLookup.GetString(-1445023801), StringLookup.GetString(-1445459831)));
                            }
                        }
                    }
                }
            }

        }
    }
    /// <summary>
    /// Restricts the numeric box to a range. Text equal to `stringTable[549]` is left alone. Empty
    /// text and 0 are replaced with one looked-up default, and values above 16777215 with another.
    /// Negative numbers pass unchanged.
    /// </summary>
    private void OnValidateNumericInput(object a, EventArgs b)
    {
        try
        {
            if (!numericBox.Text.Equals(stringTable[549]))
            {
                if (numericBox.Text.Length > 0)
                {
                    int n = System.Convert.ToInt32(numericBox.Text);
                    if (n > 16777215) numericBox.Text = StringLookup.GetString(-1445023800);
                    else if (n == 0) numericBox.Text = StringLookup.GetString(-1445441164);
                }
                else numericBox.Text = StringLookup.GetString(-1445441164);
            }
        }
        catch
        {
            // Non-numeric or out-of-`Int32`-range text makes `Convert.ToInt32` throw. The text is
            // then reset to the default, and the caret is moved to index 2.
            numericBox.Text = StringLookup.GetString(-1445441164);
            numericBox.SelectionStart = 2;
        }
    }

    /// <summary>
    /// Reads a settings file line by line, using the encoding that `DetectEncoding` returns for it.
    /// Each trimmed line is matched against looked-up prefixes in order, and the first match wins.
    /// Values are taken after the first `keyValueSeparator`; if that separator is missing,
    /// `IndexOf` returns -1 and the whole line becomes the value.
    /// </summary>
    public void LoadSettings(string a)
    {
        using (StreamReader sr = new StreamReader((a), DetectEncoding(a)))
        {
            for (string s = sr.ReadLine(); s != null; s = sr.ReadLine())
            {
                s = s.Trim();
                if (s.StartsWith(StringLookup.GetString(-1445246244), ignoreCase))
                {
                    // A saved selection is applied only if the combo already holds that item, so
                    // unknown values are ignored.
                    if (settingCombo.Items.Contains(s.Substring(s.IndexOf(keyValueSeparator) + 1).Trim()))
                        settingCombo.SelectedItem = s.Substring(s.IndexOf(keyValueSeparator) + 1).Trim();
                }
                else if (s.StartsWith(StringLookup.GetString(-1445246269), ignoreCase))
                {
                    // Flag lines only switch options on. A missing line leaves the current value
                    // unchanged rather than clearing it.
                    optionCheckBox.Checked = true;
                }
                else if (s.StartsWith(StringLookup.GetString(-1445246158), ignoreCase))
                    priorityComboMirror.SelectedIndex = priorityCombo.SelectedIndex = System.Convert.ToInt32(s.Substring(s.IndexOf(keyValueSeparator) + 1).Trim());
                else if (s.StartsWith(StringLookup.GetString(-1445246174), ignoreCase))
                    autoCheckBox.Checked = true;
                else if (s.StartsWith(StringLookup.GetString(-1445246190), ignoreCase))
                    suppressOptionsDialog = true;
                else if (s.StartsWith(StringLookup.GetString(-1445246196), ignoreCase))
                {
                    // Empty path values are skipped. The first path also becomes the combo text,
                    // but only when the combo text is still empty.
                    string p = s.Substring(s.IndexOf(keyValueSeparator) + 1).Trim();
                    if (p.Length > 0)
                    {
                        if (recentPathCombo.Text.Length == 0) recentPathCombo.Text = p;
                        recentPathCombo.Items.Add(p);
                        recentPaths.Add(p);
                        // Leaves the whole read loop, so once a fifth path is added (Count 5 > 4),
                        // no later line of the file is read, including other settings.
                        if (recentPaths.Count > 4) break;
                    }
                }
            }
        }
    }

    /// <summary>
    /// Applies the chosen index as the process priority, mirrors it into the second combo, and
    /// returns focus to the page panel's target.
    /// </summary>
    private void OnSyncSelectionIndex(object sender, EventArgs e)
    {
        this.SetProcessPriority(priorityCombo.SelectedIndex);
        priorityComboMirror.SelectedIndex = priorityCombo.SelectedIndex;
        pagePanel.FocusTarget.Focus();
    }

    /// <summary>
    /// `selectedTreeNode` becomes null when the selected node is not a `TreeItemNode`, because the
    /// failed cast is caught. A null selection also casts to null. Node info and the summary are
    /// refreshed either way.
    /// </summary>
    private void OnTreeAfterSelect2(object a, TreeViewEventArgs b)
    {
        try
        {
            selectedTreeNode = (TreeItemNode)featureTree.SelectedNode;
        }
        catch
        {
            selectedTreeNode = null;
        }
        this.ShowNodeInfo();
        this.UpdateSelectionSummary();
    }

    private void OnShowInfoClick(object a, EventArgs b)
    {
        MessageBox.Show(this.Owner,
                stringTable[833], infoTitleLabel.Text, MessageBoxButtons.OK, MessageBoxIcon.Information);
    }

    /// <summary>
    /// Loads the four current path options into the dialog and labels it. The options are written
    /// back only when the user confirms with OK; Cancel leaves all four unchanged. The `using`
    /// block disposes the dialog on every path.
    /// </summary>
    private void OnEditPathsClick(object a, EventArgs b)
    {
        using (PathsDialog dlg = new PathsDialog())
        {
            dlg.Text = stringTable[82];
            dlg.FirstPath(pathOption1);
            dlg.SecondPath(pathOption2);
            dlg.ThirdPath(pathOption3);
            dlg.FourthPath(pathOption4);

            dlg.captionLabel1.Text = stringTable[843];
            dlg.hintLabel1.Text = stringTable[844];
            dlg.captionLabel2.Text = stringTable[845];
            dlg.hintLabel2.Text = stringTable[846];
            dlg.captionLabel3.Text = stringTable[928];
            dlg.hintLabel3.Text = stringTable[929];
            dlg.captionLabel4.Text = stringTable[1223];
            dlg.hintLabel4.Text = stringTable[1224];


            // The fourth browse button works only when a folder under `sourcePath` exists and
            // `targetBuild` is at least `buildLevel2`.
            if (!(System.IO.Directory.Exists(sourcePath + StringLookup.GetString(-1445424115))) || targetBuild < buildLevel2)
                dlg.browseButton4.Enabled = false;

            dlg.browseButton1.Text = dlg.browseButton2.Text = dlg.browseButton3.Text = dlg.browseButton4.Text = stringTable[634];


            DialogResult dr = dlg.ShowDialog();

            if (dr == DialogResult.OK)
            {
                pathOption1 = dlg.FirstPath();
                pathOption2 = dlg.SecondPath();
                pathOption3 = dlg.ThirdPath();
                pathOption4 = dlg.FourthPath();


            }
        }
    }



    /// <summary>
    /// Opens the text of column 5 of the first selected result. Any failure, including no
    /// selection, is swallowed.
    /// </summary>
    private void OnOpenItemLinkClick(object a, EventArgs b)
    {
        try { System.Diagnostics.Process.Start(resultList.SelectedItems[0].SubItems[5].Text); }
        catch { }
    }
    /// <summary>
    /// Space cycles the selected row's state. `Handled` is set for every character, not only space,
    /// so no typed character reaches the list's default handling.
    /// </summary>
    private void OnKeyPressSpace(object a, KeyPressEventArgs b)
    {
        if (b.KeyChar == ' ')
            this.CycleSelectedItemState();
        b.Handled = true;
    }

    private void OnRefreshAllClick(object a, EventArgs b)
    {
        this.RefreshAllLists();
    }

    /// <summary>
    /// Runs the help file through `ShellLauncher` with a looked-up verb and this form's handle as
    /// owner.
    /// </summary>
    private void OnShowHelpDialog(object a, EventArgs b)
    {
        ShellLauncher tc = new ShellLauncher();
        tc.Verb = StringLookup.GetString(-1445024705);
        tc.File = helpFilePath;
        tc.OwnerHandle = this.Handle;
        tc.Launch();
    }

    /// <summary>
    /// Shows the item picker and, on OK, fills `pickedItems` with each item's text plus one of two
    /// looked-up suffixes chosen by its check state, then reloads the catalog. `pickedItems` is
    /// cleared afterwards whatever the result, so it holds data only while `LoadCatalog` runs.
    /// </summary>
    private void OnChooseItemsClick(object a, EventArgs b)
    {
        this.UpdateSelectionSummary();
        ItemPickerForm tc = new ItemPickerForm();
        tc.Text = stringTable[889];
        tc.StatusLabel.Text = stringTable[905];
        tc.CancelButton.Text = stringTable[4];
        tc.OkButton.Text = stringTable[614];
        tc.SearchBox.Text = string.Empty;
        // The handler is detached while the initial search text is set, so `OnSearchTextChanged`
        // does not run for that text. It is attached again after focusing.
        tc.SearchBox.TextChanged -= new EventHandler(tc.OnSearchTextChanged);
        tc.SearchBox.Text = stringTable[906];
        tc.SearchBox.Focus();
        tc.SearchBox.TextChanged += new EventHandler(tc.OnSearchTextChanged);
        DialogResult dr = tc.ShowDialog();
        if (dr.Equals(DialogResult.OK))
        {
            for (int i = 0; i < tc.ItemList.Items.Count; i++)
            { if (tc.ItemList.Items[i].Checked) pickedItems.Add(tc.ItemList.Items[i].Text + StringLookup.GetString(-1445024723)); else pickedItems.Add(tc.ItemList.Items[i].Text + StringLookup.GetString(-1445024746)); }
            this.LoadCatalog();
        }
        pickedItems.Clear();
        tc.Dispose();
    }

    /// <summary>
    /// Column 0 gets 160 pixels and columns 2 to 4 get 80 each, 400 fixed in total. Columns 1 and 5
    /// share the width less 420. For example, a width of 820 gives each 200, leaving 20 pixels
    /// unassigned. The selected row, or otherwise the first row, is then scrolled into view.
    /// </summary>
    private void OnResizeResultColumns(object a, EventArgs b)
    {
        resultList.BeginUpdate();
        resultList.Columns[0].Width = 160;
        resultList.Columns[2].Width = resultList.Columns[3].Width = resultList.Columns[4].Width = 80;
        resultList.Columns[5].Width = resultList.Columns[1].Width = (resultList.Width - 420) / 2;
        if (resultList.SelectedItems.Count > 0) { resultList.EnsureVisible(resultList.SelectedItems[0].Index); }
        else if (resultList.Items.Count > 0) { resultList.EnsureVisible(0); }
        resultList.EndUpdate();
    }

    private void OnOpenHomepageClick(object a, EventArgs b)
    {
        try { System.Diagnostics.Process.Start(StringLookup.GetString(-1445024737)); } catch { }
    }

    /// <summary>
    /// Sets only top-level nodes of `componentTree`; the summary is refreshed once at the end.
    /// </summary>
    private void OnCheckAllNodes(object a, EventArgs b)
    {
        foreach (TreeNode n in componentTree.Nodes)
            componentTree.SetCheckState(n, NodeKind.NodeCheckState.Checked);
        this.UpdateSelectionSummary();
    }

    private void OnUncheckAllNodes(object a, EventArgs b)
    {
        foreach (TreeNode n in componentTree.Nodes)
            componentTree.SetCheckState(n, NodeKind.NodeCheckState.Unchecked);
        this.UpdateSelectionSummary();
    }

    /// <summary>
    /// Same inversion as `InvertTreeChecks`, applied to `componentTree`: only second-level nodes
    /// change, and non-`Unchecked` states become `Unchecked`.
    /// </summary>
    private void OnInvertNodeChecks(object a, EventArgs b)
    {
        foreach (TreeNode j in componentTree.Nodes)
        {
            foreach (TreeNode i in j.Nodes)
                if (componentTree.GetCheckState(i) == NodeKind.NodeCheckState.Unchecked) componentTree.SetCheckState(i, NodeKind.NodeCheckState.Checked); else componentTree.SetCheckState(i, NodeKind.NodeCheckState.Unchecked);
        }
        this.UpdateSelectionSummary();
    }

    private void OnExpandAllNodes(object a, EventArgs b)
    {
        componentTree.ExpandAll();
    }

    private void OnCollapseAllNodes(object a, EventArgs b)
    {
        componentTree.CollapseAll();
    }

    /// <summary>
    /// Each link handler starts a looked-up target and ignores any failure.
    /// </summary>
    private void OnFirstLinkClicked(object a, LinkLabelLinkClickedEventArgs b)
    {
        try { System.Diagnostics.Process.Start(StringLookup.GetString(-1445024658)); }
        catch { }
    }

    private void OnSecondLinkClicked(object a, LinkLabelLinkClickedEventArgs b)
    {
        try { System.Diagnostics.Process.Start(StringLookup.GetString(-1445024600)); }
        catch { }
    }

    private void OnThirdLinkClicked(object a, LinkLabelLinkClickedEventArgs b)
    {
        try { System.Diagnostics.Process.Start(StringLookup.GetString(-1445024560)); }
        catch { }
    }

    /// <summary>
    /// Column 1 takes what column 0 leaves, less 25. For example, a width of 400 gives 250 and 125.
    /// </summary>
    private void OnResizeFileColumns(object a, EventArgs b)
    {
        presetList.BeginUpdate();
        presetList.Columns[0].Width = presetList.Width - 150;
        presetList.Columns[1].Width = presetList.Width - presetList.Columns[0].Width - 25;
        presetList.EndUpdate();
    }

    /// <summary>
    /// Exports the first selected preset and, if present, its companion file with a second suffix.
    /// A preset must be selected, or `SelectedItems[0]` throws.
    /// </summary>
    private void OnExportSelectedFile(object a, EventArgs b)
    {
        SaveFileDialog sfp = new SaveFileDialog();
        sfp.Filter = stringTable[599] + StringLookup.GetString(-1445023983);
        sfp.FileName = presetList.SelectedItems[0].Text;
        sfp.RestoreDirectory = true;
        sfp.OverwritePrompt = true;
        DialogResult dr = sfp.ShowDialog();
        if (dr == DialogResult.OK || dr == DialogResult.Yes)
        {

            // `File.Copy` without overwrite throws when the target exists. So both the target and
            // the companion file are deleted first, after the user has confirmed the overwrite
            // prompt.
            DeleteFileIfExists(sfp.FileName);
            // The companion name replaces everything from the last `extensionSeparator` onward
            // with the companion suffix. A chosen name without that separator makes `Substring`
            // throw.
            string extraFile = sfp.FileName.Substring(0, sfp.FileName.LastIndexOf(extensionSeparator)) + StringLookup.GetString(-1445433574);
            DeleteFileIfExists(extraFile);
            File.Copy(presetFolder + presetList.SelectedItems[0].Text + StringLookup.GetString(-1445447072), sfp.FileName);
            if (File.Exists(presetFolder + presetList.SelectedItems[0].Text + StringLookup.GetString(-1445433574)))
                File.Copy(presetFolder + presetList.SelectedItems[0].Text + StringLookup.GetString(-1445433574), extraFile);
        }
    }

    private void OnDeleteClick(object a, EventArgs b)
    {
        this.DeleteSelectedFiles();
    }

    /// <summary>
    /// Builds one string of the selected names, joined by looked-up separators, for a Yes/No
    /// confirmation. On Yes, it deletes both the main and companion file of each selected preset.
    /// </summary>
    private void DeleteSelectedFiles()
    {
        if (presetList.SelectedItems.Count > 0)
        {
            string settings = string.Empty;
            for (int i = 0; i < presetList.SelectedItems.Count; i++)
            {
                if (i == 0) settings = StringLookup.GetString(-1445321028) + presetList.SelectedItems[i].Text;
                else settings = settings + StringLookup.GetString(-1445024488) + presetList.SelectedItems[i].Text;
            }
            DialogResult dr = MessageBox.Show(this.Owner,
                stringTable[591] + settings + StringLookup.GetString(-1445024511), stringTable[599], MessageBoxButtons.YesNo, MessageBoxIcon.Question);
            if (dr == DialogResult.Yes)
            {
                for (int i = 0; i < presetList.SelectedItems.Count; i++)
                {
                    DeleteFileIfExists(presetFolder + presetList.SelectedItems[i].Text + StringLookup.GetString(-1445447072));
                    DeleteFileIfExists(presetFolder + presetList.SelectedItems[i].Text + StringLookup.GetString(-1445433574));
                    presetActionButton.Enabled = false;
                }
            }
            // The recent menus are reloaded whether or not the user confirmed.
            this.ReloadRecentMenus();


        }
    }

    /// <summary>
    /// The menu is rebuilt on every opening; the items added depend on whether one or more presets
    /// are selected.
    /// </summary>
    private void OnFileContextMenuOpening(object sender, EventArgs e)
    {
        presetContextMenu.MenuItems.Clear();
        if (presetList.SelectedItems.Count == 1)
        {
            presetContextMenu.MenuItems.Add(this.presetMenuItem1);
            presetContextMenu.MenuItems.Add(this.presetMenuItem2);
            presetContextMenu.MenuItems.Add(this.presetMenuItem3);
        }
        if (presetList.SelectedItems.Count > 0)
        {
            presetContextMenu.MenuItems.Add(this.presetMenuItem3);
        }
    }

    /// <summary>
    /// Sorts by the clicked column through `SortableRow` copies instead of a `ListView` sorter.
    /// `resultSortAscending` is a single flag shared by all columns, so a click on a new column
    /// continues the alternation instead of starting ascending.
    /// </summary>
    private void OnResultColumnClick(object a, ColumnClickEventArgs b)
    {
        // Get the number of items in the list. 
        int itemCount = resultList.Items.Count;

        // Turn off display while adding. 
        resultList.BeginUpdate();

        // Create and populate a collection of SortableRow objects. 
        // This collection will be used to sort the list
        System.Collections.ArrayList nodeList = new
            System.Collections.ArrayList();
        for (int loopCounter = 0; loopCounter < itemCount; loopCounter++)
        {
            nodeList.Add(new SortableRow(resultList.Items[loopCounter], b.Column));
        }

        // Sort the collection, then flip the direction for the next click.
        nodeList.Sort(0, nodeList.Count, new SortableRow.RowComparer(resultSortAscending));
        resultSortAscending = !resultSortAscending;

        // Populate the ListView with the sorted list.  
        resultList.Items.Clear();
        for (int loopCounter = 0; loopCounter < itemCount;
            loopCounter++)
        {
            resultList.Items.Add(((SortableRow)nodeList[loopCounter]).Item);
        }

        // Clean up objects. 
        nodeList.Clear();
        // The selection is cleared because the rows have all been removed and added again in the
        // new order.
        resultList.SelectedItems.Clear();

        // Turn on display. 
        resultList.EndUpdate();
    }

    /// <summary>
    /// Splits a key typed or pasted into the first box across five boxes. A looked-up substring is
    /// stripped first. Setting `Text` raises `TextChanged` again, so this handler re-enters after
    /// each change; that is how a 5-character box ends up moving focus to the next one.
    /// </summary>
    private void OnSplitKeyTextChanged(object sender, EventArgs e)
    {
        keyPart1.Text = keyPart1.Text.Replace(StringLookup.GetString(-1445321028), string.Empty);
        // A 29-character paste made of five groups of five joined by four dashes (5×5 + 4) is
        // split on `'-'`. It is applied only if exactly five parts result.
        if (keyPart1.Text.Length == 5) keyPart2.Focus();
        else if (keyPart1.Text.IndexOf(StringLookup.GetString(-1445460137)) > -1 && keyPart1.Text.Length == 29)
        {
            String[] parts = keyPart1.Text.Split(new char[] { '-' });
            if (parts.Length == 5)
            {
                keyPart1.Text = parts[0];
                keyPart2.Text = parts[1];
                keyPart3.Text = parts[2];
                keyPart4.Text = parts[3];
                keyPart5.Text = parts[4];
            }
            parts = null;
        }
        else if (keyPart1.Text.Length == 25)
        {
            String s = keyPart1.Text;
            keyPart1.Text = s.Substring(0, 5);
            keyPart2.Text = s.Substring(5, 5);
            keyPart3.Text = s.Substring(10, 5);
            keyPart4.Text = s.Substring(15, 5);
            keyPart5.Text = s.Substring(20, 5);
            s = null;
        }
    }

    /// <summary>
    /// Same stripping as the first box; reaching 5 characters moves focus on, so a typed key flows
    /// from box to box.
    /// </summary>
    private void OnKeyPartTwoChanged(object sender, EventArgs e)
    {
        keyPart2.Text = keyPart2.Text.Replace(StringLookup.GetString(-1445321028), string.Empty);
        if (keyPart2.Text.Length == 5) keyPart3.Focus();
    }

    private void OnKeyPartThreeChanged(object sender, EventArgs e)
    {
        keyPart3.Text = keyPart3.Text.Replace(StringLookup.GetString(-1445321028), string.Empty);
        if (keyPart3.Text.Length == 5) keyPart4.Focus();
    }


}

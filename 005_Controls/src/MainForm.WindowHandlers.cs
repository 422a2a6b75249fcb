/*
 * Event handlers for the main wizard form. They cover segmented key boxes that strip a looked-up
 * string and pass focus along, editable lists (add, move, remove, select-all) and property grids
 * whose edited values are checked against regexes and rolled back on failure. They also handle
 * tray-icon show and hide, and file and folder pickers that add packages. Most handlers forward to
 * helpers on the same partial class (RemoveSelectedItems, RenumberListItems, AddPackage,
 * ImportPackage, ReloadRecentMenus). State is shared through form fields such as the numerically
 * indexed lang string table, entryList, itemList, optionsBag and foundFolders. OnAddFolderClicked
 * clears foundFolders, has ScanFolderRecursively fill it, then reads it back.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

public sealed partial class MainForm : Form
{
    /// <summary>
    /// Removes every occurrence of a looked-up string from keyBox4, then moves focus to keyBox5
    /// once the cleaned text is five characters long, so typing flows into the next segment.
    /// </summary>
    private void OnFirstBoxTextChanged(object a, EventArgs b)
    {
        this.keyBox4.Text = this.keyBox4.Text.Replace(StringLookup.Get(-1445321028L), string.Empty);
        // Equality rather than a minimum means the jump happens only at exactly five characters; a
        // longer value leaves focus where it is.
        if (this.keyBox4.Text.Length == 5)
        {
            this.keyBox5.Focus();
        }
    }

    /// <summary>
    /// Strips the same looked-up string as keyBox4 but has no focus jump, since no later key box is
    /// handled here.
    /// </summary>
    private void OnSecondBoxTextChanged(object a, EventArgs b)
    {
        this.keyBox5.Text = this.keyBox5.Text.Replace(StringLookup.Get(-1445321028L), string.Empty);
    }

    /// <summary>
    /// Backspace in an empty key box moves focus to the previous box, so the user can keep deleting
    /// across segments. keyBox1 has no predecessor, so backspace there does nothing extra, and
    /// non-empty boxes handle backspace normally.
    /// </summary>
    private void OnBoxKeyPress(object a, KeyPressEventArgs b)
    {
        TextBox box = (TextBox)a;
        if ((box.Text.Length == 0) && (b.KeyChar == '\b'))
        {
            if (box.Equals(this.keyBox2))
            {
                this.keyBox1.Focus();
                // A zero-length selection at Text.Length puts the caret after the last character,
                // so the next backspace deletes that character instead of replacing a selection.
                this.keyBox1.SelectionStart = this.keyBox1.Text.Length;
                this.keyBox1.SelectionLength = 0;
            }
            else if (box.Equals(this.keyBox3))
            {
                this.keyBox2.Focus();
                this.keyBox2.SelectionStart = this.keyBox2.Text.Length;
                this.keyBox2.SelectionLength = 0;
            }
            else if (box.Equals(this.keyBox4))
            {
                this.keyBox3.Focus();
                this.keyBox3.SelectionStart = this.keyBox3.Text.Length;
                this.keyBox3.SelectionLength = 0;
            }
            else if (box.Equals(this.keyBox5))
            {
                this.keyBox4.Focus();
                this.keyBox4.SelectionStart = this.keyBox4.Text.Length;
                this.keyBox4.SelectionLength = 0;
            }
        }
    }

    private void FocusSecondaryField(object a, EventArgs b)
    {
        this.nextFieldBox.Focus();
    }

    /// <summary>
    /// Each icon paint handler first clears its surface to the system control colour and then draws
    /// its own icon at the top-left corner. Output from an earlier paint therefore never shows
    /// through the icon's transparent pixels.
    /// </summary>
    private void PaintIconOne(object a, PaintEventArgs b)
    {
        b.Graphics.Clear(SystemColors.Control);
        b.Graphics.DrawIcon(this.iconOne, 0, 0);
    }

    private void PaintIconTwo(object a, PaintEventArgs b)
    {
        b.Graphics.Clear(SystemColors.Control);
        b.Graphics.DrawIcon(this.iconTwo, 0, 0);
    }

    private void PaintIconThree(object a, PaintEventArgs b)
    {
        b.Graphics.Clear(SystemColors.Control);
        b.Graphics.DrawIcon(this.iconThree, 0, 0);
    }

    private void PaintIconFour(object a, PaintEventArgs b)
    {
        b.Graphics.Clear(SystemColors.Control);
        b.Graphics.DrawIcon(this.iconFour, 0, 0);
    }

    /// <summary>
    /// On page 1, when the source path box can take focus and either no source is loaded yet or the
    /// typed path differs from the Value of node 5 in bfq, the result is set to 0 and
    /// ApplySourceSelection(false) reloads the source. On page 8, ConfirmProceed is asked only when
    /// allowProceed is false, because of short-circuiting, and a false answer sets the result to 0.
    /// </summary>
    private void ValidateNavigation(object a, AppInfo.ExitEventArgs b)
    {
        if ((this.wizard.CurrentPage() == 1) && this.sourcePathTextBox.CanFocus)
        {
            if ((this.sourceInfo == null) || !this.sourcePathTextBox.Text.Equals(((LabelProvider)this.bfq.Nodes[5]).Value))
            {
                b.SetResult(0);
                this.ApplySourceSelection(false);
            }
        }
        else if ((this.wizard.CurrentPage() == 8) && (!this.allowProceed && !this.ConfirmProceed()))
        {
            b.SetResult(0);
        }
    }

    /// <summary>
    /// Delete forwards to DeleteSelectedFiles. Ctrl+A selects every presetList row; Modifiers must
    /// equal Control alone, so Ctrl+Shift+A is ignored.
    /// </summary>
    public void OnListKeyDown(object a, KeyEventArgs b)
    {
        if (b.KeyCode.Equals(Keys.Delete))
        {
            this.DeleteSelectedFiles();
        }
        else if (b.KeyCode.Equals(Keys.A) && b.Modifiers.Equals(Keys.Control))
        {
            for (int i = 0; i < this.presetList.Items.Count; i++)
            {
                this.presetList.Items[i].Selected = true;
            }
        }
    }

    /// <summary>
    /// Both list handlers share HandleSelectAllKey, passing their own ListView so that Delete and
    /// Ctrl+A act on the list that raised the event.
    /// </summary>
    private void OnFirstListKeyDown(object a, KeyEventArgs b)
    {
        this.HandleSelectAllKey(ref this.packageList, ref b);
    }

    private void OnSecondListKeyDown(object a, KeyEventArgs b)
    {
        this.HandleSelectAllKey(ref this.payloadList, ref b);
    }

    /// <summary>
    /// Trims whitespace, and when the text both starts and ends with the looked-up marker, removes
    /// all leading and trailing double-quote characters. For example, a passing input of "C:\a b"
    /// surrounded by quotes is stored as C:\a b. The same string is used for both ListEntry2
    /// arguments, and the box is emptied for the next entry.
    /// </summary>
    private void AddListEntry(object a, EventArgs b)
    {
        string text = this.entryBox.Text.Trim();
        if (text.StartsWith(StringLookup.Get(-1445330342L)) && text.EndsWith(StringLookup.Get(-1445330342L)))
        {
            char[] trimChars = new char[] { '"' };
            text = text.Trim(trimChars);
        }
        this.entryList.Items.Add(new ListEntry2(text, text));
        this.entryBox.Text = string.Empty;
    }

    private void HandleListDelete(object a, EventArgs b)
    {
        this.RemoveSelectedItems(ref this.entryList);
    }

    /// <summary>
    /// Enter clicks the add button instead of inserting text. PerformClick does nothing while the
    /// button is disabled, so an empty box (see UpdateAddButtonState) adds nothing. Handled stops
    /// further processing of the key.
    /// </summary>
    private void OnEnterKeyPressed(object a, KeyEventArgs b)
    {
        if (b.KeyCode.Equals(Keys.Return))
        {
            this.addEntryButton.PerformClick();
            b.Handled = true;
        }
    }

    /// <summary>
    /// True only for a non-null string equal to lang[802] or lang[0x5e1]. Any other non-null type
    /// fails the cast with InvalidCastException.
    /// </summary>
    private bool IsFlaggedValue(object a)
    {
        string str = (string)a;
        return ((str != null) && (str.Equals(this.lang[802]) || str.Equals(this.lang[0x5e1])));
    }

    /// <summary>
    /// Applies the same value test to property b of the bag, but also requires that property to
    /// have no attributes. Elsewhere in this form, null attributes mean editable and
    /// ReadOnlyAttribute.Yes means locked, so this returns true only for a flagged value that is
    /// still editable.
    /// </summary>
    private bool IsFlaggedProperty(PropertyBag a, string b)
    {
        string str = (string)a.GetValue(b);
        if ((str != null) && (str.Equals(this.lang[802]) || str.Equals(this.lang[0x5e1])))
        {
            return (a.Properties().ItemAt(a.Properties().IndexOf(b)).GetAttributes() == null);
        }
        return false;
    }

    private void UpdateAddButtonState(object a, EventArgs b)
    {
        this.addEntryButton.Enabled = this.entryBox.Text.Trim().Length > 0;
    }

    /// <summary>
    /// Enables the move buttons only for a single selection that has room to move. Example: with 3
    /// rows and row 2 selected, Down is off (2 &lt; 2 is false) and Up is on. A multi-selection
    /// disables both moves and Edit but keeps Remove enabled.
    /// </summary>
    private void UpdateMoveButtons2(object a, EventArgs b)
    {
        this.moveDownButton.Enabled = (this.entryList.SelectedItems.Count == 1) && (this.entryList.Items.IndexOf(this.entryList.SelectedItems[0]) < (this.entryList.Items.Count - 1));
        this.moveUpButton.Enabled = (this.entryList.SelectedItems.Count == 1) && (this.entryList.Items.IndexOf(this.entryList.SelectedItems[0]) > 0);
        this.removeEntryButton.Enabled = this.entryList.SelectedItems.Count > 0;
        this.editEntryButton.Enabled = this.entryList.SelectedItems.Count == 1;
    }

    /// <summary>
    /// Moves the selected entry one slot down by removing it and reinserting it at index + 1. This
    /// relies on UpdateMoveButtons2 having disabled the button for the last row, because inserting
    /// past the end would throw. BeginUpdate and EndUpdate suppress redraws between the steps.
    /// </summary>
    private void MoveEntryDown(object a, EventArgs b)
    {
        this.entryList.BeginUpdate();
        ListViewItem item = this.entryList.SelectedItems[0];
        int index = this.entryList.Items.IndexOf(item);
        this.entryList.Items.RemoveAt(index);
        this.entryList.Items.Insert(index + 1, item);
        // Clears the selection before reselecting the moved row, so it ends up as the only
        // selected row and the move buttons re-evaluate for its new position.
        this.entryList.SelectedItems.Clear();
        this.entryList.Items[index + 1].Selected = true;
        this.entryList.EndUpdate();
    }

    /// <summary>
    /// Mirror of MoveEntryDown, inserting at index - 1. It needs the selected row to have index
    /// greater than 0, which UpdateMoveButtons2 enforces through the Up button.
    /// </summary>
    private void MoveEntryUp(object a, EventArgs b)
    {
        this.entryList.BeginUpdate();
        ListViewItem item = this.entryList.SelectedItems[0];
        int index = this.entryList.Items.IndexOf(item);
        this.entryList.Items.RemoveAt(index);
        this.entryList.Items.Insert(index - 1, item);
        this.entryList.Items[index - 1].Selected = true;
        this.entryList.EndUpdate();
    }

    /// <summary>
    /// Reloads the option values before refreshing, so the grid re-reads the freshly loaded values
    /// instead of redrawing stale ones.
    /// </summary>
    private void OnRefreshClicked(object a, EventArgs b)
    {
        this.ReloadOptions();
        this.optionsGrid.Refresh();
    }

    /// <summary>
    /// Calls HandleLoadClick, then unlocks or locks the lang[0x1e7] property depending on
    /// IsOptionEnabled(lang[0x141]): null attributes allow editing and ReadOnlyAttribute.Yes makes
    /// it read-only. Assigning optionsBag to the grid after the change makes the grid build its
    /// rows with the new attributes; ShowMenuForMode(13) then updates the menu.
    /// </summary>
    private void ShowSelectedObjectProperties(object a, EventArgs b)
    {
        this.HandleLoadClick();
        if (IsOptionEnabled(ref this.lang[0x141]))
        {
            this.optionsBag.Properties().ItemAt(this.optionsBag.Properties().IndexOf(this.lang[0x1e7])).SetAttributes(null);
        }
        else
        {
            this.optionsBag.Properties().ItemAt(this.optionsBag.Properties().IndexOf(this.lang[0x1e7])).SetAttributes(new Attribute[] { ReadOnlyAttribute.Yes });
        }
        this.optionsGrid.SelectedObject = this.optionsBag;
        this.optionsGrid.Focus();
        this.ShowMenuForMode(13);
    }

    /// <summary>
    /// Runs only while the wizard's Next button has focus. If the lang[0x44] option ends with the
    /// looked-up suffix and currentVersion is below requiredVersion, it shows an error and switches
    /// back to the general tab. Any exception, such as a null option value reaching EndsWith, is
    /// swallowed, and the tab change then stands.
    /// </summary>
    private void CheckTabSwitchWarning(object a, EventArgs b)
    {
        try
        {
            if (this.wizard.NextButton.Focused)
            {
                string str = (string)this.optionsBag.GetValue(this.lang[0x44]);
                if (str.EndsWith(StringLookup.Get(-1445258816L)) && (currentVersion < requiredVersion))
                {
                    MessageBox.Show(this.Owner, this.lang[0x3b3], this.lang[0x44], MessageBoxButtons.OK, MessageBoxIcon.Hand);
                    this.optionsTabs.SelectedTab = this.generalTab;
                }
            }
        }
        catch
        {
        }
    }

    private void OnShowWindowClicked(object a, EventArgs b)
    {
        this.RestoreWindow();
    }

    private void OnExitClicked(object a, EventArgs b)
    {
        this.ConfirmExit();
    }

    /// <summary>
    /// Only a Yes answer calls OnExitRequested, with null sender and args; No leaves the app
    /// running. The caption is appTitle followed by lang[5].
    /// </summary>
    private void ConfirmExit()
    {
        DialogResult result = DialogResult.No;
        result = MessageBox.Show(this.Owner, this.lang[6], this.appTitle + this.lang[5], MessageBoxButtons.YesNo, MessageBoxIcon.Question);
        if (result == DialogResult.Yes)
        {
            this.OnExitRequested(null, null);
        }
    }

    /// <summary>
    /// Copies the tray combo selection into the main combo and closes the tray menu, so choosing an
    /// item there behaves like choosing it on the form.
    /// </summary>
    private void SyncSelectedIndex(object a, EventArgs b)
    {
        this.mainCombo.SelectedIndex = this.trayCombo.SelectedIndex;
        this.trayIcon.ContextMenuStrip.Close();
    }

    /// <summary>
    /// Shows the form and hides the tray icon, then works on the process's main window handle.
    /// ShowWindow(…, 9) is called only when IsIconic reports the window as minimised.
    /// SetForegroundWindow runs in every case, bringing the window to the front.
    /// </summary>
    private void RestoreWindow()
    {
        base.Show();
        this.trayIcon.Visible = false;
        IntPtr mainWindowHandle = Process.GetCurrentProcess().MainWindowHandle;
        if (IsIconic(mainWindowHandle))
        {
            ShowWindow(mainWindowHandle, 9);
        }
        SetForegroundWindow(mainWindowHandle);
    }

    /// <summary>
    /// Only the left button restores the window; the other buttons are left to the tray icon's own
    /// handling, such as its context menu.
    /// </summary>
    private void OnTrayIconMouseClick(object a, MouseEventArgs b)
    {
        if (b.Button.Equals(MouseButtons.Left))
        {
            this.RestoreWindow();
        }
    }

    private void OnSettingsClicked(object a, EventArgs b)
    {
        this.ShowOptionsDialog();
    }

    /// <summary>
    /// Fills the dialog's two text boxes with one stored entry per line, appending the looked-up
    /// separator after each entry. Cancel leaves both lists and optionFlag untouched, and the
    /// dialog is disposed either way.
    /// </summary>
    private void EditOptions(object a, EventArgs b)
    {
        TextEditDialog dialog = new TextEditDialog
        {
            Text = this.lang[0x27],
            HeaderLabel = { Text = this.lang[40] },
            PrimaryGroup = { Text = this.lang[0x2a] },
            CheckOption = { Text = this.lang[0x6f1], Checked = this.optionFlag },
            SecondaryGroup = { Text = this.lang[0x29] },
            OkButton = { Text = this.lang[0x266] },
            CancelButton = { Text = this.lang[4] }
        };
        for (int i = 0; i < primaryEntries.Count; i++)
        {
            dialog.PrimaryTextBox.AppendText(((string)primaryEntries[i]) + StringLookup.Get(-1445439494L));
        }
        for (int j = 0; j < this.secondaryEntries.Count; j++)
        {
            dialog.SecondaryTextBox.AppendText(((string)this.secondaryEntries[j]) + StringLookup.Get(-1445439494L));
        }
        DialogResult result = dialog.ShowDialog();
        if (result == DialogResult.OK)
        {
            // On OK, both lists are rebuilt from scratch, keeping only lines that contain
            // entrySeparator. Lines without it, including blank ones when the separator is
            // non-empty, are silently dropped.
            primaryEntries.Clear();
            this.secondaryEntries.Clear();
            for (int k = 0; k < dialog.PrimaryTextBox.Lines.Length; k++)
            {
                if (dialog.PrimaryTextBox.Lines[k].IndexOf(this.entrySeparator) > -1)
                {
                    primaryEntries.Add(dialog.PrimaryTextBox.Lines[k]);
                }
            }
            for (int m = 0; m < dialog.SecondaryTextBox.Lines.Length; m++)
            {
                if (dialog.SecondaryTextBox.Lines[m].IndexOf(this.entrySeparator) > -1)
                {
                    this.secondaryEntries.Add(dialog.SecondaryTextBox.Lines[m]);
                }
            }
            this.optionFlag = dialog.CheckOption.Checked;
        }
        dialog.Dispose();
    }

    /// <summary>
    /// Puts the first selected entry's text back into entryBox and removes the row, so the user can
    /// edit it and add it again. The re-added entry goes to the end of the list, not back to its
    /// old position.
    /// </summary>
    private void EditSelectedEntry(object a, EventArgs b)
    {
        this.entryBox.Text = this.entryList.SelectedItems[0].Text;
        this.entryList.SelectedItems[0].Remove();
    }

    /// <summary>
    /// When tab 0 is selected, focus moves to the options grid so keyboard editing can start
    /// straight away.
    /// </summary>
    private void OnTabSelected(object a, EventArgs b)
    {
        if (this.optionsTabs.SelectedIndex == 0)
        {
            this.optionsGrid.Focus();
        }
    }

    /// <summary>
    /// Hides the main window through ShowWindow(…, 0) and shows the tray icon, the opposite of what
    /// RestoreWindow does.
    /// </summary>
    private void OnShowFromTray(object a, EventArgs b)
    {
        IntPtr mainWindowHandle = Process.GetCurrentProcess().MainWindowHandle;
        ShowWindow(mainWindowHandle, 0);
        this.trayIcon.Visible = true;
    }

    /// <summary>
    /// The three linked controls always share the check box's state, so they are enabled and
    /// disabled together.
    /// </summary>
    private void UpdateDependentControls(object a, EventArgs b)
    {
        this.linkedControlA.Enabled = this.linkedControlB.Enabled = this.linkedControlC.Enabled = this.enableCheck.Checked;
    }

    private void OnRefreshSection(object a, EventArgs b)
    {
        this.RefreshSection();
    }

    /// <summary>
    /// Moves the selected payload row up one slot by removal and reinsertion, which requires an
    /// index above 0. It then selects and focuses the moved row, and EnsureVisible scrolls it into
    /// view.
    /// </summary>
    private void MoveItemUp(object a, EventArgs b)
    {
        PayloadListItem item = (PayloadListItem)this.payloadList.SelectedItems[0];
        int index = this.payloadList.SelectedItems[0].Index;
        this.payloadList.Items.RemoveAt(index);
        this.payloadList.Items.Insert(index - 1, item);
        this.payloadList.Items[index - 1].Selected = true;
        this.payloadList.Items[index - 1].Focused = true;
        this.payloadList.Items[index - 1].EnsureVisible();
    }

    /// <summary>
    /// Mirror of MoveItemUp, reinserting at index + 1, which requires the selected row not to be
    /// the last one.
    /// </summary>
    private void MoveItemDown(object a, EventArgs b)
    {
        PayloadListItem item = (PayloadListItem)this.payloadList.SelectedItems[0];
        int index = this.payloadList.SelectedItems[0].Index;
        this.payloadList.Items.RemoveAt(index);
        this.payloadList.Items.Insert(index + 1, item);
        this.payloadList.Items[index + 1].Selected = true;
        this.payloadList.Items[index + 1].Focused = true;
        this.payloadList.Items[index + 1].EnsureVisible();
    }

    /// <summary>
    /// The filter is lang[0x1e2] plus a looked-up pattern, and only an OK result passes the chosen
    /// path on to AddFileByPath.
    /// </summary>
    private void OnAddFileClicked(object a, EventArgs b)
    {
        OpenFileDialog dialog = new OpenFileDialog
        {
            Title = this.lang[0x54],
            Filter = this.lang[0x1e2] + StringLookup.Get(-1445024503L)
        };
        if (dialog.ShowDialog() == DialogResult.OK)
        {
            this.AddFileByPath(dialog.FileName);
        }
    }

    /// <summary>
    /// Refuses a file whose folder already holds a listed package and shows that folder in the
    /// message. Otherwise it looks for a companion file, named by appending a looked-up suffix to
    /// the folder path. If the companion is missing, it copies one from the parent folder: for
    /// X\pkg\file the source is X plus the suffix. With the companion present the file goes to
    /// ImportPackage; otherwise it goes to AddPackage(a, false, "").
    /// </summary>
    private void AddFileByPath(string a)
    {
        string str = Path.GetDirectoryName(a);
        for (int i = 0; i < this.packageList.Items.Count; i++)
        {
            ListEntry item = (ListEntry)this.packageList.Items[i];
            // string.Equals is ordinal and case-sensitive here, so two paths to the same folder
            // that differ only in letter case are not treated as duplicates.
            if (Path.GetDirectoryName(item.GetPath()).Equals(str))
            {
                MessageBox.Show(this.Owner, this.lang[0x19c] + StringLookup.Get(-1445233652L) + str, this.lang[0x19d], MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                return;
            }
        }
        bool flag = false;
        if (File.Exists(str + StringLookup.Get(-1445401427L)))
        {
            flag = true;
        }
        else
        {
            // Any exception while finding or copying the parent's companion file, such as no
            // separator in the path making Substring throw, is swallowed and leads to the
            // AddPackage route.
            try
            {
                string str2 = str.Substring(0, str.LastIndexOf(Path.DirectorySeparatorChar)) + StringLookup.Get(-1445401427L);
                if (File.Exists(str2))
                {
                    File.Copy(str2, str + StringLookup.Get(-1445401427L));
                    if (File.Exists(str + StringLookup.Get(-1445401427L)))
                    {
                        flag = true;
                    }
                }
            }
            catch
            {
            }
        }
        if (flag)
        {
            this.ImportPackage(a);
        }
        else
        {
            this.AddPackage(a, false, string.Empty);
        }
    }

    /// <summary>
    /// Clears foundFolders before the dialog so folders from an earlier scan cannot reappear. The
    /// recursive scan runs synchronously between the SetBusyState(true) and SetBusyState(false)
    /// calls. Every found folder is listed in a picker, and for each folder the user selects, the
    /// first file matching the looked-up pattern goes to AddFileByPath.
    /// </summary>
    private void OnAddFolderClicked(object a, EventArgs b)
    {
        FolderBrowserDialog dialog = new FolderBrowserDialog
        {
            ShowNewFolderButton = false,
            Description = this.lang[0x4e9]
        };
        this.foundFolders.Clear();
        if (dialog.ShowDialog() == DialogResult.OK)
        {
            this.SetBusyState(true, ref this.busyAnimation, ref this.busyStatus);
            this.ScanFolderRecursively(dialog.SelectedPath);
            this.SetBusyState(false, ref this.busyAnimation, ref this.busyStatus);
            FolderPickerDialog picker = new FolderPickerDialog
            {
                Text = this.lang[0x4ea],
                PromptLabel = { Text = this.lang[0x4eb] },
                CancelButton = { Text = this.lang[4] },
                OkButton = { Text = this.lang[0x266] },
                ActionButton = { Text = this.lang[0x251] }
            };
            foreach (string str in this.foundFolders)
            {
                picker.FolderList.Items.Add(str);
            }
            if (picker.ShowDialog() == DialogResult.OK)
            {
                foreach (string str2 in picker.FolderList.SelectedItems)
                {
                    // Only folders that contained a matching file were recorded, so index 0 exists
                    // unless the folder's contents changed after the scan.
                    this.AddFileByPath(Directory.GetFiles(str2, StringLookup.Get(-1445024410L))[0]);
                }
            }
            picker.Dispose();
        }
        dialog.Dispose();
    }

    /// <summary>
    /// Records folder a once if any file matching the looked-up pattern does not end with a second
    /// looked-up suffix (compared with pathComparison); the break stops duplicate entries for that
    /// folder. It then recurses into every subfolder. The try is per call, so an exception such as
    /// access denied stops only the current folder's scan, and the parent goes on to its next
    /// subfolder.
    /// </summary>
    private void ScanFolderRecursively(string a)
    {
        try
        {
            foreach (string str in Directory.GetFiles(a, StringLookup.Get(-1445024410L)))
            {
                if (!str.EndsWith(StringLookup.Get(-1445024406L), this.pathComparison))
                {
                    this.foundFolders.Add(a);
                    break;
                }
            }
            foreach (string str2 in Directory.GetDirectories(a))
            {
                this.ScanFolderRecursively(str2);
            }
        }
        catch
        {
        }
    }

    /// <summary>
    /// Rebuilds the add menu on each click. A left click adds the file and folder items and shows
    /// the menu at the add button's top-left corner; any other button leaves addMenu empty.
    /// </summary>
    private void OnContextMenuOpening(object a, MouseEventArgs b)
    {
        this.addMenu.Items.Clear();
        if (b.Button.Equals(MouseButtons.Left))
        {
            this.addMenu.Items.Add(this.addFileMenuItem);
            this.addMenu.Items.Add(this.addFolderMenuItem);
            this.addButton.ContextMenuStrip.Show(this.addButton, 0, 0);
        }
    }

    /// <summary>
    /// Remove is enabled only in mode 1 with at least one selected item. While groupList is not
    /// focused, it shows the Tags of all selected items together in detailsGrid. The PropertyGrid
    /// then displays only the properties they share, and NoSort keeps their declared order. With
    /// nothing selected the grid keeps its previous objects.
    /// </summary>
    private void UpdateSelectionDetails(object a, EventArgs b)
    {
        this.removeItemButton.Enabled = (this.modeCombo.SelectedIndex == 1) && (this.itemList.SelectedItems.Count > 0);
        if (!this.groupList.Focused)
        {
            this.groupList.SelectedItems.Clear();
            ArrayList list = new ArrayList();
            foreach (ListViewItem item in this.itemList.SelectedItems)
            {
                list.Add(item.Tag);
            }
            if (list.Count > 0)
            {
                this.detailsGrid.PropertySort = PropertySort.NoSort;
                this.detailsGrid.SelectedObjects = list.ToArray();
            }
        }
    }

    private void OnSwitchToDetails(object a, EventArgs b)
    {
        this.AddNewListItem();
        this.addItemButton.Focus();
    }

    /// <summary>
    /// Clears the group selection, removes the selected items and renumbers the rest, so the
    /// visible numbers stay contiguous after deletion.
    /// </summary>
    private void OnClearSelection(object a, EventArgs b)
    {
        this.groupList.SelectedItems.Clear();
        this.RemoveSelectedItems(ref this.itemList);
        this.RenumberListItems();
        this.removeItemButton.Focus();
    }

    /// <summary>
    /// Dispatches on the label of the edited property. Each branch checks the new value of the
    /// first selected item against a regex: labelRegex for lang[0x504], numberRegex for lang[0x50e]
    /// and nameRegex for the others. On failure it shows an error and writes OldValue back; the
    /// refresh at the end makes the grid show the restored value. Every branch reads
    /// SelectedItems[0], so it needs a selected row.
    /// </summary>
    private void OnPropertyChanged(object a, PropertyValueChangedEventArgs b)
    {
        if (b.ChangedItem.Label.Equals(this.lang[0x504]))
        {
            ItemData item = (ItemData)this.itemList.SelectedItems[0].Tag;
            if (!labelRegex.IsMatch((string)item.GetValue(this.lang[0x504])))
            {
                MessageBox.Show(this.Owner, this.lang[0x557] + StringLookup.Get(-1445455086L) + item.GetName() + StringLookup.Get(-1445024444L) + this.lang[0x504] + this.appTitle + this.lang[0x558] + StringLookup.Get(-1445233652L) + this.lang[0x55a] + StringLookup.Get(-1445024433L), this.lang[0x558], MessageBoxButtons.OK, MessageBoxIcon.Hand);
                item.SetValue(this.lang[0x504], b.OldValue.ToString());
            }
            item = null;
        }
        else if (b.ChangedItem.Label.Equals(this.lang[0x505]))
        {
            // For a rename, the duplicate check against ItemData.Names comes before the pattern
            // check. Both failures restore the old name in the item's name and in its property
            // value, keeping the two in step.
            this.RenumberListItems();
            ItemData item = (ItemData)this.itemList.SelectedItems[0].Tag;
            item.SetName((string)item.GetValue(this.lang[0x505]));
            if (ItemData.Names.Contains(item.GetName()))
            {
                MessageBox.Show(this.Owner, this.lang[0x557] + StringLookup.Get(-1445455086L) + item.GetName() + StringLookup.Get(-1445024444L) + this.lang[0x559], this.lang[0x270], MessageBoxButtons.OK, MessageBoxIcon.Hand);
                string key = this.lang[0x505];
                string oldName = b.OldValue.ToString();
                item.SetName(oldName);
                item.SetValue(key, oldName);
            }
            else if (!nameRegex.IsMatch(item.GetName()))
            {
                MessageBox.Show(this.Owner, this.lang[0x557] + StringLookup.Get(-1445455086L) + item.GetName() + StringLookup.Get(-1445024444L) + this.lang[0x505] + StringLookup.Get(-1445446358L) + this.lang[0x558] + StringLookup.Get(-1445233652L) + this.lang[0x55a] + StringLookup.Get(-1445024351L), this.lang[0x558], MessageBoxButtons.OK, MessageBoxIcon.Hand);
                string key = this.lang[0x505];
                string oldName = b.OldValue.ToString();
                item.SetName(oldName);
                item.SetValue(key, oldName);
            }
            else
            {
                // On success the row caption becomes lang[0x557], the 1-based position, the
                // looked-up separator and the name; for example, the row at index 2 is shown as
                // number 3.
                this.itemList.SelectedItems[0].Text = this.lang[0x557] + (this.itemList.SelectedItems[0].Index + 1) + StringLookup.Get(-1445446358L) + item.GetName();
            }
        }
        else if (b.ChangedItem.Label.Equals(this.lang[0x506]))
        {
            ItemData item = (ItemData)this.itemList.SelectedItems[0].Tag;
            if (!nameRegex.IsMatch((string)item.GetValue(this.lang[0x506])))
            {
                MessageBox.Show(this.Owner, this.lang[0x557] + StringLookup.Get(-1445455086L) + item.GetName() + StringLookup.Get(-1445024444L) + this.lang[0x506] + StringLookup.Get(-1445446358L) + this.lang[0x558] + StringLookup.Get(-1445233652L) + this.lang[0x55a] + StringLookup.Get(-1445024355L), this.lang[0x558], MessageBoxButtons.OK, MessageBoxIcon.Hand);
                item.SetValue(this.lang[0x506], b.OldValue.ToString());
            }
            item = null;
        }
        else if (b.ChangedItem.Label.Equals(this.lang[0x507]))
        {
            ItemData item = (ItemData)this.itemList.SelectedItems[0].Tag;
            if (!nameRegex.IsMatch((string)item.GetValue(this.lang[0x507])))
            {
                MessageBox.Show(this.Owner, this.lang[0x557] + StringLookup.Get(-1445455086L) + item.GetName() + StringLookup.Get(-1445024444L) + this.lang[0x507] + StringLookup.Get(-1445446358L) + this.lang[0x558] + StringLookup.Get(-1445233652L) + this.lang[0x55a] + StringLookup.Get(-1445024351L), this.lang[0x558], MessageBoxButtons.OK, MessageBoxIcon.Hand);
                item.SetValue(this.lang[0x507], b.OldValue.ToString());
            }
            item = null;
        }
        else if (b.ChangedItem.Label.Equals(this.lang[0x508]))
        {
            ItemData item = (ItemData)this.itemList.SelectedItems[0].Tag;
            if (!nameRegex.IsMatch((string)item.GetValue(this.lang[0x508])))
            {
                MessageBox.Show(this.Owner, this.lang[0x557] + StringLookup.Get(-1445455086L) + item.GetName() + StringLookup.Get(-1445024444L) + this.lang[0x508] + StringLookup.Get(-1445446358L) + this.lang[0x558] + StringLookup.Get(-1445233652L) + this.lang[0x55a] + StringLookup.Get(-1445024351L), this.lang[0x558], MessageBoxButtons.OK, MessageBoxIcon.Hand);
                item.SetValue(this.lang[0x508], b.OldValue.ToString());
            }
            item = null;
        }
        else if (b.ChangedItem.Label.Equals(this.lang[0x55b]))
        {
            ItemData item = (ItemData)this.itemList.SelectedItems[0].Tag;
            if (!nameRegex.IsMatch((string)item.GetValue(this.lang[0x55b])))
            {
                MessageBox.Show(this.Owner, this.lang[0x557] + StringLookup.Get(-1445455086L) + item.GetName() + StringLookup.Get(-1445024444L) + this.lang[0x55b] + StringLookup.Get(-1445446358L) + this.lang[0x558] + StringLookup.Get(-1445233652L) + this.lang[0x55a] + StringLookup.Get(-1445024351L), this.lang[0x558], MessageBoxButtons.OK, MessageBoxIcon.Hand);
                item.SetValue(this.lang[0x55b], b.OldValue.ToString());
            }
            item = null;
        }
        else if (b.ChangedItem.Label.Equals(this.lang[0x509]))
        {
            ItemData item = (ItemData)this.itemList.SelectedItems[0].Tag;
            if (!nameRegex.IsMatch((string)item.GetValue(this.lang[0x509])))
            {
                MessageBox.Show(this.Owner, this.lang[0x557] + StringLookup.Get(-1445455086L) + item.GetName() + StringLookup.Get(-1445024444L) + this.lang[0x509] + StringLookup.Get(-1445446358L) + this.lang[0x558] + StringLookup.Get(-1445233652L) + this.lang[0x55a] + StringLookup.Get(-1445024351L), this.lang[0x558], MessageBoxButtons.OK, MessageBoxIcon.Hand);
                item.SetValue(this.lang[0x509], b.OldValue.ToString());
            }
            item = null;
        }
        else if (b.ChangedItem.Label.Equals(this.lang[0x50e]))
        {
            ItemData item = (ItemData)this.itemList.SelectedItems[0].Tag;
            if (!numberRegex.IsMatch((string)item.GetValue(this.lang[0x50e])))
            {
                MessageBox.Show(this.Owner, this.lang[0x557] + StringLookup.Get(-1445455086L) + item.GetName() + StringLookup.Get(-1445024444L) + this.lang[0x50e] + StringLookup.Get(-1445446358L) + this.lang[0x558] + StringLookup.Get(-1445233652L) + this.lang[0x55a] + StringLookup.Get(-1445024373L), this.lang[0x558], MessageBoxButtons.OK, MessageBoxIcon.Hand);
                item.SetValue(this.lang[0x50e], b.OldValue.ToString());
            }
            item = null;
        }
        this.detailsGrid.Refresh();
    }

    /// <summary>
    /// Delete removes the selected rows through RemoveSelectedItems and Ctrl+A (Control alone)
    /// selects every row. Renumbering is left to callers such as OnGridKeyDown.
    /// </summary>
    public void HandleSelectAllKey(ref ListView a, ref KeyEventArgs b)
    {
        if (b.KeyCode.Equals(Keys.Delete))
        {
            this.RemoveSelectedItems(ref a);
        }
        else if (b.KeyCode.Equals(Keys.A) && b.Modifiers.Equals(Keys.Control))
        {
            for (int i = 0; i < a.Items.Count; i++)
            {
                a.Items[i].Selected = true;
            }
        }
    }

    /// <summary>
    /// Clears the group selection so the grid leaves group mode, then renumbers after every key,
    /// not only after Delete.
    /// </summary>
    private void OnGridKeyDown(object a, KeyEventArgs b)
    {
        this.groupList.SelectedItems.Clear();
        this.HandleSelectAllKey(ref this.itemList, ref b);
        this.RenumberListItems();
    }

    /// <summary>
    /// When groupList gains focus, the item selection is cleared and the grid shows groupBag sorted
    /// by category. The SelectedIndexChanged this triggers is skipped by UpdateSelectionDetails,
    /// because groupList is focused, so groupBag stays in the grid.
    /// </summary>
    private void OnListFocusChanged(object a, EventArgs b)
    {
        if (this.groupList.Focused)
        {
            this.itemList.SelectedItems.Clear();
            this.detailsGrid.PropertySort = PropertySort.Categorized;
            this.detailsGrid.SelectedObject = this.groupBag;
        }
    }

    /// <summary>
    /// Accepts only file-drop data. BuildFileList2 runs once before each dropped path is passed to
    /// AddDroppedPath with true.
    /// </summary>
    private void OnFileDrop(object a, DragEventArgs b)
    {
        if (b.Data.GetDataPresent(DataFormats.FileDrop, false))
        {
            this.BuildFileList2();
            string[] data = (string[])b.Data.GetData(DataFormats.FileDrop);
            for (int i = 0; i < data.Length; i++)
            {
                this.AddDroppedPath(data[i], true);
            }
        }
    }

    /// <summary>
    /// Shows the copy cursor only for file drops; anything else gets None, so it cannot be dropped
    /// here.
    /// </summary>
    private void OnFileDragEnter(object a, DragEventArgs b)
    {
        if (b.Data.GetDataPresent(DataFormats.FileDrop))
        {
            b.Effect = DragDropEffects.Copy;
        }
        else
        {
            b.Effect = DragDropEffects.None;
        }
    }

    /// <summary>
    /// Ticks all eight task boxes, then calls UpdateEnabledStates once so dependent controls follow
    /// the new states.
    /// </summary>
    private void OnCheckAllClicked(object a, EventArgs b)
    {
        this.taskCheck1.Checked = this.taskCheck2.Checked = this.taskCheck4.Checked = this.taskCheck7.Checked = this.taskCheck5.Checked = this.taskCheck6.Checked = this.taskCheck8.Checked = this.taskCheck3.Checked = true;
        this.UpdateEnabledStates();
    }

    private void OnUncheckAllClicked(object a, EventArgs b)
    {
        this.taskCheck1.Checked = this.taskCheck2.Checked = this.taskCheck4.Checked = this.taskCheck7.Checked = this.taskCheck5.Checked = this.taskCheck6.Checked = this.taskCheck8.Checked = this.taskCheck3.Checked = false;
        this.UpdateEnabledStates();
    }

    /// <summary>
    /// Casts each grid object to ItemData, so every selected object must be one. The two properties
    /// lang[0x50e] and lang[0x50f] become editable when IsSettingEnabled(lang[0x1ad]) holds and the
    /// group's lang[0x4ff] value equals lang[0x322]; otherwise they are made read-only. The
    /// condition does not depend on the item, so all selected items get the same result.
    /// </summary>
    private void ApplyReadOnlyToSelection(object a, EventArgs b)
    {
        if (this.itemList.SelectedItems.Count > 0)
        {
            foreach (ItemData item in this.detailsGrid.SelectedObjects)
            {
                if (this.IsSettingEnabled(ref this.lang[0x1ad]) && this.groupBag.GetValue(this.lang[0x4ff]).Equals(this.lang[0x322]))
                {
                    item.Properties().ItemAt(item.Properties().IndexOf(this.lang[0x50e])).SetAttributes(null);
                    item.Properties().ItemAt(item.Properties().IndexOf(this.lang[0x50f])).SetAttributes(null);
                    continue;
                }
                item.Properties().ItemAt(item.Properties().IndexOf(this.lang[0x50e])).SetAttributes(new Attribute[] { ReadOnlyAttribute.Yes });
                item.Properties().ItemAt(item.Properties().IndexOf(this.lang[0x50f])).SetAttributes(new Attribute[] { ReadOnlyAttribute.Yes });
            }
            this.detailsGrid.Refresh();
        }
    }

    /// <summary>
    /// The name column takes a quarter of the list width and the details column the width less 500.
    /// Example: a 1200-pixel list gives 300 and 700.
    /// </summary>
    private void OnResize(object a, EventArgs b)
    {
        this.packageNameColumn.Width = this.packageList.Width / 4;
        this.detailsColumn.Width = this.packageList.Width - 500;
    }

    private void OnAboutClicked(object a, EventArgs b)
    {
        MessageBox.Show(this.Owner, this.lang[0x556], this.lang[0x51a], MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
    }

    /// <summary>
    /// Each dropped path is passed on its own to CopyIntoFolder, in drop order.
    /// </summary>
    private void OnFileDropAdd(object a, DragEventArgs b)
    {
        if (b.Data.GetDataPresent(DataFormats.FileDrop, false))
        {
            string[] data = (string[])b.Data.GetData(DataFormats.FileDrop);
            for (int i = 0; i < data.Length; i++)
            {
                this.CopyIntoFolder(data[i]);
            }
        }
    }

    private void OnFileDragOver(object a, DragEventArgs b)
    {
        if (b.Data.GetDataPresent(DataFormats.FileDrop))
        {
            b.Effect = DragDropEffects.Copy;
        }
        else
        {
            b.Effect = DragDropEffects.None;
        }
    }

    /// <summary>
    /// Clears the tree selection on any mouse press, so the clicked node is not left highlighted.
    /// </summary>
    private void OnTreeMouseDown2(object a, MouseEventArgs b)
    {
        this.componentTree.SelectedNode = null;
    }

    /// <summary>
    /// Pre-fills the dialog with the first selected preset's name and keeps that name before the
    /// dialog can change it. A name that is unchanged under pathComparison returns early, which
    /// also skips ReloadRecentMenus. The duplicate test against presetMenu uses case-sensitive
    /// Equals, and on a match the user must confirm before RenameFolder overwrites the existing
    /// preset.
    /// </summary>
    private void OnRenameClicked(object a, EventArgs b)
    {
        NameInputDialog dialog = new NameInputDialog
        {
            DismissButton = { Text = this.lang[4] },
            ConfirmButton = { Text = this.lang[0x266] },
            Text = this.appTitle + this.lang[0x255],
            NameTextBox = { Text = this.presetList.SelectedItems[0].Text }
        };
        string str = dialog.NameTextBox.Text;
        DialogResult result = dialog.ShowDialog();
        if (result == DialogResult.OK)
        {
            bool flag = false;
            string str2 = dialog.NameTextBox.Text;
            if (str.Equals(str2, this.pathComparison))
            {
                dialog.Dispose();
                return;
            }
            foreach (ToolStripMenuItem item in this.presetMenu.DropDownItems)
            {
                if (item.Text.Equals(str2))
                {
                    flag = true;
                    break;
                }
            }
            if (flag)
            {
                result = MessageBox.Show(this.Owner, this.lang[600] + StringLookup.Get(-1445399037L) + str2 + StringLookup.Get(-1445027025L), this.lang[0x256], MessageBoxButtons.YesNo, MessageBoxIcon.Question);
                if (result == DialogResult.Yes)
                {
                    this.RenameFolder(str, str2);
                }
            }
            else
            {
                this.RenameFolder(str, str2);
            }
        }
        this.ReloadRecentMenus();
        dialog.Dispose();
    }

    /// <summary>
    /// Builds the old and new paths of a preset's two files from presetFolder, the name and two
    /// looked-up suffixes. Nothing happens when the paths match under pathComparison. The targets
    /// are deleted first because File.Move throws when its destination exists.
    /// </summary>
    public void RenameFolder(string a, string b)
    {
        string path = this.presetFolder + a + StringLookup.Get(-1445447072L);
        string str3 = this.presetFolder + a + StringLookup.Get(-1445433574L);
        string str4 = this.presetFolder + b + StringLookup.Get(-1445447072L);
        string str5 = this.presetFolder + b + StringLookup.Get(-1445433574L);
        if (!path.Equals(str4, this.pathComparison))
        {
            DeleteFileIfExists(str4);
            DeleteFileIfExists(str5);
            // If the first Move throws, the second is skipped. If the second throws, the first
            // file has already moved. Either way the exception is swallowed and the menus are
            // reloaded.
            try
            {
                File.Move(path, str4);
                File.Move(str3, str5);
            }
            catch
            {
            }
            this.ReloadRecentMenus();
        }
    }
}

/*
 * Event handlers of the main form, grouped by tab: an add-on list with sortable columns and MD5
 * reports, a list of entries whose detail fields write back to the selected EntryListViewItem, a
 * list of files mirrored into the cbDriverSource combo, option and hint handlers, and burner
 * progress callbacks. The entry handlers share the iDetailsRefreshing flag: LoadSelectedEntry
 * raises it while it fills the fields, so the change handlers skip writing those values back. The
 * file list and cbDriverSource are kept index-aligned, with file i at combo index i+2, or i+3 when
 * the combo's third item is strLabels[1435]. OnProgressTick passes mBurner.State() to
 * HandleProgressCode, while the completion callbacks set the final text and mostly end in
 * RestoreControls.
 */
using System;
using System.Collections;
using System.Collections.Specialized;
using System.Drawing;
using System.IO;
using System.Runtime.InteropServices;
using System.Security.Cryptography;
using System.Text;
using System.Threading;
using System.Windows.Forms;

public sealed partial class MainForm : Form
{
	#region Lists

	/// <summary>
	/// Clicking a new column starts it ascending; clicking the same column again flips between
	/// ascending and descending. The clicked column is kept in lAddonsListview_Columnindex between
	/// clicks.
	/// </summary>
	private void SortByColumn(object sender, ColumnClickEventArgs e)
	{
		if (e.Column != lAddonsListview_Columnindex)
		{
			lAddonsListview_Columnindex = e.Column;
			lAddonsListview.Sorting = SortOrder.Ascending;
		}
		else if (lAddonsListview.Sorting == SortOrder.Ascending)
		{
			lAddonsListview.Sorting = SortOrder.Descending;
		}
		else
		{
			lAddonsListview.Sorting = SortOrder.Ascending;
		}

		lAddonsListview.Sort();
		lAddonsListview.ListViewItemSorter = new ListViewItemComparer(e.Column, lAddonsListview.Sorting);
	}

	private void HandleRemoveClick(object sender, EventArgs e)
	{
		RemoveSelectedItems(ref lCustomizationsListview);
	}

	/// <summary>
	/// Builds one report line per selected customization, made of its text, a separator and the
	/// uppercase MD5 hex of the file at its Payload() path, and shows all of them in one box at the
	/// end. A file that fails to open or read gets its own error box and is left out, but the
	/// report still appears, empty if every file failed.
	/// </summary>
	private void ShowHashReport(object sender, EventArgs e)
	{
		string str = string.Empty;
		foreach (PayloadListItem li in lCustomizationsListview.SelectedItems)
		{
			try
			{
				MD5CryptoServiceProvider md5 = new MD5CryptoServiceProvider();
				using (FileStream fs = File.OpenRead(li.Payload()))
				{
					byte[] res = md5.ComputeHash(fs);
					fs.Close();

					// BitConverter.ToString gives two hex digits per byte, 32 for an MD5 hash,
					// with separators between them; the looked-up string is removed from that text
					// before it is uppercased.
					string result = BitConverter.ToString(res).Replace(StringLookup.GetString(-1445460137), string.Empty).ToUpperInvariant();
					str += li.Text + StringLookup.GetString(-1445446358) + result + StringLookup.GetString(-1445439494);
				}
			}
			catch (Exception ex)
			{
				MessageBox.Show(Owner, ex.Message, strLabels[624], MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}
		MessageBox.Show(Owner, str, strLabels[48], MessageBoxButtons.OK, MessageBoxIcon.Information);
	}

	private void UpdateControlStates(object sender, EventArgs e)
	{
		// Only patch choice 1 allows a custom directory; loading needs one of the first four
		// choices and an existing path in strLabels[211].
		txtPatchWinDir.Enabled = btnPatchBrowse.Enabled = cbPatch.SelectedIndex == 1;
		btnPatchLoad.Enabled = cbPatch.SelectedIndex < 4 && PathExists(ref strLabels[211]);
	}

	/// <summary>
	/// Each chosen file goes to AddAddons with false as its second argument, one call per file in
	/// dialog order; a cancelled dialog adds nothing.
	/// </summary>
	private void AddFilesFromDialog(object sender, EventArgs e)
	{
		OpenFileDialog ofd = new OpenFileDialog();
		ofd.Title = StringLookup.GetString(-1445024284);
		ofd.Multiselect = true;
		ofd.Filter = strLabels[479] + StringLookup.GetString(-1445024306);
		DialogResult dr = ofd.ShowDialog();
		if (dr == DialogResult.OK)
			foreach (string str in ofd.FileNames)
				AddAddons(str, false);
	}

	private void ShowAbout(object sender, EventArgs e)
	{
		MessageBox.Show(StringLookup.GetString(-1445247387));
	}

	/// <summary>
	/// The menu is cleared on every call, so its two items appear only after a right click while at
	/// least one customization is selected; any other click leaves it empty.
	/// </summary>
	private void BuildContextMenu(object sender, MouseEventArgs e)
	{
		lCustomizationsContextMenu.Items.Clear();
		if (e.Button.Equals(MouseButtons.Right) && lCustomizationsListview.SelectedItems.Count > 0)
		{
			lCustomizationsContextMenu.Items.AddRange(
				new ToolStripItem[] { lCustomizationsContextMenuCheckSum,
									  lCustomizationsContextMenuProfileDetails, });
		}
	}

	#endregion

	#region Entries

	private void OnAddClick(object sender, EventArgs e)
	{
		CreateNewEntry();
	}

	/// <summary>
	/// Picks a title not yet used in compList, starting from strLabels[1588], then appends a new
	/// entry with it, selects it and puts the cursor in compName for renaming. Its text is also
	/// added to compParent so the entry can be chosen there.
	/// </summary>
	private void CreateNewEntry()
	{
		string name = strLabels[1588];
		string text = string.Empty;
		int index = 0;
		// Walks the items once: an item whose title is the base name or the current candidate
		// bumps the counter, and the candidate becomes base, a looked-up prefix, the formatted
		// counter and a looked-up suffix, advancing while this same item still has that title.
		// E.g. with items titled base and then candidate 1, the counter ends at 2.
		foreach (EntryListViewItem item in compList.Items)
		{
			if (item.Title().Equals(name, SC) || item.Title().Equals(text))
			{
				index++;
				while (item.Title().Equals(text = name + StringLookup.GetString(-1445455086) + index.ToString(StringLookup.GetString(-1445430299)) + StringLookup.GetString(-1445455077)))
					index++;
			}
		}
		// A counter of zero means no clash was met, so the base name is kept; text is still empty
		// in that case.
		if (index > 0)
			name = text;

		EntryListViewItem li = new EntryListViewItem(strLabels[1443], name, string.Empty, string.Empty, string.Empty, true, true, false, true, false);
		compList.Items.Add(li);
		compList.Items[compList.Items.Count - 1].Selected = true;
		compParent.Items.Add(li.Text);
		compName.Focus();
		compName.SelectAll();
	}

	/// <summary>
	/// Needs exactly one selected entry, since SelectedItems[0] is read before removal. After
	/// removing it from compList and compParent, the entry that slid into its slot is selected, or
	/// the new last entry if it was last.
	/// </summary>
	private void DeleteSelectedEntry(object sender, EventArgs e)
	{
		compParent.Items.Remove(compList.SelectedItems[0].Text);
		// Removing the parent that was selected leaves compParent with no selection, so it falls
		// back to its first item.
		if (compParent.SelectedIndex == -1)
			compParent.SelectedIndex = 0;

		// The index is read before removal; afterwards the next entry occupies it, e.g. deleting
		// index 3 of 6 selects the old index 4, now at 3.
		int i = compList.SelectedItems[0].Index;
		compList.Items.Remove(compList.SelectedItems[0]);
		if (compList.Items.Count > i)
		{
			compList.Items[i].Selected = true;
		}
		else
			compList.Items[compList.Items.Count - 1].Selected = true;
	}

	private void TogglePasswordMask(object sender, EventArgs e)
	{
		if (ckShowPasswords.Checked)
			compRawPass.PasswordChar = compCryptPass.PasswordChar = integrationpassTxt.PasswordChar;
		else
			compRawPass.PasswordChar = compCryptPass.PasswordChar = '*';
	}

	private void ShowHelp(object sender, EventArgs e)
	{
		MessageBox.Show(Owner, StringLookup.GetString(-1445025261), StringLookup.GetString(-1445024875), MessageBoxButtons.OK, MessageBoxIcon.None);
	}

	/// <summary>
	/// Checking compHidePass disables both password boxes and the initialize box and unchecks it;
	/// either way both password texts are cleared. The new state is stored on the selected entry
	/// only outside a details refresh.
	/// </summary>
	private void ToggleEntryInputs(object sender, EventArgs e)
	{
		componentopInitializeChkbox.Enabled = compRawPass.Enabled = compCryptPass.Enabled = !compHidePass.Checked;
		if (compHidePass.Checked)
			componentopInitializeChkbox.Checked = false;
		compRawPass.Text = compCryptPass.Text = string.Empty;
		if (!iDetailsRefreshing)
			((EntryListViewItem)compList.SelectedItems[0]).SetExpanded(compHidePass.Checked);
	}

	/// <summary>
	/// Checks compPath against every other entry's path with the SC comparison and against the two
	/// reserved labels; a clash paints the box in mInvalidInputColor, sets iPathInvalid and leaves
	/// the stored path unchanged. An empty path never counts as a duplicate, so several entries may
	/// have none.
	/// </summary>
	private void ValidateEntryName(object sender, EventArgs e)
	{
		if (!iDetailsRefreshing)
		{
			// The old invalid mark is cleared first so a corrected path returns to the normal
			// color.
			if (iPathInvalid)
			{
				compPath.BackColor = SystemColors.Window;
				iPathInvalid = false;
			}
			bool notValidName = false;
			foreach (EntryListViewItem li in compList.Items)
			{
				if (compPath.Text.Length > 0 && li.Path().Equals(compPath.Text, SC) && !li.Selected)
				{
					notValidName = true;
					break;
				}
			}
			if (notValidName || compPath.Text.Equals(strLabels[50], SC) || compPath.Text.Equals(strLabels[1433], SC))
			{
				compPath.BackColor = mInvalidInputColor;
				iPathInvalid = true;
				return;
			}
			((EntryListViewItem)compList.SelectedItems[0]).SetPath(compPath.Text);
		}
	}

	/// <summary>
	/// Copies the single selected entry into the detail controls. iDetailsRefreshing is raised for
	/// the whole copy so the change handlers of those controls do not write the values back. With
	/// zero or several items selected the fields keep their old values and the details tab stays
	/// disabled.
	/// </summary>
	private void LoadSelectedEntry(object sender, EventArgs e)
	{
		iDetailsRefreshing = true;
		bool hasItems = compList.SelectedItems.Count == 1;

		compDetailsTab.Enabled = false;

		if (hasItems)
		{
			EntryListViewItem li = (EntryListViewItem)compList.SelectedItems[0];
			compPath.Text = li.Path();
			compRawPass.Text = compCryptPass.Text = li.Target();
			compRelDescr.Text = li.Source();
			compName.Text = li.Title();
			componentopInitializeChkbox.Checked = li.Active();
			componentopEssentialChkbox.Checked = li.Marked();
			componentopDownloadChkbox.Checked = li.Locked();
			compHidePass.Checked = li.Expanded();
			compCryptPass.Text = compRawPass.Text = li.Target();
			// A key missing from compGroup falls back to strLabels[1447] rather than leaving the
			// group unselected.
			if (compGroup.Items.Contains(li.Key()))
				compGroup.SelectedItem = li.Key();
			else
				compGroup.SelectedItem = strLabels[1447];

			// Pinned entries lock the details tab and group; the essential box stays usable for a
			// pinned entry only when its key differs from strLabels[1443].
			compGroup.Enabled = compDetailsTab.Enabled = !li.Pinned();
			componentopEssentialChkbox.Enabled = !li.Pinned() || !li.Key().Equals(strLabels[1443]);
		}
		iDetailsRefreshing = false;
		compRemoveButton.Enabled = compNameLabel.Enabled = compPassLabel.Enabled = compPathLabel.Enabled = compDeleteMenuItem.Enabled = hasItems || iDetailsRefreshing;
	}

	/// <summary>
	/// This and the other Save handlers write one control's value to the selected entry, and do
	/// nothing while LoadSelectedEntry is filling the controls.
	/// </summary>
	private void SaveEntryField(object sender, EventArgs e)
	{
		if (!iDetailsRefreshing)
			((EntryListViewItem)compList.SelectedItems[0]).SetSource(compRelDescr.Text);
	}

	/// <summary>
	/// Order matters: the invalid mark is cleared first, then duplicates and reserved names are
	/// rejected, then characters matched by chkInvalidName are stripped, then a blank title is
	/// restored or rejected, and only then is the title written to the list item, the entry and
	/// compParent.
	/// </summary>
	private void ValidateTitleInput(object sender, EventArgs e)
	{
		if (iNameInvalid)
		{
			compName.BackColor = SystemColors.Window;
			iNameInvalid = false;
		}
		if (iDetailsRefreshing)
			return;

		bool notValidName = false;
		foreach (EntryListViewItem li in compList.Items)
		{
			if (li.Title().Equals(compName.Text, SC) && !li.Selected)
			{
				notValidName = true;
				break;
			}
		}
		// A title clashes when another entry already has it, when strLabels[50] is used by any
		// entry but the first, or when strLabels[1433] is used by any entry but the second.
		if (notValidName || (compName.Text.Equals(strLabels[50], SC) && compList.SelectedItems[0].Index > 0 || compName.Text.Equals(strLabels[1433], SC) && compList.SelectedItems[0].Index != 1))
		{
			compName.BackColor = mInvalidInputColor;
			iNameInvalid = true;
			return;
		}

		// After stripping, the cursor moves to the end and the focused box flashes for 300 ms;
		// Refresh paints the color before Thread.Sleep blocks the UI thread. The stripped text is
		// not stored on this pass.
		if (chkInvalidName.IsMatch(compName.Text))
		{
			compName.Text = chkInvalidName.Replace(compName.Text, string.Empty);
			if (compName.Focused)
			{
				compName.SelectionStart = compName.Text.Length;
				compName.BackColor = mInvalidInputColor;
				compName.Refresh();
				Thread.Sleep(300);
				compName.BackColor = SystemColors.Window;
			}
			return;
		}

		// A blank title on the first or second entry is restored to its reserved label; on any
		// other entry it is marked invalid and not stored.
		if (compName.Text.Trim().Length == 0)
		{
			if (compList.Items[0].Selected)
			{
				((EntryListViewItem)compList.SelectedItems[0]).SetTitle(compList.SelectedItems[0].Text = compName.Text = strLabels[50]);
				return;
			}
			if (compList.Items[1].Selected)
			{
				((EntryListViewItem)compList.SelectedItems[0]).SetTitle(compList.SelectedItems[0].Text = compName.Text = strLabels[1433]);
				return;
			}
			compName.BackColor = mInvalidInputColor;
			iNameInvalid = true;
			return;
		}

		// compParent indexes entries with an offset: the first entry maps to compParent index 1,
		// and when iNoneEntryHidden is set later entries sit one lower, e.g. entry 4 at index 3.
		// This rename runs only while compName has focus.
		if (compName.Focused)
		{
			int index = compList.SelectedItems[0].Index;
			if (index == 0)
				index++;
			else if (iNoneEntryHidden)
				index--;
			if (compParent.Items.Contains(compList.SelectedItems[0].Text))
				compParent.Items[index] = compName.Text;
		}
		((EntryListViewItem)compList.SelectedItems[0]).SetTitle(compList.SelectedItems[0].Text = compName.Text);
	}

	private void SaveCheckboxFlag(object sender, EventArgs e)
	{
		if (!iDetailsRefreshing)
			((EntryListViewItem)compList.SelectedItems[0]).SetLocked(componentopDownloadChkbox.Checked);
	}

	private void SaveEntryEnabled(object sender, EventArgs e)
	{
		if (!iDetailsRefreshing)
			((EntryListViewItem)compList.SelectedItems[0]).SetActive(componentopInitializeChkbox.Checked);
	}

	private void SaveEntryOption(object sender, EventArgs e)
	{
		if (!iDetailsRefreshing)
			((EntryListViewItem)compList.SelectedItems[0]).SetMarked(componentopEssentialChkbox.Checked);
	}

	private void SaveEntryCategory(object sender, EventArgs e)
	{
		if (!iDetailsRefreshing)
			((EntryListViewItem)compList.SelectedItems[0]).SetKey(compGroup.SelectedItem.ToString());
	}

	/// <summary>
	/// Strips the looked-up forbidden string from the edited box, flashing it for 200 ms when
	/// focused, and stops. Otherwise both boxes must match exactly (ordinal) before the value is
	/// stored as the entry's target; a mismatch marks the edited box invalid and stores nothing.
	/// </summary>
	private void ValidatePasswordMatch(object sender, EventArgs e)
	{
		if (iDetailsRefreshing)
			return;
		TextBox passInput = (TextBox)sender;
		if (passInput.Text.IndexOf(StringLookup.GetString(-1445235414)) > -1)
		{
			passInput.Text = passInput.Text.Replace(StringLookup.GetString(-1445235414), string.Empty);
			if (passInput.Focused)
			{
				passInput.SelectionStart = passInput.Text.Length;
				passInput.BackColor = mInvalidInputColor;
				passInput.Refresh();
				Thread.Sleep(200);
				passInput.BackColor = SystemColors.Window;
			}
			return;
		}
		if (!compCryptPass.Text.Equals(compRawPass.Text))
		{
			passInput.BackColor = passInput.BackColor = mInvalidInputColor;
			return;
		}
		compRawPass.BackColor = compCryptPass.BackColor = SystemColors.Window;
		((EntryListViewItem)compList.SelectedItems[0]).SetTarget(compRawPass.Text);
	}

	private void DeleteEntryOnKey(object sender, KeyEventArgs e)
	{
		// Index > 1 keeps the first two entries, which hold the reserved titles, from being
		// deleted with the Delete key.
		if (e.KeyCode.Equals(Keys.Delete) && compList.SelectedItems.Count == 1 && compList.SelectedItems[0].Index > 1)
		{
			DeleteSelectedEntry(null, null);
		}
	}

	#endregion

	#region Files

	/// <summary>
	/// The chosen file goes through AddFileIfNew with silentMode false, so a duplicate or rejected
	/// file is reported with a message.
	/// </summary>
	private void AddSingleFile(object sender, EventArgs e)
	{
		OpenFileDialog ofd = new OpenFileDialog();
		ofd.Title = strLabels[1650];
		ofd.Filter = strLabels[1649] + StringLookup.GetString(-1445024869);
		if (ofd.ShowDialog() == DialogResult.OK)
			AddFileIfNew(ofd.FileName, false);
	}

	private void RemoveSelectedFiles(object sender, EventArgs e)
	{
		foreach (FileEntry li in integrationAddonsList.SelectedItems)
			RemoveFileEntry(li);
	}

	/// <summary>
	/// Removes a file entry and its counterpart in cbDriverSource, then selects its successor. The
	/// combo holds two fixed items before the files, plus strLabels[1435] at index 2 when present,
	/// so file i sits at combo index i+2 or i+3; e.g. file 0 is removed at combo index 3 when that
	/// extra item is there.
	/// </summary>
	private void RemoveFileEntry(FileEntry item)
	{
		// Read before Remove, after which the item no longer belongs to the list.
		int i = item.Index;

		integrationAddonsList.Items.Remove(item);

		// If the combo currently shows this file, it switches to its first item before the file's
		// combo item goes away.
		if ((cbDriverSource.SelectedItem != null) && (cbDriverSource.SelectedItem.Equals(item.Text)))
			cbDriverSource.SelectedIndex = 0;
		if (cbDriverSource.Items.Count > 2 && cbDriverSource.Items[2].Equals(strLabels[1435]))
			cbDriverSource.Items.RemoveAt(i + 3);
		else
			cbDriverSource.Items.RemoveAt(i + 2);

		integrationAddonsList.Focus();
		integrationAddonsList.SelectedItems.Clear();
		if (integrationAddonsList.Items.Count > i)
		{
			integrationAddonsList.Items[i].Selected = true;
		}
		else if (integrationAddonsList.Items.Count > 0)
		{
			integrationAddonsList.Items[integrationAddonsList.Items.Count - 1].Selected = true;
		}
	}

	/// <summary>
	/// Opens a key through RegistryOpenKey and reads one value of the given type into a
	/// 255-character StringBuilder, passing capacity plus one (256) as the size. Returns an empty
	/// string when the open call yields IntPtr.Zero, and closes the handle only on the path where
	/// it was opened.
	/// </summary>
	public static string ReadPathBuffer(string name, uint valueType)
	{
		IntPtr handle = RegistryOpenKey(name, IntPtr.Zero, 2u);

		string result = string.Empty;
		if (handle != IntPtr.Zero)
		{
			StringBuilder val = new StringBuilder(255);
			RegistryGetValue(handle, valueType, val, val.Capacity + 1);
			result = val.ToString();
			RegistryCloseKey(handle);
		}
		return result;
	}

	/// <summary>
	/// Reads a string list: the value's bytes are copied through a pinned array, decoded as UTF-16
	/// and split on NUL characters with empty parts dropped, e.g. "a\0b\0\0" gives {"a", "b"}. When
	/// the key fails to open, the result is a one-element array holding an empty string, not an
	/// empty array.
	/// </summary>
	public static string[] ReadStringList(string name, string valueType, string vLength)
	{
		IntPtr handle = RegistryOpenKey(name, IntPtr.Zero, 2u);

		string[] values = { string.Empty };
		if (handle != IntPtr.Zero)
		{
			IntPtr handleSubKey = RegistryOpenSubKeyValue(handle, valueType, vLength);
			int buffsize = RegistrySubKeySize(handle, handleSubKey);
			IntPtr buff = RegistrySubKeyValueBuffOffset(handle, handleSubKey);
			byte[] array = new byte[buffsize];
			// The array is pinned so its address stays fixed while RegistrySubKeyValueCopyArray
			// writes buffsize bytes into it; it is unpinned right after the copy.
			GCHandle bh = GCHandle.Alloc(array, GCHandleType.Pinned);
			IntPtr bufferAddress = Marshal.UnsafeAddrOfPinnedArrayElement(array, 0);

			RegistrySubKeyValueCopyArray(bufferAddress, buff, buffsize);
			bh.Free();

			// The buffer is released and the key closed before decoding, since the bytes already
			// sit in the managed array.
			RegistrySubKeyRelease(buff);
			RegistryCloseKey(handle);

			string output = Encoding.Unicode.GetString(array, 0, buffsize);
			StringCollection valuesCollection = new StringCollection();
			foreach (string st in output.Split('\0'))
			{
				if (st.Length > 0)
					valuesCollection.Add(st);
			}
			values = new string[valuesCollection.Count];
			valuesCollection.CopyTo(values, 0);
		}
		return values;
	}

	/// <summary>
	/// Adds a file to integrationAddonsList and its display name to cbDriverSource, keeping both in
	/// step. Missing files return quietly; a file already listed under its FilePath or
	/// ResolvedPath, or whose ResolvedPath lies directly in sBasicDir plus a looked-up subfolder,
	/// is skipped, with a message unless silentMode is set.
	/// </summary>
	private void AddFileIfNew(string location, bool silentMode)
	{
		if (!File.Exists(location))
			return;

		foreach (FileEntry li in integrationAddonsList.Items)
		{
			if (location.Equals(li.FilePath, SC) || location.Equals(li.ResolvedPath, SC))
			{
				if (!silentMode)
				{
					MessageBox.Show(Owner, strLabels[1651] + StringLookup.GetString(-1445233652) + li.FilePath, strLabels[1652], MessageBoxButtons.OK, MessageBoxIcon.Information);
				}
				return;
			}
		}
		FileEntry newEntry = new FileEntry(string.Empty, location);
		newEntry.DisplayName = ReadPathBuffer(newEntry.ResolvedPath, 5000u);
		// The length check comes first so GetDirectoryName is never given an empty path.
		if (newEntry.ResolvedPath.Length > 0 && Path.GetDirectoryName(newEntry.ResolvedPath).Equals(sBasicDir + StringLookup.GetString(-1445243363), SC))
		{
			if (!silentMode)
				MessageBox.Show(StringLookup.GetString(-1445024790) + newEntry.ResolvedPath + StringLookup.GetString(-1445025744));
			return;
		}
		// Appending to both lists keeps file i at the combo position that RemoveFileEntry and
		// OnFilterSelectionChanged compute.
		integrationAddonsList.Items.Add(newEntry);

		cbDriverSource.Items.Add(newEntry.DisplayName);
	}

	private void UpdateRemoveButton(object sender, EventArgs e)
	{
		integrationAddonsRemove.Enabled = integrationAddonsList.SelectedItems.Count > 0;
	}

	private void SortByDefaultColumn(object sender, EventArgs e)
	{
		ShowMenuForMode(14);
	}

	private void DeleteFilesOnKey(object sender, KeyEventArgs e)
	{
		if (e.KeyCode.Equals(Keys.Delete))
		{
			foreach (FileEntry li in integrationAddonsList.SelectedItems)
				RemoveFileEntry(li);
		}
	}

	/// <summary>
	/// Walks location and each subfolder depth first, adding files whose names end with either of
	/// two looked-up suffixes (SC comparison). silentMode true keeps duplicates from raising one
	/// message each.
	/// </summary>
	private void ScanDirectoryForFiles(string location)
	{
		foreach (string file in Directory.GetFiles(location))
		{
			if (file.EndsWith(StringLookup.GetString(-1445321168), SC) || file.EndsWith(StringLookup.GetString(-1445416124), SC))
				AddFileIfNew(file, true);
		}
		foreach (string subfolder in Directory.GetDirectories(location))
		{
			ScanDirectoryForFiles(subfolder);
		}
	}

	private void ScanWorkingDirectory(object sender, EventArgs e)
	{
		// Nothing is scanned if strPackageFolder does not exist.
		if (Directory.Exists(strPackageFolder))
		{
			ScanDirectoryForFiles(strPackageFolder);
		}
	}

	#endregion

	#region Options

	private void UpdateOptionButtons(object sender, EventArgs e)
	{
		txtOptionValue.Enabled = btnOptionBrowse.Enabled = cbOptionMode.SelectedIndex == 0;
	}

	private void UpdateSecondaryOptions(object sender, EventArgs e)
	{
		pnlSecondaryOptions.Enabled = cbSecondaryMode.SelectedIndex == 1;
	}

	private void ShowUsageNotice(object sender, EventArgs e)
	{
		MessageBox.Show(Owner, strLabels[797], strLabels[796], MessageBoxButtons.OK, MessageBoxIcon.Information);
	}

	private void ShowLicenseInfo(object sender, EventArgs e)
	{
		MessageBox.Show(Owner, strLabels[1434], strLabels[51], MessageBoxButtons.OK, MessageBoxIcon.Information);
	}

	private void ShowVersionInfo(object sender, EventArgs e)
	{
		MessageBox.Show(Owner, strLabels[1304], strLabels[1303], MessageBoxButtons.OK, MessageBoxIcon.Information);
	}

	private void ShowSupportInfo(object sender, EventArgs e)
	{
		MessageBox.Show(Owner, strLabels[1229], strLabels[48], MessageBoxButtons.OK, MessageBoxIcon.Information);
	}

	private void ShowWarningInfo(object sender, EventArgs e)
	{
		MessageBox.Show(Owner, strLabels[1465], strLabels[1461], MessageBoxButtons.OK, MessageBoxIcon.Information);
	}

	private void ShowCreditsInfo(object sender, EventArgs e)
	{
		MessageBox.Show(Owner, strLabels[1534], strLabels[1533], MessageBoxButtons.OK, MessageBoxIcon.Information);
	}

	private void ShowSettingsInfo(object sender, EventArgs e)
	{
		MessageBox.Show(Owner, strLabels[1530], strLabels[421], MessageBoxButtons.OK, MessageBoxIcon.Information);
	}

	private void UpdatePanelVisibility(object sender, EventArgs e)
	{
		bmTextureFiltering.Visible = driverDWMComboBox.SelectedIndex == 0;
	}

	private void UpdateSubmitState(object sender, EventArgs e)
	{
		// The default button is usable only while the custom text is empty.
		btnUseDefault.Enabled = txtCustomValue.Text.Length == 0;
	}

	private void RefreshAfterLoad(object sender, EventArgs e)
	{
		LoadPathSetting(ref strLabels[271]);
		RefreshUi();
	}

	/// <summary>
	/// Removes every character chkNonDigits matches; when the box has focus the cursor goes to the
	/// end and the box flashes mInvalidInputColor for 200 ms, Refresh painting it before
	/// Thread.Sleep blocks the UI thread. FilterLettersInput does the same with chkNonLetters.
	/// </summary>
	private void FilterDigitsInput(object sender, EventArgs e)
	{
		TextBox txtInput = (TextBox)sender;
		if (chkNonDigits.IsMatch(txtInput.Text))
		{
			txtInput.Text = chkNonDigits.Replace(txtInput.Text, string.Empty);
			if (txtInput.Focused)
			{
				txtInput.SelectionStart = txtInput.Text.Length;
				txtInput.BackColor = mInvalidInputColor;
				txtInput.Refresh();
				Thread.Sleep(200);
				txtInput.BackColor = SystemColors.Window;
			}
		}
	}

	private void FilterLettersInput(object sender, EventArgs e)
	{
		TextBox txt = (TextBox)sender;
		if (chkNonLetters.IsMatch(txt.Text))
		{
			txt.Text = chkNonLetters.Replace(txt.Text, string.Empty);
			if (txt.Focused)
			{
				txt.SelectionStart = txt.Text.Length;
				txt.BackColor = mInvalidInputColor;
				txt.Refresh();
				Thread.Sleep(200);
				txt.BackColor = SystemColors.Window;
			}
		}
	}

	private void OnPanelPaint(object sender, PaintEventArgs e)
	{
	}

	#endregion

	#region Drivers

	private void ResizeListColumns(object sender, EventArgs e)
	{
		// Column 1 takes the list width less 140 pixels, e.g. a 500-pixel list gives 360.
		integrationAddonsList.Columns[1].Width = integrationAddonsList.Width - 140;
	}

	private void FillPrimaryList(FileEntry item)
	{
		if (item.PrimaryStrings != null)
		{
			foreach (string s in item.PrimaryStrings)
				lbDriverComponent.Items.Add(s);
		}
	}

	private void FillSecondaryList(FileEntry item)
	{
		if (item.SecondaryStrings != null)
		{
			foreach (string s in item.SecondaryStrings)
				lbDriverFilter.Items.Add(s);
		}
	}

	/// <summary>
	/// Fills lbDriverComponent and lbDriverFilter for the source chosen in cbDriverSource.
	/// driverComponentIndex remembers the last index handled, so a repeat for the same index does
	/// nothing. Index 1 shows one fixed pair, the strLabels[1435] item shows mProfileDetails, and
	/// later items map to file entries with the same offset of 2 or 3 as RemoveFileEntry; e.g.
	/// combo index 4 with the extra item present is file 1.
	/// </summary>
	private void OnFilterSelectionChanged(object sender, EventArgs e)
	{
		if (driverComponentIndex == cbDriverSource.SelectedIndex)
			return;
		driverComponentIndex = cbDriverSource.SelectedIndex;

		lbDriverComponent.Items.Clear();
		lbDriverFilter.Items.Clear();

		// No selection is reset to index 0 and the method returns, so the enable states below are
		// not updated on this pass.
		if (cbDriverSource.SelectedIndex == -1 || cbDriverSource.SelectedItem == null)
		{
			cbDriverSource.SelectedIndex = 0;
			return;
		}
		if (cbDriverSource.SelectedIndex != 0)
		{
			if (cbDriverSource.SelectedIndex == 1)
			{
				lbDriverComponent.Items.Add(strLabels[1436]);
				lbDriverFilter.Items.Add(StringLookup.GetString(-1445370398));
			}
			else if (cbDriverSource.SelectedItem.Equals(strLabels[1435]))
			{
				FillPrimaryList(mProfileDetails);
				FillSecondaryList(mProfileDetails);
			}
			else
			{
				int i;
				if (cbDriverSource.Items.Count > 2 && cbDriverSource.Items[2].Equals(strLabels[1435]))
				{
					i = cbDriverSource.SelectedIndex - 3;
				}
				else
				{
					i = cbDriverSource.SelectedIndex - 2;
				}
				// The count check skips a combo index with no matching file, leaving both lists
				// empty.
				if (integrationAddonsList.Items.Count > i)
				{
					FillPrimaryList((FileEntry)integrationAddonsList.Items[i]);
					FillSecondaryList((FileEntry)integrationAddonsList.Items[i]);
				}
			}
		}
		// Each list is enabled only when it has items, and then its first item is selected.
		bool hasItems = lbDriverComponent.Items.Count > 0;
		lbDriverComponent.Enabled = hasItems;

		if (hasItems)
			lbDriverComponent.SelectedIndex = 0;

		hasItems = lbDriverFilter.Items.Count > 0;
		lbDriverFilter.Enabled = hasItems;

		if (hasItems)
			lbDriverFilter.SelectedIndex = 0;
	}

	/// <summary>
	/// Sorts lbDriverList by the clicked column by wrapping each row in SortableRow, sorting with
	/// RowComparer and re-adding the rows in order. driverRowReverseSort flips after every sort, so
	/// successive clicks alternate direction whichever column is clicked. BeginUpdate and EndUpdate
	/// hold redrawing while the list is cleared and refilled.
	/// </summary>
	private void SortAlternateList(object sender, ColumnClickEventArgs e)
	{
		int numItems = lbDriverList.Items.Count;

		lbDriverList.BeginUpdate();

		ArrayList sortArray = new ArrayList();
		for (int i = 0; i < numItems; i++)
			sortArray.Add(new SortableRow(lbDriverList.Items[i], e.Column));

		sortArray.Sort(0, sortArray.Count, new SortableRow.RowComparer(driverRowReverseSort));
		driverRowReverseSort = !driverRowReverseSort;

		lbDriverList.Items.Clear();

		for (int i = 0; i < numItems; i++)
			lbDriverList.Items.Add(((SortableRow)sortArray[i]).Item);

		lbDriverList.SelectedItems.Clear();
		lbDriverList.EndUpdate();
	}

	private void HideTooltip(object sender, EventArgs e)
	{
		hintPopup.Hide();
	}

	/// <summary>
	/// Each ShowTipFor handler moves hintPopup to its check box's vertical position, keeping the
	/// popup's own X, and shows that box's hint text.
	/// </summary>
	private void ShowTipForFirst(object sender, EventArgs e)
	{
		hintPopup.Location = new Point(hintPopup.Location.X, rkclcCUHives.Location.Y);
		hintPopup.Text = hintCUHives.HintNeeded();
		hintPopup.Show();
	}

	private void ShowTipForSecond(object sender, EventArgs e)
	{
		hintPopup.Location = new Point(hintPopup.Location.X, rkclcDefHives.Location.Y);
		hintPopup.Text = hintDefHives.HintNeeded();
		hintPopup.Show();
	}

	private void ShowTipForThird(object sender, EventArgs e)
	{
		hintPopup.Location = new Point(hintPopup.Location.X, rkclcLMHives.Location.Y);
		hintPopup.Text = hintLMHives.HintNeeded();
		hintPopup.Show();
	}

	private void ShowTipForFourth(object sender, EventArgs e)
	{
		hintPopup.Location = new Point(hintPopup.Location.X, rkclcOEMInfo.Location.Y);
		hintPopup.Text = hintOEMInfo.HintNeeded();
		hintPopup.Show();
	}

	private void ShowTipForFifth(object sender, EventArgs e)
	{
		hintPopup.Location = new Point(hintPopup.Location.X, rkclcCLHives.Location.Y);
		hintPopup.Text = hintCLHives.HintNeeded();
		hintPopup.Show();
	}

	private void ShowTipForSixth(object sender, EventArgs e)
	{
		hintPopup.Location = new Point(hintPopup.Location.X, rkclcUSHives.Location.Y);
		hintPopup.Text = hintUSHives.HintNeeded();
		hintPopup.Show();
	}

	private void ShowTipForSeventh(object sender, EventArgs e)
	{
		hintPopup.Location = new Point(hintPopup.Location.X, rkclcHALHives.Location.Y);
		hintPopup.Text = hintHALHives.HintNeeded();
		hintPopup.Show();
	}

	private void ShowTipForEighth(object sender, EventArgs e)
	{
		hintPopup.Location = new Point(hintPopup.Location.X, rkclcRSOP.Location.Y);
		hintPopup.Text = hintRSOP.HintNeeded();
		hintPopup.Show();
	}

	private void WarnOnFilterMismatch(object sender, EventArgs e)
	{
		// Warns only when compParent is past its first item and the filter type is choice 1.
		if (compParent.SelectedIndex > 0 && cbFilterType.SelectedIndex == 1)
			MessageBox.Show(strLabels[1425]);
	}

	private void UpdateDependentControls2(object sender, EventArgs e)
	{
		// The filter controls are usable only with filter type index 1; lbOsWinVer also needs at
		// least one filtering method selected.
		rbADDriverFilter.Enabled = rbNewDriverFilter.Enabled = lbolDriverListFilteringMethod.Enabled = txtDriverListCfgPath.Enabled = lbDriverListFilterType.SelectedIndex == 1;
		lbOsWinVer.Enabled = lbDriverListFilterType.SelectedIndex == 1 && lbolDriverListFilteringMethod.SelectedItems.Count > 0;
	}

	private void SelectAllOnCtrlA(object sender, KeyEventArgs e)
	{
		if (e.KeyCode.Equals(Keys.A) && e.Modifiers.Equals(Keys.Control))
		{
			for (int i = 0; i < sessionTextures.Items.Count; i++)
				sessionTextures.Items[i].Selected = true;
		}
	}

	/// <summary>
	/// If any of the three boxes is checked, all three are cleared; only when none is checked are
	/// all three set, so a mixed group clears. UpdateEnabledStates then runs with the new values,
	/// as in ToggleSecondGroup.
	/// </summary>
	private void ToggleFirstGroup(object sender, EventArgs e)
	{
		if (rkclcCUHives.Checked || rkclcDefHives.Checked || rkclcLMHives.Checked)
			rkclcCUHives.Checked = rkclcDefHives.Checked = rkclcLMHives.Checked = false;
		else
			rkclcCUHives.Checked = rkclcDefHives.Checked = rkclcLMHives.Checked = true;
		UpdateEnabledStates();
	}

	private void ToggleFirstOption(object sender, EventArgs e)
	{
		rkclcOEMInfo.Checked = !rkclcOEMInfo.Checked;
		UpdateEnabledStates();
	}

	private void ToggleSecondGroup(object sender, EventArgs e)
	{
		if (rkclcCLHives.Checked || rkclcUSHives.Checked || rkclcHALHives.Checked)
			rkclcCLHives.Checked = rkclcUSHives.Checked = rkclcHALHives.Checked = false;
		else
			rkclcCLHives.Checked = rkclcUSHives.Checked = rkclcHALHives.Checked = true;
		UpdateEnabledStates();
	}

	private void ToggleSecondOption(object sender, EventArgs e)
	{
		rkclcRSOP.Checked = !rkclcRSOP.Checked;
		UpdateEnabledStates();
	}

	private void ForwardKeyToList(object sender, KeyEventArgs e)
	{
		HandleSelectAllKey(ref driverResultList, ref e);
	}

	private void ResizeFirstColumn(object sender, EventArgs e)
	{
		// Column 0 fills the list less 5 pixels, e.g. 400 gives 395.
		driverResultList.Columns[0].Width = driverResultList.Width - 5;
	}

	#endregion

	#region Progress

	/// <summary>
	/// On success the status shows strLabels[1593], and with mGenerateReferences set the burner
	/// goes on to GenerateSmartReferences without RestoreControls being called here. Otherwise, or
	/// on error with mBurner.ErrorString() appended, the controls are restored.
	/// </summary>
	private void ReportVerifyStatus(int id, bool error)
	{
		if (!error)
		{
			txtProgress.Text = strLabels[1593];
			if (mGenerateReferences)
			{
				mBurner.GenerateSmartReferences();
				return;
			}
			RestoreControls();
			return;
		}
		txtProgress.Text = strLabels[1592] + StringLookup.GetString(-1445439494) + mBurner.ErrorString();
		RestoreControls();
	}

	/// <summary>
	/// A valid fileIndex without error only shows that file's name on the progress bar; an error or
	/// a fileIndex of -1 ends the step, naming the file in the error text when the index is valid,
	/// and restores the controls.
	/// </summary>
	private void ReportDiscStatus(int id, int fileIndex, bool error)
	{
		if (fileIndex > -1 && !error)
		{
			progressBar.Text = mBurner.FileName(fileIndex);
			return;
		}
		progressBar.Text = string.Empty;
		if (error)
		{
			string text = strLabels[1596];
			if (fileIndex > -1)
				text = text + StringLookup.GetString(-1445439494) + mBurner.FileName(fileIndex);
			txtProgress.Text = text;
		}
		else
		{
			txtProgress.Text = strLabels[1597];
		}
		RestoreControls();
	}

	/// <summary>
	/// Handles the end of a write by mOutputMode: modes 0 and 1 report success, and mode 0 with
	/// chkVerify checked starts VerifyDisc instead of restoring the controls; mode 2 reports the
	/// image file. Any other mode returns on success without restoring controls.
	/// </summary>
	private void ReportVerifyResult(int id, bool error)
	{
		if (!error)
		{
			switch (mOutputMode)
			{
				case 0:
				case 1:
					txtProgress.Text = strLabels[1598];
					if (mOutputMode == 0 && IsChecked(ref chkVerify))
					{
						btnCancel.Enabled = true;
						mBurner.VerifyDisc(true, true);
						return;
					}
					RestoreControls();
					return;
				case 2:
					if (File.Exists(mISOFile))
					{
						// FileInfo.Length is in bytes, so dividing by 1048576.0 gives mebibytes,
						// e.g. 3145728 bytes is 3.0. A missing or empty image is reported with
						// strLabels[405], and an empty one is deleted.
						double size = new FileInfo(mISOFile).Length / 1048576.0;
						if (size > 0d)
						{
							txtProgress.Text = strLabels[368] + StringLookup.GetString(-1445439494) + mISOFile
								+ StringLookup.GetString(-1445455086) + size.ToString(StringLookup.GetString(-1445455066))
								+ strLabels[473] + StringLookup.GetString(-1445455077);
						}
						else
						{
							txtProgress.Text = strLabels[405];
							DeleteFileIfExists(mISOFile);
						}
					}
					else
					{
						txtProgress.Text = strLabels[405];
					}
					RestoreControls();
					return;
				default:
					return;
			}
		}
		// On error, modes 0 and 1 append mBurner.ErrorString() and mode 2 deletes the image file;
		// RestoreControls then runs for every mode.
		switch (mOutputMode)
		{
			case 0:
			case 1:
				txtProgress.Text = strLabels[1599] + StringLookup.GetString(-1445439494) + mBurner.ErrorString();
				break;
			case 2:
				txtProgress.Text = strLabels[405];
				DeleteFileIfExists(mISOFile);
				break;
		}
		RestoreControls();
	}

	/// <summary>
	/// Maps a burner state code to progress and status updates; 0 and codes without a branch change
	/// nothing. Code 2 drives a back-and-forth bar on a 0–100 scale, codes 1, 9 and 11 show real
	/// progress from mBurner, and code 4 marks completion by disabling cancel and filling the bar.
	/// </summary>
	private void HandleProgressCode(int state)
	{
		if (state == 0)
			return;

		if (state == 2)
		{
			progressBar.SetMaximum(100);
			// The step reverses at either end so the bar bounces: at 100 with a step of 5 the step
			// becomes -5 and the value goes to 95.
			if (progressBar.GetValue() > 99 || progressBar.GetValue() < 1)
				mProgressStep *= -1;
			progressBar.SetValue(progressBar.GetValue() + mProgressStep);
			lblStatus.Text = strLabels[1546];
			return;
		}
		if (state == 4)
		{
			btnCancel.Enabled = false;
			lblStatus.Text = strLabels[1545];
			progressBar.SetValue(progressBar.GetMaximum());
			progressBar.Text = string.Empty;
			return;
		}
		if (state == 5)
		{
			lblStatus.Text = strLabels[1547];
			return;
		}
		if (state == 6)
		{
			lblStatus.Text = strLabels[1544];
			return;
		}
		if (state == 8)
		{
			lblStatus.Text = strLabels[1544];
			return;
		}
		if (state == 11)
		{
			// Codes 11 and 1 turn cancel back on, since code 4 turns it off.
			if (!btnCancel.Enabled)
				btnCancel.Enabled = true;
			progressBar.SetMaximum(mBurner.SmartReferencesSize());
			progressBar.SetValue(mBurner.SmartReferencesProgress());
			lblStatus.Text = string.Concat(new object[] { strLabels[1547], mStatusPrefix, progressBar.GetValue() * 0.002, StringLookup.GetString(-1445232834), progressBar.GetValue() * 0.002 });
			return;
		}
		if (state == 1)
		{
			if (!btnCancel.Enabled)
				btnCancel.Enabled = true;
			progressBar.SetMaximum(mBurner.ImageSize());
			progressBar.SetValue(mBurner.BlocksWritten());
			double written = progressBar.GetValue() * 0.002;
			progressBar.Text = written.ToString(StringLookup.GetString(-1445455066)) + StringLookup.GetString(-1445025689) + (progressBar.GetMaximum() * 0.002).ToString(StringLookup.GetString(-1445455066));
			lblStatus.Text = strLabels[1543];
			return;
		}
		if (state == 9)
		{
			progressBar.SetMaximum(mBurner.VerifyDataSize());
			progressBar.SetValue(mBurner.VerifyProgress());
			string text = strLabels[1548];
			// When called off the UI thread, the label is set through Invoke with SetLabelText so
			// the change happens on the thread that owns the control.
			if (lblStatus.InvokeRequired)
			{
				lblStatus.Invoke(new SetLabelTextHandler(SetLabelText), new object[] { lblStatus, text });
				return;
			}
			lblStatus.Text = text;
		}
	}

	/// <summary>
	/// Each call reads mBurner.State() and hands it to HandleProgressCode, so the display follows
	/// the burner's state at every tick.
	/// </summary>
	private void OnProgressTick(object sender, EventArgs e)
	{
		HandleProgressCode(mBurner.State());
	}

	#endregion
}

/*
 * Runs the wizard form's work cycle. Starting a run copies control choices into fields, renames
 * existing output files to timestamped backups and starts a worker thread; RestoreControls puts
 * the form back to idle when work ends. RunExternalTool starts a hidden child process with
 * redirected streams, drains them on two extra threads, waits for exit, reports the produced
 * file's size and then calls RestoreControls. Methods that may run off the UI thread update
 * controls through Invoke with small setter delegates. The recursive copy helpers mirror folder
 * trees and stop early once cancelRequested is set.
 */
using System;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Threading;
using System.Windows.Forms;
using Gui;

public sealed partial class MainForm : Form
{
	#region IntegrateProc
	/// <summary>
	/// src must be a string, or the cast throws; the object parameter matches the
	/// ParameterizedThreadStart signature. The shared process field p is configured and reused on
	/// each call, and destination and app must already hold paths.
	/// </summary>
	private void RunExternalTool(object src)
	{
		string source = (string)src;

		// Redirecting any stream requires UseShellExecute to be false; CreateNoWindow and the
		// hidden style keep the child out of sight.
		p.StartInfo.WindowStyle = ProcessWindowStyle.Hidden;
		p.StartInfo.RedirectStandardOutput = true;
		p.StartInfo.RedirectStandardError = true;
		p.StartInfo.RedirectStandardInput = true;
		p.StartInfo.CreateNoWindow = true;
		p.StartInfo.UseShellExecute = false;

		// Quotes are stripped because the label is placed inside a command-line argument string,
		// where a stray quote would change how the arguments split.
		string label = cmbInteg.Text.Replace("\"", string.Empty);
		// One mode passes source to the first executable directly. The other clears two fixed-name
		// files in destination, copies source there under the first name, and runs a second
		// executable.
		if (integMode.Equals(StringLookup.Get(-1445387694)))
		{
			p.StartInfo.FileName = nLiteBin + StringLookup.Get(-1445387712);
			p.StartInfo.Arguments = StringLookup.Get(-1445387597) + label + StringLookup.Get(-1445387612) + source + StringLookup.Get(-1445387629) + destination + StringLookup.Get(-1445387629) + app + StringLookup.Get(-1445330342);
		}
		else
		{
			// Both fixed-name files are removed so nothing from an earlier run is left beside the
			// fresh copy, even though File.Copy below already overwrites the first one.
			DeleteFileIfExists(destination + StringLookup.Get(-1445387643));
			DeleteFileIfExists(destination + StringLookup.Get(-1445387531));
			File.Copy(source, destination + StringLookup.Get(-1445387643), true);
			p.StartInfo.FileName = nLiteBin + StringLookup.Get(-1445387551);
			p.StartInfo.Arguments = StringLookup.Get(-1445387556) + label + StringLookup.Get(-1445387581) + app + StringLookup.Get(-1445387629) + destination + StringLookup.Get(-1445330342);
		}

		if (progressPanel.InvokeRequired)
			progressPanel.Invoke(new SetTextDelegate(SetControlText), progressPanel, langStrings[388]);
		else
			progressPanel.Text = langStrings[388];
		// lMessage is always updated through Invoke, which runs synchronously on the control's
		// thread whichever thread calls it.
		lMessage.Invoke(new SetLabelTextHandler(SetLabelText), lMessage, langStrings[1543]);
		// throbber is raised before the child starts and lowered after it exits. The loop below
		// then polls every 100 ms until throbberActive is false, so the result label is written
		// only after that flag clears.
		throbber = true;
		p.Start();

		// stderr and stdout are drained on separate threads; a child that fills an undrained pipe
		// buffer blocks, and WaitForExit would then never return.
		errorReaderThread = new Thread(new ParameterizedThreadStart(ReadStandardError));
		errorReaderThread.Start(p);
		outputReaderThread = new Thread(new ParameterizedThreadStart(ReadStandardOutput));
		outputReaderThread.Start(p);

		p.WaitForExit();
		p.Close();

		throbber = false;
		while (throbberActive)
			Thread.Sleep(100);

		if (File.Exists(app))
		{
			// Bytes are converted to mebibytes, e.g. 3,145,728 / 1,048,576 = 3.0. A missing or
			// zero-length file shows langStrings[405] instead.
			double fileSize = (double)new FileInfo(app).Length / (1024 * 1024);
			if (fileSize > 0)
			{
				lblResult.Invoke(new SetLabelTextHandler(SetLabelText), lblResult, langStrings[368] + StringLookup.Get(-1445439494) + app + StringLookup.Get(-1445455086) + fileSize.ToString(StringLookup.Get(-1445455066)) + langStrings[473] + StringLookup.Get(-1445455077));
			}
			else
			{
				lblResult.Invoke(new SetLabelTextHandler(SetLabelText), lblResult, langStrings[405]);
			}
		}
		else
		{
			lblResult.Invoke(new SetLabelTextHandler(SetLabelText), lblResult, langStrings[405]);
		}
		// This runs only if nothing above threw, for example File.Copy or p.Start.
		RestoreControls();
	}
	#endregion

	/// <summary>
	/// Returns the form to idle from any thread. It deletes a flagged temp file, stops the ping
	/// timer, restores the wizard bar and button text for radioAction, and unlocks the medium
	/// unless radioAction is 2.
	/// </summary>
	public void RestoreControls()
	{
		// The path and flag are cleared after deletion so a second call does not try again.
		if (deleteTempFile && tempFilePath.Length > 0)
		{
			File.Delete(tempFilePath);
			tempFilePath = string.Empty;
			deleteTempFile = false;
		}
		timerPing.Stop();
		// Next is restored from canContinue, not forced on.
		ui.NextEnabled = canContinue;
		ui.Busy = false;
		progressPanel.SetValue(0);
		// radioAction 2 skips both ResetDeviceState and the UnlockMedium call below.
		if (radioAction != 2)
			ResetDeviceState();

		// One InvokeRequired check on detailPanel chooses the path for every control below.
		if (detailPanel.InvokeRequired)
		{
			detailPanel.Invoke(new SetControlEnabledHandler(SetControlEnabled), sourceControl, true);
			detailPanel.Invoke(new SetControlEnabledHandler(SetControlEnabled), optionsControl, true);
			detailPanel.Invoke(new SetControlEnabledHandler(SetControlEnabled), targetControl, true);
			// A radioAction outside 0 to 3 leaves the button text unchanged.
			switch (radioAction)
			{
				case 0:
				case 1:
					btnProcess.Invoke(new SetButtonTextHandler(SetButtonText), btnProcess, langStrings[1578]);
					break;
				case 2:
					btnProcess.Invoke(new SetButtonTextHandler(SetButtonText), btnProcess, langStrings[33]);
					break;
				case 3:
					btnProcess.Invoke(new SetButtonTextHandler(SetButtonText), btnProcess, langStrings[1579]);
					break;
			}
			btnProcess.Invoke(new SetButtonEnabledHandler(SetButtonEnabled), btnProcess, true);
			progressPanel.Invoke(new SetTextDelegate(SetControlText), progressPanel, string.Empty);
			lMessage.Invoke(new SetLabelTextHandler(SetLabelText), lMessage, langStrings[1542]);
			// The marshalled path refreshes through RefreshWizardBar, while the direct path calls
			// ui.UpdateButtons.
			ui.Invoke(new RefreshDelegate(RefreshWizardBar));
		}
		else
		{
			sourceControl.Enabled = optionsControl.Enabled = targetControl.Enabled = true;
			switch (radioAction)
			{
				case 0:
				case 1:
					btnProcess.Text = langStrings[1578];
					break;
				case 2:
					btnProcess.Text = langStrings[33];
					break;
				case 3:
					btnProcess.Text = langStrings[1579];
					break;
			}
			btnProcess.Enabled = true;
			progressPanel.Text = string.Empty;
			lMessage.Text = langStrings[1542];
			ui.UpdateButtons();
		}

		if (radioAction != 2)
		{
			// Any exception from UnlockMedium is swallowed so ActivateWindow still runs.
			try
			{
				recorder.UnlockMedium();
			}
			catch
			{
			}
		}
		ActivateWindow();
	}

	private void OnExitRequested(object sender, AppInfo.ExitEventArgs e)
	{
		// Settings are saved before the running work is aborted and the application exits.
		SaveSettings();
		AbortBurnProcesses();
		Application.Exit();
	}

	private void OnStopRequested(object sender, AppInfo.ErrorEventArgs e)
	{
		ConfirmExit();
	}

	public void OnTreeMouseMove(object sender, MouseEventArgs e)
	{
		try
		{
			// A fixed x of 20 makes only the mouse's vertical position pick the row. A node that
			// is not a TreeItemNode makes the cast throw, and the catch then clears the hover
			// node.
			treeViewNodeMoveOnNode = (TreeItemNode)tvStruct.GetNodeAt(20, e.Y);
		}
		catch
		{
			treeViewNodeMoveOnNode = null;
		}
		ShowNodeInfo();
	}

	/// <summary>
	/// Shows a hand cursor over a node and refreshes the info labels only when the hovered node's
	/// text differs from the previous one. treeViewNodeMoveOnNodePrevious must be non-null whenever
	/// a node is hovered.
	/// </summary>
	public void ShowNodeInfo()
	{
		if (treeViewNodeMoveOnNode != null)
		{
			tvStruct.Cursor = Cursors.Hand;
			if (!(treeViewNodeMoveOnNode.Text.Equals(treeViewNodeMoveOnNodePrevious.Text)))
			{
				treeViewNodeMoveOnNodePrevious = treeViewNodeMoveOnNode;
				bool customSelection = false;
				if (treeViewNodeMoveOnNode.Parent != null)
				{
					// Nodes directly under the langStrings[375] or [1245] groups, or two levels
					// under [375], count as custom and get no key line.
					customSelection = treeViewNodeMoveOnNode.Parent.Text.Equals(langStrings[375]) || treeViewNodeMoveOnNode.Parent.Text.Equals(langStrings[1245]) || (treeViewNodeMoveOnNode.Parent.Parent != null && treeViewNodeMoveOnNode.Parent.Parent.Text.Equals(langStrings[375]));
				}

				lblNodeInfo.Text = string.Empty;
				if (!customSelection)
					lblNodeInfo.Text = StringLookup.Get(-1445233652) + treeViewNodeMoveOnNode.GetKey();

				// A node with a null key and zero weight clears lblInfo instead of showing its
				// text.
				if (treeViewNodeMoveOnNode.GetKey() == null && treeViewNodeMoveOnNode.GetWeight() == 0d)
					lblInfo.Text = string.Empty;
				else
					lblInfo.Text = treeViewNodeMoveOnNode.Text;
			}
		}
		else
		{
			tvStruct.Cursor = Cursors.Default;
		}
	}

	private void OnPanelClosed(object sender, EventArgs e)
	{
		statusPanel.Visible = false;
		ui.Busy = false;
		ui.UpdateButtons();
	}

	private void OnPanelShown(object sender, EventArgs e)
	{
		statusPanel.Visible = true;
		optionsPanel.Hide();
		// The action button is enabled only when the output text is non-empty and differs from
		// langStrings[388].
		if (!txtOutput.Text.Equals(langStrings[388]) && txtOutput.Text.Length > 0)
		{
			btnAction.Enabled = true;
			ui.Busy = false;
			ui.NextEnabled = false;
			ui.UpdateButtons();
		}
		// DoEvents pumps pending messages so the panel changes repaint before the handler returns.
		Application.DoEvents();
	}

	private void HideOptionPanels(object sender, EventArgs e)
	{
		optionPanelTop.Visible = optionPanelMiddle.Visible = optionPanelBottom.Visible = false;
	}

	private void OnFormLoad(object sender, EventArgs e)
	{
		// The chkShowAll handler is attached before the lists are built and filled.
		chkShowAll.CheckedChanged += new EventHandler(OnRefreshAllClick);
		InitializeLists();
		RebuildItemList(false);
		ShowMenuForMode(6);
	}

	private void OnStartClicked(object sender, EventArgs e)
	{
		// processing blocks a second start; it is set below and not cleared in this method.
		if (processing)
			return;

		optionPanelTop.Visible = optionPanelMiddle.Visible = optionPanelBottom.Visible = false;
		DialogResult result;
		// The confirmation defaults to its second button, No; skipConfirmation acts as an
		// automatic Yes.
		if (!skipConfirmation)
			result = MessageBox.Show(Owner, langStrings[102], langStrings[103], MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2);
		else
			result = DialogResult.Yes;

		if (result == DialogResult.No)
		{
			ui.CancelStep();
			return;
		}

		processing = true;
		ui.Busy = true;
		ui.NextEnabled = true;
		ui.UpdateButtons();

		if (lastPath.InvokeRequired)
		{
			// The marshalled path changes only the font, while the direct path also resets
			// ForeColor.
			lastPath.Invoke(new SetFontDelegate(SetLabelFont), lastPath, largeFont);
		}
		else
		{
			lastPath.Font = largeFont;
			lastPath.ForeColor = SystemColors.WindowText;
		}

		Application.DoEvents();

		// The first file is deleted only when the second also exists; on its own it is kept.
		if (File.Exists(workingPath + StringLookup.Get(-1445416030)) && File.Exists(workingPath + StringLookup.Get(-1445387278)))
			DeleteFileIfExists(workingPath + StringLookup.Get(-1445416030));

		// The first two lists are processed only when HasMatchingFile finds a match; the last two
		// always are.
		if (HasMatchingFile(StringLookup.Get(-1445420115)))
			ProcessList(StringLookup.Get(-1445420115), ref primaryEntries);
		if (HasMatchingFile(StringLookup.Get(-1445420710)))
			ProcessList(StringLookup.Get(-1445420710), ref secondaryEntries);
		ProcessList(StringLookup.Get(-1445420109), ref extraEntries);
		ProcessList(StringLookup.Get(-1445420136), ref optionEntries);

		// Existing output files are renamed using their LastWriteTime: year, month, day, a
		// separator, then hour, minute and second joined by timeSeparator. Any failure here is
		// swallowed, and PrepareTarget runs regardless.
		try
		{
			if (File.Exists(targetPath + langStrings[450] + StringLookup.Get(-1445447072)))
			{
				FileInfo settingsFile = new FileInfo(targetPath + langStrings[450] + StringLookup.Get(-1445447072));
				string backupName = targetPath + langStrings[450] + StringLookup.Get(-1445455086)
					+ settingsFile.LastWriteTime.Year + timeSeparator
					+ settingsFile.LastWriteTime.Month.ToString(StringLookup.Get(-1445430299)) + timeSeparator
					+ settingsFile.LastWriteTime.Day.ToString(StringLookup.Get(-1445430299)) + StringLookup.Get(-1445460137)
					+ settingsFile.LastWriteTime.Hour.ToString(StringLookup.Get(-1445430299)) + timeSeparator
					+ settingsFile.LastWriteTime.Minute.ToString(StringLookup.Get(-1445430299)) + timeSeparator
					+ settingsFile.LastWriteTime.Second.ToString(StringLookup.Get(-1445430299)) + StringLookup.Get(-1445430332);
				// A read-only file is made Normal so it can be moved, and an equal backup name is
				// deleted first because FileInfo.MoveTo throws when its destination exists.
				File.SetAttributes(settingsFile.FullName, FileAttributes.Normal);
				DeleteFileIfExists(backupName);
				settingsFile.MoveTo(backupName);
			}
			// The second file follows the same naming scheme and differs only in its final suffix.
			if (File.Exists(targetPath + langStrings[450] + StringLookup.Get(-1445433574)))
			{
				FileInfo unattendedFile = new FileInfo(targetPath + langStrings[450] + StringLookup.Get(-1445433574));
				string backupName = targetPath + langStrings[450] + StringLookup.Get(-1445455086)
					+ unattendedFile.LastWriteTime.Year + timeSeparator
					+ unattendedFile.LastWriteTime.Month.ToString(StringLookup.Get(-1445430299)) + timeSeparator
					+ unattendedFile.LastWriteTime.Day.ToString(StringLookup.Get(-1445430299)) + StringLookup.Get(-1445460137)
					+ unattendedFile.LastWriteTime.Hour.ToString(StringLookup.Get(-1445430299)) + timeSeparator
					+ unattendedFile.LastWriteTime.Minute.ToString(StringLookup.Get(-1445430299)) + timeSeparator
					+ unattendedFile.LastWriteTime.Second.ToString(StringLookup.Get(-1445430299)) + StringLookup.Get(-1445430328);
				File.SetAttributes(unattendedFile.FullName, FileAttributes.Normal);
				DeleteFileIfExists(backupName);
				unattendedFile.MoveTo(backupName);
			}
		}
		catch
		{
		}

		PrepareTarget(langStrings[450]);
		BuildFileList2();

		// Entries 0 and 1 are fixed, and a langStrings[1435] entry at index 2 adds one more
		// leading item. For example, SelectedIndex 4 gives 1 with that entry and 2 without it.
		// Indexes 0 and 1 leave selectedImageIndex unchanged.
		if (cmbImage.SelectedIndex > 1)
		{
			if (cmbImage.Items.Count > 2 && cmbImage.Items[2].Equals(langStrings[1435]))
				selectedImageIndex = cmbImage.SelectedIndex - 3;
			else
				selectedImageIndex = cmbImage.SelectedIndex - 2;
		}

		if (entryList.Items.Count > 0)
		{
			// entryLines is rebuilt only when the list has entries; otherwise the earlier array
			// stays.
			entryLines = new string[entryList.Items.Count];
			for (int index = 0; index < entryList.Items.Count; index++)
			{
				ListEntry2 entry = (ListEntry2)entryList.Items[index];
				// Each line joins the text, the lower-cased category and the lower-cased value
				// with the same separator.
				entryLines[index] = entry.Text + StringLookup.Get(-1445459727) + entry.GetCategory().ToLowerInvariant() + StringLookup.Get(-1445459727) + entry.GetValue().ToLowerInvariant();
			}
		}

		// The file list's state is copied into fields for the worker thread before it starts.
		fileListEnabled = fileList.Enabled;
		fileListCount = fileList.Items.Count;
		if (fileList.Items.Count > 0)
		{
			foreach (FileEntry entry in fileList.Items)
				afm.Add(entry);
		}

		if (chkSettings.Checked)
			WriteSettingsFile();

		// Both flags are cleared and rederived only when chkOptions is checked, so unchecked
		// options leave them false.
		levelChanged = modeFlag = false;
		if (chkOptions.Checked)
		{
			if (txtBuild.Enabled && !txtBuild.Text.Equals(langStrings[549]))
			{
				string build = txtBuild.Text.Trim();
				if (!build.Equals(originalBuild))
				{
					// Build text that does not convert to an integer is ignored. The prefix is
					// repeated until the text has at least six characters.
					int buildNumber;
					if (int.TryParse(build, out buildNumber))
					{
						buildText = buildNumber.ToString(StringLookup.Get(-1445233004));
						// For example, formatted text of four characters with a one-character
						// prefix takes two passes to reach six.
						while (buildText.Length < 6)
							buildText = StringLookup.Get(-1445239099) + buildText;
						buildChanged = true;
					}
				}
			}
			if (cmbLevel.Enabled && cmbLevel.SelectedIndex > 0)
			{
				string level = cmbLevel.Text.Trim();
				// levelChanged is set only when lblLevel does not already end with the chosen
				// level. The level text must be numeric, or Convert.ToInt32 throws.
				if (!lblLevel.Text.EndsWith(level))
				{
					levelValue = Convert.ToInt32(level);
					levelChanged = true;
				}
			}
			modeFlag = cmbMode.SelectedIndex == 1 && cmbMode.Enabled;
		}

		// imageIndex keeps the raw combo index, or -1 when nothing is selected, unlike the offset
		// selectedImageIndex above.
		if (cmbImage.SelectedItem == null)
			imageIndex = -1;
		else
			imageIndex = cmbImage.SelectedIndex;

		ApplyOptions();
		// Every field set above is state for RunUpdate, so all of them must be assigned before
		// Start. Priority is applied before the thread runs.
		workerThread = new Thread(new ThreadStart(RunUpdate));
		SetProcessPriority(cmbPriority.SelectedIndex);
		workerThread.Start();
	}

	private void OnOptionsChanged(object sender, EventArgs e)
	{
		ShowMenuForMode(8);
		// Next is enabled when at least one of the seven task boxes is checked, and Back is always
		// disabled on this step.
		if (!chkComponents.Checked && !chkSettings.Checked && !chkTweaks.Checked && !chkIntegrate.Checked && !chkUnattended.Checked && !chkOptions.Checked && !chkBootImage.Checked)
			ui.NextEnabled = false;
		else
			ui.NextEnabled = true;
		ui.BackEnabled = false;
		ui.UpdateButtons();
	}

	private void OnModeSwitched(object sender, EventArgs e)
	{
		statusPanel.Visible = false;
		optionPanelTop.Visible = optionPanelMiddle.Visible = optionPanelBottom.Visible = false;
		taskPanel.BringToFront();
		taskHeader.BringToFront();
		ui.BackEnabled = true;
		// A checked chkSkip disables Next on this step.
		if (chkSkip.Checked)
			ui.NextEnabled = false;
		else
			ui.NextEnabled = true;
		ui.UpdateButtons();
	}

	private void FocusTree(object sender, EventArgs e)
	{
		if (tvStruct.InvokeRequired)
		{
			// Off the UI thread the tree is handed to FocusControl through Invoke, and the method
			// returns without focusing it directly.
			tvStruct.Invoke(new FocusTreeNodeHandler(FocusControl), tvStruct);
			return;
		}
		tvStruct.Focus();
	}

	public void LoadBackupList()
	{
		if (Directory.Exists(nLiteBin + StringLookup.Get(-1445387294)))
		{
			DirectoryInfo backupDirectory = new DirectoryInfo(nLiteBin + StringLookup.Get(-1445387294));
			FileInfo[] files = backupDirectory.GetFiles();
			foreach (FileInfo file in files)
			{
				// Matching files are listed under their name without the last five characters,
				// e.g. a 12-character file name gives a 7-character entry. The combo and
				// backupFiles are appended to, not cleared.
				if (file.Name.EndsWith(StringLookup.Get(-1445387306), ignoreCase))
				{
					string name = file.Name.Substring(0, file.Name.Length - 5);
					backupFiles.Add(name, file.FullName);
					cmbBackups.Items.Add(name);
				}
			}
		}
	}

	private void OnHelpLinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
	{
		try
		{
			// Any failure to start the shell target is ignored.
			Process.Start(StringLookup.Get(-1445387302));
		}
		catch
		{
		}
	}

	/// <summary>
	/// Rebuilds cmbVersion from configLines, with langStrings[471] first. Lines after a
	/// section-start line are read until a line with the end marker, and the previous selection is
	/// restored if it is still listed.
	/// </summary>
	private void LoadVersionList()
	{
		string selected = string.Empty;
		if (cmbVersion.SelectedItem != null)
			selected = cmbVersion.Text;

		cmbVersion.Items.Clear();
		cmbVersion.Items.Add(langStrings[471]);
		cmbVersion.SelectedIndex = 0;
		// inVersionSection is a field and is reset on each call before scanning.
		inVersionSection = false;

		foreach (string line in configLines)
		{
			if (line.StartsWith(StringLookup.Get(-1445388225), ignoreCase))
			{
				inVersionSection = true;
			}
			else if (inVersionSection)
			{
				if (line.StartsWith(StringLookup.Get(-1445322295)))
				{
					inVersionSection = false;
					break;
				}
				// Lines containing a given marker are taken only when the langStrings[606] feature
				// is enabled.
				if (IsFeatureEnabled(ref langStrings[606]) || line.IndexOf(StringLookup.Get(-1445388248), ignoreCase) <= -1)
				{
					// The value runs from just after the first opening delimiter to just before
					// the last closing one, e.g. delimiters at 4 and 15 give characters 5 to 14.
					// Surrounding quotes are then trimmed, and names already listed are skipped.
					string value = line.Substring(line.IndexOf(StringLookup.Get(-1445233508)) + 1, line.LastIndexOf(StringLookup.Get(-1445239204)) - line.IndexOf(StringLookup.Get(-1445233508)) - 1).Trim();
					string name = value.Trim('"');
					if (!cmbVersion.Items.Contains(name))
						cmbVersion.Items.Add(name);
				}
			}
		}

		if (selected.Length > 0 && cmbVersion.Items.Contains(selected))
			cmbVersion.SelectedItem = selected;
	}

	private void OnPauseClicked(object sender, EventArgs e)
	{
		ShowMenuForMode(4);
	}

	private void SetBusyState(bool busy, ref DetailPanel panel, ref GradientLabel label)
	{
		// Off the UI thread this does nothing at all. Each branch acts only when label visibility
		// must change, so repeated calls with the same busy value are no-ops.
		if (label.InvokeRequired)
			return;

		if (busy && !label.Visible)
		{
			panel.Cursor = Cursors.WaitCursor;
			panel.Enabled = false;
			label.Show();
			label.BringToFront();
			Application.DoEvents();
			return;
		}
		if (!busy && label.Visible)
		{
			label.Hide();
			panel.Enabled = true;
			panel.Cursor = Cursors.Arrow;
		}
	}

	/// <summary>
	/// Recomputes the feature flags and the enabled state of controls, rebuilds the source and
	/// target lists from defaults plus tree nodes, and keeps the langStrings[1435] image entry in
	/// step with its feature.
	/// </summary>
	private void RefreshUi()
	{
		try
		{
			UpdateFeatureFlags();
			chkFormatOption.Enabled = cmbFormat.SelectedIndex < 4 && IsFeatureEnabled(ref langStrings[211]);
			cmbBootType.Enabled = lblBootType.Enabled = IsFeatureEnabled(ref langStrings[271]);
			lblBootUnavailable.Visible = !cmbBootType.Enabled && IsFeatureAvailable(ref langStrings[271]);
			lblUpgradeHint.Visible = (IsFeatureAvailable(ref langStrings[231]) || IsFeatureAvailable(ref langStrings[536])) && currentVersion >= requiredVersion;
			// Disabling the boot type also resets the image selection to the first entry.
			if (!cmbBootType.Enabled)
				cmbImage.SelectedIndex = 0;
			grpExtras.Enabled = IsFeatureEnabled(ref langStrings[307]);
			chkExtra.Enabled = IsFeatureEnabled(ref langStrings[211]);
			LoadVersionList();

			propertyGrid.Invoke(new RefreshPropertyGridHandler(RefreshPropertyGrid), propertyGrid);

			string selectedSource = string.Empty;
			string selectedTarget = string.Empty;
			if (cmbSourceSelect.SelectedItem != null)
				selectedSource = cmbSourceSelect.Text;
			if (cmbTargetSelect.SelectedItem != null)
				selectedTarget = cmbTargetSelect.Text;

			cmbSourceSelect.Items.Clear();
			cmbSourceSelect.Items.Add(defaultSource);
			// Alternate entries are added only when non-empty and different from the default, so
			// neither list holds a duplicate default.
			if (!defaultSource.Equals(alternateSource) && alternateSource.Length > 0)
				cmbSourceSelect.Items.Add(alternateSource);

			cmbTargetSelect.Items.Clear();
			if (defaultTarget.Length > 0)
				cmbTargetSelect.Items.Add(defaultTarget);
			if (!alternateTarget.Equals(defaultTarget) && alternateTarget.Length > 0)
				cmbTargetSelect.Items.Add(alternateTarget);

			// Grandchildren of the [375] group feed the source list, and children of the [1245]
			// group feed the target list. When chkComponents is unchecked, every node qualifies
			// whatever its check state.
			for (int i = 0; i < tvStruct.Nodes.Count; i++)
			{
				if (tvStruct.Nodes[i].Text.Equals(langStrings[375]))
				{
					for (int j = 0; j < tvStruct.Nodes[i].Nodes.Count; j++)
					{
						foreach (TreeNode node in tvStruct.Nodes[i].Nodes[j].Nodes)
						{
							if (tvStruct.GetCheckState(node) == NodeKind.NodeCheckState.Checked || !chkComponents.Checked)
								cmbSourceSelect.Items.Add(node.Text);
						}
					}
				}
				else if (tvStruct.Nodes[i].Text.Equals(langStrings[1245]))
				{
					foreach (TreeNode node in tvStruct.Nodes[i].Nodes)
					{
						if (tvStruct.GetCheckState(node) == NodeKind.NodeCheckState.Checked || !chkComponents.Checked)
							cmbTargetSelect.Items.Add(node.Text.Substring(0, node.Text.LastIndexOf(nameSeparator)));
					}
				}
			}

			if (cmbSourceSelect.Items.Contains(selectedSource))
				cmbSourceSelect.SelectedItem = selectedSource;
			else
				cmbSourceSelect.SelectedItem = defaultSource;

			if (cmbTargetSelect.Items.Contains(selectedTarget))
				cmbTargetSelect.SelectedItem = selectedTarget;
			else if (defaultTarget.Length > 0)
				cmbTargetSelect.SelectedItem = defaultTarget;
			else
				cmbTargetSelect.SelectedItem = alternateTarget;

			bool extraImage = IsFeatureEnabled(ref langStrings[207]);
			// Feature off with the entry present: the selection falls back to 0 if it was empty or
			// that entry, then the entry is removed. Feature on with the entry missing: it is
			// inserted at index 2.
			if (!extraImage && cmbImage.Items.Count > 2 && cmbImage.Items[2].Equals(langStrings[1435]))
			{
				if (cmbImage.SelectedIndex == -1 || cmbImage.SelectedItem.Equals(langStrings[1435]))
					cmbImage.SelectedIndex = 0;
				cmbImage.Items.RemoveAt(2);
			}
			else if (extraImage && cmbImage.Items.Count > 2 && !cmbImage.Items[2].Equals(langStrings[1435]))
			{
				cmbImage.Items.Insert(2, langStrings[1435]);
			}
			else if (extraImage && cmbImage.Items.Count == 2)
			{
				cmbImage.Items.Insert(2, langStrings[1435]);
			}
		}
		catch (Exception ex)
		{
			// An exception whose base type name equals one fixed name is silently dropped; any
			// other is shown.
			if (!ex.GetBaseException().GetType().Name.Equals(StringLookup.Get(-1445434156)))
				MessageBox.Show(Owner, ex.Message, langStrings[624], MessageBoxButtons.OK, MessageBoxIcon.Hand);
		}
	}

	/// <summary>
	/// Disables Next, clears and disables copyProgress, copies copyDestination into destination,
	/// then posts copyDoneMessage to notifyHandle without waiting for it to be handled.
	/// </summary>
	public void FinishCopy()
	{
		ui.NextEnabled = false;
		ui.Busy = false;
		if (ui.InvokeRequired)
			ui.Invoke(new RefreshDelegate(RefreshWizardBar));
		else
			ui.UpdateButtons();

		copyProgress.Invoke(new SetTextDelegate(SetControlText), copyProgress, string.Empty);
		copyProgress.Invoke(new SetEnabledDelegate(SetPanelEnabled), copyProgress, false);
		lblCopyStatus.Invoke(new SetLabelTextHandler(SetLabelText), lblCopyStatus, langStrings[24]);
		destination = copyDestination;
		PostMessage(notifyHandle, copyDoneMessage, IntPtr.Zero, IntPtr.Zero);
	}

	/// <summary>
	/// Only the top call with finish true reaches FinishCopy, after every subfolder and only if not
	/// cancelled. A non-recursive call returns before it, and a failed listing returns without it.
	/// </summary>
	public void CopyDirectoryTree(string source, string target, bool recursive, bool finish)
	{
		btnAction.Invoke(new SetButtonEnabledHandler(SetButtonEnabled), btnAction, false);
		DirectoryInfo directory = new DirectoryInfo(source);
		FileInfo[] files;
		try
		{
			files = directory.GetFiles();
		}
		catch (Exception ex)
		{
			if (!ex.GetBaseException().GetType().Name.Equals(StringLookup.Get(-1445434156)))
				MessageBox.Show(Owner, ex.Message);
			return;
		}

		if (!Directory.Exists(target))
			Directory.CreateDirectory(target);

		string targetFile = string.Empty;
		for (int i = 0; i < files.Length; i++)
		{
			if (cancelRequested)
				return;

			targetFile = target + Path.DirectorySeparatorChar + files[i].Name;
			// Each file advances copyProgress by one before it is copied, even if its copy then
			// fails.
			copyProgress.SetValue(copyProgress.GetValue() + 1);
			DeleteFileIfExists(targetFile);
			try
			{
				// A per-file failure is reported and the loop moves on to the next file.
				files[i].CopyTo(targetFile, true);
				File.SetAttributes(targetFile, FileAttributes.Normal);
			}
			catch (Exception ex)
			{
				if (!ex.GetBaseException().GetType().Name.Equals(StringLookup.Get(-1445434156)))
					MessageBox.Show(Owner, ex.Message);
			}
		}

		if (!recursive || cancelRequested)
			return;

		DirectoryInfo[] subDirectories = directory.GetDirectories();
		foreach (DirectoryInfo subDirectory in subDirectories)
		{
			string subTarget = Path.Combine(target, subDirectory.Name);
			// Recursion passes finish as false so FinishCopy runs once, at the top.
			CopyDirectoryTree(subDirectory.FullName, subTarget, recursive, false);
		}

		if (finish && !cancelRequested)
			FinishCopy();
	}

	/// <summary>
	/// The same tree copy as CopyDirectoryTree, but with no progress, button change or completion
	/// step.
	/// </summary>
	public void CopyFolder(string source, string target, bool recursive)
	{
		DirectoryInfo directory = new DirectoryInfo(source);
		FileInfo[] files;
		try
		{
			files = directory.GetFiles();
		}
		catch (Exception ex)
		{
			if (!ex.GetBaseException().GetType().Name.Equals(StringLookup.Get(-1445434156)))
				MessageBox.Show(Owner, ex.Message);
			return;
		}

		if (!Directory.Exists(target))
			Directory.CreateDirectory(target);

		string targetFile = string.Empty;
		for (int i = 0; i < files.Length; i++)
		{
			if (cancelRequested)
				return;

			targetFile = target + Path.DirectorySeparatorChar + files[i].Name;
			DeleteFileIfExists(targetFile);
			try
			{
				files[i].CopyTo(targetFile, true);
				File.SetAttributes(targetFile, FileAttributes.Normal);
			}
			catch (Exception ex)
			{
				if (!ex.GetBaseException().GetType().Name.Equals(StringLookup.Get(-1445434156)))
					MessageBox.Show(Owner, ex.Message);
			}
		}

		if (!recursive || cancelRequested)
			return;

		DirectoryInfo[] subDirectories = directory.GetDirectories();
		foreach (DirectoryInfo subDirectory in subDirectories)
		{
			string subTarget = Path.Combine(target, subDirectory.Name);
			CopyFolder(subDirectory.FullName, subTarget, recursive);
		}
	}

	/// <summary>
	/// Copies only the top folder's files. CopyFileWithCheck or CopyFileDirect is chosen by
	/// process, and only the direct path advances fileProgress; GetFiles is not guarded here.
	/// </summary>
	public void CopyFolderContents(string source, string target, bool process)
	{
		if (!Directory.Exists(target))
			Directory.CreateDirectory(target);

		if (btnAction.InvokeRequired)
			btnAction.Invoke(new SetButtonEnabledHandler(SetButtonEnabled), btnAction, false);
		else
			btnAction.Enabled = false;

		DirectoryInfo directory = new DirectoryInfo(source);
		FileInfo[] files = directory.GetFiles();
		if (files.Length > 0)
		{
			foreach (FileInfo file in files)
			{
				if (process)
				{
					CopyFileWithCheck(file, target);
				}
				else
				{
					CopyFileDirect(file, target);
					fileProgress.SetValue(fileProgress.GetValue() + 1);
				}
			}
		}
	}

	/// <summary>
	/// Returns false when a listing fails or DecideFileCopy asks to abort, and true otherwise.
	/// Decisions other than Copy or Abort skip the file.
	/// </summary>
	public bool CopyTreeFiltered(string root, string source, string target)
	{
		bool result = true;
		if (!Directory.Exists(target))
			Directory.CreateDirectory(target);

		DirectoryInfo directory = new DirectoryInfo(source);
		FileInfo[] files;
		try
		{
			files = directory.GetFiles();
		}
		catch (Exception ex)
		{
			if (!ex.GetBaseException().GetType().Name.Equals(StringLookup.Get(-1445434156)))
				MessageBox.Show(Owner, ex.Message);
			return false;
		}

		foreach (FileInfo file in files)
		{
			// && binds tighter than ||, so files are filtered only when excludeExtensions is set,
			// and then both extensions are skipped.
			if (!excludeExtensions || !file.Extension.Equals(StringLookup.Get(-1445415498), ignoreCase) && !file.Extension.Equals(StringLookup.Get(-1445388270), ignoreCase))
			{
				CopyDecision decision = DecideFileCopy(root, file.FullName, target);
				if (decision == CopyDecision.Copy)
					file.CopyTo(target + Path.DirectorySeparatorChar + file.Name, true);
				else if (decision == CopyDecision.Abort)
					return false;
			}
		}

		DirectoryInfo[] subDirectories = directory.GetDirectories();
		foreach (DirectoryInfo subDirectory in subDirectories)
		{
			string subTarget = Path.Combine(target, subDirectory.Name);
			// The first false result stops the remaining sibling folders and propagates up to the
			// caller.
			result = CopyTreeFiltered(root, subDirectory.FullName, subTarget);
			if (!result)
				break;
		}
		return result;
	}
}

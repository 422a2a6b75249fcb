/*
 * Saves the form's current settings as two Unicode text files named from a preset prefix, a
 * caller-given name and a looked-up suffix: a sectioned main file and a second file of advanced
 * ISO settings. Each section starts with a header line from StringLookup and adds lines only for
 * options in a given state, so a missing line means the opposite state; most sections end with a
 * blank line. LoadNewTweakDefaults fills the Nt store and reads three settings, and SaveSession's
 * New Tweaks section reads that store back. The SetControlValue overloads set control values,
 * marshalling the checkbox update onto the UI thread.
 */
using System;
using System.IO;
using System.Resources;
using System.Text;
using System.Windows.Forms;
using Microsoft.Win32;

public sealed partial class MainForm : Form
{
	#region Misc functions
	/// <summary>
	/// Both file paths are presetPrefix + name + a different looked-up suffix. Each file is opened
	/// with FileMode.Create, so an existing preset of the same name is replaced. The files are
	/// written in sequence inside one try, so an exception in the main file skips the advanced file
	/// and RefreshSavedList.
	/// </summary>
	public void SaveSession(string name)
	{
		// This check sits outside the try, so a failure while creating the directory goes to the
		// caller instead of the message box below.
		if (!Directory.Exists(presetDirectory))
			Directory.CreateDirectory(presetDirectory);
		try
		{
			// Both strings are looked up once and reused: quote closes quoted values, and
			// separator joins the mode fields and the entry fields further down.
			string quote = StringLookup.Get(-1445330342);
			string separator = StringLookup.Get(-1445459727);
			string t = presetPrefix + name + StringLookup.Get(-1445447072);
			PrepareFile(t);
			// Create/open file in unicode.
			TextWriter w = new StreamWriter(new FileStream(t, FileMode.Create, FileAccess.Write), Encoding.Unicode);
			// The finally disposes the writer, which flushes buffered text and releases the file
			// even when a write throws; the exception still reaches the outer catch.
			try
			{
				#region GENERAL
				w.WriteLine(StringLookup.Get(-1445455598));
				w.WriteLine(string.Concat(StringLookup.Get(-1445455609), lblVersion.Text, StringLookup.Get(-1445446358),
					Environment.Version, osDescription, Environment.OSVersion));
				// Target nodes are read by position and written in the order 1, 3, 4, 2.
				// Reordering the tree changes what is saved, and a node at these positions that is
				// not a LabelProvider throws InvalidCastException.
				w.WriteLine(string.Concat(StringLookup.Get(-1445455500), ((LabelProvider)trTarget.Nodes[1]).Value,
					StringLookup.Get(-1445455516), ((LabelProvider)trTarget.Nodes[3]).Value,
					StringLookup.Get(-1445446358), ((LabelProvider)trTarget.Nodes[4]).Value,
					StringLookup.Get(-1445446358), ((LabelProvider)trTarget.Nodes[2]).Value));
				w.WriteLine(string.Empty);
				#endregion

				#region Values
				w.WriteLine(StringLookup.Get(-1445455506));
				// Each checked option writes one fixed marker line; unchecked options write
				// nothing.
				if (chSysInte.Checked) w.WriteLine(StringLookup.Get(-1445455524));
				if (chSysDrv.Checked) w.WriteLine(StringLookup.Get(-1445455437));
				if (chSysPatch.Checked) w.WriteLine(StringLookup.Get(-1445455445));
				if (chSysCopySrcBefo.Checked) w.WriteLine(StringLookup.Get(-1445455486));
				if (chSysRSrc.Checked) w.WriteLine(StringLookup.Get(-1445455366));
				if (chSysAPC.Checked) w.WriteLine(StringLookup.Get(-1445455393));
				if (chSysRPers.Checked) w.WriteLine(StringLookup.Get(-1445435841));
				if (chSysIAPatch.Checked) w.WriteLine(StringLookup.Get(-1445435860));
				if (chSysMSS.Checked) w.WriteLine(StringLookup.Get(-1445435904));
				w.WriteLine(string.Empty);
				#endregion
				#region Components
				w.WriteLine(StringLookup.Get(-1445435786));
				// A top-level node is written as a header only when it is not Unchecked and has
				// children, so a checked node with no children is skipped. Under it, a category
				// with children that is not Unchecked writes a prefixed line and then its fully
				// Checked children. A childless category is written only when fully Checked, so a
				// partly checked one is dropped.
				foreach (TreeNode node in treeSysComp.Nodes)
				{
					if (treeSysComp.GetCheckState(node) != NodeKind.NodeCheckState.Unchecked && node.Nodes.Count > 0)
					{
						w.WriteLine(string.Concat(StringLookup.Get(-1445435807), node.Text, StringLookup.Get(-1445435797)));
						foreach (TreeNode mCat in node.Nodes)
						{
							if (mCat.Nodes.Count > 0 && treeSysComp.GetCheckState(mCat) != NodeKind.NodeCheckState.Unchecked)
							{
								w.WriteLine(StringLookup.Get(-1445237342) + mCat.Text);
								foreach (TreeNode subCat in mCat.Nodes)
									if (treeSysComp.GetCheckState(subCat) == NodeKind.NodeCheckState.Checked)
										w.WriteLine(subCat.Text);
							}
							else if (treeSysComp.GetCheckState(mCat) == NodeKind.NodeCheckState.Checked)
								w.WriteLine(mCat.Text);
						}
					}
				}
				// This closing header is written after the loop, so the toggle lines below follow
				// it.
				w.WriteLine(string.Concat(StringLookup.Get(-1445435807), resStrings[609], StringLookup.Get(-1445435797)));
				#endregion
				#region Toggles
				if (componentFlag1) w.WriteLine(StringLookup.Get(-1445435812));
				if (componentFlag2) w.WriteLine(StringLookup.Get(-1445435837));
				if (componentFlag3) w.WriteLine(StringLookup.Get(-1445435726));
				if (componentFlag4) w.WriteLine(StringLookup.Get(-1445435743));
				if (componentFlag5) w.WriteLine(StringLookup.Get(-1445435760));
				if (componentFlag6) w.WriteLine(StringLookup.Get(-1445435769));
				if (componentFlag7) w.WriteLine(StringLookup.Get(-1445435658));
				if (componentFlag8) w.WriteLine(StringLookup.Get(-1445435675));
				if (componentFlag9) w.WriteLine(StringLookup.Get(-1445435692));
				if (componentFlag10) w.WriteLine(StringLookup.Get(-1445435685));
				if (componentFlag11) w.WriteLine(StringLookup.Get(-1445435702));
				if (componentFlag12) w.WriteLine(StringLookup.Get(-1445435591));
				if (componentFlag13) w.WriteLine(StringLookup.Get(-1445435608));
				if (componentFlag14) w.WriteLine(StringLookup.Get(-1445435617));
				// This line is written when the driver option is off, unlike the toggles above,
				// which are written when on; ApplyProfile reads both back.
				if (!driverOption) w.WriteLine(StringLookup.Get(-1445435634));
				w.WriteLine(string.Empty);
				#endregion
				#region Lists
				w.WriteLine(StringLookup.Get(-1445435548));
				// Entries are lower-cased and trimmed, so " Foo " is written as "foo". Duplicates
				// are written as often as they occur.
				foreach (string s in listSelected)
					w.WriteLine(s.ToLowerInvariant().Trim());
				w.WriteLine(string.Empty);
				w.WriteLine(StringLookup.Get(-1445435562));
				foreach (string s in listRemoved)
					w.WriteLine(s.ToLowerInvariant().Trim());
				#endregion
				w.WriteLine(string.Empty);

				#region New Tweaks
				w.WriteLine(StringLookup.Get(-1445435582));
				// Some lines are written when the Nt value is checked and others, such as the one
				// for key 1485, when it is not. LoadNewTweakDefaults sets every key this section
				// tests with IsChecked.
				if (IsChecked(Nt.Get(resStrings[1486])))
					w.WriteLine(StringLookup.Get(-1445435470));
				if (!IsChecked(Nt.Get(resStrings[1485])))
					w.WriteLine(StringLookup.Get(-1445435487));
				if (IsChecked(Nt.Get(resStrings[87])))
					w.WriteLine(StringLookup.Get(-1445435503));
				if (IsChecked(Nt.Get(resStrings[489])))
					w.WriteLine(StringLookup.Get(-1445435508));
				if (!IsChecked(Nt.Get(resStrings[408])))
					w.WriteLine(StringLookup.Get(-1445435399));
				if (!IsChecked(Nt.Get(resStrings[93])))
					w.WriteLine(StringLookup.Get(-1445435434));
				if (IsChecked(Nt.Get(resStrings[410])))
					w.WriteLine(StringLookup.Get(-1445435454));
				if (IsChecked(Nt.Get(resStrings[1487])))
					w.WriteLine(StringLookup.Get(-1445436356));
				// These three values are written only when present. The first two are closed with
				// quote and the third is not. Nt.Get runs twice for each value.
				if (Nt.Get(resStrings[68]) != null)
					w.WriteLine(string.Concat(StringLookup.Get(-1445436372), Nt.Get(resStrings[68]), quote));
				if (Nt.Get(resStrings[56]) != null)
					w.WriteLine(string.Concat(StringLookup.Get(-1445436390), Nt.Get(resStrings[56]), quote));
				if (Nt.Get(resStrings[1022]) != null)
					w.WriteLine(string.Concat(StringLookup.Get(-1445436297), Nt.Get(resStrings[1022])));
				if (chOutUsrO.Checked)
					w.WriteLine(StringLookup.Get(-1445436319));
				if (!IsChecked(Nt.Get(resStrings[487])))
					w.WriteLine(StringLookup.Get(-1445436334));
				if (!IsChecked(Nt.Get(resStrings[633])))
					w.WriteLine(StringLookup.Get(-1445436350));
				if (IsChecked(Nt.Get(resStrings[804])))
					w.WriteLine(StringLookup.Get(-1445436239));
				if (IsChecked(Nt.Get(resStrings[957])))
					w.WriteLine(StringLookup.Get(-1445436255));
				if (chStOk.Checked)
					w.WriteLine(StringLookup.Get(-1445436259));
				if (!IsChecked(Nt.Get(resStrings[1235])))
					w.WriteLine(StringLookup.Get(-1445436275));
				if (!IsChecked(Nt.Get(resStrings[857])))
					w.WriteLine(StringLookup.Get(-1445436166));
				w.WriteLine(string.Empty);
				#endregion

				#region Oscdimg
				w.WriteLine(StringLookup.Get(-1445436204));
				// The name is skipped when empty or equal to resStrings[549]. The same comparison
				// skips tweak values, the token and two misc combo boxes below.
				if (txtOscdimIsoName.Text.Length > 0 && !txtOscdimIsoName.Text.Equals(resStrings[549]))
					w.WriteLine(StringLookup.Get(-1445436220) + txtOscdimIsoName.Text);
				// Boot image is saved only for an index above 0. File mode is saved only for index
				// 0, and ISO version only for index 1.
				if (cbOscdimBootableBoot.SelectedIndex > 0)
					w.WriteLine(StringLookup.Get(-1445436213) + cbOscdimBootableBoot.Text);
				if (cbOscdimAllFile.SelectedIndex == 0)
					w.WriteLine(StringLookup.Get(-1445436124));
				if (cbOscdimISOVer.SelectedIndex == 1)
					w.WriteLine(StringLookup.Get(-1445436140));
				w.WriteLine(string.Empty);
				#endregion

				#region Tweaks
				w.WriteLine(StringLookup.Get(-1445436136));
				// Each item is written as name, separatorChar and FormatValue(value). The
				// resStrings[549] test uses the raw value before formatting.
				foreach (ListEntry2 i in chkTreeGeneralTweak.Items)
				{
					if (!i.GetValue().Equals(resStrings[549]))
						w.WriteLine(string.Concat(i.GetName(), separatorChar, FormatValue(i.GetValue())));
				}
				w.WriteLine(string.Empty);
				#endregion

				#region Tasks
				w.WriteLine(StringLookup.Get(-1445436150));
				// Groups that are Unchecked are skipped. In a group, a node with children writes
				// the keys of children whose state is Selected, not Checked. A childless node
				// writes its own key when Checked. The else pairs with the children-count test.
				// Any node that is not a CatalogNode throws on the cast.
				foreach (TreeNode mnode in trTask.Nodes)
					if (trTask.GetCheckState(mnode) != NodeKind.NodeCheckState.Unchecked)
						foreach (CatalogNode node in mnode.Nodes)
							if (node.Nodes.Count > 0)
								foreach (CatalogNode sub in node.Nodes)
									{
										if (trTask.GetCheckState(sub) == NodeKind.NodeCheckState.Selected)
											w.WriteLine(sub.GetKey());
									}
							else
								if (trTask.GetCheckState(node) == NodeKind.NodeCheckState.Checked)
									w.WriteLine(node.GetKey());
				w.WriteLine(string.Empty);
				#endregion

				#region Misc
				w.WriteLine(StringLookup.Get(-1445436039));
				if (!rbIntegrateNU.Checked)
					w.WriteLine(StringLookup.Get(-1445436076));
				// The index itself is written unless it is 2. For example, index 0 appends "0" to
				// the looked-up prefix.
				if (cmbBuildMode.SelectedIndex != 2)
					w.WriteLine(StringLookup.Get(-1445436096) + cmbBuildMode.SelectedIndex);

				if (cmoTargetDest.SelectedIndex == 1)
					w.WriteLine(StringLookup.Get(-1445435970));
				if (cmbUserName.SelectedItem != null)
					w.WriteLine(StringLookup.Get(-1445435985) + cmbUserName.SelectedItem);
				if (chTargetISO.Checked)
					w.WriteLine(StringLookup.Get(-1445436027));
				if (cbLanguage.SelectedIndex > 0)
					w.WriteLine(StringLookup.Get(-1445435919) + cbLanguage.SelectedItem);
				// Index is saved only when above 0, so 0 is the unsaved default.
				if (numIndex.Value > 0)
					w.WriteLine(StringLookup.Get(-1445435924) + numIndex.Value);
				if (chForceLanguage.Checked)
					w.WriteLine(StringLookup.Get(-1445435944));
				if (chInstallCustom.Checked)
					w.WriteLine(StringLookup.Get(-1445435958));
				if (chkMakeIso.Checked)
					w.WriteLine(StringLookup.Get(-1445436872));
				// Split with a count of 2 cuts at the first 'x' only. "800x600" gives "800" and
				// "600", and "1x2x3" gives "1" and "2x3". The two parts are written with a
				// looked-up string between them.
				if (token.SelectedItem != null && !token.SelectedItem.Equals(resStrings[549]))
				{
					string[] s = token.SelectedItem.ToString().Split(new[] { 'x' }, 2);
					w.WriteLine(StringLookup.Get(-1445436908) + s[0] + StringLookup.Get(-1445436928) + s[1]);
				}
				if (cmbHost.SelectedItem != null && cmbHost.SelectedIndex > 0)
					w.WriteLine(StringLookup.Get(-1445436920) + cmbHost.SelectedItem);
				if (cmbRes.SelectedItem != null && cmbRes.SelectedIndex > 0)
					w.WriteLine(StringLookup.Get(-1445436828) + cmbRes.SelectedItem);
				if (cmbFwEv.SelectedIndex == 1)
					w.WriteLine(StringLookup.Get(-1445436842));
				// These two numbers are written every time, unlike the conditional lines around
				// them.
				w.WriteLine(StringLookup.Get(-1445436852) + numVer.Value.ToString());
				w.WriteLine(StringLookup.Get(-1445436757) + numTo.Value.ToString());
				if (cmbModeA.SelectedIndex == 1)
					w.WriteLine(StringLookup.Get(-1445436787));
				if (chMiscOption.Checked)
					w.WriteLine(StringLookup.Get(-1445436700));
				// The three mode selections are written every time, joined by separator. A null
				// SelectedItem adds nothing between the separators.
				w.WriteLine(string.Concat(StringLookup.Get(-1445436705), cmbModeA.SelectedItem, separator, cmbModeB.SelectedItem, separator, cmbModeC.SelectedItem));
				// These two lines are considered only while miscExtraEnabled is set.
				if (miscExtraEnabled)
				{
					if (chExtraValue.Checked)
						w.WriteLine(StringLookup.Get(-1445436619) + numExtraValue.Value);
					if (chExtraFlag.Checked)
						w.WriteLine(StringLookup.Get(-1445436634));
				}
				if (cmbMiscIndexA.SelectedIndex != 0)
					w.WriteLine(StringLookup.Get(-1445436652) + cmbMiscIndexA.SelectedIndex);
				if (cmbMiscIndexB.SelectedIndex != 0)
					w.WriteLine(StringLookup.Get(-1445436672) + cmbMiscIndexB.SelectedIndex);
				// A and B test the selected item against resStrings[549] but save SelectedIndex. C
				// is saved whenever anything is selected.
				if (cmbMiscItemA.SelectedItem != null && !cmbMiscItemA.SelectedItem.Equals(resStrings[549]))
					w.WriteLine(StringLookup.Get(-1445436548) + cmbMiscItemA.SelectedIndex);
				if (cmbMiscItemB.SelectedItem != null && !cmbMiscItemB.SelectedItem.Equals(resStrings[549]))
					w.WriteLine(StringLookup.Get(-1445436566) + cmbMiscItemB.SelectedIndex);
				if (cmbMiscItemC.SelectedItem != null)
					w.WriteLine(StringLookup.Get(-1445436601) + cmbMiscItemC.SelectedIndex);
				w.WriteLine(StringLookup.Get(-1445436495) + numMiscValue.Value);
				if (chMiscA.Checked)
					w.WriteLine(StringLookup.Get(-1445436500));
				if (chMiscB.Checked)
					w.WriteLine(StringLookup.Get(-1445436516));
				if (cmbMiscModeB.SelectedIndex == 1)
					w.WriteLine(StringLookup.Get(-1445436542));
				// The test ignores surrounding whitespace. The value then has double quotes, then
				// single quotes, then whitespace stripped from its ends, and is closed with quote.
				// For example, "'run.cmd'" becomes run.cmd followed by quote.
				if (txtRunOnFirstBoot.Text.Trim().Length > 0)
					w.WriteLine(StringLookup.Get(-1445436420) + txtRunOnFirstBoot.Text.Trim('"').Trim('\'').Trim() + quote);
				if (cmbIntegrateLevel.SelectedIndex == 1)
					w.WriteLine(StringLookup.Get(-1445436460));
				// The Wt store follows the same pattern as New Tweaks: some keys write a line when
				// unchecked and others when checked.
				if (!IsChecked(Wt.Get(resStrings[1273])))
					w.WriteLine(StringLookup.Get(-1445436480));
				if (IsChecked(Wt.Get(resStrings[433])))
					w.WriteLine(StringLookup.Get(-1445437380));
				if (!IsChecked(Wt.Get(resStrings[1278])))
					w.WriteLine(StringLookup.Get(-1445437394));
				if (IsChecked(Wt.Get(resStrings[1279])))
					w.WriteLine(StringLookup.Get(-1445437409));
				if (IsChecked(Wt.Get(resStrings[1280])))
					w.WriteLine(StringLookup.Get(-1445437426));
				if (IsChecked(Wt.Get(resStrings[1281])))
					w.WriteLine(StringLookup.Get(-1445437319));
				if (IsChecked(Wt.Get(resStrings[1282])))
					w.WriteLine(StringLookup.Get(-1445437330));
				if (IsChecked(Wt.Get(resStrings[1283])))
					w.WriteLine(StringLookup.Get(-1445437345));
				if (!IsChecked(Wt.Get(resStrings[1275])))
					w.WriteLine(StringLookup.Get(-1445437361));
				if (!IsChecked(Wt.Get(resStrings[231])))
					w.WriteLine(StringLookup.Get(-1445437255));
				if (IsChecked(Wt.Get(resStrings[1277])))
					w.WriteLine(StringLookup.Get(-1445437269));
				// The file list becomes its own block, with a blank line and header, only when it
				// has entries. Each item must be a FileEntry.
				if (lstFiles.Items.Count > 0)
				{
					w.WriteLine(string.Empty);
					w.WriteLine(StringLookup.Get(-1445437305));
					foreach (FileEntry x in lstFiles.Items)
						w.WriteLine(x.GetPath());
				}
				// Each item gets a numbered block counted from 1, so the third item's header
				// carries 3. Its Tag must be ItemData. Most fields are written quoted.
				if (lvItems.Items.Count > 0)
				{
					for (int y = 0; y < lvItems.Items.Count; y++)
					{
						w.WriteLine(string.Empty);
						w.WriteLine(string.Concat(StringLookup.Get(-1445437187), y + 1, StringLookup.Get(-1445281426)));
						ItemData item = (ItemData)lvItems.Items[y].Tag;
						w.WriteLine(string.Concat(StringLookup.Get(-1445437201), item.Get(resStrings[1302]), quote));
						w.WriteLine(string.Concat(StringLookup.Get(-1445437222), item.Get(resStrings[1284]), quote));
						w.WriteLine(string.Concat(StringLookup.Get(-1445437129), item.Get(resStrings[1285]), quote));
						w.WriteLine(string.Concat(StringLookup.Get(-1445437149), item.Get(resStrings[1286]), quote));
						w.WriteLine(string.Concat(StringLookup.Get(-1445437160), item.Get(resStrings[1287]), quote));
						w.WriteLine(string.Concat(StringLookup.Get(-1445437071), item.Get(resStrings[1288]), quote));
						w.WriteLine(string.Concat(StringLookup.Get(-1445437074), item.Get(resStrings[1371]), quote));
						w.WriteLine(string.Concat(StringLookup.Get(-1445437093), item.Get(resStrings[1289]), quote));
						// Key 1290 is matched against three values in an else-if chain, so at most
						// one line is written and none when nothing matches.
						if (item.Get(resStrings[1290]).Equals(resStrings[1291]))
							w.WriteLine(StringLookup.Get(-1445437008));
						else if (item.Get(resStrings[1290]).Equals(resStrings[1292]))
							w.WriteLine(StringLookup.Get(-1445437013));
						else if (item.Get(resStrings[1290]).Equals(resStrings[1293]))
							w.WriteLine(StringLookup.Get(-1445437042));
						w.WriteLine(string.Concat(StringLookup.Get(-1445436959), item.Get(resStrings[1294]), quote));
						// Key 1295 uses separate ifs, so each comparison that matches writes its
						// own line.
						if (item.Get(resStrings[1295]).Equals(resStrings[1296]))
							w.WriteLine(StringLookup.Get(-1445436988));
						if (item.Get(resStrings[1295]).Equals(resStrings[1297]))
							w.WriteLine(StringLookup.Get(-1445433817));
						if (item.Get(resStrings[1295]).Equals(resStrings[1298]))
							w.WriteLine(StringLookup.Get(-1445433855));
						if (item.Get(resStrings[1295]).Equals(resStrings[1299]))
							w.WriteLine(StringLookup.Get(-1445433757));
						if (item.Get(resStrings[1295]).Equals(resStrings[1300]))
							w.WriteLine(StringLookup.Get(-1445433779));
					}
				}
				w.WriteLine(string.Empty);
				#endregion

				#region OEM Files
				w.WriteLine(StringLookup.Get(-1445433681));
				// Only each OEM item's Text is saved, one per line.
				for (int i = 0; i < lvOEMFiles.Items.Count; i++)
					w.WriteLine(lvOEMFiles.Items[i].Text);
				w.WriteLine(string.Empty);
				#endregion

				#region Drivers
				w.WriteLine(StringLookup.Get(-1445433702));
				// Drivers with a value are written as name, separatorChar and value. Drivers
				// without one get a looked-up suffix after the name.
				foreach (ListEntry i in lvDrivers.Items)
					if (i.HasValue())
						w.WriteLine(string.Concat(i.GetName(), separatorChar, i.GetValue()));
					else
						w.WriteLine(i.GetName() + StringLookup.Get(-1445433718));
				w.WriteLine(string.Empty);
				#endregion

				#region Updates
				w.WriteLine(StringLookup.Get(-1445433613));
				// The nt line is written when the flag is off. The other three are written when
				// their flags are on.
				if (!nt)
					w.WriteLine(StringLookup.Get(-1445433620));
				if (Xp)
					w.WriteLine(StringLookup.Get(-1445433660));
				if (wppp)
					w.WriteLine(StringLookup.Get(-1445433549));
				if (Wisa)
					w.WriteLine(StringLookup.Get(-1445433553));
				// Each update item writes whatever its Payload returns, one per line.
				foreach (PayloadListItem lvi in wuLst.Items)
					w.WriteLine(lvi.Payload());
				w.WriteLine(string.Empty);
				#endregion
			}
			finally
			{
				w.Dispose();
			}

			#region Advanced Settings (ISO)
			// This second file is written only after the main file has closed without error.
			string s_advIso = presetPrefix + name + StringLookup.Get(-1445433574);
			PrepareFile(s_advIso);
			TextWriter advWI = new StreamWriter(new FileStream(s_advIso, FileMode.Create), Encoding.Unicode);
			try
			{
				// These header lines are the same on every save.
				advWI.WriteLine(StringLookup.Get(-1445237342));
				advWI.WriteLine(StringLookup.Get(-1445433585));
				advWI.WriteLine(StringLookup.Get(-1445433502));
				advWI.WriteLine(string.Empty);
				advWI.WriteLine(StringLookup.Get(-1445433425));
				if (cmbIsoLanguage.SelectedItem != null)
					advWI.WriteLine(StringLookup.Get(-1445433448) + cmbIsoLanguage.SelectedItem);
				// The five text boxes are joined with nothing between them and closed with quote.
				advWI.WriteLine(StringLookup.Get(-1445433462) + txtProdName.Text + txtProdKey.Text + txtProdOrg.Text + txtUserName.Text + txtRunOnce.Text + quote);
				advWI.WriteLine(StringLookup.Get(-1445433350) + txtIsoNote.Text);
				advWI.WriteLine(StringLookup.Get(-1445433392) + txtIsoComment.Text);
				if (cmbIsoOrg.SelectedItem != null)
					advWI.WriteLine(StringLookup.Get(-1445433394) + cmbIsoOrg.Text);
				if (cmbIsoHost.SelectedItem != null)
					advWI.WriteLine(StringLookup.Get(-1445434312) + cmbIsoHost.Text);
				if (cmbIsoIndex.SelectedItem != null && cmbIsoIndex.SelectedIndex > 0)
					advWI.WriteLine(StringLookup.Get(-1445434328) + cmbIsoIndex.SelectedIndex);
				if (cmbIsoArch.SelectedItem != null)
					advWI.WriteLine(StringLookup.Get(-1445434342) + cmbIsoArch.Text);
				// For each selected display name, every lsLanguages entry is split on
				// separatorChar, and x[1] is compared to the name. Each match appends x[0]. If
				// entries "k1"+sep+"N1" and "k2"+sep+"N2" are both selected, mix becomes
				// "k1"+sep+"k2". Every entry matching the same name is appended.
				if (lbLanguages.SelectedItems.Count > 0)
				{
					var mix = string.Empty;
					for (var i = 0; i < lbLanguages.SelectedItems.Count; i++)
					{
						for (var j = 0; j < lsLanguages.Count; j++)
						{
							var x = lsLanguages[j].Split(separatorChar);
							if (lbLanguages.SelectedItems[i].Equals(x[1]))
								if (mix.Equals(string.Empty))
									mix = x[0];
								else
									mix += separatorChar + x[0];
						}
					}
					advWI.WriteLine(StringLookup.Get(-1445434252) + mix);
				}
				advWI.WriteLine(StringLookup.Get(-1445434269) + txtIsoFile.Text);
				advWI.WriteLine(StringLookup.Get(-1445434280) + txtBootIso.Text);
				advWI.WriteLine(StringLookup.Get(-1445434188) + numIsoVerColor.Value);
				advWI.WriteLine(StringLookup.Get(-1445434196) + txtIsoTitle.Text);
				advWI.WriteLine(StringLookup.Get(-1445434216) + txtExtraPath.Text);
				advWI.WriteLine(StringLookup.Get(-1445434121) + txtSetupDir.Text);
				advWI.WriteLine(string.Empty);
				advWI.WriteLine(StringLookup.Get(-1445434138));
				// Each entry is one line of nine fields joined by separator in this fixed order.
				foreach (EntryListViewItem entry in lvEntries.Items)
				{
					advWI.WriteLine(string.Concat(new object[]
					{
						entry.Title(), separator, entry.Path(), separator, entry.Source(), separator,
						entry.Locked(), separator, entry.Key(), separator, entry.Target(), separator,
						entry.Expanded(), separator, entry.Active(), separator, entry.Marked()
					}));
				}
			}
			finally
			{
				advWI.Dispose();
			}
			// The saved list is refreshed only after both files are written and closed.
			RefreshSavedList();
			#endregion
		}
		catch (Exception ex)
		{
			// An exception whose innermost type name equals the looked-up name is dropped
			// silently. Any other exception shows its message with the preset name, titled with
			// resStrings[7].
			if (!ex.GetBaseException().GetType().Name.Equals(StringLookup.Get(-1445434156)))
				MessageBox.Show(Owner, ex.Message + StringLookup.Get(-1445434161) + name + StringLookup.Get(-1445330342), resStrings[7], MessageBoxButtons.OK, MessageBoxIcon.Hand);
		}
	}
	#endregion
	#region NEW TWEAKS
	/// <summary>
	/// Sets fixed starting values, drawn from resStrings 802, 1506 and 623, for each Nt key the New
	/// Tweaks section tests. It then reads three stored settings through ref fields. The path has
	/// backslashes stripped from both ends, so "\dir\" becomes "dir". The script value is also kept
	/// in scriptValue.
	/// </summary>
	private void LoadNewTweakDefaults()
	{
		Nt.Set(resStrings[93], resStrings[802]);
		Nt.Set(resStrings[408], resStrings[802]);
		Nt.Set(resStrings[804], resStrings[1506]);
		Nt.Set(resStrings[857], resStrings[802]);
		Nt.Set(resStrings[957], resStrings[623]);
		Nt.Set(resStrings[410], resStrings[623]);
		Nt.Set(resStrings[1487], resStrings[623]);
		Nt.Set(resStrings[1235], resStrings[802]);
		Nt.Set(resStrings[489], resStrings[1506]);
		Nt.Set(resStrings[87], resStrings[1506]);
		Nt.Set(resStrings[633], resStrings[802]);
		Nt.Set(resStrings[487], resStrings[802]);
		Nt.Set(resStrings[1486], resStrings[623]);
		Nt.Set(resStrings[1485], resStrings[802]);
		string listPath = ReadPathSetting(ref userListSetting, StringLookup.Get(-1445434063));
		Nt.Set(resStrings[56], listPath.Trim('\\'));
		Nt.Set(resStrings[68], ReadSetting(ref userOptionSetting, StringLookup.Get(-1445434077)));
		scriptValue = ReadSetting(ref scriptSetting, StringLookup.Get(-1445434106));
		Nt.Set(resStrings[1022], scriptValue);
	}
	#endregion

	#region THREADED UI SETTERS
	/// <summary>
	/// Off the UI thread, Invoke runs this same method on the control's creating thread and waits,
	/// so the return skips the direct assignment on the calling thread.
	/// </summary>
	private void SetControlValue(ref CheckBox control, bool value)
	{
		// InvokeRequired required compares the thread ID of the calling thread to the thread ID of the creating thread.
		if (control.InvokeRequired)
		{
			control.Invoke(new InvokeDelegate(SetControlValue), control, value);
			return;
		}
		control.Checked = value;
	}
	/// <summary>
	/// Calls the three-argument overload with false as the last argument.
	/// </summary>
	public void SetControlValue(string control, int value)
	{
		SetControlValue(control, value, false);
	}
	#endregion
}

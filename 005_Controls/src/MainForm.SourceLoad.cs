/*
 * Switches the form's interface text to the language picked in aud and relabels the form.
 * InitializeStringTable runs first. Then, for any aud text other than anp, the file path that arf
 * maps to it is read line by line, and each recognised key=value line overwrites one textTable
 * entry or anc. For anp, a few special entries get fixed values instead. Only after textTable is
 * final does the method rebuild lookup tables, copy strings into AppInfo, and relabel controls,
 * menus, tree nodes and list items, resetting most selections to fixed indexes. It ends by
 * rebuilding the options grid and reapplying the current burn method.
 */
using System;
using System.IO;
using System.Windows.Forms;
using Microsoft.Win32;
using System.Security.Principal;
public sealed partial class MainForm : Form
{
	/// <summary>
	/// Applies the interface language picked in aud: reads that language file into textTable, or restores
	/// the built-in text, then pushes textTable strings onto every control. aud stays disabled and the
	/// wait cursor shows until all controls are updated.
	/// </summary>
	private void HandleLoadClick(object a, EventArgs b)
	{
		this.aud.Enabled = false;
		this.Cursor = Cursors.WaitCursor;
		// DoEvents lets the disabled aud and the wait cursor paint before the long update. It also
		// runs any other queued messages at this point.
		Application.DoEvents();
		// textTable is rebuilt before any file is read. Entries the language file does not mention
		// therefore fall back to the text InitializeStringTable sets, not to the previous
		// language's text.
		this.InitializeStringTable();
		if (!this.aud.Text.Equals(this.anp))
		{
			// The cast requires arf to hold a string, or null, for this key. If the lookup gives
			// null, File.Exists returns false and the file step is skipped.
			string text = (string)this.arf[this.aud.Text];
			// When the file is missing, nothing is read and no error is raised. textTable keeps
			// its reset values, and anc keeps whatever it held before, because anc is only
			// assigned inside this branch.
			if (File.Exists(text))
			{
				// pattern, pattern2 and pattern3 are the prefixes of the three special keys, which
				// feed textTable[416], textTable[417] and anc. pattern4 to pattern6 are the
				// prefixes for numbered keys.
				string pattern = StringLookup.btg(-1445385925);
				string pattern2 = StringLookup.btg(-1445385941);
				string pattern3 = StringLookup.btg(-1445385957);
				// value holds the candidate key that the loop below rebuilds for each index.
				string value = string.Empty;
				string pattern4 = StringLookup.btg(-1445459831);
				string pattern5 = StringLookup.btg(-1445385974);
				string pattern6 = StringLookup.btg(-1445385869);
				// anc starts from textTable[1387], so a file that has no pattern3 line still leaves anc
				// set.
				this.anc = textTable[1387];
				// The reader is built with the encoding chosen by DetectEncoding for this file. The finally
				// below disposes it, which also closes the file, even when reading throws.
				TextReader textReader = new StreamReader(new FileStream(text, FileMode.Open, FileAccess.Read), DetectEncoding(text));
				// The try/finally ties the reader's disposal to the end of the loop, so the file
				// handle is released even if a line throws.
				try
				{
					// text is reused here: it held the file path and now holds each line in turn,
					// which is safe because the path is no longer needed once the reader is open.
					while ((text = textReader.ReadLine()) != null)
					{
						// Trimming first lets indented lines and lines with trailing spaces pass
						// the length and prefix checks below.
						text = text.Trim();
						// Lines shorter than 7 characters, lines that start with the marker
						// string, and lines with no equalsSign separator are skipped. Only the first equalsSign
						// splits the line, so the value may itself contain equalsSign.
						if (text.Length >= 7 && !text.StartsWith(StringLookup.btg(-1445237342)) && text.IndexOf(equalsSign) != -1)
						{
							// text2 is everything after the first equalsSign, with surrounding
							// whitespace removed.
							string text2 = text.Substring(text.IndexOf(equalsSign) + 1).Trim();
							// Trim removes every leading and trailing quote character, not just
							// one matched pair, and each '|' becomes a newline so one line can
							// carry multi-line text. For example, a value of "Open|File" becomes
							// Open, a newline, then File.
							string text3 = text2.Trim(new char[]
							{
								'"'
							}).Replace('|', '\n');
							// The special prefixes are tested before the numbered keys, in the
							// order pattern, pattern3, pattern2. A line that matches one of them
							// never reaches the numbered loop. If one special prefix begins
							// another, the earlier test wins.
							if (text.StartsWith(pattern))
							{
								textTable[416] = text3;
							}
							else
							{
								if (text.StartsWith(pattern3))
								{
									this.anc = text3;
								}
								else
								{
									if (text.StartsWith(pattern2))
									{
										textTable[417] = text3;
									}
									else
									{
										// Keys carry a prefix chosen by index width, so the number
										// after the prefix always pairs with one prefix: pattern6
										// below 10, pattern5 below 100, pattern4 from 100 on. Any
										// line that matches no key is ignored, and its textTable entry
										// keeps its earlier value.
										for (int i = 0; i < textTable.Length; i++)
										{
											// Worked keys: i = 7 gives pattern6 followed by 7, i =
											// 42 gives pattern5 followed by 42, and i = 416 gives
											// pattern4 followed by 416.
											if (i < 10)
											{
												value = pattern6 + i;
											}
											else
											{
												if (i < 100)
												{
													value = pattern5 + i;
												}
												else
												{
													value = pattern4 + i;
												}
											}
											// A key matches when it is followed by equalsSign or by the
											// alternate separator, so both spellings of a key line
											// are accepted. The first index whose key matches
											// wins, and the loop stops there.
											if (text.StartsWith(value + equalsSign) || text.StartsWith(value + StringLookup.btg(-1445413398)))
											{
												// Each unmatched line scans all of textTable, so
												// reading time grows with the number of lines times
												// the table length.
												textTable[i] = text3;
												break;
											}
										}
									}
								}
							}
						}
					}
				}
				finally
				{
					if (textReader != null)
					{
						((IDisposable)textReader).Dispose();
					}
				}
			}
		}
		else
		{
			// On the anp path no file is read. textTable[416] gets a fixed string, textTable[417]
			// is emptied, and anc copies avv's current text.
			textTable[416] = StringLookup.btg(-1445385883);
			textTable[417] = string.Empty;
			this.anc = this.avv.Text;
		}
		// Runs after textTable is final on both paths, so any tables built from it use the chosen
		// language.
		this.LoadLookupTables();
		// textTable[30] is cleared after loading, so no language file can set it.
		textTable[30] = string.Empty;
		// Entries 1 to 4 and 7 are copied into AppInfo's members, so they follow the chosen
		// language after this point.
		AppInfo.b = textTable[1];
		AppInfo.a = textTable[2];
		AppInfo.c = textTable[3];
		AppInfo.d = textTable[4];
		AppInfo.f = textTable[7];
		// aus gets two strings, entries 8 and 9, through its b and c methods.
		this.aus.b(textTable[8]);
		this.aus.c(textTable[9]);
		// The chained assignment gives avx and atz the same text. The same pattern repeats below
		// wherever one entry labels several controls.
		this.avx.Text = (this.atz.Text = textTable[10]);
		// BeginUpdate and EndUpdate bracket the rebuild so the tree redraws once. Clearing and
		// re-adding fixes each node's index: an empty-text node sits at 0, followed by six
		// LabelProvider nodes in this order.
		this.bfq.BeginUpdate();
		this.bfq.Nodes.Clear();
		this.bfq.Nodes.Add(string.Empty);
		this.bfq.Nodes.Add(new LabelProvider(textTable[1608]));
		this.bfq.Nodes.Add(new LabelProvider(textTable[12]));
		this.bfq.Nodes.Add(new LabelProvider(textTable[17]));
		this.bfq.Nodes.Add(new LabelProvider(textTable[10]));
		this.bfq.Nodes.Add(new LabelProvider(textTable[71]));
		this.bfq.Nodes.Add(new LabelProvider(textTable[910]));
		this.bfq.EndUpdate();
		this.bde.Text = textTable[1457];
		this.bdy.Text = (this.bes.Text = (this.azw.Text = (this.bdg.Text = textTable[73])));
		this.bdf.Text = textTable[1458];
		this.bdh.Text = textTable[1459];
		this.bgo.Text = textTable[1460];
		this.bdj.Text = textTable[1461];
		this.bfw.Text = textTable[1457];
		this.bfc.Text = textTable[1462];
		this.bfk.Text = textTable[1463];
		this.bfr.Text = textTable[1464];
		this.bij.Text = textTable[1654];
		this.bbu.Text = textTable[1734];
		this.bcm.Text = (this.bev.Text = textTable[597]);
		// Items are replaced by index, not added, so bgp must already hold at least four items.
		// The selection is forced back to index 2 on every load, which discards the user's earlier
		// choice.
		this.bgp.Items[0] = textTable[1524];
		this.bgp.Items[1] = textTable[1525];
		this.bgp.Items[2] = textTable[1526];
		this.bgp.Items[3] = textTable[1527];
		this.bgp.SelectedIndex = 2;
		// bfh is relabeled in place and needs at least six items. Entries are mapped out of
		// numeric order: item 3 gets [1466] and item 5 gets [1467].
		this.bfh.Items[0] = textTable[1468];
		this.bfh.Items[1] = textTable[1469];
		this.bfh.Items[2] = textTable[1470];
		this.bfh.Items[3] = textTable[1466];
		this.bfh.Items[4] = textTable[1471];
		this.bfh.Items[5] = textTable[1467];
		this.bfh.SelectedIndex = 2;
		this.bfx.Text = textTable[1492];
		this.bfp.Text = textTable[1475];
		this.beg.Text = textTable[1476];
		// Trailing colons are stripped so entry 62 can serve as a label without a colon here,
		// while beh below shows it unchanged.
		this.bie.Text = textTable[62].TrimEnd(new char[]
		{
			':'
		});
		this.bed.Text = textTable[1477];
		this.beq.Text = textTable[1478];
		this.beh.Text = textTable[62];
		this.bel.Text = textTable[1479];
		this.big.Text = textTable[65];
		this.bec.Text = textTable[956];
		this.avy.Text = textTable[11];
		this.bea.Text = textTable[67];
		this.awj.Text = (this.auc.Text = (this.beb.Text = textTable[12]));
		this.ats.Text = (this.avm.Text = (this.ayg.Text = textTable[13]));
		this.avu.Text = textTable[14];
		this.auf.b(textTable[15]);
		this.auf.c(textTable[16]);
		// The value of the assignment is passed on, so auv.b receives exactly the string just
		// given to aug.
		this.auv.b(this.aug.Text = textTable[17]);
		this.avw.b(this.aui.Text = textTable[19]);
		this.atv.b(this.auj.Text = textTable[20]);
		this.aum.b(this.chkIntegrate.Text = textTable[21]);
		this.avb.b(this.auk.Text = textTable[22]);
		this.avn.b(this.aul.Text = textTable[23]);
		this.aut.b(this.avp.Text = textTable[24]);
		// One entry, [1176], labels four controls and is also passed to ayp.b.
		this.ayp.b(this.ayo.Text = this.bcb.Text = this.bfm.Text = this.bep.Text = textTable[1176]);
		this.baw.Text = textTable[1226];
		this.bbw.Text = (this.bbz.Text = textTable[211]);
		this.bbe.Text = textTable[1255];
		this.bbf.Text = textTable[1256];
		this.bab.Text = textTable[1227];
		this.aut.c(textTable[27]);
		this.auv.c(textTable[28]);
		this.auw.Text = textTable[29];
		// auy's label is padded with one space on each side.
		this.auy.Text = space + textTable[31] + space;
		this.awc.Text = textTable[33];
		this.bdu.Text = textTable[1303];
		this.bby.Text = textTable[1391];
		this.bbx.Text = textTable[1393];
		this.bce.Text = textTable[1394];
		this.bcc.Text = textTable[1395];
		this.atv.c(textTable[35]);
		this.atx.Text = textTable[36];
		this.auz.c(textTable[38]);
		this.avw.c(textTable[43]);
		this.azo.Text = textTable[1198];
		this.bcq.Text = textTable[793];
		// Entry 49 labels four controls at once.
		this.bhh.Text = (this.bgi.Text = (this.ayr.Text = (this.atu.Text = textTable[49])));
		this.atp.Text = textTable[1305];
		this.bbg.Text = textTable[1306];
		this.bbp.Text = textTable[1384];
		this.bgn.Text = textTable[1583];
		this.axc.Text = (this.bdk.Text = textTable[1584]);
		this.bft.Text = textTable[1735];
		this.bis.Text = textTable[1737];
		this.bit.Text = textTable[1738];
		// Only the first item of bbl is relabeled, so bbl must hold at least one item.
		this.bbl.Items[0].Text = textTable[1307];
		this.ayb.Text = textTable[51];
		this.bhb.Text = textTable[367];
		this.azn.Text = textTable[1197];
		this.aya.Text = textTable[52];
		this.bfg.Text = textTable[55];
		this.bew.Text = textTable[58];
		this.avz.Text = textTable[60];
		this.bdt.Text = textTable[1373];
		this.atn.Text = textTable[37];
		this.azp.Text = textTable[64];
		this.azr.Text = textTable[1202];
		this.ayh.Text = textTable[1195];
		this.axw.Text = textTable[66];
		this.azj.Text = textTable[1196];
		this.bbs.Text = (this.aua.Text = textTable[70]);
		this.azx.Text = (this.azu.Text = textTable[72]);
		this.aue.Text = textTable[74];
		this.auo.Text = textTable[636];
		this.aum.c(textTable[76]);
		this.avb.c(textTable[77]);
		this.avc.b(textTable[104]);
		this.avc.c(textTable[105]);
		this.aub.Text = textTable[107];
		this.aup.Text = textTable[108];
		this.ayp.c(textTable[1199]);
		this.bgf.Text = (this.bhn.Text = (this.bhs.Text = (this.bge.Text = textTable[1426])));
		this.avd.Text = textTable[109];
		this.ave.Text = textTable[111];
		this.avf.Text = textTable[112];
		this.bgx.Text = textTable[1541];
		this.bho.Text = textTable[1540];
		this.bhu.Text = textTable[1539];
		this.bht.Text = textTable[1538];
		this.bgt.Text = textTable[1533];
		this.bhd.Text = textTable[1531];
		this.bhf.Text = textTable[48];
		this.bhi.Text = textTable[1200];
		this.bhl.Text = textTable[1523];
		this.bhj.Text = textTable[1522];
		this.bhr.Text = textTable[1529];
		this.bgs.Text = textTable[524];
		this.bgw.Text = (this.aty.Text = textTable[421]);
		this.avi.b(textTable[425]);
		this.auu.Text = textTable[436];
		this.bix.Text = (this.bib.Text = textTable[462]);
		this.axb.Text = textTable[463];
		this.axe.Text = textTable[464];
		this.axd.Text = textTable[465];
		this.avn.c(textTable[470]);
		this.ata.Text = textTable[63];
		this.bdm.Text = textTable[1480];
		this.bdp.Text = textTable[1481];
		this.bdn.Text = textTable[953];
		this.bdo.Text = textTable[1203];
		this.bdq.Text = textTable[1482];
		this.bei.Text = textTable[1483];
		this.bek.Text = textTable[1484];
		this.ben.Text = (this.bdw.Text = (this.asy.Text = textTable[543]));
		this.axv.Text = textTable[544];
		this.asw.Text = textTable[1141];
		this.atk.Text = textTable[552];
		this.atj.Text = (this.ati.Text = space + textTable[474] + space);
		this.atb.Text = textTable[553];
		this.atd.Text = textTable[554];
		this.ath.Text = textTable[555];
		this.atf.Text = textTable[556];
		this.awp.Text = textTable[191];
		this.asg.Text = textTable[583];
		this.bag.Text = textTable[586];
		this.bah.Text = textTable[587];
		this.bac.Text = textTable[588];
		this.baf.Text = textTable[454];
		this.bai.Text = textTable[453];
		this.auz.b(this.auh.Text = textTable[18]);
		this.baj.Text = (this.bhz.Text = (this.bap.Text = textTable[593]));
		this.bak.Text = (this.bia.Text = (this.baq.Text = textTable[594]));
		this.bad.Text = (this.bae.Text = textTable[596]);
		this.bbm.Text = (this.bco.Text = (this.bfn.Text = textTable[71]));
		this.bal.Text = (this.bar.Text = textTable[608]);
		this.baa.Text = textTable[609];
		// aww's menu must have at least three items. The third shares its text with bbv.
		this.aww.MenuItems[0].Text = textTable[1390];
		this.aww.MenuItems[1].Text = textTable[590];
		this.aww.MenuItems[2].Text = (this.bbv.Text = textTable[591]);
		// ase needs at least 18 slots. Slots 7, 8 and 9 all receive entry 1569, so the table
		// entries run one behind the slot numbers from slot 10 on: slot 10 gets [1570] and slot 17
		// gets [1577].
		this.ase[0] = textTable[1562];
		this.ase[1] = textTable[1563];
		this.ase[2] = textTable[1564];
		this.ase[3] = textTable[1565];
		this.ase[4] = textTable[1566];
		this.ase[5] = textTable[1567];
		this.ase[6] = textTable[1568];
		this.ase[7] = textTable[1569];
		this.ase[8] = textTable[1569];
		this.ase[9] = textTable[1569];
		this.ase[10] = textTable[1570];
		this.ase[11] = textTable[1571];
		this.ase[12] = textTable[1572];
		this.ase[13] = textTable[1573];
		this.ase[14] = textTable[1574];
		this.ase[15] = textTable[1575];
		this.ase[16] = textTable[1576];
		this.ase[17] = textTable[1577];
		this.azs.Text = textTable[589];
		this.azt.Text = textTable[588];
		this.asm.Columns[0].Text = textTable[628];
		this.aso.Text = textTable[629];
		this.asl.b(textTable[599]);
		this.asl.c(textTable[630]);
		this.bhg.Text = (this.azy.Text = (this.azv.Text = textTable[632]));
		this.ayu.Text = (this.ays.Text = textTable[635]);
		this.bgj.Text = textTable[379];
		this.ayw.Text = textTable[636];
		this.ayx.Text = textTable[637];
		this.asr.Text = textTable[623];
		this.ass.Text = textTable[622];
		this.ast.Text = textTable[471];
		this.asu.Text = textTable[549];
		this.bdz.Text = (this.bet.Text = (this.ayi.Text = textTable[1192]));
		this.ban.Text = (this.bat.Text = textTable[734]);
		this.bao.Text = (this.bau.Text = textTable[735]);
		this.bcr.Text = textTable[94];
		this.bcv.Text = textTable[459];
		this.bcu.Text = textTable[494];
		this.bcw.Text = textTable[495];
		this.bcy.Text = textTable[89];
		this.bdb.Text = textTable[392];
		this.bdd.Text = textTable[88];
		this.bcz.Text = textTable[391];
		this.bcx.Text = (this.biv.Text = textTable[634]);
		this.bdc.Text = textTable[800];
		this.azz.Text = textTable[889];
		this.axz.Text = textTable[899];
		this.ash.Text = textTable[902];
		this.awg.Text = textTable[903];
		this.aze.Text = textTable[904];
		this.awk.Text = textTable[907];
		this.awi.Text = textTable[908];
		this.awf.Text = textTable[909];
		this.awe.Text = textTable[910];
		this.awd.Text = textTable[911];
		this.awr.Text = textTable[912];
		this.awv.Text = textTable[944];
		this.axt.Text = textTable[948];
		this.bim.Text = textTable[1656];
		this.awz.Text = textTable[955];
		this.axp.Text = textTable[946];
		this.axr.Text = textTable[1138];
		this.axx.Text = textTable[1146];
		this.axy.Text = textTable[307];
		this.ayc.Text = textTable[1148];
		this.azf.Text = textTable[796];
		this.bba.Text = textTable[1236];
		this.baz.Text = textTable[474];
		this.ayn.Text = textTable[1191];
		// Ten controls, aud among them, are passed with their strings to TextBinder.a.
		TextBinder.a(this.axm, textTable[398]);
		TextBinder.a(this.aud, textTable[918]);
		TextBinder.a(this.ayj, textTable[73]);
		TextBinder.a(this.ayk, textTable[1193]);
		TextBinder.a(this.ayl, textTable[1194]);
		TextBinder.a(this.bbj, textTable[1365]);
		TextBinder.a(this.bbi, textTable[1374]);
		TextBinder.a(this.bby, textTable[1392]);
		TextBinder.a(this.awh, textTable[806]);
		TextBinder.a(this.bhw, textTable[1585]);
		// biq goes back to its first item on every language load.
		this.biq.SelectedIndex = 0;
		this.bcx.Items.Clear();
		// bcx's item list is rebuilt, replacing whatever items it held. The second item joins
		// entries 623 and 549 with two fixed pieces from StringLookup, and that combined item
		// becomes the selection.
		this.bcx.Items.AddRange(new object[]
		{
			textTable[634],
			textTable[623] + StringLookup.btg(-1445455086) + textTable[549] + StringLookup.btg(-1445455077)
		});
		this.bcx.SelectedIndex = 1;
		this.bdc.Items.Clear();
		// bdc is built the same way, but the combined item comes first and is selected.
		this.bdc.Items.AddRange(new object[]
		{
			textTable[802] + StringLookup.btg(-1445455086) + textTable[549] + StringLookup.btg(-1445455077),
			textTable[800]
		});
		this.bdc.SelectedIndex = 0;
		// bcs and bgc keep their other items. Only item 0 is renamed and selected, so each list
		// must be non-empty.
		this.bcs.Items[0] = textTable[549];
		this.bcs.Text = textTable[549];
		this.bcs.SelectedIndex = 0;
		this.bgc.Items[0] = textTable[549];
		this.bgc.Text = textTable[549];
		this.bgc.SelectedIndex = 0;
		// awh's selection is saved before its items are cleared, then restored to both awh and azl
		// after they are refilled with the same five entries. A saved value of -1 restores an
		// empty selection.
		int selectedIndex = this.awh.SelectedIndex;
		this.azl.Items.Clear();
		this.awh.Items.Clear();
		this.awh.Items.AddRange(new object[]
		{
			textTable[808],
			textTable[809],
			textTable[810],
			textTable[811],
			textTable[1731]
		});
		this.azl.Items.AddRange(new object[]
		{
			textTable[808],
			textTable[809],
			textTable[810],
			textTable[811],
			textTable[1731]
		});
		// awh is assigned first, and azl receives the same index.
		this.azl.SelectedIndex = (this.awh.SelectedIndex = selectedIndex);
		this.aws.Items[0] = textTable[549];
		this.aws.SelectedIndex = 0;
		this.bca.Items.Clear();
		this.bca.Items.AddRange(new object[]
		{
			textTable[549],
			textTable[1396],
			textTable[1397],
			textTable[1398],
			textTable[623]
		});
		// bca defaults to its first item, entry 549.
		this.bca.SelectedIndex = 0;
		this.bcf.Items.Clear();
		this.bcf.Items.AddRange(new object[]
		{
			textTable[1399],
			textTable[1400],
			textTable[1401],
			textTable[1402],
			textTable[1403],
			textTable[1404],
			textTable[1405],
			textTable[1406]
		});
		// Index 5 selects the sixth item, entry 1404.
		this.bcf.SelectedIndex = 5;
		this.bex.Items.Clear();
		this.bex.Items.Add(textTable[802]);
		this.bex.Items.Add(textTable[1249]);
		this.bex.SelectedIndex = 0;
		this.bey.Items.Clear();
		this.bey.Items.Add(textTable[549]);
		this.bey.Items.Add(textTable[474]);
		this.bey.SelectedIndex = 0;
		this.bfu.Items.Clear();
		this.bfu.Items.Add(textTable[802]);
		this.bfu.Items.Add(textTable[623]);
		this.bfu.SelectedIndex = 0;
		this.bfv.Items.Clear();
		this.bfv.Items.Add(textTable[549]);
		this.bfv.Items.Add(textTable[474]);
		this.bfv.SelectedIndex = 0;
		// bhe gets a single item but no SelectedIndex, so it is left with no selection after
		// Clear, unlike its neighbours.
		this.bhe.Items.Clear();
		this.bhe.Items.Add(textTable[549]);
		this.bgr.Items.Clear();
		this.bgr.Items.Add(textTable[549]);
		this.bgr.Items.Add(textTable[474]);
		this.bgr.SelectedIndex = 0;
		// biz takes awo and awq by reference, so it can replace the fields themselves and not just
		// change their contents.
		this.biz(ref this.awo);
		this.biz(ref this.awq);
		// The options grid's bag is named by the texts just loaded: it is built here, so it holds the
		// defaults the presets are saved against and the spec the options page reads (MainForm.WindowHandlers:247).
		this.PopulateOptionsGrid();
		// The burn page's methods take the titles their jobs ask under (StartBurn), and the burn
		// button the checked one's text. The image is the program's own, the default entry [549].
		this.burnTreeRadioButton.Text = textTable[1578];
		this.burnImageRadioButton.Text = textTable[1604];
		this.writeImageRadioButton.Text = textTable[80];
		this.eraseRadioButton.Text = textTable[1579];
		// The handler is called directly with the control at index burnMethod. The burn page is
		// therefore rebuilt from the new texts for the method already chosen, and burnMethod must
		// be a valid index into burnOptionsGroup.Controls.
		this.OnBurnMethodChanged(this.burnOptionsGroup.Controls[this.burnMethod], EventArgs.Empty);
		// selectedMode is reset to the new-language text of entry 549.
		selectedMode = textTable[549];
		// aud is re-enabled and the cursor restored only here. No try/finally wraps the method, so
		// an exception anywhere above leaves aud disabled and the wait cursor showing.
		this.aud.Enabled = true;
		this.Cursor = Cursors.Arrow;
	}
}
